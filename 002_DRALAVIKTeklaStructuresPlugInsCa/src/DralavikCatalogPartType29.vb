' Defines the type 29 catalog plug-in: GetEdim reads the E dimension for the selected part number
' from the catalog's dimension database, CheckValues accepts only catalog 2010 or none after the
' base checks pass, and CreatePart builds the part through Li29_OLD with the catalog, part number,
' E dimension and manual-insert flag from data.
Imports DRALAVIK.Utilities.Localization.TeklaStructuresLoc
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Logging.MsgBox
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird

<PluginAttribute("DRALAVIK_CATALOG_PART__TYPE_29")> _
<PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType29_1PropForm")> _
Public Class DralavikCatalogPartType29
  Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

  Sub New(data As StructuresBaseDataPartNoEdimBlockPos)
    MyBase.New(data)
  End Sub

  Public Overrides Function GetEdim() As Double
    Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType29(data.PartNo).E
  End Function

  ''' <summary>
  ''' Creates the type 29 part.
  ''' </summary>
  ''' <param name="objList">The list of created ModelObjects.</param>
  Public Overrides Sub CreatePart(objList As List(Of Tekla.Structures.Model.ModelObject))
    ' This uses Li29_OLD, whereas DralavikCatalogPartType29_2 calls Li29.
    Call LiType29.Li29_OLD(data.Catalog, data.PartNo, data.dEdim, data.ManualInsert, objList)
  End Sub

  Public Overrides Function CheckValues() As Boolean
    Dim result As Boolean
    result = MyBase.CheckValues
    If result = False Then
      Return False
    End If

    ' Or evaluates both comparisons; a catalog such as "2011" yields False even when the base
    ' checks pass.
    Return (data.Catalog.Equals("2010") Or data.Catalog.Equals(""))
  End Function

End Class
