Imports DRALAVIK.TeklaStructures.PlugIns.SelectorPlugIn
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports Tekla.Structures
Imports Tekla.Structures.Dialog
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird

''' <summary>
''' The PluginUserInterface string must name the dialog's full type, including namespace, or the
''' dialog cannot be found.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_202")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType202PropForm")>
Public Class DralavikCatalogPartType202
    Inherits DralavikCatalogPluginBasePartnoEdimBotCon


    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBotCon)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE20.2.."
    End Function

    Public Overrides Function GetEdim() As Double
        ' Reads the catalog's 20.2 row for this exact part number and returns its e value, which
        ' becomes the part's E dimension.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType202(data.PartNo).e
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Builds the part from the catalog, part number, stored E dimension and bottom-connection
        ' flag, adding the created model objects to objList.
        LiType20.Li_20_2(data.Catalog, data.PartNo, data.dEdim, data.bWithBottomCon, objList)
    End Sub

End Class

''' <summary>
''' Type 20.9 opens the same dialog as type 20.2, but its base class and data carry no
''' bottom-connection flag.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_209")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType202PropForm")>
Public Class DralavikCatalogPartType209
    Inherits DralavikCatalogPluginBasePartnoEdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE20.9.."
    End Function

    ''' <summary>
    ''' Li_20_9 builds the part from the 20.2 row of the same size (3rd digit 2), whose e this is.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        ' Keeps the first three and last two characters of the part number and puts "2" between
        ' them, so a six-character "ABC9DE" looks up "ABC2DE".
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType202(Left(data.PartNo, 3) & "2" & Right(data.PartNo, 2)).e
    End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Unlike type 20.2, no bottom-connection flag is passed to the builder.
        LiType20.Li_20_9(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub

End Class
