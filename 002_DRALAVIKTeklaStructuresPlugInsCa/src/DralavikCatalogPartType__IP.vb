' Registers a catalog part plug-in with Tekla Structures, bound by its attributes to a plug-in
' name and to a property form class named by string. The constructor hands its input data to the
' base class, and CreatePart passes that data's catalog, part number and pipe diameter to
' LiType__IP.Li__IP together with the caller's object list.
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird
Imports Tekla.Structures.Plugins

' ----------------------------------------------------------------------------------------------------------------------------
''' <summary>
''' Der dynamische Katalog-Bauteil
''' </summary>
''' <remarks></remarks>

<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType__IPPropForm")> _
<PluginAttribute("DRALAVIK_CATALOG_PART__TYPE__IP")> _
Public Class DralavikCatalogPartType__IP
    Inherits DralavikCatalogPluginBasePartnoPipe


    Public Sub New(ByVal data As StructuresBaseDataPartNoPipe)
        MyBase.New(data)
    End Sub
    ' ------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Der Typschlüssel für dieses Element
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetTypschluessel() As String
        ' The same literal key is returned on every call, whatever the instance data holds.
        Return "TYPE[34].....-IP"
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' The caller's list goes on unchanged as the last argument, and this method does nothing
        ' else with it.
        LiType__IP.Li__IP(data.Catalog, data.PartNo, data.PipeDiameter, objList)
    End Sub


End Class
