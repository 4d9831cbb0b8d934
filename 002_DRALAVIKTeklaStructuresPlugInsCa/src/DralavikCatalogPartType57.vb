' Registers a Tekla plugin for catalog part type 57. Its CreatePart passes the catalog, part
' number and manual-insert flag from the base-class data to LiType57.Li57.
Imports Tekla.Structures.Model

<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_57"), Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType57PropForm")> _
Public Class DralavikCatalogPartType57 : Inherits DralavikCatalogPluginBasePartno
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    ''' <summary>
    ''' Overrides the base class's type key with a fixed value for this part type.
    ''' </summary>
    Public Overrides Function GetTypschluessel() As String
        Return "TYPE57..11"
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Both trailing arguments are passed as zero.
        LiType57.Li57(Me.data.Catalog, Me.data.PartNo, Me.data.ManualInsert, objList, 0, 0)
    End Sub
End Class
