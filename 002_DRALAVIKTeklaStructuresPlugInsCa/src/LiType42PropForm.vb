' Property form for type 42: it reports the key TYPE42, and on load it passes its OK/apply
' control, part number box and selection button to Init.
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model

Partial Class LiType42PropForm

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE42"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
