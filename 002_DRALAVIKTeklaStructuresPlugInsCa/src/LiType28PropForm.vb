' Dialog named in the type-28 plug-in's UI attribute. On load it passes its button bar,
' part-number box and selection button to the base form's Init.
Imports Tekla.Structures.Dialog.UIControls

Public Class LiType28PropForm
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE28"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
