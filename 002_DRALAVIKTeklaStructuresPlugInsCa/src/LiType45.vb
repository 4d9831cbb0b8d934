''' <summary>
''' Builds the parts of one catalog article. Li45 reads its dimension record from the catalog, fills
''' the local Koordinaten buffer, and inserts one bent poly beam plus a copy turned half a turn. It
''' then adds four PlaZyl results running along x. LiRohrDM and LiBreiteEing are optional: zero
''' means the pipe diameter is taken from the catalog by article number, and the spacing from the
''' record's l. Every created object is appended to objs in creation order.
''' </summary>
Friend Module LiType45
    Public Sub Li45(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As List(Of Tekla.Structures.Model.ModelObject), _
                    Optional ByVal LiRohrDM As Double = 0.0, _
                    Optional ByVal LiBreiteEing As Double = 0.0)

        Dim Koordinaten(15) As Vector
        Dim KonturPoint1, KonturPoint2, KonturPoint3, KonturPoint4, KonturPoint5 As Tekla.Structures.Model.ContourPoint
        Dim PolyBeam1 As Tekla.Structures.Model.PolyBeam
        Dim Part1 As Tekla.Structures.Model.Part


        ' The lookup receives LiBreiteEing as passed, so when it is omitted the record is fetched
        ' with 0. The substitution by Type45.l happens only afterwards and affects only the first
        ' two cylinders.
        Dim Type45 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE45 _
            = modVelvavex4TsDb.DimDataDb(strCatalog) _
            .LiDB_GetType45(strLiArtikel, LiBreiteEing)

        If LiRohrDM = 0.0 Then LiRohrDM = modVelvavex4TsDb.DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        If LiBreiteEing = 0.0 Then LiBreiteEing = Type45.l
        ' Five points in the plane z = e - B, mirrored in y. The ends sit at x = -F/2 - s, y =
        ' ±(l/2 + c); the shoulders at y = ±(sqrt(R² - (F/2)²) + s/2), with R = LiRohrDM/2; the
        ' tip at x = -R - s, y = 0. LiRohrDM below F makes Sqrt return NaN. For example, LiRohrDM
        ' = 100, F = 60 and s = 4 give shoulders at y = ±42 and the tip at x = -54.
        Koordinaten(0).x = -Type45.F / 2 - Type45.s
        Koordinaten(0).y = -Type45.l / 2 - Type45.c
        Koordinaten(0).z = Type45.e - Type45.B

        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).y = -System.Math.Sqrt((LiRohrDM / 2) ^ 2 - (Type45.F / 2) ^ 2) - Type45.s / 2
        Koordinaten(2).x = -LiRohrDM / 2 - Type45.s
        Koordinaten(2).y = 0
        Koordinaten(2).z = Koordinaten(0).z
        Koordinaten(3) = Koordinaten(1)
        Koordinaten(3).y *= -1
        Koordinaten(4) = Koordinaten(0)
        Koordinaten(4).y *= -1
        PolyBeam1 = New Tekla.Structures.Model.PolyBeam
        KonturPoint1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(0).x, Koordinaten(0).y, Koordinaten(0).z), Nothing)
        KonturPoint2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(1).x, Koordinaten(1).y, Koordinaten(1).z), Nothing)
        KonturPoint3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(2).x, Koordinaten(2).y, Koordinaten(2).z), New Tekla.Structures.Model.Chamfer(LiRohrDM / 2 - Type45.F / 2 - Type45.s, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        KonturPoint4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(3).x, Koordinaten(3).y, Koordinaten(3).z), Nothing)
        KonturPoint5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(Koordinaten(4).x, Koordinaten(4).y, Koordinaten(4).z), Nothing)
        PolyBeam1.AddContourPoint(KonturPoint1)
        PolyBeam1.AddContourPoint(KonturPoint2)
        PolyBeam1.AddContourPoint(KonturPoint3)
        PolyBeam1.AddContourPoint(KonturPoint4)
        PolyBeam1.AddContourPoint(KonturPoint5)

        PolyBeam1.Profile.ProfileString = Draw3Dobjects.DRALAVIK_CP_ProfileNameStart + System.Math.Round(Type45.s).ToString + "*" + System.Math.Round(Type45.B).ToString
        PolyBeam1.Material.MaterialString = Draw3Dobjects.PropMaterial
        PolyBeam1.Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
        PolyBeam1.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.FRONT
        PolyBeam1.Position.Plane = Tekla.Structures.Model.Position.PlaneEnum.RIGHT
        PolyBeam1.Insert()
        objs.Add(PolyBeam1)

        ' The copy is made at zero offset and then turned by π with RotateObjectAboutZ, giving the
        ' second half of the pair.
        Part1 = DirectCast(Tekla.Structures.Model.Operations.Operation.CopyObject(PolyBeam1, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), Tekla.Structures.Model.Part)
        RotateObjectAboutZ(Part1, System.Math.PI)
        objs.Add(Part1)
        ' Two cylinders of length y sit at y = ±LiBreiteEing/2, then two of length x at y = ±a.
        ' All four run along x at z = 0 and are built with Type45.D1.
        Koordinaten(0).x = -Type45.y / 2
        Koordinaten(0).y = -(LiBreiteEing / 2)
        Koordinaten(0).z = 0
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x = Koordinaten(0).x + Type45.y

        objs.Add(PlaZyl(Koordinaten(0), Koordinaten(1), Type45.D1))

        Koordinaten(0).x = -Type45.y / 2
        Koordinaten(0).y = LiBreiteEing / 2
        Koordinaten(0).z = 0
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x = Koordinaten(0).x + Type45.y

        objs.Add(PlaZyl(Koordinaten(0), Koordinaten(1), Type45.D1))

        Koordinaten(0).x = -Type45.x / 2
        Koordinaten(0).y = -Type45.a
        Koordinaten(0).z = 0
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x = Koordinaten(0).x + Type45.x
        objs.Add(PlaZyl(Koordinaten(0), Koordinaten(1), Type45.D1))

        Koordinaten(0).x = -Type45.x / 2
        Koordinaten(0).y = Type45.a
        Koordinaten(0).z = 0
        Koordinaten(1) = Koordinaten(0)
        Koordinaten(1).x = Koordinaten(0).x + Type45.x
        objs.Add(PlaZyl(Koordinaten(0), Koordinaten(1), Type45.D1))

    End Sub


End Module
