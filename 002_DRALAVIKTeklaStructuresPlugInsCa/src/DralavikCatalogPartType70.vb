''' <summary>
''' The plugin name identifies this part type in the model, and the interface string is read as a
''' full type name, so renaming a form class or namespace needs a matching edit here.
''' </summary>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_70"), _
 Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType70PropForm")>
Public Class DralavikCatalogPartType70
    Inherits DralavikCatalogPluginBasePartno

    ''' <summary>
    ''' Create a new instance of this part type.
    ''' </summary>
    ''' <param name="data">The data used to create this part.</param>
    Public Sub New(ByVal data As StructuresBaseDataPartNo)
        MyBase.New(data)
    End Sub


    ''' <summary>
    ''' Creates a part type 70 and adds it to the list of objects.
    ''' </summary>
    ''' <param name="objList">The list to add this part to.</param>
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        'call the create method in type 70 with the catalog and part number
        LiType70.Li70(data.Catalog, data.PartNo, objList)
    End Sub
End Class
