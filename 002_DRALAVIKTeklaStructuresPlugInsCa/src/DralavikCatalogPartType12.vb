' Tekla Structures plug-in that builds a type-12 catalog part and is tied to its property form by
' the attributes. The constructor hands the data object to the base class. CreatePart passes the
' catalog, part number, dEdim, manual-insert flag and the caller's object list to LiType12.Li12.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Utilities.Logging

Imports Tekla.Structures.Model


<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType12PropForm")> _
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_12")> _
Public Class DralavikCatalogPartType12 ' sin 
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

#Region "Parameter"

#End Region


#Region "Constructor"
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub
#End Region


#Region "Public functions"
    Public Overrides Function GetTypschluessel() As String
        Return "TYPE12, 13 & 14"
    End Function

    Public Overrides Function GetEdim() As Double
        ' E comes from the type-12 record that the catalog's dimension table holds for the current
        ' part number.
        Return modVelvavex4TsDb.DimDataDb(Me.data.Catalog).LiDB_GetType12(Me.data.PartNo).E
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType12.Li12(Me.data.Catalog, Me.data.PartNo, Me.data.dEdim, Me.data.ManualInsert, objList)
    End Sub
#End Region

End Class ' cls
