''' <summary>
''' A part for Catalog TYPE 30
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_30")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType30PropForm")> _
Public Class DralavikCatalogPartType30
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    ''' <summary>
    ''' Returns the default edim by indexing the dimension tables by data.Catalog, reading the TYPE
    ''' 30 record for data.PartNo and taking its E_mid value.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType30(data.PartNo).E_mid
    End Function

    ''' <summary>
    ''' Hands all geometry work to LiType30.Li30, passing the catalog, part number, current
    ''' data.dEdim and the caller's object list.
    ''' </summary>
    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        LiType30.Li30(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub
End Class
