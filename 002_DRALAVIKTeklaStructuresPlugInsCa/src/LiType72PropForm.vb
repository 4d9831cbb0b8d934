''' <summary>
''' Property form reporting key "TYPE72"; on load it hands Init its button bar, part-number box and
''' select button, leaving six further slots Nothing.
''' </summary>
Public Class LiType72PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE72"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
