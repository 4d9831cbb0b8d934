' Property form for key "TYPE29..2.": on load it gives its part-number, button, edim label and
' edim box controls to base Init, leaving four slots Nothing.
Partial Public Class LiType29_2PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE29..2."
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
