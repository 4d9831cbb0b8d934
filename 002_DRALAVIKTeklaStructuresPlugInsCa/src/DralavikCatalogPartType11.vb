' Tekla Structures plugin for the catalog part with type key TYPE11. It reads the E dimension from
' the catalog's type-11 record for the part number and builds the part through LiType11.Li11.
Imports TSM = Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports TSGO = Tekla.Structures.Geometry3d
Imports TSSAP = Tekla.Structures.Plugins
Imports DRALAVIK.Utilities.Localization

<TSSAP.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType11PropForm")> _
<TSSAP.Plugin("DRALAVIK_CATALOG_PART__TYPE_11")> _
Public Class DralavikCatalogPartType11
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


    ''' <summary>
    ''' CheckValues uses this when the stored edim is still at its default value.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        Return DimDataDb(data.Catalog).LiDB_GetType11(data.PartNo).e
    End Function
    Sub New(data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub
    Public Overrides Sub CreatePart(objList As List(Of TSM.ModelObject))

        LiType11.Li11(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub

End Class
