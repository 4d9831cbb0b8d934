' Builds the 3D parts of catalog articles and appends each to the caller's objs list. Li36 reads a
' TYPE36 record, rescales it for LiEMass and LiRohrDM, then adds tilt plates, a filler cylinder,
' an arm plate notched around the pipe, two side cylinders and an arc-bent PolyBeam. Li_3L adds
' one extruded section from a TYPE3L record and a pipe size. The point array p is rewritten for
' each part, so each block sets every point it reads before its helper call.
Imports TeklaStructuresAdapter.TeklaStructures
Imports DRALAVIK.TeklaStructures.CustomPart3DAdapter
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD

Module LiType36

    Sub Li36(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject), _
             Optional ByVal LiEMass As Double = 0, Optional ByVal LiRohrDM As Double = 0)

        '----------------------------------------------------
        ' HANGERSTUETZE 3.6, einstielig 1 x Ausleger
        '   IST KUNDENSPEZIFISCH
        '----------------------------------------------------

        Dim LiArtikel36 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE36

        Dim p(15) As TypeDefs.Vector
        Dim i, l, g, LiRadius As Double
        Dim iLoop1 As Integer
        Dim Profile As PolyBeam
        Dim newContourPointP1, newContourPointP2, newContourPointP3 As ContourPoint

        LiArtikel36 = DimDataDb(strCatalog).LiDB_GetType36(strLiArtikel)

        ' If either size is left at 0, it falls back to the catalog value, and g and l below
        ' become 0.
        If LiEMass = 0 Then LiEMass = LiArtikel36.e
        If LiRohrDM = 0 Then LiRohrDM = LiArtikel36.DA

        ' These lines rescale the record in place and must run before any geometry, since every
        ' block below reads the changed h, g, a, H8 and HS. For example, DA 60, LiRohrDM 50, e 200
        ' and LiEMass 180 give g 5 and l 20, so h drops by 15 and a by 10.
        g = (LiArtikel36.DA - LiRohrDM) / 2
        l = LiArtikel36.e - LiEMass
        LiArtikel36.h = LiArtikel36.h - l + g
        ' This overwrites the catalog g so that -LiEMass + g equals L12 - h, the level of the
        ' arm's p(2) and of both ends of the pipe arc.
        LiArtikel36.g = LiEMass + LiArtikel36.L12 - LiArtikel36.h
        LiArtikel36.a = LiArtikel36.a - 2 * g
        LiArtikel36.H8 = LiArtikel36.H8 - l
        LiArtikel36.HS = LiArtikel36.HS + g

        ' Kippplatte
        For iLoop1 = 0 To 1
            ' The plate is built twice, with y scaled by posneg(iLoop1). p(4) differs from p(0)
            ' only in z, and that difference, -h + HS + H8, is passed as the depth.
            p(0).x = -LiArtikel36.s / 2
            p(0).y = (-LiArtikel36.B5 / 2) * posneg(iLoop1)
            p(0).z = LiArtikel36.L12
            p(1) = p(0)
            p(1).x = p(0).x + LiArtikel36.s
            p(2) = p(1)
            p(2).y = (-(LiArtikel36.B7 / 2) - 2) * posneg(iLoop1)
            p(3) = p(2)
            p(3).x = p(0).x
            p(4) = p(0)
            p(4).z = p(0).z - LiArtikel36.h + LiArtikel36.HS + LiArtikel36.H8
            objs.Add(PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.BEHIND, Tekla.Structures.Model.Position.RotationEnum.TOP))
        Next iLoop1

        ' Füllstück (Hutmutter)
        p(0).x = 0
        p(0).y = -(LiArtikel36.B5 + LiArtikel36.B7) / 2
        p(0).z = 0
        p(1) = p(0)
        p(1).y = p(0).y + LiArtikel36.B5 + LiArtikel36.B7
        objs.Add(PlaZyl(p(0), p(1), LiArtikel36.D1))

        ' Ausleger
        p(0).x = -LiArtikel36.s / 2
        p(0).y = -LiArtikel36.B5 / 2
        ' The arm starts at the tilt plates' lower z. It steps down H8 to width a and then HS to
        ' p(2), which lands at z = L12 - h.
        p(0).z = LiArtikel36.L12 - LiArtikel36.h + LiArtikel36.HS + LiArtikel36.H8
        p(1).x = p(0).x
        p(1).y = -LiArtikel36.a / 2
        p(1).z = p(0).z - LiArtikel36.H8
        p(2) = p(1)
        p(2).z = p(2).z - LiArtikel36.HS

        p(14).x = 0
        p(14).y = 0
        p(14).z = -LiEMass
        ' The notch is a polygon tangent to the circle of radius R = LiRohrDM/2 around p(14). Its
        ' ends are at 90° ± LiRadius, and the middle vertices sit at odd multiples of i =
        ' LiRadius/4 on radius R/cos(i), where neighbouring tangents meet. For example, R 50 and g
        ' 25 give LiRadius 60° and vertices at 150°, 135°, 105°, 75°, 45° and 30°. The Acos
        ' argument must stay within -1..1. Note that g and l are reused here with new meanings.
        LiRadius = Math.Acos((LiArtikel36.g) / (LiRohrDM / 2))
        i = LiRadius / 4
        g = (LiRohrDM / 2) / Math.Cos(i)
        l = Math.PI / 2 + LiRadius

        p(3).x = p(0).x
        p(3).y = p(14).y + LiRohrDM / 2 * Math.Cos(l)
        p(3).z = p(14).z + LiRohrDM / 2 * Math.Sin(l)
        p(4).x = p(0).x
        p(4).y = p(14).y + g * Math.Cos(l - i)
        p(4).z = p(14).z + g * Math.Sin(l - i)
        p(5).x = p(0).x
        p(5).y = p(14).y + g * Math.Cos(l - 3 * i)
        p(5).z = p(14).z + g * Math.Sin(l - 3 * i)
        p(6).x = p(0).x
        p(6).y = p(14).y + g * Math.Cos(l - 5 * i)
        p(6).z = p(14).z + g * Math.Sin(l - 5 * i)
        p(7).x = p(0).x
        p(7).y = p(14).y + g * Math.Cos(l - 7 * i)
        p(7).z = p(14).z + g * Math.Sin(l - 7 * i)
        p(8).x = p(0).x
        p(8).y = p(14).y + LiRohrDM / 2 * Math.Cos(Math.PI / 2 - LiRadius)
        p(8).z = p(14).z + LiRohrDM / 2 * Math.Sin(Math.PI / 2 - LiRadius)

        ' p(9) to p(11) mirror p(2), p(1) and p(0) across y = 0. Only p(12) is offset in x, and
        ' that offset s is the thickness passed with FRONT.
        p(9) = p(2)
        p(9).y = p(2).y + LiArtikel36.a
        p(10) = p(1)
        p(10).y = p(1).y + LiArtikel36.a
        p(11) = p(0)
        p(11).y = p(0).y + LiArtikel36.B5
        p(12) = p(0)
        p(12).x = p(0).x + LiArtikel36.s
        objs.Add(PlaSurProj(12, p, p(12).x - p(0).x, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        ' Kundenspezifischer Teil: Nacht- oder Tauchschmierung
        For iLoop1 = 0 To 1
            p(0).x = 0
            ' Each of the two cylinders of size d sits (LiRohrDM + d)/2 off the axis. Each runs
            ' from z = L12 - h down to the pipe centre.
            p(0).y = -(LiRohrDM + LiArtikel36.d) / 2 * posneg(iLoop1)
            p(0).z = -LiEMass + LiArtikel36.g
            p(1) = p(0)
            p(1).z = p(0).z - LiArtikel36.g
            objs.Add(PlaZyl(p(0), p(1), LiArtikel36.d))
        Next

        ' Schraubenachse
        p(0).x = 0
        ' p(0) and p(2) are level with the pipe centre at y = ±(DA + d)/2, and p(1) lies the same
        ' distance below it, so all three lie on one half circle. The arc chamfer on p(1) bends
        ' the beam through that point.
        p(0).y = -(LiArtikel36.DA + LiArtikel36.d) / 2
        p(0).z = -LiEMass
        p(1).x = 0
        p(1).y = 0
        p(1).z = p(0).z - (LiArtikel36.DA + LiArtikel36.d) / 2
        p(2) = p(0)
        p(2).y = -p(2).y

        Profile = New Tekla.Structures.Model.PolyBeam
        newContourPointP1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(0).x, p(0).y, p(0).z), Nothing)
        newContourPointP2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(1).x, p(1).y, p(1).z), New Tekla.Structures.Model.Chamfer(LiArtikel36.DA / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        newContourPointP3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(2).x, p(2).y, p(2).z), Nothing)
        Profile.AddContourPoint(newContourPointP1)
        Profile.AddContourPoint(newContourPointP2)
        Profile.AddContourPoint(newContourPointP3)
        ' For example, s 10.7 and d 12.2 give the prefix plus 10*12. This part is inserted into
        ' the model here, before it is added to objs.
        Profile.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Floor(LiArtikel36.s).ToString + "*" + Math.Floor(LiArtikel36.d).ToString
        Profile.Class = PropClass
        Profile.Finish = PropFinish
        Profile.Material.MaterialString = PropMaterial
        Profile.Position.Rotation = Position.RotationEnum.FRONT
        Profile.Position.Depth = Position.DepthEnum.MIDDLE
        Profile.Insert()

        objs.Add(Profile)

    End Sub

    Sub Li_3L(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))

        '----------------------------------------------------
        ' Eisenbahnschwelle 3.L
        '   wird nur bei kundenspezifischen Artikeln eingesetzt
        '----------------------------------------------------

        Dim LiArtikel3L As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE3L, LiRohrDM As Double
        Dim p(8) As TypeDefs.Vector

        LiArtikel3L = DimDataDb(strCatalog).LiDB_GetType3L(strLiArtikel)
        LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)

        ' The outline is symmetric about x = 0. It has a bottom at z = LiRohrDM/2, legs rising 2N,
        ' and a recess between ±B1/2 that is N deep. For example, B1 100, N 10 and LiRohrDM 60
        ' give x values of 65 and 50 and z values of 30, 40 and 50.
        p(0).x = LiArtikel3L.B1 / 2 + 1.5 * LiArtikel3L.N
        p(0).y = LiArtikel3L.N / 2
        p(0).z = LiRohrDM / 2
        p(1).x = p(0).x
        p(1).y = p(0).y
        p(1).z = p(0).z + 2 * LiArtikel3L.N
        p(2).x = p(1).x - 1.5 * LiArtikel3L.N
        p(2).y = p(1).y
        p(2).z = p(1).z
        p(3).x = p(2).x
        p(3).y = p(2).y
        p(3).z = p(0).z + LiArtikel3L.N
        p(4).x = -p(3).x
        p(4).y = p(3).y
        p(4).z = p(3).z
        p(5).x = -p(2).x
        p(5).y = p(2).y
        p(5).z = p(2).z
        p(6).x = -p(1).x
        p(6).y = p(1).y
        p(6).z = p(1).z
        p(7).x = -p(1).x
        p(7).y = p(1).y
        p(7).z = p(0).z
        objs.Add(PlaSurProj(8, p, -LiArtikel3L.N, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

    End Sub

End Module
