Imports Tekla.Structures.Plugins

''' <summary>
''' This plugin is registered under its own name, so it exists alongside DralavikCatalogPartType29.
''' </summary>
<PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_29_2")> _
<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType29_2PropForm")> _
Public Class DralavikCatalogPartType29_2
  Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

  Sub New(data As StructuresBaseDataPartNoEdimBlockPos)
    MyBase.New(data)
  End Sub

  Public Overrides Function GetEdim() As Double
    Dim Li29 As DRALAVIK.Catalog.ThreeD.Database.Database.CustomPart3DdataDB
    Li29 = modVelvavex4TsDb.DimDataDb(data.Catalog)
    Return Li29.LiDB_GetType29(data.PartNo).E
  End Function

  ''' <summary>
  ''' Creates the type 29 part.
  ''' </summary>
  ''' <param name="objList">The list of created ModelObjects.</param>
  Public Overrides Sub CreatePart(objList As List(Of Tekla.Structures.Model.ModelObject))
    ' This calls Li29, not the Li29_OLD used by DralavikCatalogPartType29.
    Call LiType29.Li29(data.Catalog, data.PartNo, data.dEdim, data.ManualInsert, objList)
  End Sub
End Class
