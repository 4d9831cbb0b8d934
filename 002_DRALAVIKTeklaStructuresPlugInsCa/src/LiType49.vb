' Builds the 3D model parts for catalog type 49 articles and appends each one to the list the
' caller passes in. Li49 reads characters five and six of the article number and hands off to one
' of three builders. Each builder loads its dimension record from the catalog's database and fills
' the point array P with local coordinates. It then creates parts, partly through the drawing
' helpers and partly by inserting PolyBeam and ContourPlate objects directly, and adds them to
' objs. Opposite halves come from copying an inserted part with a zero offset and rotating the
' copy, so a part must be inserted before it is copied.
Imports System.Math
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports Tekla.Structures.Model
Imports Tekla.Structures.Geometry3d
Imports DRALAVIK.TeklaStructures.PlugIns.Catalog.Draw3Dobjects
Imports Tekla.Structures
''' <summary>
''' 3D parts of catalog type 49
''' </summary>
''' <remarks></remarks>
Friend Module LiType49
    Public Sub Li49(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        ' Mid is one-based, so this compares characters five and six as text: "07" sorts below
        ' "10" and goes to Li_49_0, while "11" or "25" falls through to the next test.
        If Mid(strLiArtikel, 5, 2) < "10" Then
            Li_49_0(strCatalog, strLiArtikel, objs)
        ElseIf Mid(strLiArtikel, 6, 1) = "1" Or Mid(strLiArtikel, 6, 1) = "2" Then
            Li_49_1(strCatalog, strLiArtikel, objs)
        Else
            Li_49_2(strCatalog, strLiArtikel, objs)
        End If

    End Sub

    ''' <summary>
    ''' Builds two copies of one six-point bent profile of thickness t, the second turned half a
    ''' turn about Z, so the pair sits point-symmetric around the origin. The Y start comes from
    ''' max_y rather than from the catalog record.
    ''' </summary>
    Public Sub Li_49_0(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim P(15) As TypeDefs.Vector
        Dim hp As ModelObject
        Dim db As CustomPart3DdataDB = DimDataDb(strCatalog)
        Dim _Type49_0 As TYPE49_0 = db.LiDB_GetType49_0(strLiArtikel)
        ' With max_y = 100 the profile starts at y = -(100 + 3) / 2 = -51.5. The later points step
        ' from there: out by C, up by B, back by A, down by B / 2, then back to y = -51.5.
        Dim max_y As Double = 100
        P(0).x = -_Type49_0.t / 2
        P(0).y = -(max_y + 3) / 2
        P(0).z = 0
        P(1) = P(0) : P(1).y -= _Type49_0.C
        P(2) = P(1) : P(2).z += _Type49_0.B
        P(3) = P(2) : P(3).y += _Type49_0.A
        P(4) = P(3) : P(4).z -= _Type49_0.B / 2
        P(5) = P(4) : P(5).y = P(0).y
        ' The count 6 matches the points P(0) to P(5) filled above; the rest of P is left unset.
        objs.Add(PlaSurProj(6, P, _Type49_0.t, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))
        ' A second, separate part is built from the same points rather than reusing the one
        ' already added, so the rotation below moves only this one.
        hp = PlaSurProj(6, P, _Type49_0.t, Position.DepthEnum.FRONT, Position.RotationEnum.TOP)
        RotateObjectAboutZ(hp, PI)
        objs.Add(hp)
    End Sub


    ''' <summary>
    ''' Builds a clamp half from a six-point bent strip that bends around a pipe of diameter
    ''' LiRohrDM centred at height e. The strip is mirrored by a half turn about Z, and cylinders
    ''' along Y are added whose number depends on c and O.
    ''' </summary>
    Public Sub Li_49_1(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0)
        Dim db As CustomPart3DdataDB = DimDataDb(strCatalog)
        Dim P(15) As TypeDefs.Vector
        Dim hp As ModelObject
        Dim _Type49_1 As TYPE49_1 = db.LiDB_GetType49_1(strLiArtikel)

        ' Zero means the caller gave no diameter, so it is read from the database for this
        ' article.
        If LiRohrDM = 0 Then LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)


        ' P(10) marks the pipe axis height e at the strip's left edge x = -a / 2; its x is reused
        ' for the contour.
        P(10).x = -_Type49_1.a / 2 : P(10).y = 0 : P(10).z = _Type49_1.e
        P(11) = P(10) : P(11).x = _Type49_1.a / 2

        ' Trace with e = 100 and LiRohrDM = 60: P(0) at y = -F / 2, z = h; P(1) moves to z = 130;
        ' P(2) at y = -30, z = 100; P(3) at y = 0, z = 70 under the pipe; P(4) down to z = 0; P(5)
        ' out to y = -B / 2.
        P(0).x = P(10).x : P(0).y = -_Type49_1.F / 2 : P(0).z = _Type49_1.h
        P(1) = P(0) : P(1).z = _Type49_1.e + (LiRohrDM / 2)
        P(2).x = P(1).x : P(2).y = -LiRohrDM / 2 : P(2).z = P(10).z
        P(3).x = P(2).x : P(3).y = 0 : P(3).z = P(2).z - LiRohrDM / 2
        P(4) = P(3) : P(4).z = 0
        P(5) = P(4) : P(5).y = -_Type49_1.B / 2

        Dim cutD1 As Double
        Dim myPoly As PolyBeam
        Dim oPart1 As ModelObject

        cutD1 = _Type49_1.a

        myPoly = New PolyBeam()

        Dim cp0 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(0).x, P(0).y, P(0).z), Nothing)
        Dim cp1 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(1).x, P(1).y, P(1).z), Nothing)
        ' The arc chamfer on P(2) has radius LiRohrDM / 2, the pipe radius, so the corner there
        ' follows the pipe.
        Dim cut01 As Chamfer = New Chamfer(LiRohrDM / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT)
        Dim cp2 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(2).x, P(2).y, P(2).z), cut01)
        Dim cp3 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(3).x, P(3).y, P(3).z), Nothing)
        Dim cp4 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(4).x, P(4).y, P(4).z), Nothing)
        Dim cp5 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(5).x, P(5).y, P(5).z), Nothing)

        ' Add Points
        myPoly.AddContourPoint(cp0)
        myPoly.AddContourPoint(cp1)
        myPoly.AddContourPoint(cp2)
        myPoly.AddContourPoint(cp3)
        myPoly.AddContourPoint(cp4)
        myPoly.AddContourPoint(cp5)
        ' Math.Round rounds half to even, so s = 2.5 becomes "2" and a = 40.4 becomes "40", giving
        ' the prefix followed by "2*40".
        myPoly.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + System.Math.Round(_Type49_1.s).ToString() + "*" + System.Math.Round(_Type49_1.a).ToString()
        myPoly.Material.MaterialString = PropMaterial
        myPoly.Class = PropClass
        myPoly.Position.Rotation = Position.RotationEnum.TOP
        myPoly.Position.Depth = Position.DepthEnum.FRONT
        myPoly.Position.Plane = Position.PlaneEnum.RIGHT
        myPoly.Insert()
        objs.Add(myPoly)

        ' A zero-offset copy duplicates the inserted strip in place; the half turn about Z then
        ' maps each (x, y) to (-x, -y), giving the opposite clamp half.
        oPart1 = Tekla.Structures.Model.Operations.Operation.CopyObject(myPoly, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
        RotateObjectAboutZ(oPart1, PI)
        objs.Add(oPart1)

        'hp1
        P(0).x = 0 : P(0).y = -3 * _Type49_1.s : P(0).z = _Type49_1.n + _Type49_1.l
        P(1) = P(0) : P(1).y = P(0).y + 6 * _Type49_1.s
        hp = PlaZyl(P(0), P(1), _Type49_1.D2)
        objs.Add(hp)
        'hp1 Ende

        If _Type49_1.c = 0 Then
            '1 Schweisszapfen
            P(0).x = 0 : P(0).y = 0 - 3 * _Type49_1.s : P(0).z = _Type49_1.n
            ' With c = 0 a single cylinder sits at height n on x = 0.
            P(1) = P(0) : P(1).y = P(0).y + 6 * _Type49_1.s
            objs.Add(PlaZyl(P(0), P(1), _Type49_1.D2))
        Else
            '2 Schweisszapfen
            P(0).x = -_Type49_1.c / 2 : P(0).y = -3 * _Type49_1.s : P(0).z = _Type49_1.n
            ' Otherwise two cylinders sit at x = -c / 2 and x = c / 2; for example, c = 50 puts
            ' them at -25 and 25.
            P(1) = P(0) : P(1).y = P(0).y + 6 * _Type49_1.s
            objs.Add(PlaZyl(P(0), P(1), _Type49_1.D2))

            P(0).x = _Type49_1.c / 2 : P(0).y = -3 * _Type49_1.s : P(0).z = _Type49_1.n
            P(1) = P(0) : P(1).y = P(0).y + 6 * _Type49_1.s
            objs.Add(PlaZyl(P(0), P(1), _Type49_1.D2))

            ' O is tested as a number, so any nonzero value adds a third cylinder on the centre
            ' line at height O; zero adds nothing.
            If _Type49_1.O Then
                P(0).x = 0 : P(0).y = -3 * _Type49_1.s : P(0).z = _Type49_1.O
                P(1) = P(0) : P(1).y = P(0).y + 6 * _Type49_1.s
                objs.Add(PlaZyl(P(0), P(1), _Type49_1.D2))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a two-sided clamp around a pipe at height E1. It makes arched straps over and under
    ''' the pipe, vertical cylinders, a U-shaped base and two side plates. Rotated copies of the
    ''' base and plates are then added according to the suffix after character six. G2A, G3, G4 and
    ''' G2P select extra directions; any other suffix gives only the base set.
    ''' </summary>
    Public Sub Li_49_2(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0)
        Dim Zapfen1 As String
        Dim db As CustomPart3DdataDB = DimDataDb(strCatalog)
        ' The suffix is everything from the seventh character on, for example "G3"; the article
        ' must have at least six characters or Substring throws.
        Zapfen1 = strLiArtikel.Substring(6, Len(strLiArtikel) - 6)

        Dim P(15) As TypeDefs.Vector
        Dim hp, hp1 As Part
        Dim _Type49_2 As TYPE49_2 = db.LiDB_GetType49_2(strLiArtikel)

        If LiRohrDM = 0 Then LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)

        ' Type49_2
        Dim keil_l As Double
        Dim S21, ri_S, ri_H As Double

        ' For articles with a G anywhere, vFF is cut to 0.67 of itself when it exceeds 0.75 of E1.
        ' For example, vFF = 80 and E1 = 100 gives 0.8, so vFF becomes 53.6, which lowers the side
        ' plates' bottom corners below.
        If InStr(strLiArtikel, "G") > 0 Then
            If _Type49_2.vFF / _Type49_2.E1 > 0.75 Then _Type49_2.vFF = 0.67 * _Type49_2.vFF
        End If

        ' P(10) lies on the centreline of the left side plate, x = (-a + t) / 2, at the pipe axis
        ' height E1; later rotations use it as their centre.
        P(10).x = (-_Type49_2.a + _Type49_2.t) / 2 : P(10).y = 0 : P(10).z = _Type49_2.E1
        ' The strap runs from y = -(e + c) at height E1 + F / 2 in to the pipe edge y = -LiRohrDM
        ' / 2. It passes over the pipe top at E1 + LiRohrDM / 2 and returns mirrored in Y to y = e
        ' + c.
        P(0).x = P(10).x : P(0).y = -_Type49_2.e - _Type49_2.c : P(0).z = P(10).z + (_Type49_2.F) / 2
        P(1) = P(0) : P(1).y = -LiRohrDM / 2
        P(2).x = P(1).x : P(2).y = 0 : P(2).z = P(10).z + LiRohrDM / 2
        P(3) = P(1) : P(3).y = -P(3).y
        P(4) = P(0) : P(4).y = -P(4).y

        Dim myPoly, myPoly1 As PolyBeam

        myPoly = New PolyBeam()
        myPoly1 = New PolyBeam()

        Dim cp0 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(0).x, P(0).y, P(0).z), Nothing)
        Dim cp1 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(1).x, P(1).y, P(1).z), Nothing)
        Dim cut01 As Chamfer = New Chamfer(LiRohrDM / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT)
        Dim cp2 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(2).x, P(2).y, P(2).z), cut01)
        Dim cp3 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(3).x, P(3).y, P(3).z), Nothing)
        Dim cp4 As ContourPoint = New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(4).x, P(4).y, P(4).z), Nothing)


        ' Add Points

        myPoly.AddContourPoint(cp0)
        myPoly.AddContourPoint(cp1)
        myPoly.AddContourPoint(cp2)
        myPoly.AddContourPoint(cp3)
        myPoly.AddContourPoint(cp4)

        myPoly.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + System.Math.Round(_Type49_2.s).ToString() + "*" + System.Math.Round(_Type49_2.B).ToString()
        myPoly.Material.MaterialString = PropMaterial
        myPoly.Class = PropClass
        myPoly.Position.Rotation = Position.RotationEnum.FRONT
        myPoly.Position.Depth = Position.DepthEnum.FRONT
        myPoly.Insert()

        myPoly1 = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(myPoly, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), PolyBeam)
        ' A half turn about the X-parallel axis through P(10) maps (y, z) to (-y, 2 * E1 - z), so
        ' the copy becomes the arch under the pipe.
        RotateObject(myPoly1, PI, New Tekla.Structures.Geometry3d.Point(P(10).x, P(10).y, P(10).z), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))

        ' This cylinder stands along Z from E1 + 2F down to E1 - 2F, a length of 4F, at y = -e;
        ' the copy below moves it to y = +e.
        P(0).x = -_Type49_2.a / 2 + _Type49_2.t / 2 : P(0).y = -_Type49_2.e : P(0).z = _Type49_2.E1 + 2 * _Type49_2.F
        P(1) = P(0) : P(1).z = P(0).z - (4 * _Type49_2.F)
        hp = Draw3Dobjects.PlaZyl(P(0), P(1), _Type49_2.D2)
        hp1 = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(hp, New Tekla.Structures.Geometry3d.Vector(0, 2 * _Type49_2.e, 0)), Part)
        Dim v_x1 As New Tekla.Structures.Geometry3d.Vector(_Type49_2.a, 0, 0)
        ' The strap pair and both cylinders are copied a along X to make the parts on the far
        ' side.
        Dim hp2 As Part = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(myPoly, v_x1), Part)
        Dim hp3 As Part = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(myPoly1, v_x1), Part)
        Dim hp4 As Part = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(hp, v_x1), Part)
        Dim hp5 As Part = CType(Tekla.Structures.Model.Operations.Operation.CopyObject(hp1, v_x1), Part)

        ' The second = is a comparison whose result is assigned, so b_Gx is True only for G2A, G3
        ' or G4.
        Dim b_Gx = Zapfen1 = "G2A" Or Zapfen1 = "G3" Or Zapfen1 = "G4"

        ' All eight straps and cylinders are tilted 45 degrees about the X-parallel axis through
        ' P(10); for an axis parallel to X only the centre's y and z matter.
        If b_Gx = True Then
            Dim rotCenter As New Tekla.Structures.Geometry3d.Point(P(10).x, P(10).y, P(10).z)
            Dim angle1 As Double = PI / 4
            Dim v_x As New Tekla.Structures.Geometry3d.Vector(1, 0, 0)
            RotateObject(myPoly, angle1, rotCenter, v_x)
            RotateObject(myPoly1, angle1, rotCenter, v_x)
            RotateObject(hp, angle1, rotCenter, v_x)
            RotateObject(hp1, angle1, rotCenter, v_x)
            RotateObject(hp2, angle1, rotCenter, v_x)
            RotateObject(hp3, angle1, rotCenter, v_x)
            RotateObject(hp4, angle1, rotCenter, v_x)
            RotateObject(hp5, angle1, rotCenter, v_x)
        End If

        ' The parts are added after the optional tilt, and the list holds the same part objects
        ' that were rotated.
        objs.Add(myPoly)
        objs.Add(myPoly1)
        objs.Add(hp)
        objs.Add(hp1)
        objs.Add(hp2)
        objs.Add(hp3)
        objs.Add(hp4)
        objs.Add(hp5)

        '*************************************************************************************
        ' Zahnungen
        keil_l = _Type49_2.t * 2

        ' U-shaped base: with t = 5, keil_l = 10, the legs run from z = 15 down to z = 2.5 at x =
        ' ±(a - t) / 2, and the bottom crosses at x = 0.
        P(0).x = -(_Type49_2.a - _Type49_2.t) / 2 : P(0).y = 0 : P(0).z = _Type49_2.t + keil_l
        P(1).x = P(0).x : P(1).y = P(0).y : P(1).z = _Type49_2.t / 2
        P(2).x = 0 : P(2).y = P(1).y : P(2).z = P(1).z
        P(3) = P(1) : P(3).x = -P(3).x
        P(4) = P(0) : P(4).x = -P(4).x

        ' Rounding of radius keil_l is applied at both lower corners, P(1) and P(3).
        Dim keilfase As Chamfer = New Chamfer(keil_l, 0, Chamfer.ChamferTypeEnum.CHAMFER_ROUNDING)

        Dim polyBM As PolyBeam = New PolyBeam()
        polyBM.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(0).x, P(0).y, P(0).z), Nothing))
        polyBM.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(1).x, P(1).y, P(1).z), keilfase))
        polyBM.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(2).x, P(2).y, P(2).z), Nothing))
        polyBM.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(3).x, P(3).y, P(3).z), keilfase))
        polyBM.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(4).x, P(4).y, P(4).z), Nothing))

        ' Round is used here but Floor in the plate profile below, so t = 5.6 gives "6*..." for
        ' this beam and "5" for the plates.
        polyBM.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + System.Math.Round(_Type49_2.t).ToString() + "*" + System.Math.Round(_Type49_2.BB).ToString()
        polyBM.Material.MaterialString = PropMaterial
        polyBM.Class = PropClass
        polyBM.Position.Rotation = Position.RotationEnum.FRONT
        polyBM.Position.Depth = Position.DepthEnum.MIDDLE
        polyBM.Insert()

        objs.Add(polyBM)

        '****************************************************************************

        '----------------------------------------------------------------------
        'Anpassung 19.09.2017
        '----------------------------------------------------------------------
        P(0).x = -(_Type49_2.a - _Type49_2.t) / 2
        ' The side plate contour starts at the bottom outer corner, y = -BB / 2, z = vFF.
        P(0).y = -_Type49_2.BB / 2
        P(0).z = _Type49_2.vFF

        ' S21 is the rise from that corner to the pipe axis and ri_S the half width, so ri_H is
        ' their ratio. For example, E1 = 100, vFF = 40 and BB = 120 give S21 = 60, ri_S = 60, ri_H
        ' = 1.
        S21 = _Type49_2.E1 - _Type49_2.vFF
        ri_S = _Type49_2.BB / 2

        ri_H = S21 / ri_S

        Dim X1 As Double
        Dim Y1 As Double
        Dim X2 As Double
        Dim Y2 As Double
        Dim DX As Double

        DX = _Type49_2.E1

        ' Passes the slope ri_H together with the axis height E1 and the distance LiRohrDM / 2 +
        ' s, pipe radius plus strap thickness; two candidate points come back.
        calc_schnittpunkt(ri_H, -1, DX, 0, _Type49_2.E1, LiRohrDM / 2 + _Type49_2.s, X1, Y1, X2, Y2)

        ' Of the two results, the one with the smaller first value is kept; it becomes the y and z
        ' of P(1).
        If X1 > X2 Then
            X1 = X2
            Y1 = Y2
        End If

        P(1).x = P(0).x
        P(1).y = X1
        P(1).z = Y1

        P(2).x = P(1).x
        P(2).y = 0
        ' P(2) lies directly below the pipe at E1 - LiRohrDM / 2 - s; its chamfer below uses
        ' radius -LiRohrDM / 2, the opposite sign to the strap chamfers.
        P(2).z = _Type49_2.E1 - LiRohrDM / 2 - _Type49_2.s

        P(3) = P(1)
        P(3).y = -P(3).y
        P(4) = P(0)
        P(4).y = -P(4).y

        ' P(5) and P(6) close the plate at z = t + keil_l, the top of the base legs, so plate and
        ' base meet.
        P(5) = P(4)
        P(5).z = _Type49_2.t + keil_l
        P(6) = P(5)
        P(6).y = -P(6).y
        '----------------------------------------------------------------------

        Dim ContourPlate As ContourPlate
        ContourPlate = New ContourPlate()
        Dim ContourPlateCopy As ModelObject = Nothing

        ContourPlate.Class = Draw3Dobjects.PropClass
        ContourPlate.Finish = Draw3Dobjects.PropFinish
        ' Floor of the absolute thickness is used; for example, t = 5.8 gives profile suffix "5".
        ContourPlate.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + CStr(System.Math.Floor(Abs(_Type49_2.t)))
        ContourPlate.Material.MaterialString = Draw3Dobjects.PropMaterial
        ContourPlate.Position.Depth = Position.DepthEnum.MIDDLE
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(0).x, P(0).y, P(0).z), Nothing))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(1).x, P(1).y, P(1).z), Nothing))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(2).x, P(2).y, P(2).z), New Chamfer(-LiRohrDM / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT)))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(3).x, P(3).y, P(3).z), Nothing))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(4).x, P(4).y, P(4).z), Nothing))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(5).x, P(5).y, P(5).z), Nothing))
        ContourPlate.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(6).x, P(6).y, P(6).z), Nothing))

        ' The plate is added only when Insert reports success, and is then copied a - t along X to
        ' x = (a - t) / 2, the far side. On failure ContourPlateCopy stays Nothing, and every
        ' rotated plate copy below is skipped.
        If ContourPlate.Insert() Then
            objs.Add(ContourPlate)
            ContourPlateCopy = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlate, New Tekla.Structures.Geometry3d.Vector(_Type49_2.a - _Type49_2.t, 0, 0))
            If Not (ContourPlateCopy Is Nothing) Then
                objs.Add(ContourPlateCopy)
            End If
        End If

        ' Fresh zero-offset copies of the base and both plates are turned about the X axis through
        ' (0, 0, E1). G2A adds the +90 degree set, G3 adds +90 and -90, G4 adds +90, -90 and 180,
        ' and G2P adds only 180. That gives two, three, four and two directions in all.
        If Zapfen1 = "G3" Or Zapfen1 = "G4" Or Zapfen1 = "G2A" Then
            Dim hp8, hp6, hp7 As ModelObject
            hp8 = Tekla.Structures.Model.Operations.Operation.CopyObject(polyBM, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))

            RotateObject(hp8, PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
            objs.Add(hp8)
            If Not (ContourPlateCopy Is Nothing) Then
                hp6 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlate, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                hp7 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlateCopy, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                RotateObject(hp6, PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp6)
                RotateObject(hp7, PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp7)
            End If
        End If

        ' This is the quarter turn in the other sense, for G3 and G4 only.
        If Zapfen1 = "G3" Or Zapfen1 = "G4" Then
            Dim hp8, hp6, hp7 As ModelObject
            hp8 = Tekla.Structures.Model.Operations.Operation.CopyObject(polyBM, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))

            RotateObject(hp8, -PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
            objs.Add(hp8)
            If Not (ContourPlateCopy Is Nothing) Then
                hp6 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlate, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                hp7 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlateCopy, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                RotateObject(hp6, -PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp6)
                RotateObject(hp7, -PI / 2, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp7)
            End If
        End If

        Dim result_model As ModelObject = Nothing
        ' The half turn, for G4 and G2P, places a base and plates on the opposite side of the pipe
        ' axis.
        If Zapfen1 = "G4" Or Zapfen1 = "G2P" Then
            Dim hp8, hp6, hp7 As ModelObject
            hp8 = Tekla.Structures.Model.Operations.Operation.CopyObject(polyBM, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))

            RotateObject(hp8, PI, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
            objs.Add(hp8)
            If Not (ContourPlateCopy Is Nothing) Then
                hp6 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlate, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                hp7 = Tekla.Structures.Model.Operations.Operation.CopyObject(ContourPlateCopy, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
                RotateObject(hp6, PI, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp6)
                RotateObject(hp7, PI, New Tekla.Structures.Geometry3d.Point(0, 0, _Type49_2.E1), New Tekla.Structures.Geometry3d.Vector(1, 0, 0))
                objs.Add(hp7)
            End If
        End If

    End Sub


End Module
