' Registers the type 76 catalog plug-in, paired with the LiType76PropForm dialog. It builds the
' part by passing the catalog, the part number and the object list to LiType76.Li76.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.TeklaStructures.Catalog.PostProcessing

<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType76PropForm")> _
<Plugin("DRALAVIK_CATALOG_PART__TYPE_76")> _
Public Class DralavikCatalogPartType76
    Inherits DralavikCatalogPluginBasePartno

    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub

    ''' <summary>
    ''' Replaces the inherited key with a fixed constant. The type 75 plug-in does not override
    ''' this, so it keeps the base value.
    ''' </summary>
    Public Overrides Function GetTypschluessel() As String
        Return "TYPE76001[1234]"
    End Function

    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        ' The trailing 0.0 is hard-coded, so every part from this plug-in gets the same value.
        LiType76.Li76(data.Catalog, data.PartNo, objList, 0.0)
    End Sub

End Class
