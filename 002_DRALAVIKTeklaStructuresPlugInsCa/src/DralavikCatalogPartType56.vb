' Registers a Tekla plugin for catalog part type 56. Its CreatePart passes the catalog and part
' number held in the base-class data to LiType56.Li56.
Imports Tekla.Structures.Model

<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_56"), Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType56PropForm")> _
Public Class DralavikCatalogPartType56 : Inherits DralavikCatalogPluginBasePartno
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub
    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        ' Li56 receives the caller's own list object, not a copy.
        LiType56.Li56(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub
End Class
