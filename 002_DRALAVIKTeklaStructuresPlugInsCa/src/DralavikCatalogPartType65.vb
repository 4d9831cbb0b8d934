' Registers a Tekla Structures plugin for catalog parts keyed "TYPE65, 66 & 67", supplying the
' catalog l-value as length, a default length on first initialisation and part creation through
' LiType65.Li65 with the current catalog, part number and length.
Imports System.Collections.Generic
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports Tekla.Structures.Catalogs
<Plugin("DRALAVIK_CATALOG_PART__TYPE_65")>
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType65PropForm")>
Public Class DralavikCatalogPartType65
    Inherits DralavikCatalogPluginBasePartnoEdim

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE65, 66 & 67"
    End Function

    Public Overrides Function GetEdim() As Double
        ' return the l-value from catalog
        Return modVelvavex4TsDb.DimDataDb(Me.data.Catalog).LiDB_GetType65(Me.data.PartNo).l
    End Function

    Protected Overrides Sub InitData()
        ' Evaluated before MyBase.InitData so the test is not affected by that call; an empty part
        ' number marks first initialisation, when dEdim is seeded from p1_L_min.
        Dim firstInit As Boolean = (Me.data.PartNo = "")
        MyBase.InitData()
        If firstInit Then
            Me.data.dEdim = CDbl(p1_L_min)
        End If
    End Sub

    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType65.Li65(Me.data.Catalog, Me.data.PartNo, Me.data.dEdim, objList)
    End Sub

End Class
