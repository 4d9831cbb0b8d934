''' <summary>
''' Plugin class to create a catalog component of type 42
''' </summary>
''' <remarks>TYPE 42</remarks>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_42")>
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType42PropForm")>
Public Class DralavikCatalogPartType42
    Inherits DralavikCatalogPluginBasePartno

#Region "Constructors"

    ''' <summary>
    ''' Type42-Plugin constructor via part number data
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        ' All set-up is left to the base class. CreatePart then builds the part only from
        ' data.Catalog and data.PartNo, passing objList on to LiType42.Li42.
        MyBase.New(data)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Create the component in Tekla Structures model
    ''' </summary>
    ''' <param name="objList">List of modeled components</param>
    ''' <remarks></remarks>
    Public Overrides Sub CreatePart(ByVal objList As Generic.List(Of Tekla.Structures.Model.ModelObject))

        ' create part
        LiType42.Li42(data.Catalog, data.PartNo, objList)

    End Sub

#End Region

End Class
