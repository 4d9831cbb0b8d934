' Registers a Tekla Structures plug-in under the name in its Plugin attribute and links it to the
' LiType72PropForm dialog. Part creation is handed to LiType72.Li72.
Imports Tekla.Structures.Plugins
Imports DRALAVIK.PluginSelector
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog

<Plugin("DRALAVIK_CATALOG_PART__TYPE_72")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType72PropForm")>
Public Class DralavikCatalogPartType72
    Inherits DralavikCatalogPluginBasePartno

    Sub New(ByVal data As StructuresBaseDataPartNo)
        ' The data argument is handed to the base constructor; CreatePart later reads its Catalog
        ' and PartNo through the inherited data member.
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' The caller's object list is passed through unchanged.
        LiType72.Li72(data.Catalog, data.PartNo, objList)
    End Sub
End Class
