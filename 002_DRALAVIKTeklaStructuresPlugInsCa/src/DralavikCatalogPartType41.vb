' Registers a Tekla plugin whose part creation forwards the catalog and part number held in data,
' plus the caller's model object list, to LiType41.Li41.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType41PropForm"),
 PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_41")>
Public Class DralavikCatalogPartType41 : Inherits DralavikCatalogPluginBasePartno

    Public Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Unlike the type 40 plugin, no extra numeric argument follows the list.
        LiType41.Li41(data.Catalog, data.PartNo, objList)
    End Sub

End Class
