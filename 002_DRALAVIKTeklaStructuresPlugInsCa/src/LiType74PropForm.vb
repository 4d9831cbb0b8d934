' Property dialog for the type 74 catalog plug-in, which reports TYPE74 as its Typschluessel and
' wires its controls into the base form on load.
Imports Tekla.Structures.Dialog
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

Public Class LiType74PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE74"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the button bar, the part number box and the select button are handed to Init, and
        ' the remaining six slots are Nothing.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
