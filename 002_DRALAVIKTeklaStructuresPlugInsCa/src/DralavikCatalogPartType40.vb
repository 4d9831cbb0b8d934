' Registers a Tekla plugin whose part creation hands the catalog and part number held in data,
' plus the caller's model object list, to LiType40.Li40.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

''' <summary>
''' The first attribute names the dialog class Tekla opens for this plugin; the second is the
''' plugin's registered name.
''' </summary>
<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType40PropForm"),
 PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_40")>
Public Class DralavikCatalogPartType40 : Inherits DralavikCatalogPluginBasePartno

    Public Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType40.Li40(data.Catalog, data.PartNo, objList, 0.0)
    End Sub

End Class
