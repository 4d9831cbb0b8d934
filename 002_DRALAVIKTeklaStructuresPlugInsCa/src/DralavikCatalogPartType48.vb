Imports System
Imports System.Collections.Generic

Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Utilities

Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Plugins

'-----------------------------------------------------------------------------
''' <summary>
''' catalog component creator for DRALAVIK 3D catalog parts
''' </summary>
'-----------------------------------------------------------------------------
<Plugin("DRALAVIK_CATALOG_PART__TYPE_48")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType48PropForm")> _
Public Class DralavikCatalogPartType48
    Inherits DralavikCatalogPluginBasePartnoLdim

	'--------------------------------------------------------------------------------------------------
	''' <summary>
	''' default constructor
	''' </summary>
	''' <param name="data">The data.</param>
	'--------------------------------------------------------------------------------------------------
	Public Sub New(ByVal data As StructuresBaseDataPartNoLdim)
		MyBase.New(data)
	End Sub

    Public Overrides Function GetLdim() As Double
		' Only the length field l of the lookup result is returned.
		Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType48(data.PartNo, 1.0#).l
	End Function

    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
		' The length comes from data.dLdim as stored in the dialog data; GetLdim is not called
		' here.
		LiType48.Li48(data.Catalog, data.PartNo, objList, 0.0#, data.dLdim)
	End Sub
End Class
