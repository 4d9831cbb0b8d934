' Tekla Structures plugin for one catalog part type. It returns a fixed type key, reads the e
' dimension from the part number's TYPE16 catalog record, and builds the part through
' LiType16.Li16, adding the created objects to the caller's list.
Imports Tekla.Structures.Dialog
Imports Tekla.Structures.Geometry3d
Imports DRALAVIK.TeklaStructures.Utilities
Imports DRALAVIK.Utilities.Localization.Formatting
Imports System.Math
Imports Tekla.Structures.Model
Imports Tekla.Structures.CatalogInterface
Imports DRALAVIK.Utilities.Localization
Imports Tekla.Structures.ModelInternal
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD

''' <summary>
''' Tekla binds the dialog to the form class named here and stores the plugin in the model under the
''' Plugin attribute's name.
''' </summary>
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType16_9PropForm")>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_16_9")>
Public Class DralavikCatalogPartType16_9
  Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

  Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
    MyBase.New(data)
  End Sub

  Public Overloads Overrides Function GetTypschluessel() As String
    Return "TYPE16...9"
  End Function

  Public Overloads Overrides Function GetEdim() As Double
    ' Reads field e of the TYPE16 record for data.PartNo.
    Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType16(data.PartNo).e
  End Function

  Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
    ' Builds from data.dEdim, the value held in the plugin data, rather than a fresh catalog read
    ' through GetEdim.
    LiType16.Li16(data.Catalog, data.PartNo, data.dEdim, objList)
  End Sub

End Class
