' Tekla Structures plug-in for catalog part type 35, bound to its property form; building the part
' is left entirely to LiType35.Li35.
Option Strict On
Option Explicit On

Imports Tekla.Structures.Plugins
Imports T = Tekla.Structures.Model

<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType35PropForm")> _
<Plugin("DRALAVIK_CATALOG_PART__TYPE_35")> _
Public Class DralavikCatalogPartType35
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of T.ModelObject))
        ' Catalog and part number come from the data given to the constructor.
        LiType35.Li35(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub
End Class
