''' <summary>
''' Registers a Tekla Structures plug-in named DRALAVIK_CATALOG_PART__TYPE_52 with the
''' LiType52PropForm dialog; its CreatePart hands the catalog and part number to LiType52.Li52.
''' </summary>
<Tekla.Structures.Plugins.PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_52")> _
<Tekla.Structures.Plugins.PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType52PropForm")> _
 Public Class DralavikCatalogPartType52
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Catalog and part number come from the data object held by the base class, and objList is
        ' passed on as received.
        LiType52.Li52(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub
End Class
