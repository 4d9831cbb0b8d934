' Registers a Tekla plugin that passes the stored catalog and part number to LiType74.Li74, which
' adds the resulting model objects to objList.
Imports DRALAVIK.Catalog.ThreeD
Imports Tekla.Structures.Plugins

<Plugin("DRALAVIK_CATALOG_PART__TYPE_74")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType74PropForm")>
Public Class DralavikCatalogPartType74
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType74.Li74(MyBase.data.Catalog, MyBase.data.PartNo, objList)
    End Sub

End Class
