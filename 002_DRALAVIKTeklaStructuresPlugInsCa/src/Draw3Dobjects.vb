' Creates parts in the open Tekla Structures model from TypeDefs.Vector data: contour plates from
' point lists, round and tapered round beams between two points, and boolean cuts of one part by
' another. Each new part's profile string is a prefix property plus truncated dimensions. Its
' material, finish and class come from module-level values that PropMaterial, PropFinish and
' PropClass can change between calls. Reading a prefix property starts a catalog search
' (GetProfileNames calling GetDefaultProfile) that caches names in private fields. Cross3D is a
' standalone cross product.
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports Tekla.Structures.Catalogs
Imports System.Math
Imports System.Windows.Forms

Module Draw3Dobjects

    ' bei Start/EndPoint Ist immer die Mitte der Extru.\on zu verstehen ( IP = 0 und plane = 0 )
    ' Oberkante Profil = (...DepthEnum.BEHIND)  Starten und Enden
    ' Unterante Profil = (...DepthEnum.FRONT)   Starten und Enden
    ' mittig zwischen Ober- und Unterante = (...DepthEnum.MIDDLE)

    Public Const DRALAVIK_Material As String = "S235JRG2"
    Public Const DRALAVIK_Finish As String = ""
    Public Const DRALAVIK_Class As String = "4"

    ''' <summary>
    ''' These working values start equal to the DRALAVIK_ constants. PlaSurProj, PlaZyl and PlaKonZyl
    ''' write these values to parts, and PropMaterial, PropFinish and PropClass change them.
    ''' </summary>
    Dim mMaterial As String = "S235JRG2"
    Dim mFinish As String = ""
    Dim mClass As String = "4"

    ''' <summary>
    ''' Cache filled by GetProfileNames; empty means the lookup has not run or found nothing usable,
    ''' and the matching property retries the lookup on its next read.
    ''' </summary>
    Private fDRALAVIK_CP_ProfileNameStart As String = ""
    Private fDRALAVIK_CYL_ProfileNameStart As String = ""
    Private fDRALAVIK_TaperedCYL_ProfileNameStart As String = ""

    Public Sub GetProfileNames()

        Dim plateprf As ProfileItem = Nothing
        Dim rodprf As ProfileItem = Nothing
        Dim TaperedRodprf As ProfileItem

        Dim ProfilePlate As ParametricProfileItem = Nothing
        Dim ProfileRod As ParametricProfileItem = Nothing

        ' Must start as Nothing, because GetDefaultProfile resets Plate and Rod but fills
        ' TaperedRod only while it is still Nothing.
        TaperedRodprf = Nothing

        ' Returns at once only when all three names are cached; if any is empty, all three are
        ' looked up again and overwritten.
        If fDRALAVIK_CP_ProfileNameStart <> "" And fDRALAVIK_CYL_ProfileNameStart <> "" And fDRALAVIK_TaperedCYL_ProfileNameStart <> "" Then Exit Sub

        ' The pairs fill GetDefaultProfile's Round, TaperedRound and Plate type/subtype slots in
        ' that order; results come back in plateprf, rodprf and TaperedRodprf.
        GetDefaultProfile(CType(6, ProfileItem.ProfileItemTypeEnum),
                     CType(6001, ProfileItem.ProfileItemSubTypeEnum),
                     CType(7, ProfileItem.ProfileItemTypeEnum),
                     CType(7003, ProfileItem.ProfileItemSubTypeEnum),
                     CType(5, ProfileItem.ProfileItemTypeEnum),
                      CType(5001, ProfileItem.ProfileItemSubTypeEnum),
                      plateprf, rodprf, TaperedRodprf)

        ' A parametric item gives its ProfilePrefix, otherwise the item is cast to
        ' LibraryProfileItem for its name; a Nothing item or a failed cast throws, the exception
        ' is swallowed and the field stays empty.
        ProfilePlate = TryCast(plateprf, ParametricProfileItem)
        Try
            If ProfilePlate IsNot Nothing Then
                fDRALAVIK_CP_ProfileNameStart = ProfilePlate.ProfilePrefix
            Else
                fDRALAVIK_CP_ProfileNameStart = CType(plateprf, Catalogs.LibraryProfileItem).ProfileName
            End If
        Catch : End Try

        ProfileRod = TryCast(rodprf, ParametricProfileItem)
        Try
            If ProfileRod IsNot Nothing Then
                fDRALAVIK_CYL_ProfileNameStart = ProfileRod.ProfilePrefix
            Else
                fDRALAVIK_CYL_ProfileNameStart = CType(rodprf, Catalogs.LibraryProfileItem).ProfileName
            End If
        Catch : End Try

        ' ProfileRod is reused here; when the catalog had no tapered match, GetDefaultProfile
        ' substituted the round item, so this can equal the cylinder prefix.
        ProfileRod = TryCast(TaperedRodprf, ParametricProfileItem)
        Try
            If ProfileRod IsNot Nothing Then
                fDRALAVIK_TaperedCYL_ProfileNameStart = ProfileRod.ProfilePrefix
            Else
                fDRALAVIK_TaperedCYL_ProfileNameStart = CType(TaperedRodprf, Catalogs.LibraryProfileItem).ProfileName
            End If
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Runs the lookup while its cache is empty, but always returns the literal "BL", whatever the
    ''' lookup stored; PlaSurProj appends the thickness.
    ''' </summary>
    ReadOnly Property DRALAVIK_CP_ProfileNameStart()
        Get
            If fDRALAVIK_CP_ProfileNameStart = "" Then GetProfileNames()
            Return "BL"
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, returning "D" for PlaZyl to append the diameter.
    ''' </summary>
    ReadOnly Property DRALAVIK_CYL_ProfileNameStart()
        Get
            If fDRALAVIK_CYL_ProfileNameStart = "" Then GetProfileNames()
            Return "D"
        End Get
    End Property

    ''' <summary>
    ''' Same pattern, returning "ROD" for PlaKonZyl to append four dimensions.
    ''' </summary>
    ReadOnly Property DRALAVIK_TyperedCYL_ProfileNameStart()
        Get
            If fDRALAVIK_TaperedCYL_ProfileNameStart = "" Then GetProfileNames()
            Return "ROD"
        End Get
    End Property


    ''' <summary>
    ''' Untyped wrapper over mMaterial; nothing in this module resets it to DRALAVIK_Material, so a
    ''' set value lasts for later parts.
    ''' </summary>
    Property PropMaterial()
        Get
            Return mMaterial
        End Get
        Set(ByVal value)
            mMaterial = value
        End Set
    End Property

    Property PropFinish()
        Get
            Return mFinish
        End Get
        Set(ByVal value)
            mFinish = value
        End Set
    End Property
    Property PropClass()
        Get
            Return mClass
        End Get
        Set(ByVal value)
            mClass = value
        End Set
    End Property

    ''' <summary>
    ''' Walks the parametric catalog once, keeping per slot the first item whose type and subtype
    ''' both match; each item fills at most one slot, tested as plate, round, tapered. Without a
    ''' catalog connection it returns False with Plate and Rod set to Nothing.
    ''' </summary>
    Public Function GetDefaultProfile(ByVal RoundType As Catalogs.ProfileItem.ProfileItemTypeEnum,
                                      ByVal RoundSubType As Catalogs.ProfileItem.ProfileItemSubTypeEnum,
                                      ByVal TaperedRoundType As Catalogs.ProfileItem.ProfileItemTypeEnum,
                                      ByVal TaperedRoundSubType As Catalogs.ProfileItem.ProfileItemSubTypeEnum,
                                      ByVal PlateType As Catalogs.ProfileItem.ProfileItemTypeEnum,
                                      ByVal PlateSubType As Catalogs.ProfileItem.ProfileItemSubTypeEnum,
                                      ByRef Plate As Catalogs.ProfileItem,
                                      ByRef Rod As Catalogs.ProfileItem,
                                      ByRef TaperedRod As Catalogs.ProfileItem) As Boolean

        'given a type e.g. CODERENG we search the first from each type that has
        'not yet been found.
        Dim any As Boolean = False
        ' TaperedRod is left as passed, so a non-Nothing value is kept and never searched for.
        Plate = Nothing
        Rod = Nothing

        Dim con As New Catalogs.CatalogHandler
        If con.GetConnectionStatus() Then
            Dim n As Catalogs.ProfileItemEnumerator = con.GetParametricProfileItems

            While n.MoveNext
                Dim item As Catalogs.ParametricProfileItem = TryCast(n.Current, Catalogs.ParametricProfileItem)
                If Not item Is Nothing Then
                    If Plate Is Nothing AndAlso (item.ProfileItemType = PlateType And item.ProfileItemSubType = PlateSubType) Then
                        Plate = item
                        Continue While
                    End If
                    If Rod Is Nothing AndAlso (item.ProfileItemType = RoundType And item.ProfileItemSubType = RoundSubType) Then
                        Rod = item
                        Continue While
                    End If
                    If TaperedRod Is Nothing AndAlso (item.ProfileItemType = TaperedRoundType And item.ProfileItemSubType = TaperedRoundSubType) Then
                        TaperedRod = item
                        Continue While
                    End If
                End If
                ' A match skips this check via Continue While, so completion is seen only after a
                ' later item; if the last item fills the final slot, any stays False although all
                ' three are set.
                If Plate Is Nothing = False And Rod Is Nothing = False And TaperedRod Is Nothing = False Then
                    any = True
                    Exit While
                End If
            End While
            ' Only when connected: a catalog with a round match but no tapered match returns the
            ' round item in both Rod and TaperedRod.
            If TaperedRod Is Nothing Then TaperedRod = Rod ' if no taperedrod exists, then take the normal rod instead of it 
        End If
        Return any
    End Function
    '-------------------------------------------------------------------------------------------------------------

    Public Sub Cut3DObject(ByRef part As ModelObject, ByVal obj2 As Part)
        'einer Boolschen geometrie von part den Körper tool hinzufügen
        If part Is Nothing Then Throw New System.Exception("Cut3DObject: Parameter part is nothing")
        If obj2 Is Nothing Then Throw New System.Exception("Cut3DObject: obj2 part is nothing")
        ' The class is set on the in-memory obj2 before it becomes the cut's operative part.
        obj2.Class = "BlOpCl" ' hier können auch Ausschluss-Prüfungen bei Delete eingebaut werden
        Dim boolpart As BooleanPart = New BooleanPart
        boolpart.Type = BooleanPart.BooleanTypeEnum.BOOLEAN_CUT
        boolpart.Father = part
        boolpart.SetOperativePart(obj2)
        ' The cut is inserted while obj2 still exists; only then is obj2 deleted from the model.
        boolpart.Insert()
        obj2.Delete()
        ' Since part is ByRef, the caller's variable now refers to the new BooleanPart, not the
        ' original part.
        part = boolpart
    End Sub
    '-------------------------------------------------------------------------------------------------------------

    Public Function PlaSurProj(ByVal num As Integer, ByRef vectors() As TypeDefs.Vector, ByVal dicke As Double, Optional ByVal Depth As Position.DepthEnum = Position.DepthEnum.FRONT, Optional ByVal Rotation As Position.RotationEnum = Position.RotationEnum.TOP) As Part
        'x,y,z Daten für mindestens 3 bis maximal 10 Punkte übergeben
        Dim plate As New ContourPlate

        ' Overwritten below by the Depth argument, whose default is also FRONT.
        plate.Position.Depth = Position.DepthEnum.FRONT

        Dim mCPList As New List(Of ContourPoint)

        ' Uses the first num entries in order, each without a chamfer; num above the array length
        ' throws IndexOutOfRangeException, num of 0 or less adds no points.
        For i = 0 To num - 1
            plate.AddContourPoint(New ContourPoint(New Global.Tekla.Structures.Geometry3d.Point(vectors(i).x, vectors(i).y, vectors(i).z), Nothing))
        Next

        ' Thickness is made positive and truncated: dicke = -12.7 gives Abs 12.7, Int 12, profile
        ' "BL12".
        plate.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + CStr(Int(Abs(dicke)))
        plate.Material.MaterialString = mMaterial
        plate.Finish = mFinish
        plate.Class = mClass
        plate.Position.Depth = Depth
        plate.Position.Rotation = Rotation

        plate.Insert()

        PlaSurProj = plate
    End Function

    '-------------------------------------------------------------------------------------------------------------

    Public Function PlaZyl(ByVal StartPoint As TypeDefs.Vector, ByVal EndPoint As TypeDefs.Vector, ByVal diameter As Double) As Part
        Dim NewBeam As Part
        Dim Punkt1, Punkt2 As Global.Tekla.Structures.Geometry3d.Point
        Dim ActiveDistance As Double

        ' Distance below 0.001 aborts with a modal message and Nothing: (0,0,0) to (0,0,0.0005)
        ' gives 0.0005 and aborts.
        ActiveDistance = XYZDistance(StartPoint, EndPoint)
        If Abs(ActiveDistance) < 0.001 Then
            MsgBox("PlaZyl - abort distance too small between start and end point", MsgBoxStyle.SystemModal)
            PlaZyl = Nothing
            Exit Function
        End If

        Punkt1 = New Global.Tekla.Structures.Geometry3d.Point(StartPoint.x, StartPoint.y, StartPoint.z)
        Punkt2 = New Global.Tekla.Structures.Geometry3d.Point(EndPoint.x, EndPoint.y, EndPoint.z)
        NewBeam = New Beam(Punkt1, Punkt2)

        If NewBeam Is Nothing Then
            MsgBox("New TSM.Beam(p1, p2) returns nothing", MsgBoxStyle.SystemModal)
            PlaZyl = Nothing
            Exit Function
        End If

        ' Diameter is made positive and truncated: 48.3 gives "D48".
        NewBeam.Profile.ProfileString = DRALAVIK_CYL_ProfileNameStart + CStr(Int(Abs(diameter)))
        NewBeam.Material.MaterialString = mMaterial
        NewBeam.Finish = mFinish
        NewBeam.Class = mClass
        ' Centring in depth and plane puts the rod axis on the line from StartPoint to EndPoint.
        NewBeam.Position.Depth = Position.DepthEnum.MIDDLE
        NewBeam.Position.Plane = Position.PlaneEnum.MIDDLE
        NewBeam.Insert()

        PlaZyl = NewBeam
    End Function
    '-------------------------------------------------------------------------------------------------------------

    Public Function PlaKonZyl(ByVal StartPoint As TypeDefs.Vector, ByVal EndPoint As TypeDefs.Vector, ByVal Dstart As Double, ByVal Dend As Double)
        Dim NewBeam As Part
        Dim Punkt1, Punkt2 As Global.Tekla.Structures.Geometry3d.Point
        Dim ActiveDistance As Double

        ActiveDistance = XYZDistance(StartPoint, EndPoint)
        ' Same guard as PlaZyl, with the same message text naming PlaZyl.
        If Abs(ActiveDistance) < 0.001 Then
            MsgBox("PlaZyl - abort distance too small between start and end point", MsgBoxStyle.SystemModal)
            PlaKonZyl = Nothing
            Exit Function
        End If

        Punkt1 = New Global.Tekla.Structures.Geometry3d.Point(StartPoint.x, StartPoint.y, StartPoint.z)
        Punkt2 = New Global.Tekla.Structures.Geometry3d.Point(EndPoint.x, EndPoint.y, EndPoint.z)
        NewBeam = New Beam(Punkt1, Punkt2)

        If NewBeam Is Nothing Then
            MsgBox("New TSM.Beam(p1, p2) returns nothing", MsgBoxStyle.SystemModal)
            PlaKonZyl = Nothing
            Exit Function
        End If

        ' Each truncated diameter is written twice: Dstart 60.5 and Dend 40 give "ROD60*60*40*40".
        NewBeam.Profile.ProfileString = DRALAVIK_TyperedCYL_ProfileNameStart +
            CStr(Int(Abs(Dstart))) + "*" + CStr(Int(Abs(Dstart))) + "*" + CStr(Int(Abs(Dend))) + "*" + CStr(Int(Abs(Dend)))
        NewBeam.Material.MaterialString = mMaterial
        NewBeam.Finish = mFinish
        NewBeam.Class = mClass
        NewBeam.Position.Depth = Position.DepthEnum.MIDDLE
        NewBeam.Position.Plane = Position.PlaneEnum.MIDDLE
        NewBeam.Insert()

        PlaKonZyl = NewBeam
    End Function
    '-------------------------------------------------------------------------------------------------------------

    Public Function Cross3D(ByVal a, ByVal B)
        'Erklärung siehe Datei: Erklärung_zum_Vektorprodukt.bmp
        'Kreuzprodukt bilden - im 3D muss absolut der folgende Aufbau verwendet werden:
        Dim C(2) As Double

        ' Late-bound inputs indexed 0 to 2; returns a new Double(2) as Object. Example: a =
        ' (1,0,0), B = (0,1,0) gives C(0) = 0*0-0*1 = 0, C(1) = -(1*0-0*0) = 0, C(2) = 1*1-0*0 =
        ' 1.
        C(0) = a(1) * B(2) - a(2) * B(1)
        ' The leading minus turns a0*B2 - a2*B0 into a2*B0 - a0*B2, the usual y component.
        C(1) = -(a(0) * B(2) - a(2) * B(0))
        C(2) = a(0) * B(1) - a(1) * B(0)

        Cross3D = C

    End Function
End Module
