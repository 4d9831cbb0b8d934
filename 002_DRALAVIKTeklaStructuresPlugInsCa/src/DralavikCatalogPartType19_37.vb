' Defines the Tekla Structures plug-in for a type 19 catalog part. The base class holds the input
' data. GetEdim reads the part's E value from the catalog's type 19 table. CreatePart passes
' catalog, part number, dEdim and the caller's objList on to LiType19.Li19.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports Tekla.Structures.Plugins

Imports TS = Tekla.Structures
Imports TSM = Tekla.Structures.Model


''' <summary>
''' The plug-in is registered under this name, and its property form is tied to it by the form's
''' full class name.
''' </summary>
<PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_19_37")> _
<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType19_37PropForm")> _
Public Class DralavikCatalogPartType19_37
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)

        MyBase.new(data)

    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE19..[34]7"
    End Function

    Public Overrides Function GetEdim() As Double
        ' The part number selects the entry in the catalog's type 19 dimension table, and only
        ' that entry's E field is returned.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType19(data.PartNo).E
    End Function

    Public Overrides Sub CreatePart(ByVal objList As List(Of TSM.ModelObject))
        LiType19.Li19(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub
End Class
