' Property form for the TYPE79..11 part that, on load, hands its part-number box, selection button
' and Ldim controls to Init, passing Nothing for four slots.
Partial Public Class LiType79_11PropForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE79..11"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Me.lLdimInfo, Me.LdimTextBox)
    End Sub

End Class
