Imports System.Collections.Generic
Imports DRALAVIK.Catalog.ThreeD.Database


''' <summary>
''' Registers a catalog part plugin and its property form, and ties the inherited part-number and
''' length workflow to TYPE79..37 catalogue entries: the length is read from the selected catalogue,
''' and part creation is handed to LiType79.Li_79_37.
''' </summary>
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_37PropForm"),
 Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_79_37")> _
Public Class DralavikCatalogPartType79_37
    Inherits DralavikCatalogPluginBasePartnoLdim

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE79..37"
    End Function

    Public Sub New(ByVal data As StructuresBaseDataPartNoLdim)
        ' Stores nothing itself; the data that the other methods read is handled by the base
        ' constructor.
        MyBase.New(data)
    End Sub

    Public Overrides Function GetLdim() As Double
        ' The length is the Lmax of this part number's entry in the selected catalogue.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType79_37(data.PartNo, 1).Lmax
    End Function

    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        ' Uses data.dLdim rather than calling GetLdim, and passes the ManualInsert flag and the
        ' caller's objList through unchanged.
        LiType79.Li_79_37(data.Catalog, data.PartNo, data.dLdim, data.ManualInsert, objList)
    End Sub


End Class
