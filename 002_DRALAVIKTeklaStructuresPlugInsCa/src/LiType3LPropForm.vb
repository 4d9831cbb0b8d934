' Plugin dialog keyed TYPE3L; on load it passes its button strip, part number box and select
' button to the base Init, leaving six slots Nothing.
Partial Public Class LiType3LPropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE3L"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
