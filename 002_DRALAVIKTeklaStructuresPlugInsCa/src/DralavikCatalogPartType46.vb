''' <summary>
''' Registers a Tekla Structures plug-in for catalog part type 46 that uses the LiType46PropForm
''' dialog. GetLdim returns the l value from the part number's type-46 record in the selected
''' catalog. CreatePart passes the catalog, part number, objList and Data.dLdim to Li46.
''' </summary>
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType46PropForm")> _
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_46")> _
Public Class DralavikCatalogPartType46
    Inherits DralavikCatalogPluginBasePartnoLdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoLdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetLdim() As Double
        ' Only field l is used.
        Return modVelvavex4TsDb.DimDataDb(Data.Catalog).LiDB_GetType46(Data.PartNo, 1.0).l
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        PlugIns.Catalog.LiType46.Li46(Data.Catalog, Data.PartNo, objList, 0, Data.dLdim)
    End Sub
End Class
