' Property form for TYPE64; on load it passes the button bar, part number box and select button to
' Init, with Nothing elsewhere.
Partial Public Class LiType64PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE64"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
