' Registers a catalog plugin for database type key TYPE79..11 that also carries edge and length
' dimensions. GetEdim and GetLdim read e and Lmax from one database record for the part number.
' CreatePart builds the part from the dimensions stored in data, not from those lookups.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Model


<Plugin("DRALAVIK_CATALOG_PART__TYPE_79_11"), PluginUserInterfaceAttribute("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_11PropForm")>
Public Class DralavikCatalogPartType79_11
    Inherits DralavikCatalogPluginBasePartnoEdimLdim

#Region "Konstruktoren"
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimLdim)
        MyBase.New(data)
    End Sub
#End Region

#Region "Überschriebene Funktionen"
    Public Overrides Function GetTypschluessel() As String
        'Bauteildatenbank-Typschluessel
        Return "TYPE79..11"
    End Function

    ''' <summary>
    ''' Looks up the record for data.PartNo in the catalog's dimension database with factor 1.0 and
    ''' returns its Lmax.
    ''' </summary>
    Public Overrides Function GetLdim() As Double
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType79_11(data.PartNo, 1.0).Lmax
    End Function

    ''' <summary>
    ''' Makes the same lookup as GetLdim but returns the record's e value, so both defaults come
    ''' from one row.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType79_11(data.PartNo, 1.0).e
    End Function
    ''' <summary>
    ''' Uses data.dLdim and data.dEdim, so any values the user edited win over the database
    ''' defaults.
    ''' </summary>
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        LiType79.Li_79_11(data.Catalog, data.PartNo, data.dLdim, data.dEdim, objList)
    End Sub

#End Region

End Class
