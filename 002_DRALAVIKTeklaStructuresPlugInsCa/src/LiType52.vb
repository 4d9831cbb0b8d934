''' <summary>
''' Builds a type 52 article as model objects and appends them to the caller's list. The parts are a
''' U-shaped plate resting on z = 0, two 5-long end cylinders of size d, a cross cylinder of size
''' D1, and a middle cylinder of size D2. The middle cylinder is joined to the end pieces by two
''' tapered cylinders. All cylinder axes run along y at height c - e, and the one point array is
''' refilled part by part.
''' </summary>
Module LiType52

    '================================================================================================================
    Public Sub Li52(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim beamXY_DimPnt(8) As TypeDefs.Vector
        Dim P As Tekla.Structures.Model.ModelObject = Nothing
        Dim CP As Tekla.Structures.Model.ContourPlate
        Dim typ52 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE52 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType52(strLiArtikel)

        '============= Platte ======================================================================
        beamXY_DimPnt(0).x = -typ52.B / 2
        ' Points 0 to 7 form a U in the plane x = -B/2, with its base at z = 0 and walls c high
        ' and s thick. Point 8 is point 0 moved by B in x, the length given to PlaSurProj.
        beamXY_DimPnt(0).y = -typ52.a1 / 2
        beamXY_DimPnt(0).z = 0

        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).z = typ52.c
        beamXY_DimPnt(2) = beamXY_DimPnt(1)
        beamXY_DimPnt(2).y = beamXY_DimPnt(2).y + typ52.s
        beamXY_DimPnt(3) = beamXY_DimPnt(2)
        beamXY_DimPnt(3).z = typ52.s

        beamXY_DimPnt(4) = beamXY_DimPnt(3)
        beamXY_DimPnt(4).y = -beamXY_DimPnt(4).y
        beamXY_DimPnt(5) = beamXY_DimPnt(4)
        beamXY_DimPnt(5).z = typ52.c
        beamXY_DimPnt(6) = beamXY_DimPnt(5)
        beamXY_DimPnt(6).y = beamXY_DimPnt(6).y + typ52.s
        beamXY_DimPnt(7) = beamXY_DimPnt(6)

        beamXY_DimPnt(7).z = 0
        beamXY_DimPnt(8) = beamXY_DimPnt(0)
        beamXY_DimPnt(8).x = beamXY_DimPnt(8).x + typ52.B

        P = Draw3Dobjects.PlaSurProj(8, beamXY_DimPnt, typ52.B, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
        CP = TryCast(P, Tekla.Structures.Model.ContourPlate)
        If CP IsNot Nothing Then
            CP.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            CP.Modify()
        End If
        objs.Add(CP)

        '============= Zylinderschrauben ======================================================================
        beamXY_DimPnt(0).x = 0
        ' Each end piece starts at ±l/2 and reaches 5 inward.
        beamXY_DimPnt(0).y = -typ52.l / 2
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = beamXY_DimPnt(1).y + 5
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.d))

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = typ52.l / 2
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = beamXY_DimPnt(1).y - 5
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.d))

        '============= Entlüftungs-/Einfüllstutzen ======================================================================
        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = -typ52.a1 / 2 - typ52.D1 / 2
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = typ52.a1 / 2 + typ52.D1 / 2
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.D1))
        '============= Deckel ======================================================================
        Dim Cham As Double = 0.5 * (typ52.d - typ52.D2) * System.Math.Tan(70 * System.Math.PI / 180)
        ' Cham is the axial length of each taper, over which the size drops from d to D2 with the
        ' factor tan 70°. Dec01 keeps 5 + Cham free at each end, so Dec01/2 = l/2 - 5 - Cham and
        ' the tapers exactly bridge the end pieces and the middle cylinder. Example with d = 40,
        ' D2 = 30 and l = 200: Cham = 5 · tan 70° ≈ 13.74 and Dec01 ≈ 162.53.
        Dim Dec01 As Double = typ52.l - 2 * Cham - 10
        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = -Dec01 / 2
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = Dec01 / 2
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.D2))

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = -typ52.l / 2 + 5
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = -Dec01 / 2
        ' Tapers from size d at the inner end of the lower end piece to size D2 at the end of the
        ' middle cylinder. The next call mirrors it at +y.
        objs.Add(Draw3Dobjects.PlaKonZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.d, typ52.D2))

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = typ52.l / 2 - 5
        beamXY_DimPnt(0).z = typ52.c - typ52.e
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = Dec01 / 2
        objs.Add(Draw3Dobjects.PlaKonZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ52.d, typ52.D2))
        '================================================================================================================
    End Sub
End Module
