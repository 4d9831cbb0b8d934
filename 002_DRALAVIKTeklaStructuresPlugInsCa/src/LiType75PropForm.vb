' Property dialog named in the type 75 plug-in's attribute, which reports TYPE75 as its
' Typschluessel and wires its controls into the base form on load.
Imports Tekla.Structures.Dialog
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

Public Class LiType75PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE75"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Same wiring as the type 74 dialog: three controls are passed and six slots are Nothing.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
