Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Catalog.ThreeD.Database

''' <summary>
''' Accepts any catalog edition the base check allows.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_16_15")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType16_15PropForm")> _
Public Class DralavikCatalogPartType16_15
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


    ''' <summary>
    ''' Passes the input data to the base class; the other members read Catalog, PartNo and dEdim
    ''' from it.
    ''' </summary>
    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub


    ''' <summary>
    ''' Returns the fixed key "TYPE16..15", the same key DralavikCatalogPartType16 returns.
    ''' </summary>
    Public Overrides Function GetTypschluessel() As String
        Return "TYPE16..15"
    End Function


    ''' <summary>
    ''' Picks the catalog database by data.Catalog, then fetches the TYPE16 record for data.PartNo
    ''' from it.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        Dim typeData As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE16
        ' The record's e is the returned edim.
        typeData = modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType16(data.PartNo)
        Return typeData.e
    End Function


    ''' <summary>
    ''' Hands the part creation to LiType16.Li16 with the catalog, part number and dEdim, passing
    ''' objList along as given.
    ''' </summary>
    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType16.Li16(data.Catalog, data.PartNo, data.dEdim, objList)

    End Sub

End Class

''' <summary>
''' Identical to DralavikCatalogPartType16_15, with the same dialog and key, except that CheckValues
''' also restricts the catalog edition.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_16")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType16_15PropForm")> _
Public Class DralavikCatalogPartType16
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos


    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub


    Public Overrides Function GetTypschluessel() As String
        Return "TYPE16..15"
    End Function


    ''' <summary>
    ''' Does the same lookup as DralavikCatalogPartType16_15.GetEdim.
    ''' </summary>
    Public Overrides Function GetEdim() As Double
        Dim typeData As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE16
        typeData = modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType16(data.PartNo)
        Return typeData.e
    End Function


    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType16.Li16(data.Catalog, data.PartNo, data.dEdim, objList)

    End Sub

    ''' <summary>
    ''' For example, if the base check passes, Catalog "2011" gives False, while "2010" or "" gives
    ''' True.
    ''' </summary>
    Public Overrides Function CheckValues() As Boolean
        Dim retVal As Boolean = MyBase.CheckValues

        If Not retVal Then
            Return False
        End If
        ' Accepts only catalog edition 2010 or an empty catalog; base checks run first, so their
        ' failure rejects any edition.
        Return (data.Catalog.Equals("2010") Or _
                data.Catalog.Equals(""))
    End Function

End Class

''' <summary>
''' Follows the same pattern as the TYPE16..15 plug-ins and uses the same dialog class. It differs
''' in its key, "TYPE16..25", and in reading edim through the TYPE16_25 lookup.
''' </summary>
<Plugin("DRALAVIK_CATALOG_PART__TYPE_16_25")> _
<PluginUserInterface("DRALAVIK.TeklaStructures.PlugIns.Catalog.LiType16_15PropForm")> _
Public Class DralavikCatalogPartType16_25
    Inherits DralavikCatalogPluginBasePartnoEdimBlockPos

    Public Sub New(ByVal data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub

    Public Overrides Function GetTypschluessel() As String
        Return "TYPE16..25"
    End Function

    Public Overrides Function GetEdim() As Double
        ' Does the lookup and the field access in one expression, calling LiDB_GetType16_25 rather
        ' than LiDB_GetType16.
        Return modVelvavex4TsDb.DimDataDb(data.Catalog).LiDB_GetType16_25(data.PartNo).e
    End Function

    ''' <summary>
    ''' Makes the same Li16 call as the other two classes, so only the key and the edim source set
    ''' this plug-in apart.
    ''' </summary>
    Public Overrides Sub CreatePart(ByVal objList As List(Of ModelObject))
        LiType16.Li16(data.Catalog, data.PartNo, data.dEdim, objList)
    End Sub

End Class
