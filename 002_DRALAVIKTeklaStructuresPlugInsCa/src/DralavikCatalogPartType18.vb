' Tekla Structures plugin tied to LiType18PropForm. GetEdim reads E from the catalog's type-18
' record for the part number, and CreatePart has LiType18.Li18 build the part into the supplied
' object list.
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Utilities.Logging

<Plugin("DRALAVIK_CATALOG_PART__TYPE_18"), _
PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType18PropForm")> _
Public Class DralavikCatalogPartType18

   Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


#Region " Constructor "

   Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
      MyBase.New(data)
   End Sub

#End Region

   Public Overrides Function GetEdim() As Double
      Return DimDataDb(data.Catalog).LiDB_GetType18(data.PartNo).E
   End Function


   ''' <summary>
   ''' Passes data.dEdim rather than calling GetEdim, so the dimension held in the data drives the
   ''' build.
   ''' </summary>
   Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
      LiType18.Li18(data.Catalog, data.PartNo, data.dEdim, objList)
   End Sub

End Class
