' Defines the Tekla Structures plug-in for catalog part type 34: the length comes from the
' catalog's dimension database by part number, and the part is built by LiType34.Li34.
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.TeklaStructures.PlugIns.Catalog.ModuleCatalog4TeklaStructures
Imports DRALAVIK.Catalog.ThreeD.Database

''' <summary>
''' The plug-in name is bound to its property form through the form's full class name.
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_34"), Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType34PropForm")>
Public Class DralavikCatalogPartType34
    Inherits DralavikCatalogPluginBasePartnoLdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoLdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetLdim() As Double
        ' Only the L field of the looked-up part is used.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType34(data.PartNo, 1).L
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' The length used here is the stored data.dLdim, not a fresh GetLdim lookup.
        LiType34.Li34(data.Catalog, data.PartNo, objList, 0, data.dLdim)
    End Sub

End Class
