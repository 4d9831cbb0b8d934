Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType19
Imports DRALAVIK.TeklaStructures.PlugIns.Common.Internal
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

''' <summary>
''' The string must equal the dialog form's full type name; renaming that form breaks the link.
''' </summary>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType19_17PropForm")>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_19_17")>
Public Class DralavikCatalogPartType19_17
	Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


	''' <summary>
	''' The data object is handed to the base class, and the data member read by GetEdim and
	''' CreatePart comes from there.
	''' </summary>
	Public Sub New(data As StructuresBaseDataPartNoEdimBlockPos)
		MyBase.New(data)
	End Sub

	''' <summary>
	''' Returns a fixed key string that is the same for every instance.
	''' </summary>
	Public Overrides Function GetTypschluessel() As String
		Return "TYPE19..[12]7"
	End Function

	''' <summary>
	''' Looks up the type-19 record for the current part number in the catalog's dimension database
	''' and returns its E value.
	''' </summary>
	Public Overrides Function GetEdim() As Double
		Return DimDataDb(data.Catalog).LiDB_GetType19(data.PartNo).E
	End Function

	''' <summary>
	''' Delegates to Li19 with data.dEdim rather than GetEdim, and passes the caller's list straight
	''' through.
	''' </summary>
	Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
		Li19(data.Catalog, data.PartNo, data.dEdim, objList)
	End Sub

End Class
