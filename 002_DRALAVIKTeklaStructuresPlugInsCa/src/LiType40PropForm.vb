' Dialog named by the type 40 plugin, keyed TYPE40; on load it gives the base Init its button
' strip, part number box and select button, six slots Nothing.
Partial Public Class LiType40PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE40"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
