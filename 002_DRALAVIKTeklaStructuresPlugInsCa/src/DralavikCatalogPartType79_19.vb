' Supplies a catalog-driven Tekla Structures part plugin. GetLdim and GetEdim read the Lmax and e
' values from the catalog record for data.PartNo. CreatePart passes the catalog, the part number
' and the chosen dEdim and dLdim to LiType79.Li_79_19, which fills objList with model objects.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins


''' <summary>
''' The form is named by its full type string, so renaming or moving that form class breaks the link
''' without a compile error.
''' </summary>
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_19PropForm")> _
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_79_19")> _
Public Class DralavikCatalogPartType79_19

    Inherits DralavikCatalogPluginBasePartnoEdimLdim


#Region "Überschreibungen von DralavikCatalogPluginBasePartnoEdimLdim"

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimLdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE79..19"
    End Function

    Public Overrides Function GetLdim() As Double
        ' GetLdim and GetEdim make the same lookup with 1.0 as the second argument and differ only
        ' in the field they read.
        Return DimDataDb(Me.data.Catalog).LiDB_GetType79_19(Me.data.PartNo, 1.0).Lmax
    End Function

    Public Overrides Function GetEdim() As Double
        Return DimDataDb(Me.data.Catalog).LiDB_GetType79_19(Me.data.PartNo, 1.0).e
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Call LiType79.Li_79_19(Me.data.Catalog, Me.data.PartNo, Me.data.dEdim, Me.data.dLdim, objList)
    End Sub


 
#End Region


End Class
