' Catalog part plugin for type 44: CreatePart takes the catalog and part number from its data and
' passes them, with the object list, to LiType44.Li44.
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model

<Plugin("DRALAVIK_CATALOG_PART__TYPE_44")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType44PropForm")>
Public Class DralavikCatalogPartType44
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub


    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        LiType44.Li44(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub

End Class
