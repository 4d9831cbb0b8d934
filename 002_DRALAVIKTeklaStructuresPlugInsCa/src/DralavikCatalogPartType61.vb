Option Explicit On
Option Strict On

Imports System.Collections.Generic
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model
Imports DRALAVIK.TeklaStructures.Constants
Imports DRALAVIK.TeklaStructures.Model


''' <summary>
''' The dialog is named by a string, so renaming or moving LiType61PropForm breaks this link without
''' any compile error.
''' </summary>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType61PropForm")> _
<Plugin("DRALAVIK_CATALOG_PART__TYPE_61")> _
Public Class DralavikCatalogPartType61
    Inherits DralavikCatalogPluginBasePartno

#Region "constructor"
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub
#End Region

    ''' <summary>create the part by calling Li61 with catalog and part number</summary>
    ''' <remarks>Required for Tekla plugin, don't implement for MissionControl</remarks>
    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        ' Catalog and part number come from the stored plugin data; objList goes to Li61
        ' unchanged.
        LiType61.Li61(data.Catalog, data.PartNo, objList)
    End Sub

End Class
