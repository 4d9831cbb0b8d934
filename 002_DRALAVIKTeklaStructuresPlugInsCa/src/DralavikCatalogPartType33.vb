' Tekla Structures plug-in, paired with a property form by attribute, that builds a type 33
' catalog part from the catalog, part number and length held in the base class's data.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.TeklaStructures.PlugIns.Library
Imports DRALAVIK.Utilities.Localization
Imports DRALAVIK.Utilities.Logging

<Plugin("DRALAVIK_CATALOG_PART__TYPE_33")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType33PropForm")> _
Public Class DralavikCatalogPartType33
    Inherits DralavikCatalogPluginBasePartnoLdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoLdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetLdim() As Double
        ' Returns the catalog's Lmin for this part number.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType33(data.PartNo).Lmin
    End Function

    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        ' Passes the stored data.dLdim, not the catalog Lmin from GetLdim, to Li33 along with the
        ' caller's object list.
        LiType33.Li33(data.Catalog, data.PartNo, data.dLdim, objList)
    End Sub
End Class
