' Property form for type 19 plug-ins whose key pattern is "TYPE19..[12]7". On load it hands its
' buttons, text boxes and info labels to the base Init.
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303:Texte nicht als lokalisierte Parameter übergeben")> _
Partial Class LiType19_17PropForm
    Inherits LiKonstantstützePluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE19..[12]7"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The two trailing Nothing arguments leave Init's last two control parameters empty for
        ' this form.
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)

    End Sub
End Class
