' Registers a Tekla Structures plugin for catalog type 58 parts, linked to the LiType58PropForm
' dialog. It supplies its key string, reads the minimum E dimension from the catalog database, and
' passes part creation to LiType58.Li58 with the stored catalog, part number, manual-insert flag
' and dEdim.
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Geometry3d

Imports DRALAVIK.Utilities
Imports DRALAVIK.Catalog
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database

Imports Tekla.Structures.Plugins


'------------------------------------------------------------------------------
' Velvavex catalog type 58
'------------------------------------------------------------------------------
<Plugin("DRALAVIK_CATALOG_PART__TYPE_58")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType58PropForm")> _
Public Class DralavikCatalogPartType58

    Inherits DralavikCatalogPluginBasePartnoEdim

    Public Sub New(data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE58...[12]"
    End Function


    Public Overrides Function GetEdim() As Double
        ' The sixth character of the part number picks the lookup: "1" or "2" use the _12 query,
        ' and anything else uses the _3456 query. A part number shorter than six characters makes
        ' Mid return an empty string, so it also goes to _3456.
        If Mid(data.PartNo, 6, 1) = "1" Or Mid(data.PartNo, 6, 1) = "2" Then
            Return (DimDataDb(data.Catalog).LiDB_GetType58_12(data.PartNo).Emin)
        Else
            Return (DimDataDb(data.Catalog).LiDB_GetType58_3456(data.PartNo).Emin)
        End If
    End Function

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType58.Li58(data.Catalog, data.PartNo, data.ManualInsert, objList, data.dEdim, 0.0)
    End Sub

End Class
