Public Class SelectPartNumberForm
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub PartNumberListBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartNumberListBox.DoubleClick
        ' btnOk has DialogResult OK, so a double-click closes the dialog as accepted.
        btnOk.PerformClick()
    End Sub
End Class
