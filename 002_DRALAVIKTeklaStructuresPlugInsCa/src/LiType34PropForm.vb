' Property form for catalog type 34: it reports the key TYPE34 and, on load, hands its controls to
' the shared Init.
Option Strict On
Option Explicit On

Public Class LiType34PropForm
    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return ("TYPE34")
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The four Nothing arguments leave those Init slots without a control.
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, _
             Nothing, Nothing, Nothing, Nothing, Me.lLdimInfo, Me.LdimTextBox)
    End Sub
End Class
