' Creates the parts for one article of this family, inserts them and appends each to the caller's
' list. The parts are a bent PolyBeam strip, a copy turned half a revolution about Z, and three
' PlaZyl objects. The steps mirror the standard variant, but the strip ends at z = -E - A - C1 and
' its class is set from PropClass. The crossing objects are one of size D1 at z = 0 plus two of
' size D2 placed symmetrically about z = -E.
Option Strict Off
Option Explicit On

Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.Operations
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures

Module LiType43
    Sub Li43(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Corner(15) As TypeDefs.Vector
        Dim RohrDM As Double
        Dim KontPt1 As ContourPoint
        Dim KontPt2 As ContourPoint
        Dim KontPt3 As ContourPoint
        Dim KontPt4 As ContourPoint
        Dim KontPt5 As ContourPoint
        Dim Prof_baru As Tekla.Structures.Model.PolyBeam
        Dim baru As Tekla.Structures.Model.Part

        Dim S As Double
        Dim F As Double
        Dim B As Double
        Dim C1 As Double
        Dim E As Double
        Dim C As Double
        Dim D1 As Double
        Dim D2 As Double

        Dim Zylinder As ModelObject
        Dim Li43 As TYPE43 = DimDataDb(strCatalog).LiDB_GetType43(strLiArtikel)
        RohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)

        S = Li43.s
        B = Li43.B
        F = Li43.F
        E = Li43.e
        C = Li43.c
        D1 = Li43.D1
        D2 = Li43.D2
        C1 = Li43.C1

        ' Strip in the plane x = -B/2 that bows by RohrDM around z = -E. With E = 30, A = 15 and
        ' C1 = 5, the last point is at z = -50.
        Corner(0).x = -B / 2
        Corner(0).y = -F / 2
        Corner(0).z = C
        Corner(1).x = Corner(0).x
        Corner(1).y = Corner(0).y
        Corner(1).z = -E + RohrDM / 2
        Corner(2).x = Corner(1).x
        Corner(2).y = -RohrDM / 2
        Corner(2).z = -E
        Corner(3) = Corner(1)
        Corner(3).z = Corner(3).z - RohrDM
        Corner(4).x = Corner(3).x
        Corner(4).y = Corner(3).y
        Corner(4).z = -E - Li43.A - C1

        Prof_baru = New Tekla.Structures.Model.PolyBeam
        KontPt1 = New ContourPoint(New Point(Corner(0).x, Corner(0).y, Corner(0).z), Nothing)
        KontPt2 = New ContourPoint(New Point(Corner(1).x, Corner(1).y, Corner(1).z), Nothing)
        ' The arc chamfer of radius RohrDM/2 turns the middle three points into a half circle.
        KontPt3 = New ContourPoint(New Point(Corner(2).x, Corner(2).y, Corner(2).z), New Chamfer(RohrDM / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        KontPt4 = New ContourPoint(New Point(Corner(3).x, Corner(3).y, Corner(3).z), Nothing)
        KontPt5 = New ContourPoint(New Point(Corner(4).x, Corner(4).y, Corner(4).z), Nothing)

        Prof_baru.AddContourPoint(KontPt1)
        Prof_baru.AddContourPoint(KontPt2)
        Prof_baru.AddContourPoint(KontPt3)
        Prof_baru.AddContourPoint(KontPt4)
        Prof_baru.AddContourPoint(KontPt5)

        Prof_baru.Class = PropClass
        Prof_baru.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Round(S).ToString + "*" + Math.Round(B).ToString
        Prof_baru.Material.MaterialString = PropMaterial
        Prof_baru.Position.Rotation = Position.RotationEnum.TOP
        Prof_baru.Position.Depth = Position.DepthEnum.FRONT
        Prof_baru.Insert()
        objs.Add(Prof_baru)

        ' The copy starts at the original's place and is then turned π radians about Z, so each
        ' strip is a separate part in objs.
        baru = Operation.CopyObject(Prof_baru, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
        TransformObjFuncs.RotateObjectAboutZ(baru, 180 / 180 * Math.PI)
        objs.Add(baru)

        ' The first crossing object spans y = -2F to 2F through the origin and is sized by D1.
        Corner(0).x = 0
        Corner(0).y = -2 * F
        Corner(0).z = 0
        Corner(1) = Corner(0)
        Corner(1).y = Corner(0).y + 4 * F
        Zylinder = PlaZyl(Corner(0), Corner(1), D1)
        objs.Add(Zylinder)

        ' The D2 objects are shorter, spanning y = -1.5F to 1.5F, and sit A above and A below z =
        ' -E. With E = 30 and A = 15, they lie at z = -15 and z = -45.
        Corner(0).x = 0
        Corner(0).y = -(1.5 * F)
        Corner(0).z = -E + Li43.A
        Corner(1) = Corner(0)
        Corner(1).y = Corner(0).y + 3 * F
        Zylinder = PlaZyl(Corner(0), Corner(1), D2)
        objs.Add(Zylinder)

        ' Corner(0) is fully reset here, so this object does not depend on the values left by the
        ' previous one.
        Corner(0).x = 0
        Corner(0).y = -(1.5 * F)
        Corner(0).z = -E - Li43.A
        Corner(1) = Corner(0)
        Corner(1).y = Corner(0).y + 3 * F
        Zylinder = PlaZyl(Corner(0), Corner(1), D2)
        objs.Add(Zylinder)
    End Sub
End Module
