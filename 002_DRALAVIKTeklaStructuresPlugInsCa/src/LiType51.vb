''' <summary>
''' Builds a type 51 catalogue article as Tekla model objects and appends them to the caller's list.
''' The article record is fetched by its code, and its dimensions drive a U-shaped contour plate
''' drawn through PlaSurProj, followed by two cylinders laid along y. One point array is refilled
''' for each part, so every point a draw call reads must be set again before that call.
''' </summary>
Module LiType51
    '================================================================================================================
    Public Sub Li51(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        ' Points 0 to 7 form the outline in the plane x = -B/2. Point 8 is point 0 moved by B
        ' along x, which is the same length passed to PlaSurProj.
        Dim beamXY_DimPnt(8) As TypeDefs.Vector
        Dim P As Tekla.Structures.Model.ModelObject = Nothing
        Dim CP As Tekla.Structures.Model.ContourPlate
        Dim typ51 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE51 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType51(strLiArtikel)

        ' The outline is a U in the y-z plane: walls s thick and c high, a base s thick, and a
        ' total width of a1. Points 4 to 7 mirror 0 to 3 in y. Example with a1 = 100 and s = 10: y
        ' runs -50, -50, -40, -40, 40, 40, 50, 50.
        beamXY_DimPnt(0).x = -typ51.B / 2
        beamXY_DimPnt(0).y = -typ51.a1 / 2
        beamXY_DimPnt(0).z = -typ51.e

        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).z = beamXY_DimPnt(0).z + typ51.c
        beamXY_DimPnt(2) = beamXY_DimPnt(1)
        beamXY_DimPnt(2).y = beamXY_DimPnt(2).y + typ51.s
        beamXY_DimPnt(3) = beamXY_DimPnt(2)
        beamXY_DimPnt(3).z = beamXY_DimPnt(0).z + typ51.s

        beamXY_DimPnt(4) = beamXY_DimPnt(3)
        beamXY_DimPnt(4).y = -beamXY_DimPnt(4).y
        beamXY_DimPnt(5) = beamXY_DimPnt(4)
        beamXY_DimPnt(5).z = beamXY_DimPnt(0).z + typ51.c
        beamXY_DimPnt(6) = beamXY_DimPnt(5)
        beamXY_DimPnt(6).y = beamXY_DimPnt(6).y + typ51.s
        beamXY_DimPnt(7) = beamXY_DimPnt(6)

        beamXY_DimPnt(7).z = beamXY_DimPnt(0).z
        beamXY_DimPnt(8) = beamXY_DimPnt(0)
        beamXY_DimPnt(8).x = beamXY_DimPnt(8).x + typ51.B

        P = Draw3Dobjects.PlaSurProj(8, beamXY_DimPnt, typ51.B, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)


        CP = TryCast(P, Tekla.Structures.Model.ContourPlate)
        If CP IsNot Nothing Then
            CP.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            CP.Modify()
        End If
        objs.Add(CP)

        beamXY_DimPnt(0).x = 0
        beamXY_DimPnt(0).y = -typ51.a2 / 2
        ' The axis lies d/2 below z = 0 and spans a2, centred on y = 0.
        beamXY_DimPnt(0).z = -typ51.d / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = typ51.a2 / 2

        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ51.d))

        beamXY_DimPnt(0).x = 0
        ' This cylinder reaches D1/2 beyond the outer wall faces at ±a1/2.
        beamXY_DimPnt(0).y = -typ51.a1 / 2 - typ51.D1 / 2
        beamXY_DimPnt(0).z = -typ51.d / 2
        beamXY_DimPnt(1) = beamXY_DimPnt(0)
        beamXY_DimPnt(1).y = typ51.a1 / 2 + typ51.D1 / 2
        objs.Add(Draw3Dobjects.PlaZyl(beamXY_DimPnt(0), beamXY_DimPnt(1), typ51.D1))
    End Sub
End Module
