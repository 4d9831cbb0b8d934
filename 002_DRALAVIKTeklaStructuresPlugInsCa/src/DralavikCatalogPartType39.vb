Imports Tekla.Structures.Plugins

''' <summary>
''' Klasse       : DralavikCatalogPartType39
''' Bereich      : NorleTec.dll
''' Beschreibung : Pluginklasse für Part Typ 39
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_39")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType39PropForm")>
Public Class DralavikCatalogPartType39
    Inherits DralavikCatalogPluginBasePartnoEdim

#Region "Constructors"

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub

#End Region

#Region "overrides"

    Public Overrides Function GetEdim() As Double
        ' Returns E_mid of the type 39 record for data.PartNo.
        Return DimDataDb(data.Catalog).LiDB_GetType39(data.PartNo).E_mid
    End Function

    Public Overrides Sub CreatePart(objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Uses the stored data.dEdim here rather than calling GetEdim.
        LiType39.Li39(data.Catalog, data.PartNo, objList, data.dEdim)
    End Sub

#End Region

End Class
