' Dialog for a catalog type-27 plug-in. Its load handler hands its button bar, part-number box and
' selection button to the base form.
Imports DRALAVIK.Catalog.ThreeD
Imports Tekla.Structures.Dialog.UIControls
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Public Class LiType27PropForm
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE27.2.."
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The six Nothing arguments pass no further controls to Init.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
