' Creates the model objects for an article of this family and appends them to the caller's list.
' Li42 sends article numbers whose fifth and sixth characters are "17" to Li_42_17, which yields a
' single PlaZyl object. All other articles go to Li_42standard, which builds a bent PolyBeam
' strip, a copy of it rotated half a revolution about Z, and two PlaZyl objects crossing it.
' Dimensions come from the catalog database chosen by strCatalog, while material and the profile
' prefix come from shared module-level values.
Option Strict Off
Option Explicit On

Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.Operations
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures

Module LiType42
    Sub Li42(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        ' Mid$(…, 5, 2) takes two characters starting at the fifth, so only an exact "17" in
        ' positions five and six selects the short variant.
        If Mid$(strLiArtikel, 5, 2) = "17" Then
            Li_42_17(strCatalog, strLiArtikel, objs)
        Else
            Li_42standard(strCatalog, strLiArtikel, objs)
        End If
    End Sub


    ''' <summary>
    ''' Places a PlaZyl object along x, centred on the origin, from -B/2 to B/2 of the record.
    ''' LiRohrDM is passed as its third argument in place of a catalog value.
    ''' </summary>
    Sub Li_42_00(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiRohrDM As Double, ByVal objs As List(Of ModelObject))
        Dim Corner(2) As TypeDefs.Vector
        Dim Zylinder As ModelObject
        Dim A As Double

        Dim Li42_00 As TYPE4200 = DimDataDb(strCatalog).LiDB_GetType4200(strLiArtikel)
        A = Li42_00.B

        Corner(0).x = -A / 2
        Corner(0).y = 0
        Corner(0).z = 0
        Corner(1).x = -Corner(0).x
        Corner(1).y = Corner(0).y
        Corner(1).z = Corner(0).z

        Zylinder = PlaZyl(Corner(0), Corner(1), LiRohrDM)
        objs.Add(Zylinder)
    End Sub

    ''' <summary>
    ''' A single PlaZyl object that starts at the origin, runs a along +x, and is sized by the
    ''' record's e.
    ''' </summary>
    Sub Li_42_17(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Corner(15) As TypeDefs.Vector

        Dim Zylinder As ModelObject
        Dim A As Double

        Dim Li42_17 As TYPE42_17 = DimDataDb(strCatalog).LiDB_GetType42_17(strLiArtikel)
        A = Li42_17.a


        Corner(0).x = 0
        Corner(0).y = 0
        Corner(0).z = 0
        Corner(1) = Corner(0)
        Corner(1).x = Corner(1).x + A

        Zylinder = PlaZyl(Corner(0), Corner(1), Li42_17.e)
        objs.Add(Zylinder)
    End Sub

    Sub Li_42standard(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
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
        Dim A As Double
        Dim F As Double
        Dim B As Double
        Dim E As Double
        Dim c As Double

        ' A and B are both read from Li42.B, so the x offset of the strip and the width in its
        ' profile name are the same value.
        Dim Li42 As TYPE42 = DimDataDb(strCatalog).LiDB_GetType42(strLiArtikel)
        RohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        S = Li42.s
        A = Li42.B
        B = Li42.B
        F = Li42.F
        E = Li42.e
        c = Li42.c

        ' Bent strip in the plane x = -B/2. It starts at z = c, bows out to y = -D/2 at z = -E (D
        ' being RohrDM) and ends at z = -2E - c. With E = 30, D = 20 and c = 10, the five z values
        ' are 10, -20, -30, -40 and -70.
        Corner(0).x = -A / 2
        Corner(0).y = -F / 2
        Corner(0).z = c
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
        Corner(4).z = -2 * E - c

        Prof_baru = New Tekla.Structures.Model.PolyBeam
        KontPt1 = New ContourPoint(New Point(Corner(0).x, Corner(0).y, Corner(0).z), Nothing)
        KontPt2 = New ContourPoint(New Point(Corner(1).x, Corner(1).y, Corner(1).z), Nothing)
        ' The arc chamfer of radius D/2 on the middle point makes Corner(1), Corner(2) and
        ' Corner(3) a half circle of diameter D instead of a V.
        KontPt3 = New ContourPoint(New Point(Corner(2).x, Corner(2).y, Corner(2).z), New Chamfer(RohrDM / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        KontPt4 = New ContourPoint(New Point(Corner(3).x, Corner(3).y, Corner(3).z), Nothing)
        KontPt5 = New ContourPoint(New Point(Corner(4).x, Corner(4).y, Corner(4).z), Nothing)

        Prof_baru.AddContourPoint(KontPt1)
        Prof_baru.AddContourPoint(KontPt2)
        Prof_baru.AddContourPoint(KontPt3)
        Prof_baru.AddContourPoint(KontPt4)
        Prof_baru.AddContourPoint(KontPt5)

        Prof_baru.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Round(S).ToString() + "*" + Math.Round(B).ToString
        Prof_baru.Material.MaterialString = PropMaterial
        Prof_baru.Position.Rotation = Position.RotationEnum.TOP
        Prof_baru.Position.Depth = Position.DepthEnum.FRONT
        Prof_baru.Insert()
        objs.Add(Prof_baru)

        ' CopyObject with a zero vector creates a second strip at the same place. It is then
        ' turned by 180/180·π, which is π radians, about Z, and added to objs like the original.
        baru = Operation.CopyObject(Prof_baru, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))

        TransformObjFuncs.RotateObjectAboutZ(baru, 180 / 180 * Math.PI)
        objs.Add(baru)

        ' Two PlaZyl objects sized by Li42.D2, each spanning y = -2F to 2F, the first at z = 0.
        ' The second reuses Corner(0) and Corner(1) and changes only z, so its x and y carry over
        ' from the first.
        Corner(0).x = 0
        Corner(0).y = -2 * F
        Corner(0).z = 0
        Corner(1) = Corner(0)
        Corner(1).y = Corner(0).y + 4 * F
        Dim Zylinder As ModelObject
        Zylinder = PlaZyl(Corner(0), Corner(1), Li42.D2)
        objs.Add(Zylinder)

        Corner(0).z = -2 * E
        Corner(1).z = Corner(0).z
        Zylinder = PlaZyl(Corner(0), Corner(1), Li42.D2)
        objs.Add(Zylinder)
    End Sub
End Module
