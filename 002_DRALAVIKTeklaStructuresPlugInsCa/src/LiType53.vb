''' <summary>
''' Builds type 53 articles as model objects appended to a caller's list. Li53 picks the variant
''' from the fifth character of the article code: "1" draws a single unit through Li_53_19, and any
''' other value goes to Li_53_29. Li_53_29 draws a Li_53_19 unit under a derived code, lifts it, and
''' surrounds it with side plates and cylinders. The two methods share module state: N_typ53_29 must
''' be set just before that nested call and cleared right after it.
''' </summary>
Module LiType53
    '================================================================================================================
    Private N_typ53_29 As Double
    Private DimPkt(2) As TypeDefs.Vector
    '================================================================================================================
    Public Sub Li53(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))

        ' Mid is 1-based, so this tests the fifth character. A code shorter than five characters
        ' gives no match and goes to Li_53_29.
        If Mid(strLiArtikel, 5, 1) = "1" Then
            Li_53_19(strCatalog, strLiArtikel, objs)
        Else
            Li_53_29(strCatalog, strLiArtikel, objs)
        End If

    End Sub

    '================================================================================================================
    Public Sub Li_53_19(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim CP As Tekla.Structures.Model.ContourPlate
        Dim P As Tekla.Structures.Model.ModelObject = Nothing
        Dim beamXY_DimPnt(15) As TypeDefs.Vector
        Dim typ53 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE53_19 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType53_19(strLiArtikel)
        Dim hdf As Double
        If N_typ53_29 <> 0 Then
            typ53.h = N_typ53_29
        Else
            DimPkt(0).x = 0
            DimPkt(0).y = 0
            DimPkt(0).z = System.Math.Abs(LiHoehendiff)

            DimPkt(1).x = 0
            DimPkt(1).y = 0
            DimPkt(1).z = -typ53.E1 - typ53.s
        End If

        '============= Unterlagsplatte hinten ======================================================================
        '
        ' Ansicht 5
        '
        '               1   ------   4
        '            2/              \8
        '           3/               /9
        '
        '               6   ------   7
        '
        '============================================
        ' B = h
        ' H = A
        '============================================

        Dim Pt1, Pt2, Pt3, Pt4, Pt5, Pt6 As Double
        ' The Pt values are y and z coordinates of the rear plate outline. Its outer flanks lean
        ' 20° from vertical, and its inner flanks run parallel to them, s inside.
        Pt1 = typ53.c / 2 + typ53.s * System.Math.Cos(20 * System.Math.PI / 180) + _
              typ53.l * System.Math.Cos(110 * System.Math.PI / 180)
        ' Dropping F from z = F to z = 0 widens the outline by F · tan 20°. Example: F = 100 gives
        ' Pt2 ≈ Pt1 + 36.4.
        Pt2 = Pt1 + typ53.F * System.Math.Tan(20 * System.Math.PI / 180)
        Pt3 = 0
        ' Pt4 and Pt5 step s from the top outer corner in the direction (-cos 20°, -sin 20°),
        ' which is square to the outer flank.
        Pt4 = Pt1 - typ53.s * System.Math.Cos(20 * System.Math.PI / 180)
        Pt5 = typ53.F - typ53.s * System.Math.Sin(20 * System.Math.PI / 180)
        hdf = Pt5 - typ53.s
        ' hdf is the drop from the inner top corner down to z = s, so Pt6 keeps the inner flank at
        ' the same 20° slope.
        Pt6 = Pt4 + hdf * System.Math.Tan(20 * System.Math.PI / 180)

        ' All eight points lie in the plane x = -h/2 and are mirrored in y. Point 8 moves point 0
        ' by h along x, the same value given to PlaSurProj.
        beamXY_DimPnt(0).x = -typ53.h / 2
        beamXY_DimPnt(0).y = Pt1
        beamXY_DimPnt(0).z = typ53.F
        beamXY_DimPnt(1).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(1).y = Pt2
        beamXY_DimPnt(1).z = Pt3
        beamXY_DimPnt(2).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(2).y = -Pt2
        beamXY_DimPnt(2).z = Pt3
        beamXY_DimPnt(3).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(3).y = -Pt1
        beamXY_DimPnt(3).z = typ53.F
        beamXY_DimPnt(4).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(4).y = -Pt4
        beamXY_DimPnt(4).z = Pt5
        beamXY_DimPnt(5).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(5).y = -Pt6
        beamXY_DimPnt(5).z = typ53.s
        beamXY_DimPnt(6).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(6).y = Pt6
        beamXY_DimPnt(6).z = typ53.s
        beamXY_DimPnt(7).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(7).y = Pt4
        beamXY_DimPnt(7).z = Pt5


        beamXY_DimPnt(8) = beamXY_DimPnt(0)
        beamXY_DimPnt(8).x = beamXY_DimPnt(8).x + typ53.h

        P = Draw3Dobjects.PlaSurProj(8, beamXY_DimPnt, typ53.h, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
        '============= Platte ======================================================================
        CP = TryCast(P, Tekla.Structures.Model.ContourPlate)
        If CP IsNot Nothing Then
            CP.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            CP.Modify()
        End If
        objs.Add(CP)

        '============= Fußplatte ======================================================================
        '
        ' Ansicht 2
        '
        '           2   -----   3
        '            \6        8\
        '             \7        9\
        '
        '           1   --------   4
        '          24            11
        '     25|            10
        '           13 ------- 12
        '
        '============================================
        ' B = h1
        ' H = A1
        '============================================

        beamXY_DimPnt(0).x = -typ53.H1 / 2
        ' The foot plate outline sits in the plane x = -H1/2, with width a1 and its bottom at z =
        ' s. Points 4 to 7 mirror points 3 to 0 in y.
        beamXY_DimPnt(0).y = -typ53.a1 / 2
        beamXY_DimPnt(0).z = typ53.s

        beamXY_DimPnt(1).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(1).y = -typ53.a1 / 2
        ' The outer flank from point 1 to point 2 climbs (a1 - f1)/2 · tan 70° over a run of (a1 -
        ' f1)/2, which puts it at 70°.
        beamXY_DimPnt(1).z = typ53.s + typ53.E1 - (typ53.a1 - typ53.f1) / 2 * System.Math.Tan(70 * System.Math.PI / 180)

        beamXY_DimPnt(2).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(2).y = -typ53.f1 / 2
        beamXY_DimPnt(2).z = typ53.s + typ53.E1

        beamXY_DimPnt(3).x = beamXY_DimPnt(0).x
        ' Point 3 moves n1 · tan 70° inward while dropping n1. That direction is perpendicular to
        ' the 70° flank, so the inner edge is square to it.
        beamXY_DimPnt(3).y = beamXY_DimPnt(2).y + typ53.n1 * System.Math.Tan(70 * System.Math.PI / 180)
        beamXY_DimPnt(3).z = beamXY_DimPnt(2).z - typ53.n1

        beamXY_DimPnt(4).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(4).y = -beamXY_DimPnt(3).y
        beamXY_DimPnt(4).z = beamXY_DimPnt(3).z

        beamXY_DimPnt(5).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(5).y = -beamXY_DimPnt(2).y
        beamXY_DimPnt(5).z = beamXY_DimPnt(2).z

        beamXY_DimPnt(6).x = beamXY_DimPnt(0).x
        beamXY_DimPnt(6).y = -beamXY_DimPnt(1).y
        beamXY_DimPnt(6).z = beamXY_DimPnt(1).z

        beamXY_DimPnt(7) = beamXY_DimPnt(0)
        beamXY_DimPnt(7).y = -beamXY_DimPnt(7).y

        beamXY_DimPnt(8) = beamXY_DimPnt(0)
        beamXY_DimPnt(8).x = beamXY_DimPnt(8).x + typ53.H1

        P = Draw3Dobjects.PlaSurProj(8, beamXY_DimPnt, typ53.H1, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)

        CP = TryCast(P, Tekla.Structures.Model.ContourPlate)
        If CP IsNot Nothing Then
            CP.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            CP.Modify()
        End If
        objs.Add(CP)

        '==============================================================================================================
        '============= Bolzen und Zylinderschraube bestimmen ============================================================
        '==============================================================================================================
        Dim zylTan_70 As Object, geradTan_110 As Double
        Dim LT1_x_Y, LT1_x_Z, LT2_x_Y, LT2_x_Z, LZ_x_Y As Double
        Dim LT_Laenge As Double
        Dim LT1_x1, LT1_y1, LT2_x1, LT2_y1 As Double
        ' tan 70° · tan(-20°) = -1, so lines with these two slopes are perpendicular. The code
        ' below uses this to find the foot of a perpendicular in the y-z plane.
        zylTan_70 = System.Math.Tan(70 * System.Math.PI / 180)
        geradTan_110 = System.Math.Tan(-20 * System.Math.PI / 180)

        '===== Lotgerade 1 ======================================================================================================
        LT1_x1 = -typ53.c / 2
        LT1_y1 = typ53.F + typ53.l * System.Math.Sin(250 * System.Math.PI / 180) + typ53.s * System.Math.Sin(340 * System.Math.PI / 180)
        LT1_x_Y = LT1_y1 - zylTan_70 * LT1_x1

        '===== Lotgerade 2 ======================================================================================================
        LT2_x1 = -typ53.a1 / 2
        ' LT2 equals point 1 of the foot plate outline. The line through it with slope tan 70°
        ' therefore runs along that plate's outer flank.
        LT2_y1 = typ53.s + typ53.E1 - (typ53.a1 - typ53.f1) / 2 * System.Math.Tan(70 * System.Math.PI / 180)
        LT2_x_Y = LT2_y1 - zylTan_70 * LT2_x1

        ' Setting tan70·u + LT2_x_Y equal to tan(-20)·u + LZ_x_Y gives the crossing point. LT1_x_Z
        ' and LT2_x_Z hold the crossing's y and z: the foot of the perpendicular from LT1 onto the
        ' flank line.
        LZ_x_Y = LT1_y1 - geradTan_110 * LT1_x1
        '===== Lotgeradenschnittpunkte Y-Achse ==================================================================================
        LT1_x_Z = ((LT2_x_Y - LZ_x_Y) / (geradTan_110 - zylTan_70))
        LT2_x_Z = zylTan_70 * LT1_x_Z + LT2_x_Y

        '============= Bestimmung der Abstände zum Auftragekreis = Bolzenlänge/2 ======================================================================
        LT_Laenge = Math.nmWurzel(Math.nmQuadrat(LT1_x1 - LT1_x_Z) + Math.nmQuadrat(LT1_y1 - LT2_x_Z))
        ' LT_Laenge is built from the y and z differences between LT1 and that crossing.
        Dim L As Double
        ' L centres a piece of length L2 within LT_Laenge. Example: LT_Laenge = 60 and L2 = 40
        ' give L = 10, so the piece spans 10 to 50 from LT1 along the -20° direction.
        L = (LT_Laenge - typ53.L2) / 2

        '=============== Zylinderschraubenkoordinaten ======================================================================
        Dim z0, y0, z, y As Double
        ' z0 and z hold model y, while y0 and y hold model z, as the point assignments below show.
        z0 = LT1_x1 + L * System.Math.Cos(-20 * System.Math.PI / 180)
        y0 = LT1_y1 + L * System.Math.Sin(-20 * System.Math.PI / 180)
        z = z0 + typ53.L2 * System.Math.Cos(-20 * System.Math.PI / 180)
        y = y0 + typ53.L2 * System.Math.Sin(-20 * System.Math.PI / 180)

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = z0
        beamXY_DimPnt(0).z = y0
        beamXY_DimPnt(1).x = 0
        beamXY_DimPnt(1).y = z
        beamXY_DimPnt(1).z = y

        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D2))

        beamXY_DimPnt(0).y = -beamXY_DimPnt(0).y
        beamXY_DimPnt(1).y = -beamXY_DimPnt(1).y
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D2))

        '=============== Zylinderschraubenkoordinaten M 16 ======================================================================
        beamXY_DimPnt(0).x = 0
        ' The start lies s + d21/2 from LT1 at 160°, opposite to -20°. This cylinder therefore
        ' runs along the same line, through LT1, to the crossing point. It is then mirrored in y.
        beamXY_DimPnt(0).y = LT1_x1 + (typ53.s + typ53.d21 / 2) * System.Math.Cos(160 * System.Math.PI / 180)
        beamXY_DimPnt(0).z = LT1_y1 + (typ53.s + typ53.d21 / 2) * System.Math.Sin(160 * System.Math.PI / 180)
        beamXY_DimPnt(1).x = 0
        beamXY_DimPnt(1).y = LT1_x_Z
        beamXY_DimPnt(1).z = LT2_x_Z

        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.d21))

        beamXY_DimPnt(0).y = -beamXY_DimPnt(0).y
        beamXY_DimPnt(1).y = -beamXY_DimPnt(1).y
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.d21))

    End Sub

    ' neue Typ53_29-Berechnung
    '================================================================================================================
    Public Sub Li_53_29(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim CP As Tekla.Structures.Model.ContourPlate
        Dim beamXY_DimPnt(15) As TypeDefs.Vector
        Dim objs_53_19 As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject)
        Dim Ages As Double
        Dim P As Tekla.Structures.Model.ModelObject
        Dim typ53 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE53_29

        Ages = typ53.Ages
        Dim strArtikel As String = strLiArtikel
        ' The 53_29 record supplies the side parts, and its h is copied to TYP53_29_X.
        typ53 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType53_29(strLiArtikel)
        TYP53_29_X = typ53.h

        ' Puts "1" in place of the fifth character and keeps only the sixth character after it, so
        ' "xxxx2y" becomes "xxxx1y". That code fetches the 53_19 record and drives the nested
        ' Li_53_19 call.
        strLiArtikel = Left(strLiArtikel, 4) & "1" & Mid(strLiArtikel, 6, 1)

        Dim typ53_19 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE53_19 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType53_19(strLiArtikel)

        DimPkt(0).x = 0
        DimPkt(0).y = 0
        DimPkt(0).z = System.Math.Abs(LiHoehendiff)

        DimPkt(1).x = 0
        DimPkt(1).y = 0
        DimPkt(1).z = -typ53_19.E1

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = 0
        beamXY_DimPnt(0).z = typ53.c / 2 - typ53.g
        ' Must be set before the nested call so that Li_53_19 draws with n as its plate width. The
        ' nested unit is drawn into its own list, so only its objects are lifted by c/2 - g before
        ' joining objs.
        N_typ53_29 = typ53.n

        objs_53_19 = New System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject)
        Call Li_53_19(strCatalog, strLiArtikel, objs_53_19)

        Call TransformObjFuncs.MoveObjects(objs_53_19, beamXY_DimPnt(0).x, beamXY_DimPnt(0).y, beamXY_DimPnt(0).z)
        objs.AddRange(objs_53_19)

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = 0
        ' P2_x = (0, 0, -E1), taken from the 53_19 record. Every part drawn below is shifted by
        ' it.
        beamXY_DimPnt(0).z = -typ53_19.E1

        Dim P2_x As TypeDefs.Vector
        P2_x = beamXY_DimPnt(0)

        ' Clearing N_typ53_29 here means later direct Li_53_19 calls use catalogue widths again.
        strLiArtikel = strArtikel
        N_typ53_29 = 0

        ' The side plate outline lies in the x-z plane at one y. It is a C shape: outer face at x
        ' = a/2 + s, height h, flanges F long and s thick, opening toward -x.
        beamXY_DimPnt(0).x = typ53.a / 2 + typ53.s
        beamXY_DimPnt(0).y = -Ages / 2 - typ53.Ages / 2
        beamXY_DimPnt(0).z = 0

        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).z = typ53.h

        beamXY_DimPnt(2) = beamXY_DimPnt(1)
        beamXY_DimPnt(2).x = beamXY_DimPnt(2).x - typ53.F

        beamXY_DimPnt(3) = beamXY_DimPnt(2)
        beamXY_DimPnt(3).z = beamXY_DimPnt(3).z - typ53.s

        beamXY_DimPnt(4) = beamXY_DimPnt(3)
        beamXY_DimPnt(4).x = beamXY_DimPnt(1).x - typ53.s

        beamXY_DimPnt(5) = beamXY_DimPnt(4)
        beamXY_DimPnt(5).z = typ53.s

        beamXY_DimPnt(6) = beamXY_DimPnt(5)
        beamXY_DimPnt(6).x = beamXY_DimPnt(2).x

        beamXY_DimPnt(7) = beamXY_DimPnt(6)
        beamXY_DimPnt(7).z = 0

        beamXY_DimPnt(8) = beamXY_DimPnt(0)
        beamXY_DimPnt(8).y = beamXY_DimPnt(8).y + Ages + typ53.Ages

        ' Point 8 moves point 0 by Ages + typ53.Ages in y, and that same difference is passed as
        ' the length.
        P = Draw3Dobjects.PlaSurProj(8, beamXY_DimPnt, beamXY_DimPnt(8).y - beamXY_DimPnt(0).y, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)

        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)

        '============= Platte ======================================================================
        CP = TryCast(P, Tekla.Structures.Model.ContourPlate)
        If CP IsNot Nothing Then
            CP.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            CP.Modify()
        End If
        objs.Add(CP)
        '  Drehen
        P = Tekla.Structures.Model.Operations.Operation.CopyObject(P, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        objs.Add(P)

        ' This size d cylinder crosses x, stopping 4 short of ±a/2, at y = -B/2 and height s +
        ' c/2. Its turned copy covers the opposite side.
        beamXY_DimPnt(0).x = -typ53.a / 2 + 4
        beamXY_DimPnt(0).y = -typ53.B / 2
        beamXY_DimPnt(0).z = typ53.s + typ53.c / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).x = typ53.a / 2 - 4
        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.d)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Tekla.Structures.Model.Operations.Operation.CopyObject(P, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        objs.Add(P)

        beamXY_DimPnt(0).x = -typ53.a / 2 + 4
        beamXY_DimPnt(0).y = -typ53.B / 2
        beamXY_DimPnt(0).z = typ53.s + typ53.c / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        ' These size c cylinders run from x = -a/2 + 4 to -a/2 - s + F + 0.5. The four placements
        ' below combine turning by PI with shifting by ±B in y.
        beamXY_DimPnt(1).x = -typ53.a / 2 - typ53.s + typ53.F + 0.5
        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.c)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        ' Point 5 is reused as the shift vector, since the plate outline no longer needs it.
        beamXY_DimPnt(5).x = 0
        beamXY_DimPnt(5).y = -typ53.B
        beamXY_DimPnt(5).z = 0
        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.c)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, beamXY_DimPnt(5).x, beamXY_DimPnt(5).y, beamXY_DimPnt(5).z)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.c)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.c)
        Call TransformObjFuncs.MoveObject(P, 0, typ53.B, 0)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        ' The 3-long size F cylinders start where the size c ones end and repeat the same four
        ' placements.
        beamXY_DimPnt(0) = beamXY_DimPnt(1)
        beamXY_DimPnt(1).x = beamXY_DimPnt(1).x + 3.0
        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.F)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        beamXY_DimPnt(5).x = 0
        beamXY_DimPnt(5).y = -typ53.B
        beamXY_DimPnt(5).z = 0
        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.F)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, beamXY_DimPnt(5).x, beamXY_DimPnt(5).y, beamXY_DimPnt(5).z)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.F)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.F)
        Call TransformObjFuncs.MoveObject(P, 0, typ53.B, 0)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)
        '
        '   Stutzen
        '
        beamXY_DimPnt(0).x = -typ53.a / 2
        ' These cylinders sit typ53.z in y from the side plate's start face. Size D2 spans ±a/2,
        ' and size D1 reaches D1/2 beyond the outer faces at ±(a/2 + s). Each has a copy turned by
        ' PI.
        beamXY_DimPnt(0).y = -Ages / 2 - typ53.Ages / 2 + typ53.z
        beamXY_DimPnt(0).z = typ53.s + typ53.c / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).x = typ53.a / 2

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D2)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D2)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)


        beamXY_DimPnt(0).x = -typ53.a / 2 - typ53.s - typ53.D1 / 2
        beamXY_DimPnt(0).y = -Ages / 2 - typ53.Ages / 2 + typ53.z
        beamXY_DimPnt(0).z = typ53.s + typ53.c / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).x = typ53.a / 2 + typ53.s + typ53.D1 / 2

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D1)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)

        P = Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ53.D1)
        Call TransformObjFuncs.RotateObjectAboutZ(P, System.Math.PI)
        Call TransformObjFuncs.MoveObject(P, P2_x.x, P2_x.y, P2_x.z)
        objs.Add(P)
    End Sub

    '================================================================================================================
End Module
