' Defines the Tekla Structures plugin for catalog type 4200. Part creation hands the catalog, part
' number and pipe diameter, all held in the base class's data, to LiType42.Li_42_00 along with the
' caller's object list.
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model

''' <summary>
''' Rohrbock fest
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_4200")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType4200PropForm")>
Public Class DralavikCatalogPartType4200
    Inherits DralavikCatalogPluginBasePartnoPipe

    Public Sub New(ByVal data As StructuresBaseDataPartNoPipe)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        ' This key matches the TYPE_4200 suffix of the plugin name registered above.
        Return "TYPE4200"
    End Function

    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))
        LiType42.Li_42_00(Me.data.Catalog, Me.data.PartNo, Me.data.PipeDiameter, objList)
    End Sub

End Class
