' Tekla Structures plugin base classes that place one catalog part at a picked point, plus data
' classes whose attributed fields hold the dialog values. When the constructor gets no part
' number, InitData looks up this class's type key in the DralavikTypes table and takes the first
' listed type as the default. Each derived level overrides InitData and CheckValues: it calls the
' base first and then fills its own field. Run validates through CheckValues and lets the subclass
' fill a list in CreatePart. It then merges every extra part into the first one as a boolean add.
' Each subclass shadows data with a more specific type over the one shared fdata field.
Imports TSM = Tekla.Structures.Model
Imports TSMUI = Tekla.Structures.Model.UI
Imports TSG = Tekla.Structures.Geometry3d
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Dialog.UIControls
Imports Tekla.Structures.Plugins
Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Utilities.Localization
Imports System.Data.Common
Imports DRALAVIK.Catalog.ThreeD.Database

''' <summary>
''' Basisklasse aller Plugins für Basisobjekte
''' </summary>
Public MustInherit Class DralavikCatalogPluginBasePartno
    Inherits Tekla.Structures.Plugins.PluginBase

    ''' <summary>
    ''' Connection to the running model; Run creates nothing unless it reports a connection.
    ''' </summary>
    Protected model As Tekla.Structures.Model.Model
    ''' <summary>
    ''' Every derived data property returns this same field typed as its own data class, so the
    ''' object given to the constructor must be of the most derived data class.
    ''' </summary>
    Protected fdata As StructuresBaseDataPartNo


