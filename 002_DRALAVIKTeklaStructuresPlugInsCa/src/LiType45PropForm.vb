' Type-45 property dialog that reports the key "TYPE45" and, on load, hands its controls to the
' inherited Init, with four unused slots set to Nothing.
Partial Public Class LiType45PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE45"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, lLdimInfo, LdimTextBox)
    End Sub
End Class
