' Registers a catalog plugin whose user interface is the LiType78PropForm class and which builds
' its part from stored catalog data. The base class holds the data object, and CreatePart hands
' its catalog, part number and manual-insert flag to LiType78.Li78.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model


<Plugin("DRALAVIK_CATALOG_PART__TYPE_78"), PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType78PropForm")>
Public Class DralavikCatalogPartType78
    Inherits DralavikCatalogPluginBasePartno

#Region "Konstruktoren"
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub
#End Region

#Region "Überschriebene Funktionen"
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' The object list and a fixed 0.0 are passed on unchanged with the data fields. The list
        ' comes from the caller, so any objects Li78 adds stay with the caller.
        LiType78.Li78(data.Catalog, data.PartNo, data.ManualInsert, objList, 0.0)
    End Sub
#End Region

End Class
