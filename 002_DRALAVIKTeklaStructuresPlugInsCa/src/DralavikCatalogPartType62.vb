Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model
Imports DRALAVIK.TeklaStructures.Constants
Imports DRALAVIK.TeklaStructures.Model


''' <summary>
''' Must name LiType62PropForm exactly, namespace included, because the string is not checked when
''' compiling.
''' </summary>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType62PropForm")> _
<Plugin("DRALAVIK_CATALOG_PART__TYPE_62")> _
Public Class DralavikCatalogPartType62
    Inherits DralavikCatalogPluginBasePartno

#Region "constructor"
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub
#End Region

    ''' <summary>create the part by calling Li62 with catalog and part number</summary>
    ''' <remarks>Required for Tekla plugin, don't implement for MissionControl</remarks>
    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        ' Catalog and part number come from the stored plugin data; objList goes to Li62
        ' unchanged.
        LiType62.Li62(data.Catalog, data.PartNo, objList)
    End Sub
End Class
