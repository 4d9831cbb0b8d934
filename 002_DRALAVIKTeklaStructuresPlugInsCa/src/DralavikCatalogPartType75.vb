' Registers a Tekla Structures plug-in named DRALAVIK_CATALOG_PART__TYPE_75, paired with the
' LiType75PropForm dialog. To create the part, it passes the catalog, the part number and the
' caller's object list from the base class data to LiType75.Li75.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType75PropForm")> _
<Plugin("DRALAVIK_CATALOG_PART__TYPE_75")> _
Public Class DralavikCatalogPartType75
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType75.Li75(data.Catalog, data.PartNo, objList)
    End Sub

End Class
