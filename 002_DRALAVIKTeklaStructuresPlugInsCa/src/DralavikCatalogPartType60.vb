' Registers a Tekla Structures plugin whose CreatePart passes the catalog and part number from the
' base-class data to LiType60.Li60, which receives the object list to fill.
Imports Tekla.Structures.Plugins

<Plugin("DRALAVIK_CATALOG_PART__TYPE_60")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType60PropForm")>
Public Class DralavikCatalogPartType60
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType60.Li60(data.Catalog, data.PartNo, objList)
    End Sub
End Class