#Region "Parameter aus LiDB_GetTypeNoList"
    ''' <summary>
    ''' These untyped defaults come from column 0 of the LiDB_GetTypeNoList table, rows 0 to 6 in
    ''' the order declared. They are filled only when InitData runs, which means only for a new
    ''' part, and derived InitData overrides read the minimums.
    ''' </summary>
    Protected p1_TypNr
    Protected p1_BlockPos_min
    Protected p1_BlockPos_max
    Protected p1_E_min
    Protected p1_E_max
    Protected p1_L_min
    Protected p1_L_max
#End Region


    ''' <summary>
    ''' Erzeugen des Katalogteiles
    ''' </summary>
    ''' <param name="objList">Liste der erzeugten Objekte</param>
    Public MustOverride Sub CreatePart(objList As List(Of Tekla.Structures.Model.ModelObject))


    ''' <summary>
    ''' Loads the "2020" catalog assembly and the profile names but leaves model and fdata unset.
    ''' </summary>
    Sub New()
        InitAssemblyLoader("2020")
        Draw3Dobjects.GetProfileNames()
    End Sub

    Public ReadOnly Property data As StructuresBaseDataPartNo
        Get
            Return fdata
        End Get
    End Property

    ''' <summary>
    ''' An empty part number means a new part, so the "2020" catalog is loaded. model and fdata must
    ''' be assigned before InitData, because InitData reads and writes through data.
    ''' </summary>
    Sub New(data As StructuresBaseDataPartNo)
        Dim sCatalog = data.Catalog

        If (data.PartNo Is Nothing) Or (data.PartNo = "") Then
            sCatalog = "2020"
        End If
        InitAssemblyLoader(sCatalog)
        Draw3Dobjects.GetProfileNames()
        model = New TSM.Model
        fdata = data
        If (data.PartNo Is Nothing) Or (data.PartNo = "") Then
            InitData()
        End If

    End Sub
    Protected ReadOnly Property Typschluessel
        Get
            Return GetTypschluessel()
        End Get
    End Property

    ''' <summary>
    ''' The class name must contain "TYPE", e.g. DralavikCatalogPartType11 gives "TYPE11".
    ''' Without it IndexOf returns -1 and Substring throws.
    ''' </summary>
    Public Overridable Function GetTypschluessel() As String
        ' IndexOf finds the first occurrence of TYPE, and the key runs from there to the end of
        ' the name, e.g. from index 19 in DRALAVIKCATALOGPARTTYPE11.
        Dim sTypSchluessel$ = Me.GetType().Name.ToUpper()
        Dim pos% = sTypSchluessel.IndexOf("TYPE")
        sTypSchluessel = sTypSchluessel.Substring(pos)
        Return sTypSchluessel
    End Function
    ''' <summary>
    ''' Picks the catalog defaults for a new part. It reads only the first matching row of
    ''' DralavikTypes, expands it with LiDB_GetTypeNoList and copies the first entry into the p1
    ''' fields and PartNo.
    ''' </summary>
    Protected Overridable Sub InitData()

        ' Set before DimDataDb(data.Catalog) is used below, so the query always goes to the "2020"
        ' catalog.
        fdata.Catalog = "2020"

        ' Doubling single quotes keeps the type key a single SQL string literal, e.g. O'X becomes
        ' 'O''X'.
        Dim sSQLcmd$ = "SELECT * FROM DralavikTypes where ( TypSchluessel = '" + Replace(CStr(Typschluessel), "'", "''") + "' )"

        Try
            Using cmd As DbCommand = DimDataDb(data.Catalog).CreateDbCommandObject(sSQLcmd)
                Using reader As DbDataReader = DimDataDb(data.Catalog).CreateDbDataReader(cmd)
                    If (reader.HasRows) Then
                        If (reader.Read()) Then


                            '******SPECIAL*****, alle auf ersten fall(defaultfall) einstellen

                            Dim LiTable As Object = DimDataDb(data.Catalog).LiDB_GetTypeNoList(reader("TypSchluessel"), reader("TabName"), reader("BlockPos"), reader("Edim"), reader("Ldim"), -1.0)
                            ' Column 0 is the first listed type; rows hold its number, then the
                            ' block position, E and L ranges as minimum and maximum.
                            p1_TypNr = LiTable(0, 0)
                            p1_BlockPos_min = LiTable(1, 0)
                            p1_BlockPos_max = LiTable(2, 0)
                            p1_E_min = LiTable(3, 0)
                            p1_E_max = LiTable(4, 0)
                            p1_L_min = LiTable(5, 0)
                            p1_L_max = LiTable(6, 0)

                            ' Once set, later InitData overrides on this instance no longer see an
                            ' empty part number.
                            data.PartNo = p1_TypNr

                        End If
                    End If
                End Using

            End Using

        Catch ex As Exception
            ' The error is only shown, so PartNo can stay empty and CheckValues then aborts the
            ' run.
            MsgBox(ex.Message, MsgBoxStyle.SystemModal)
        End Try


    End Sub


    ''' <summary>
    ''' vorab UI Values für das Objekt bereitstellen
    ''' </summary>
    Public Overrides Function DefineInput() As System.Collections.Generic.List(Of Tekla.Structures.Plugins.PluginBase.InputDefinition)
        ' Returns exactly one point input, which Run reads back as Input(0).
        Dim lsInputs As New List(Of Tekla.Structures.Plugins.PluginBase.InputDefinition)
        Dim pnt As TSG.Point

        Dim p As New TSM.UI.Picker()
        pnt = p.PickPoint("Picke Punkt")

        lsInputs.Add(New Tekla.Structures.Plugins.PluginBase.InputDefinition(pnt))
        Return lsInputs

    End Function

    ''' <summary>
    ''' Base validation that derived overrides call first; they stop as soon as it returns False.
    ''' </summary>
    Public Overridable Function CheckValues() As Boolean
        If (IsDefaultValue(data.PartNo)) Or (data.PartNo = "") Then
            Tekla.Structures.Model.Operations.Operation.DisplayPrompt("Part number isn't correct - Aborting !")
            Return False
        End If

        ' A ManualInsert left at its default is stored as 1 before any part is created.
        If IsDefaultValue(fdata.ManualInsert) Then
            fdata.ManualInsert = 1
        End If

        Return True

    End Function

    ''' <summary>
    ''' Order: validate, check the model connection, hand over the material, let the subclass create
    ''' objects, then merge them into one part.
    ''' </summary>
    Public Overrides Function Run(Input As System.Collections.Generic.List(Of Tekla.Structures.Plugins.PluginBase.InputDefinition)) As Boolean
        Dim bSuccess As Boolean = False
        Dim oPoint As TSG.Point

        Try

            ' A failed check throws, and the catch below shows and rethrows it instead of
            ' returning False.
            If (CheckValues()) Then
                ' if the input type is point

                oPoint = Input(0).GetInput

                ' Without a model connection, Run returns False and creates nothing.
                If (model.GetConnectionStatus()) Then
                    ' Material is passed to the shared drawing helper before CreatePart runs.
                    Draw3Dobjects.PropMaterial = data.Material
                    Dim objList As New List(Of Tekla.Structures.Model.ModelObject)

                    CreatePart(objList)
                    ' With zero or one object nothing is merged. With three, items 1 and 2 each
                    ' become a boolean add on item 0 and are then deleted.
                    If objList.Count > 1 Then

                        Dim prev = objList(0) ' das Paert wo auf alle anderen addiert werden
                        For i As Integer = 1 To objList.Count - 1
                            Dim bp As New TSM.BooleanPart()
                            bp.Type = TSM.BooleanPart.BooleanTypeEnum.BOOLEAN_ADD
                            ' Every boolean's father is objList(0).
                            bp.Father = prev

                            ' Objects that are not parts are skipped and stay in the model
                            ' unchanged.
                            Dim p As TSM.Part = TryCast(objList(i), TSM.Part)
                            If (IsNothing(p)) Then
                                Continue For
                            End If

                            ' The class is set on the operative part before the boolean is
                            ' inserted.
                            p.Class = "BlOpCl"
                            bp.SetOperativePart(p)
                            bp.Insert()
                            ' The standalone copy is removed, so only objList(0) stays as a model
                            ' part and carries the others as booleans.
                            objList(i).Delete()

                        Next
                    End If

                    ' nur noch sagen, dass es funktioniert 

                    bSuccess = True
                End If

            Else
                Throw New Exception("DralavikCatalogPluginBase.Run : CheckValues returns False - no part created")
            End If

        Catch ex As Exception
            ' The full exception is shown and then rethrown to the caller, so bSuccess is never
            ' returned on failure.
            MsgBox(ex.ToString, MsgBoxStyle.SystemModal)
            Throw ' für aufrufende Funktion
        End Try
        Return bSuccess
    End Function


End Class

''' <summary>
''' Data class adding the E dimension, stored under the attribute name "edim".
''' </summary>
Public Class StructuresBaseDataPartNoEdim
    Inherits StructuresBaseDataPartNo

    <StructuresFieldAttribute("edim")>
    Public dEdim As Double

    Sub New()
    End Sub
