' Supplies the fixed type key for the type 76 properties form, and on load passes the form's
' controls to the inherited Init routine.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Partial Public Class LiType76PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE76001[1234]"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The last four Nothing arguments leave those Init slots without a control on this form.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber,
             lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
