''' <summary>
''' Builds the 3D parts of one catalog article in the Tekla model. Li44 looks at the article number
''' and hands off to one of two builders. Each builder reads its dimension record from the catalog
''' database, using strCatalog and strLiArtikel. Both builders fill the local Koordinaten buffer
''' point by point and turn the points into contour plates, poly beams, or the results of PlaZyl and
''' PlaSurProj. Every created object is appended to the caller's objs list in creation order.
''' </summary>
Friend Module LiType44
    Public Sub Li44(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))
        ' Mid is 1-based, so this tests the fifth character. An article number shorter than five
        ' characters gives an empty string and takes the standard branch.
        If Mid(strLiArtikel, 5, 1) = "5" Then
            Li_44_5(strCatalog, strLiArtikel, objs)
        Else
            Li_44_standard(strCatalog, strLiArtikel, objs)
        End If
    End Sub

    Public Sub Li_44_5(ByVal strCatalog As String, _
                       ByVal strLiArtikel As String, _
                       ByVal objs As List(Of Tekla.Structures.Model.ModelObject))
        Dim Chamfer2 As Tekla.Structures.Model.Chamfer
        Dim Kontur_Bauteil1 As Tekla.Structures.Model.ContourPlate
        Dim Kontur_Bauteil2 As Tekla.Structures.Model.ContourPlate
        Dim Kontur_Bauteil3 As Tekla.Structures.Model.ContourPlate
        Dim KonturPoint1 As Tekla.Structures.Model.ContourPoint
        Dim KonturPoint2 As Tekla.Structures.Model.ContourPoint
        Dim KonturPoint3 As Tekla.Structures.Model.ContourPoint
        Dim KonturPoint4 As Tekla.Structures.Model.ContourPoint
        Dim KonturPoint5 As Tekla.Structures.Model.ContourPoint
        Dim KonturPoint6 As Tekla.Structures.Model.ContourPoint
        ' Koordinaten holds a value type: its elements exist without New and start at zero. An
        ' assignment such as Koordinaten(1) = Koordinaten(0) copies the point, so later edits to
        ' the copy leave the source unchanged.
        Dim Koordinaten(15) As Vector
        Dim s1, s2, s3 As Double
        Dim Wi0, Wi, LiRohrDM As Double
        Dim Obj_Nr As Integer
        Dim objPt As Tekla.Structures.Model.ModelObject = Nothing
        Dim LiBauteil As Tekla.Structures.Model.PolyBeam


        ' Both lookups go to the same catalog by name. LiRohrDM sizes the spacing of the two side
        ' plates and the radius of the bent strap further down.
        Dim Type44t5 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE44_5 _
            = modVelvavex4TsDb.DimDataDb(strCatalog) _
            .LiDB_GetType44_5(strLiArtikel)
        LiRohrDM = modVelvavex4TsDb.DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)

        s3 = Type44t5.C4
        ' Wi0 divides by 2*(b1 - D1), so the record needs b1 different from D1. The Asin argument
        ' a1/(2*Wi0) must stay within -1..1 or s1 becomes NaN. Wi0, negated, also sets the arc
        ' chamfer of the top point.
        Wi0 = (nmQuadrat(Type44t5.a1 / 2) + nmQuadrat(Type44t5.b1 - Type44t5.D1)) / (2 * (Type44t5.b1 - Type44t5.D1))

        s1 = System.Math.Asin(Type44t5.a1 / (2 * Wi0))
        Wi = Math.PIdurch2 - s1
        s2 = 2 * s1

        ' Five points in the plane x = 0: a rectangle a1 wide and D1 tall at the bottom, plus a
        ' top point on the centre line at -k1 + b1. With a1 = 40, k1 = 50, D1 = 10 and b1 = 30,
        ' the points are (0,20,-40), (0,20,-50), (0,-20,-50), (0,-20,-40) and (0,0,-20).
        Koordinaten(0).x = 0
        Koordinaten(0).y = 0.5 * Type44t5.a1
        Koordinaten(0).z = -Type44t5.k1 + Type44t5.D1

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).z -= Type44t5.D1
        Koordinaten(2) = Koordinaten(1)
        Koordinaten(2).y *= -1
        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).z = Koordinaten(0).z
        Koordinaten(4).x = 0
        Koordinaten(4).y = 0
        Koordinaten(4).z = -Type44t5.k1 + Type44t5.b1

        Chamfer2 = Nothing
        Kontur_Bauteil1 = New Tekla.Structures.Model.ContourPlate
        Kontur_Bauteil1.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE

        ' Chamfer2 stays Nothing until the last pass, so only the fifth point carries the
        ' CHAMFER_ARC_POINT chamfer built from -Wi0. The first four points are plain corners.
        For Obj_Nr = 0 To 4
            If Obj_Nr = 4 Then Chamfer2 = New Tekla.Structures.Model.Chamfer(-Wi0, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT)
            Kontur_Bauteil1.AddContourPoint(New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(Obj_Nr).x, Koordinaten(Obj_Nr).y, Koordinaten(Obj_Nr).z), Chamfer2))
        Next

        Kontur_Bauteil1.Class = Draw3Dobjects.PropClass
        Kontur_Bauteil1.Finish = Draw3Dobjects.PropFinish
        ' Floor and then CStr give a whole-number thickness, e.g. s = 8.7 yields the prefix
        ' followed by 8.
        Kontur_Bauteil1.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + CStr(System.Math.Floor(Type44t5.s))
        Kontur_Bauteil1.Material.MaterialString = Draw3Dobjects.PropMaterial
        Kontur_Bauteil1.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        ' Insert comes first so the plate exists in the model when MoveObject and CopyObject act
        ' on it. The plate is shifted to x = -n2/2 before the copy is made, so the zero-vector
        ' copy starts there and the +n2 move puts it at +n2/2. With n2 = 60 the pair sits at x =
        ' -30 and x = 30.
        Kontur_Bauteil1.Insert()
        MoveObject(Kontur_Bauteil1, -0.5 * Type44t5.n2, 0, 0)
        objs.Add(Kontur_Bauteil1)
        objPt = Tekla.Structures.Model.Operations.Operation.CopyObject(Kontur_Bauteil1, New Tekla.Structures.Geometry3d.Vector(0, 0, 0))
        MoveObject(objPt, Type44t5.n2, 0, 0)
        objs.Add(objPt)

        ' The cylinder axis runs along x, symmetric about 0, reaching s + 1.5*DB4 beyond each
        ' plate. With n2 = 60, s = 8 and DB4 = 10 it runs from x = -53 to 53.
        Koordinaten(0).x = -0.5 * Type44t5.n2 - Type44t5.s - 1.5 * Type44t5.DB4
        Koordinaten(0).y = 0
        Koordinaten(0).z = 0
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x = -Koordinaten(1).x
        Koordinaten(2).x = 0
        ' Wi is reused as the y offset of the first cylinder pair. Each pass builds a cylinder on
        ' the same axis and moves it to y = posneg(Obj_Nr)*Wi and z = -k1 + U1.
        Wi = 0.5 * Type44t5.a1 - Type44t5.Q1
        Koordinaten(2).z = -Type44t5.k1 + Type44t5.U1

        For Obj_Nr = 0 To 1
            Koordinaten(2).y = posneg(Obj_Nr) * Wi
            objPt = PlaZyl(Koordinaten(0), Koordinaten(1), Type44t5.DB4)
            MoveObject(objPt, Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z)
            objs.Add(objPt)
        Next

        Koordinaten(2).x = 0
        ' The second pair uses the same axis and height, with C1/2 as the offset.
        Wi = 0.5 * Type44t5.C1
        Koordinaten(2).z = -Type44t5.k1 + Type44t5.U1

        For Obj_Nr = 0 To 1
            Koordinaten(2).y = posneg(Obj_Nr) * Wi
            objPt = PlaZyl(Koordinaten(0), Koordinaten(1), Type44t5.DB4)
            MoveObject(objPt, Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z)
            objs.Add(objPt)
        Next


        ' A rectangle n2 long in x and s2 wide in y at z = -b3/2. Koordinaten(4) lies b3 above
        ' point 0, so the thickness handed to PlaSurProj evaluates to b3.
        Koordinaten(0).x = -0.5 * Type44t5.n2
        Koordinaten(0).y = -0.5 * Type44t5.s2
        Koordinaten(0).z = -0.5 * Type44t5.b3

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x += Type44t5.n2
        Koordinaten(2) = Koordinaten(1)
        Koordinaten(2).y += Type44t5.s2
        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).x -= Type44t5.n2

        Koordinaten(4) = Koordinaten(0)
        Koordinaten(4).z += Type44t5.b3

        ' The offset lives in slot 15 because slots 0 to 4 are passed unchanged to PlaSurProj on
        ' every pass. The outer pair uses (G1 + s2)/2.
        Koordinaten(15).x = 0
        Wi = 0.5 * (Type44t5.G1 + Type44t5.s2)
        Koordinaten(15).z = -Type44t5.k1 + Type44t5.U1

        For Obj_Nr = 0 To 1
            Koordinaten(15).y = posneg(Obj_Nr) * Wi
            objPt = PlaSurProj(4, Koordinaten, Koordinaten(4).z - Koordinaten(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
            MoveObject(objPt, Koordinaten(15).x, Koordinaten(15).y, Koordinaten(15).z)
            objs.Add(objPt)
        Next

        Koordinaten(15).x = 0
        ' The inner pair offset is (G1 - s2)/2 - f1. For example, G1 = 80, s2 = 10 and f1 = 5 give
        ' 30, against 45 for the outer pair.
        Wi = 0.5 * (Type44t5.G1 - Type44t5.s2) - Type44t5.f1
        Koordinaten(15).z = -Type44t5.k1 + Type44t5.U1

        For Obj_Nr = 0 To 1
            Koordinaten(15).y = posneg(Obj_Nr) * Wi
            objPt = PlaSurProj(4, Koordinaten, Koordinaten(4).z - Koordinaten(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
            MoveObject(objPt, Koordinaten(15).x, Koordinaten(15).y, Koordinaten(15).z)
            objs.Add(objPt)
        Next


        ' The same rectangle scheme, with the record field s1 (not the local s1 above) and B2 in
        ' place of s2 and b3. This single plate is not moved, so it stays centred in x and y at z
        ' = -B2/2.
        Koordinaten(0).x = -0.5 * Type44t5.n2
        Koordinaten(0).y = -0.5 * Type44t5.s1
        Koordinaten(0).z = -0.5 * Type44t5.B2

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x += Type44t5.n2
        Koordinaten(2) = Koordinaten(1)
        Koordinaten(2).y += Type44t5.s1
        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).x -= Type44t5.n2

        Koordinaten(4) = Koordinaten(0)
        Koordinaten(4).z += Type44t5.B2


        objs.Add(PlaSurProj(4, Koordinaten, Koordinaten(4).z - Koordinaten(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        ' A six-point outline in the plane y = -LiRohrDM/2 - t/2, mirrored in x. The top corners
        ' sit at x = ±C4/2 at z0 = -k1 + U1 + f4; the sides drop D4, then slope to a base at x =
        ' ±B4/2, e4 below z0. Points run in order around the outline.
        Koordinaten(0).x = 0.5 * Type44t5.C4
        Koordinaten(0).y = -0.5 * LiRohrDM - 0.5 * Type44t5.t
        Koordinaten(0).z = -Type44t5.k1 + Type44t5.U1 + Type44t5.f4

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).z -= Type44t5.D4

        Koordinaten(2).x = 0.5 * Type44t5.B4
        Koordinaten(2).y = Koordinaten(1).y
        Koordinaten(2).z = Koordinaten(0).z - Type44t5.e4

        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).x *= -1
        Koordinaten(4) = Koordinaten(1)
        Koordinaten(4).x *= -1
        Koordinaten(5) = Koordinaten(0)
        Koordinaten(5).x *= -1
        Kontur_Bauteil2 = New Tekla.Structures.Model.ContourPlate
        KonturPoint1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(0).x, Koordinaten(0).y, Koordinaten(0).z), Nothing)
        KonturPoint2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(1).x, Koordinaten(1).y, Koordinaten(1).z), Nothing)
        KonturPoint3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z), Nothing)
        KonturPoint4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(3).x, Koordinaten(3).y, Koordinaten(3).z), Nothing)
        KonturPoint5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(4).x, Koordinaten(4).y, Koordinaten(4).z), Nothing)
        KonturPoint6 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(5).x, Koordinaten(5).y, Koordinaten(5).z), Nothing)
        Kontur_Bauteil2.AddContourPoint(KonturPoint1)
        Kontur_Bauteil2.AddContourPoint(KonturPoint2)
        Kontur_Bauteil2.AddContourPoint(KonturPoint3)
        Kontur_Bauteil2.AddContourPoint(KonturPoint4)
        Kontur_Bauteil2.AddContourPoint(KonturPoint5)
        Kontur_Bauteil2.AddContourPoint(KonturPoint6)

        Kontur_Bauteil2.Class = Draw3Dobjects.PropClass
        ' Math.Round rounds halves to even by default, so t = 2.5 gives 2 and t = 3.5 gives 4. The
        ' first plate used Floor instead.
        Kontur_Bauteil2.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + System.Math.Round(Type44t5.t).ToString
        Kontur_Bauteil2.Material.MaterialString = Draw3Dobjects.PropMaterial
        Kontur_Bauteil2.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        Kontur_Bauteil2.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.FRONT

        Kontur_Bauteil2.Insert()
        objs.Add(Kontur_Bauteil2)

        ' The copy is offset by the full pipe diameter in y, so with LiRohrDM = 100 and t = 4 the
        ' plates lie at y = -52 and y = 48. DirectCast needs CopyObject to hand back a
        ' ContourPlate.
        Kontur_Bauteil3 = DirectCast(Tekla.Structures.Model.Operations.Operation.CopyObject(Kontur_Bauteil2, New Tekla.Structures.Geometry3d.Vector(0, LiRohrDM, 0)), Tekla.Structures.Model.ContourPlate)
        objs.Add(Kontur_Bauteil3)

        ' A U-shaped path in the plane x = -B4/2, with R = LiRohrDM/2. The ends start at z0 - e4
        ' at y = ±R and run down to zB = z0 - A4 + R. The middle point sits R below zB at y = 0,
        ' so points 1 to 3 lie on a half circle of radius R around y = 0, z = zB, and the lowest
        ' point is z0 - A4.
        Koordinaten(0).x = -0.5 * Type44t5.B4
        Koordinaten(0).y = -0.5 * LiRohrDM
        Koordinaten(0).z = -Type44t5.k1 + Type44t5.U1 + Type44t5.f4 - Type44t5.e4

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).z = -Type44t5.k1 + Type44t5.U1 + Type44t5.f4 - Type44t5.A4 + 0.5 * LiRohrDM

        Koordinaten(2).x = Koordinaten(1).x
        Koordinaten(2).y = 0
        Koordinaten(2).z = Koordinaten(1).z - 0.5 * LiRohrDM

        Koordinaten(3) = Koordinaten(1)
        Koordinaten(3).y *= -1
        Koordinaten(4) = Koordinaten(0)
        Koordinaten(4).y = Koordinaten(3).y
        LiBauteil = New Tekla.Structures.Model.PolyBeam
        KonturPoint1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(0).x, Koordinaten(0).y, Koordinaten(0).z), Nothing)
        KonturPoint2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(1).x, Koordinaten(1).y, Koordinaten(1).z), Nothing)
        ' Only the bottom point carries the arc chamfer, sized by the pipe radius LiRohrDM/2.
        KonturPoint3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z), New Tekla.Structures.Model.Chamfer(LiRohrDM / 2, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        KonturPoint4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(3).x, Koordinaten(3).y, Koordinaten(3).z), Nothing)
        KonturPoint5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(4).x, Koordinaten(4).y, Koordinaten(4).z), Nothing)
        LiBauteil.AddContourPoint(KonturPoint1)
        LiBauteil.AddContourPoint(KonturPoint2)
        LiBauteil.AddContourPoint(KonturPoint3)
        LiBauteil.AddContourPoint(KonturPoint4)
        LiBauteil.AddContourPoint(KonturPoint5)

        LiBauteil.Class = Draw3Dobjects.PropClass
        ' The profile is t by B4, the same width as the base of the side plates.
        LiBauteil.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + System.Math.Round(Type44t5.t).ToString + "*" + System.Math.Round(Type44t5.B4).ToString
        LiBauteil.Material.MaterialString = Draw3Dobjects.PropMaterial
        LiBauteil.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        LiBauteil.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.FRONT

        LiBauteil.Insert()
        objs.Add(LiBauteil)

        ' A six-point outline in the plane x = -C4/2 (s3 holds C4), mirrored in y. The top edge at
        ' z = D5 spans A5, steps down by E5, then narrows to f5 at z = -C5, because D5 is
        ' subtracted back out. Unlike the parts above, these z values carry no -k1 offset.
        Koordinaten(0).x = -0.5 * s3
        Koordinaten(0).y = -0.5 * Type44t5.A5
        Koordinaten(0).z = Type44t5.D5

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).z -= Type44t5.E5
        Koordinaten(2).x = Koordinaten(1).x
        Koordinaten(2).y = -0.5 * Type44t5.f5
        Koordinaten(2).z = Koordinaten(0).z - Type44t5.D5 - Type44t5.C5

        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).y *= -1
        Koordinaten(4) = Koordinaten(1)
        Koordinaten(4).y *= -1
        Koordinaten(5) = Koordinaten(0)
        Koordinaten(5).y *= -1

        LiBauteil = New Tekla.Structures.Model.PolyBeam
        KonturPoint1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(0).x, Koordinaten(0).y, Koordinaten(0).z), Nothing)
        KonturPoint2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(1).x, Koordinaten(1).y, Koordinaten(1).z), Nothing)
        KonturPoint3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z), Nothing)
        KonturPoint4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(3).x, Koordinaten(3).y, Koordinaten(3).z), Nothing)
        KonturPoint5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(4).x, Koordinaten(4).y, Koordinaten(4).z), Nothing)
        KonturPoint6 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(5).x, Koordinaten(5).y, Koordinaten(5).z), Nothing)
        LiBauteil.AddContourPoint(KonturPoint1)
        LiBauteil.AddContourPoint(KonturPoint2)
        LiBauteil.AddContourPoint(KonturPoint3)
        LiBauteil.AddContourPoint(KonturPoint4)
        LiBauteil.AddContourPoint(KonturPoint5)
        LiBauteil.AddContourPoint(KonturPoint6)

        LiBauteil.Class = Draw3Dobjects.PropClass
        ' The width in the profile comes from s3, which equals C4.
        LiBauteil.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + System.Math.Round(Type44t5.t).ToString + "*" + System.Math.Round(s3).ToString
        LiBauteil.Material.MaterialString = Draw3Dobjects.PropMaterial
        LiBauteil.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        LiBauteil.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.FRONT

        LiBauteil.Insert()
        objs.Add(LiBauteil)
    End Sub


    Public Sub Li_44_standard(ByVal strCatalog As String, _
                            ByVal strLiArtikel As String, _
                            ByVal objs As List(Of Tekla.Structures.Model.ModelObject))
        Dim Koordinaten(15) As Vector
        Dim KonturPoint1, KonturPoint2, KonturPoint3, KonturPoint4, KonturPoint5 As Tekla.Structures.Model.ContourPoint
        Dim objPL As Tekla.Structures.Model.PolyBeam

        Dim Type44 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE44 = modVelvavex4TsDb.DimDataDb(strCatalog) _
                    .LiDB_GetType44(strLiArtikel)

        ' A six-point outline in the plane x = BE/2, with thickness BE passed to PlaSurProj. The
        ' top edge at -e + c + B spans h. Each side then steps out to y = ±(DA/2 + D1) between z =
        ' -e + c + d and -e + c.
        Koordinaten(0).x = Type44.BE / 2
        Koordinaten(0).y = -Type44.h / 2
        Koordinaten(0).z = -Type44.e + Type44.c + Type44.B
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).y *= -1
        Koordinaten(2).x = Koordinaten(0).x
        Koordinaten(2).y = Type44.DA / 2 + Type44.D1
        Koordinaten(2).z = -Type44.e + Type44.c + Type44.d
        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).z -= Type44.d
        Koordinaten(4) = Koordinaten(3)
        Koordinaten(4).y *= -1
        Koordinaten(5) = Koordinaten(2)
        Koordinaten(5).y *= -1

        objs.Add(PlaSurProj(6, Koordinaten, Type44.BE, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        ' A rectangle in the plane y = -s/2, inset by t at each x end. It runs in z from F up to
        ' -e + c + B, the same top as the first plate, because adding -F cancels F. With BE = 100
        ' and t = 5 it spans x = -45 to 45.
        Koordinaten(0).x = -(Type44.BE - 2 * Type44.t) / 2
        Koordinaten(0).y = -Type44.s / 2
        Koordinaten(0).z = Type44.F

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x += Type44.BE - 2 * Type44.t
        Koordinaten(2) = Koordinaten(1)
        Koordinaten(2).z += (-Type44.F - Type44.e + Type44.c + Type44.B)
        Koordinaten(3) = Koordinaten(2)
        Koordinaten(3).x = Koordinaten(0).x

        objs.Add(PlaSurProj(4, Koordinaten, Type44.s, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        ' A U-shaped strip in the plane x = 0, with r = (DA + D1)/2. The ends at y = ±r run from
        ' -e + c down to -e. The middle point lies r below -e at y = 0, so points 1 to 3 sit on a
        ' half circle of radius r about (0, 0, -e).
        Koordinaten(0).x = 0
        Koordinaten(0).y = -Type44.DA / 2 - Type44.D1 / 2
        Koordinaten(0).z = -Type44.e + Type44.c

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).z -= Type44.c

        Koordinaten(2).x = 0
        Koordinaten(2).y = 0
        Koordinaten(2).z = -Type44.e - Type44.DA / 2 - Type44.D1 / 2

        Koordinaten(3) = Koordinaten(1)
        Koordinaten(3).y *= -1
        Koordinaten(4) = Koordinaten(0)
        Koordinaten(4).y *= -1
        objPL = New Tekla.Structures.Model.PolyBeam
        KonturPoint1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(0).x, Koordinaten(0).y, Koordinaten(0).z), Nothing)
        KonturPoint2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(1).x, Koordinaten(1).y, Koordinaten(1).z), Nothing)
        ' The bottom point alone carries the arc chamfer, built from DA/2.
        KonturPoint3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z), New Tekla.Structures.Model.Chamfer(Type44.DA / 2, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        KonturPoint4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(3).x, Koordinaten(3).y, Koordinaten(3).z), Nothing)
        KonturPoint5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(4).x, Koordinaten(4).y, Koordinaten(4).z), Nothing)

        objPL.AddContourPoint(KonturPoint1)
        objPL.AddContourPoint(KonturPoint2)
        objPL.AddContourPoint(KonturPoint3)
        objPL.AddContourPoint(KonturPoint4)
        objPL.AddContourPoint(KonturPoint5)

        ' Floor drops the fractions of both numbers, e.g. D1 = 6.5 and BE = 75 give 6*37.
        objPL.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + System.Math.Floor(Type44.D1).ToString + "*" + System.Math.Floor(Type44.BE / 2.0).ToString
        objPL.Class = Draw3Dobjects.PropClass
        objPL.Finish = Draw3Dobjects.PropFinish
        objPL.Material.MaterialString = Draw3Dobjects.PropMaterial
        objPL.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        objPL.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
        objPL.Insert()
        objs.Add(objPL)

    End Sub
End Module
