' Property form keyed TYPE39; on load it passes its button bar, part-number box, selection button
' and dimension label and box to Init, leaving the last four slots Nothing.
Imports System.Windows.Forms

Public Class LiType39PropForm

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)
    End Sub

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE39"
        End Get
    End Property

End Class
