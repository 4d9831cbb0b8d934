' Tekla plug-in for catalog part type 28. GetEdim looks up the type-28 record for the part number
' in the catalog's dimension database and returns its E value. CreatePart passes catalog, part
' number, dEdim and the manual-insert flag to LiType28.Li28.
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType28PropForm"), PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_28")>
Public Class DralavikCatalogPartType28
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetEdim() As Double
        Return DimDataDb(data.Catalog).LiDB_GetType28(data.PartNo).E
    End Function

    Public Overrides Sub CreatePart(ByVal objList As Generic.List(Of ModelObject))
        LiType28.Li28(data.Catalog, data.PartNo, data.dEdim, data.ManualInsert, objList)
    End Sub
End Class
