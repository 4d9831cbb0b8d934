' Defines the type-45 catalog part plugin, which the attributes link to the LiType45PropForm
' dialog. The length is read from the type-45 table for the current part number. Part creation
' passes the catalog, part number, output list, pipe diameter and length to Li45.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType45PropForm"),
Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_45")>
Public Class DralavikCatalogPartType45
    Inherits DralavikCatalogPluginBasePartnoLdimPipeDia

#Region "Construction"
    '''<summary>
    ''' Initializes a new instance of the DralavikCatalogPartType45 class.
    '''</summary>
    Public Sub New(data As StructuresBaseDataPartNoLdimPipeDia)
        MyBase.New(data)
    End Sub
#End Region

#Region "methods"
    Public Overrides Function GetLdim() As Double
        ' The lookup uses data.Catalog to select the database, passes data.PartNo with the
        ' argument 1, and returns the row's l field.
        Return DimDataDb(data.Catalog).LiDB_GetType45(data.PartNo, 1).l
    End Function

    Public Overrides Sub CreatePart(objList As List(Of Tekla.Structures.Model.ModelObject))
        ' The length comes from the stored data.dLdim rather than from a new GetLdim lookup.
        Li45(data.Catalog, data.PartNo, objList, data.dPipeDia, data.dLdim)
    End Sub
#End Region

End Class
