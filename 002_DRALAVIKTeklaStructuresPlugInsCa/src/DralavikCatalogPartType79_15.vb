' Provides a Tekla plugin that reads its length and offset from the chosen catalogue's database
' row for the part number, and builds its objects through LiType79.Li_79_15.
Imports Tekla.Structures.Model


<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_15PropForm")> _
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_79_15")> _
Public Class DralavikCatalogPartType79_15
    Inherits DralavikCatalogPluginBasePartnoEdimLdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimLdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE79..15"
    End Function

    Public Overrides Function GetLdim() As Double
        ' Length is the catalogue row's Lmax for this part number.
        Return DimDataDb(data.Catalog).LiDB_GetType79_15(data.PartNo, 1).Lmax
    End Function

    Public Overrides Function GetEdim() As Double
        Return DimDataDb(data.Catalog).LiDB_GetType79_15(data.PartNo, 1).e
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Builds from the dLdim and dEdim held in data, not by calling GetLdim or GetEdim, so
        ' whatever values data holds are the ones used; created objects are added to objList.
        Call LiType79.Li_79_15(data.Catalog, data.PartNo, Me.data.dLdim, Me.data.dEdim, objList)
    End Sub

End Class
