' Tekla Structures plug-in registered under the name in its Plugin attribute, using the named form
' as its dialog; when asked to create the part, it passes the catalog and part number from the
' constructor's data, with the caller's object list, to LiType36.Li_3L.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.PluginSelector

<Plugin("DRALAVIK_CATALOG_PART__TYPE_3L")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType3LPropForm")>
Public Class DralavikCatalogPartType3L
    Inherits DralavikCatalogPluginBasePartno

#Region " constructor "
    Public Sub New(data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub
#End Region

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' create the part in the 3D model
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        ' Catalog and part number come from the data given to the constructor, so that data must
        ' be set before this runs.
        LiType36.Li_3L(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub
End Class