End Class

''' <summary>
''' Level that adds the E dimension; subclasses supply GetEdim as the fallback value.
''' </summary>
Public MustInherit Class DralavikCatalogPluginBasePartnoEdim
    Inherits DralavikCatalogPluginBasePartno

    Public MustOverride Function GetEdim() As Double


    ''' <summary>
    ''' Shadows the base data property and returns the same fdata as this level's data class.
    ''' </summary>
    Public ReadOnly Property data As StructuresBaseDataPartNoEdim
        Get
            Return fdata
        End Get
    End Property

    Sub New(data As StructuresBaseDataPartNoEdim)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' bNewPart must be read before MyBase.InitData, which sets PartNo. With PartNo "", bNewPart is
    ''' True, the base fills p1_E_min and dEdim takes it. Reading it afterwards would give False. In
    ''' VB, a Nothing string also equals "".
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.dEdim = p1_E_min
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        ' An edim left at its default is replaced by the subclass's GetEdim value.
        If (IsDefaultValue(data.dEdim)) Then
            data.dEdim = GetEdim()
            Return True
        End If

        Return True
    End Function


End Class

''' <summary>
''' Data class adding the block position, stored as "blockpos".
''' </summary>
Public Class StructuresBaseDataPartNoEdimBlockPos
    Inherits StructuresBaseDataPartNoEdim

    <StructuresFieldAttribute("blockpos")>
    Public dBlockPos As Double

    Sub New()
    End Sub
End Class

Public MustInherit Class DralavikCatalogPluginBasePartnoEdimBlockPos
    Inherits DralavikCatalogPluginBasePartnoEdim


    Public ReadOnly Property data As StructuresBaseDataPartNoEdimBlockPos
        Get
            Return fdata
        End Get
    End Property

    ''' <summary>
    ''' Fallback block position used by CheckValues; subclasses may override it.
    ''' </summary>
    Public Overridable Function GetBlockPos() As Double
        Return 0.0
    End Function

    Sub New(data As StructuresBaseDataPartNoEdimBlockPos)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' Same order as the E level; it runs after that level's InitData, so a new part gets both
    ''' dEdim and dBlockPos from the minimums.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.dBlockPos = p1_BlockPos_min
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        ' A block position left at its default is replaced by GetBlockPos, which is 0.0 unless
        ' overridden.
        If (IsDefaultValue(data.dBlockPos)) Then
            data.dBlockPos = GetBlockPos()
            Return True
        End If

        Return True
    End Function


End Class

''' <summary>
''' Data class adding an L dimension to the E level, stored as "Ldim".
''' </summary>
Public Class StructuresBaseDataPartNoEdimLdim
    Inherits StructuresBaseDataPartNoEdim

    <StructuresFieldAttribute("Ldim")>
    Public dLdim As Double

    Sub New()
    End Sub
