''' <summary>
''' A property form for catalog type 30 hands its controls to the shared Init, and a Tekla plugin
''' builds type 32 catalog parts by passing the stored catalog and part number to LiType32.Li32.
''' </summary>
Public Class LiType30PropForm

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE30"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Only the part number and edim controls are wired here; the four remaining slots are left
        ' as Nothing.
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Me.lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)

    End Sub

End Class

<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType32PropForm"), _
 Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_32")> _
Public Class DralavikCatalogPartType32
    Inherits DralavikCatalogPluginBasePartno

    Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Overrides Sub CreatePart(objList As List(Of Tekla.Structures.Model.ModelObject))

        ' objList is passed through unchanged to Li32.
        LiType32.Li32(data.Catalog, data.PartNo, objList)

    End Sub


End Class
