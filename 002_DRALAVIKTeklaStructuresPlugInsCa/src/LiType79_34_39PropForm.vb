' Property form for a plug-in type: it supplies a fixed type key and, on load, passes its
' OK/cancel buttons, part-number controls and length controls to Init.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.TeklaStructures.MissingKeys
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog.UIControls

Public Class LiType79_34_39PropForm

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE79..3[49]"
        End Get
    End Property
    
    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Four control slots are passed as Nothing, so this form supplies none of those controls.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, lLdimInfo, LdimTextBox)
    End Sub

End Class
