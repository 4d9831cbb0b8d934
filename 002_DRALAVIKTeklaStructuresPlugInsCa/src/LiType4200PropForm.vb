''' <summary>
''' Property form that reports the key "TYPE4200" and passes its button strip and part-number
''' controls to the base form on load.
''' </summary>
Public Class LiType4200PropForm
    Inherits LiPluginFormBase


    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE4200"
        End Get
    End Property


    Private Sub PropForm_Load(ByVal sender As System.Object, e As EventArgs) Handles Me.Load
        ' Only the part-number controls are supplied; the six trailing arguments stay Nothing.
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
