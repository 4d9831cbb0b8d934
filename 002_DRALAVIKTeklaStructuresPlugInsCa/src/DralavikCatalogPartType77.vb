' Registers a Tekla Structures plugin with its own properties form. Part creation is handed to
' LiType77.Li77, along with the catalog and part number from the base class data and the caller's
' object list.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Imports DRALAVIK.TeklaStructures.Debugging
Imports DRALAVIK.TeklaStructures.Model
Imports DRALAVIK.TeklaStructures.Different

<Plugin("DRALAVIK_CATALOG_PART__TYPE_77")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType77PropForm")>
Public Class DralavikCatalogPartType77
    Inherits DralavikCatalogPluginBasePartno

    ''' <summary>
    ''' The data object goes to the base constructor, and CreatePart later reads Catalog and PartNo
    ''' from it.
    ''' </summary>
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType77.Li77(data.Catalog, data.PartNo, objList, 0.0)
    End Sub
End Class
