' Registers a catalog part plugin and its property form, and fills in the base class's hooks. It
' supplies a type key, a length looked up in the catalog database by part number, and part
' creation handed to LiType79.Li_79_34_39. The Catalog, PartNo and dLdim values come from the data
' object that the base class holds.
Imports NorleTec
Imports DRALAVIK.Catalog.ThreeD.Database

<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_79_34_39")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_34_39PropForm")> _
Public Class DralavikCatalogPartType79_34_39
    Inherits DralavikCatalogPluginBasePartnoLdim

    Sub New(ByVal data As StructuresBaseDataPartNoLdim)
        MyBase.New(data)
    End Sub

#Region "Catalog"
    Overrides Function GetTypschluessel() As String
        Return "TYPE79..3[49]"
    End Function

    Overrides Function GetLdim() As Double
        ' Only the l field of the lookup result becomes the length.
        Return modVelvavex4TsDb.DimDataDb(Me.data.Catalog).LiDB_GetType79_34_39(Me.data.PartNo, 1.0).l
    End Function

    Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Passes data.dLdim rather than calling GetLdim, so the stored length is used instead of a
        ' fresh database lookup.
        LiType79.Li_79_34_39( _
            Me.data.Catalog, _
            Me.data.PartNo, _
            Me.data.dLdim, _
            objList)
    End Sub
#End Region
End Class
