Imports DRALAVIK.Catalog.ThreeD.Database
Imports Tekla.Structures.Model

''' <summary>Tekla Structures-Plugin für den DRALAVIK-Katalog.
''' </summary>
''' <remarks>
''' Konstanthänger Baureihe 79.
''' </remarks>
<Tekla.Structures.Plugins.Plugin("DRALAVIK_CATALOG_PART__TYPE_79_17")> _
<Tekla.Structures.Plugins.PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType79_17PropForm")> _
Public Class DralavikCatalogPartType79_17
    Inherits DralavikCatalogPluginBasePartnoEdimLdim

    ''' <summary>Neuinstanzierung.
    ''' </summary>
    ''' <param name="data">Verweis auf die Datencontainerklasse; die Eigenschaft wird initialisiert.</param>
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimLdim)

        MyBase.New(data)

    End Sub

    ''' <summary>Zugehörige Verwendungsschlüssel für ModelHome.
    ''' </summary>
    Public Overrides Function GetTypschluessel() As String

        Return "TYPE79..[12]7"

    End Function

    ''' <summary>Default-Ldim abfragen.
    ''' </summary>
    Public Overrides Function GetLdim() As Double

        ' The Ldim default is the Lmax of the catalog row looked up for data.PartNo.
        Return DimDataDb(data.Catalog).LiDB_GetType79_19(data.PartNo, 1.0).Lmax

    End Function

    ''' <summary>Default-Edim abfragen.
    ''' </summary>
    Public Overrides Function GetEdim() As Double

        ' The Edim default is the e value of the same lookup that GetLdim uses.
        Return DimDataDb(data.Catalog).LiDB_GetType79_19(data.PartNo, 1.0).e

    End Function

    ''' <summary>Teil 79/17 erstellen.
    ''' </summary>
    ''' <param name="objList">Objektliste, immer als Parameter durchreichen und auch dessen Identität nicht ändern!</param>
    ''' <remarks>Neue, vom Plugin erstellte 3D- oder andere Objekte oder die übergebene Liste, falls im Bearbeitungsmodus, in die Liste objList eintragen!</remarks>
    Public Overrides Sub CreatePart(ByVal objList As List(Of Tekla.Structures.Model.ModelObject))

        ' Pass objList itself and do not replace it, because created objects must be added to this
        ' same list instance.
        LiType79.Li_79_17(data.Catalog, data.PartNo, data.dEdim, data.dLdim, objList)

    End Sub

End Class
