' Registers a Tekla Structures plug-in with the dialog named in its interface attribute; its
' CreatePart hands the stored catalog and part number to LiType64.Li64.
Option Strict Off
Imports Tekla.Structures.Dialog

<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_64")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType64PropForm")> _
Public Class DralavikCatalogPartType64
    Inherits DralavikCatalogPluginBasePartno
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' objList is a shared reference, so any objects Li64 adds to it are visible to the caller.
        LiType64.Li64(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub

End Class
