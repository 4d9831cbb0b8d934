''' <summary>
''' On load, this form passes its OK/apply button bar, part-number box and select button to the base
''' Init, with six further slots left Nothing, and it reports the key TYPE52.
''' </summary>
Public Class LiType52PropForm

    Inherits LiPluginFormBase

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE52"
        End Get
    End Property

End Class
