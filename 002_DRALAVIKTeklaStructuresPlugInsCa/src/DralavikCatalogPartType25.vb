' Defines a Tekla Structures plugin for type-25 catalog parts: it reads the part's dimension from
' the catalog database and hands part creation to LiType25.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Localization

<Plugin("DRALAVIK_CATALOG_PART__TYPE_25")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType25PropForm")> _
Public Class DralavikCatalogPartType25
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetEdim() As Double
        ' The dimension is the x value of this part number's type-25 record in the catalog's
        ' database.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType25(data.PartNo).x
    End Function

    ''' <summary>
    ''' Passes the stored data.dEdim, not a fresh GetEdim result, to LiType25.Li25, together with
    ''' the catalog, the part number and the caller's objList.
    ''' </summary>
    Public Overrides Sub CreatePart(objList As List(Of ModelObject))
        LiType25.Li25(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub


End Class