End Class

Public MustInherit Class DralavikCatalogPluginBasePartnoEdimLdim
    Inherits DralavikCatalogPluginBasePartnoEdim

    Public ReadOnly Property data As StructuresBaseDataPartNoEdimLdim
        Get
            Return fdata
        End Get
    End Property

    Public Overridable Function GetLdim() As Double
        Return 0.0
    End Function

    Sub New(data As StructuresBaseDataPartNoEdimLdim)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' Unlike the Ldim level built directly on the part number, a new part here gets an L dimension
    ''' of 0.0, not p1_L_min.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.dLdim = 0.0
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        If (IsDefaultValue(data.dLdim)) Then
            data.dLdim = GetLdim()
            Return True
        End If

        Return True
    End Function
    Public Overrides Sub CreatePart(ByVal objList As System.Collections.Generic.List(Of Global.Tekla.Structures.Model.ModelObject))

    End Sub

    Public Overrides Function GetEdim() As Double

    End Function
End Class

''' <summary>
''' Data class adding an L dimension directly to the part number level.
''' </summary>
Public Class StructuresBaseDataPartNoLdim
    Inherits StructuresBaseDataPartNo

    <StructuresFieldAttribute("Ldim")>
    Public dLdim As Double

    Sub New()
    End Sub
End Class

''' <summary>
''' L dimension level without E; subclasses must supply GetLdim.
''' </summary>
Public MustInherit Class DralavikCatalogPluginBasePartnoLdim
    Inherits DralavikCatalogPluginBasePartno


    Public ReadOnly Property data As StructuresBaseDataPartNoLdim
        Get
            Return fdata
        End Get
    End Property

    Public MustOverride Function GetLdim() As Double

    Sub New(data As StructuresBaseDataPartNoLdim)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' A new part gets p1_L_min; bNewPart is read before the base call sets PartNo.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.dLdim = p1_L_min
        End If
    End Sub
    ''' <summary>
    ''' An Ldim left at its default is replaced by the subclass's GetLdim value.
    ''' </summary>
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        If (IsDefaultValue(data.dLdim)) Then
            data.dLdim = GetLdim()
            Return True
        End If

        Return True
    End Function


