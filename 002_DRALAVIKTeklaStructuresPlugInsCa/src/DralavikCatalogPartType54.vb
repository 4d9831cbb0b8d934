''' <summary>
''' Works like the type 53 part, except that CreatePart also passes the ManualInsert flag from data,
''' so LiType54.Li54 gets the catalog, part number, that flag and the list to fill.
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_54"), _
Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType54PropForm")> _
Public Class DralavikCatalogPartType54

    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE54..19"
    End Function
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Call LiType54.Li54(Me.data.Catalog, Me.data.PartNo, Me.data.ManualInsert, objList)
    End Sub
End Class
