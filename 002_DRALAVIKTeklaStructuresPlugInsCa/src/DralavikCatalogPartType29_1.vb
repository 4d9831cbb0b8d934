' Tekla plug-in for catalog part type 29_1, built the same way as the type-28 plug-in. It takes E
' from the catalog database and passes the stored dEdim and manual-insert flag to LiType29.Li29 to
' create the part.
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

<PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_29_1"), PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType29_1PropForm")>
Public Class DralavikCatalogPartType29_1
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetEdim() As Double
        ' Reads the Type 29 record.
        Return DimDataDb(data.Catalog).LiDB_GetType29(data.PartNo).E
    End Function

    Public Overrides Sub CreatePart(ByVal objList As Generic.List(Of ModelObject))
        LiType29.Li29(data.Catalog, data.PartNo, data.dEdim, data.ManualInsert, objList)
    End Sub
End Class