End Class

''' <summary>
''' Data class adding a pipe diameter, stored as "PipeDiameter".
''' </summary>
Public Class StructuresBaseDataPartNoLdimPipeDia
    Inherits StructuresBaseDataPartNoLdim

    <StructuresFieldAttribute("PipeDiameter")>
    Public dPipeDia As Double

    Sub New()
    End Sub
End Class

Public MustInherit Class DralavikCatalogPluginBasePartnoLdimPipeDia
    Inherits DralavikCatalogPluginBasePartnoLdim


    Public ReadOnly Property data As StructuresBaseDataPartNoLdimPipeDia
        Get
            Return fdata
        End Get
    End Property


    Sub New(data As StructuresBaseDataPartNoLdimPipeDia)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' A new part starts with a pipe diameter of 0, after the Ldim level has filled dLdim.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.dPipeDia = 0
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        If (IsDefaultValue(data.dPipeDia)) Then
            data.dPipeDia = 0
            Return True
        End If

        Return True
    End Function


End Class


''' <summary>
''' Data class adding an integer bottom-connection flag, stored as "WithBottomCon".
''' </summary>
Public Class StructuresBaseDataPartNoEdimBotCon
    Inherits StructuresBaseDataPartNoEdim

    <StructuresFieldAttribute("WithBottomCon")>
    Public bWithBottomCon As Integer

    Sub New()
    End Sub
End Class

Public MustInherit Class DralavikCatalogPluginBasePartnoEdimBotCon
    Inherits DralavikCatalogPluginBasePartnoEdim


    Public ReadOnly Property data As StructuresBaseDataPartNoEdimBotCon
        Get
            Return fdata
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored flag converted to Double.
    ''' </summary>
    Public Overridable Function GetBotCon() As Double
        Return data.bWithBottomCon
    End Function
    Sub New(data As StructuresBaseDataPartNoEdimBotCon)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' New parts get a bottom connection of 1 after the E level has filled dEdim.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.bWithBottomCon = 1
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        ' A flag left at its default value also becomes 1 before the part is created.
        If IsDefaultValue(data.bWithBottomCon) Then
            data.bWithBottomCon = 1
        End If

        Return True
    End Function


End Class

''' <summary>
''' Data class holding a pipe diameter directly on the part number level.
''' </summary>
Public Class StructuresBaseDataPartNoPipe
    Inherits StructuresBaseDataPartNo
    <StructuresFieldAttribute("PipeDiameter")> _
Public PipeDiameter As Double

    Sub New()
    End Sub
End Class

Public MustInherit Class DralavikCatalogPluginBasePartnoPipe
    Inherits DralavikCatalogPluginBasePartno


    Public ReadOnly Property data As StructuresBaseDataPartNoPipe
        Get
            Return fdata
        End Get
    End Property


    Public Overridable Function GetPipeDiameter() As Double
        Return data.PipeDiameter
    End Function


    Sub New(data As StructuresBaseDataPartNoPipe)
        MyBase.New(data)
    End Sub
    ''' <summary>
    ''' A new part gets the default diameter of 323.9.
    ''' </summary>
    Protected Overrides Sub InitData()
        Dim bNewPart = (data.PartNo = "")
        MyBase.InitData()
        If (bNewPart) Then
            data.PipeDiameter = 323.9
        End If
    End Sub
    Public Overrides Function CheckValues() As Boolean
        Dim bOK = MyBase.CheckValues()
        If Not bOK Then
            Return False
        End If

        ' Any diameter below 0.1, including 0 and negatives, becomes 323.9.
        If (data.PipeDiameter < 0.1) Then
            data.PipeDiameter = 323.9
        End If

        Return True
    End Function


End Class
