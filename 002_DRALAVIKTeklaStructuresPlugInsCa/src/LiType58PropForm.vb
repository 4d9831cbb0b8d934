' Property form that supplies a fixed type key and, when it loads, hands its controls to the base
' form's Init.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Public Class LiType58PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE58...[12]"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The last four Init arguments are passed as Nothing.
        MyBase.Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)

    End Sub
End Class
