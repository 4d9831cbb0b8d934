''' <summary>
''' Registers a Tekla Structures plugin that uses the LiType53PropForm dialog. The base class holds
''' the data, and CreatePart passes its catalog and part number to LiType53.Li53, which fills the
''' given object list.
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_53"), _
 Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType53PropForm")> _
Public Class DralavikCatalogPartType53

    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        ' The key must be returned exactly as written, including the dots and the 19 suffix.
        Return "TYPE53..19"
    End Function
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Call LiType53.Li53(Me.data.Catalog, Me.data.PartNo, objList)
    End Sub
End Class
