''' <summary>
''' Builds the 3D parts of a type 11 catalog item from its TYPE11 dimension record, fetched by
''' catalog and article code. The parts are appended to the caller's list from top to bottom: a
''' profiled plate, a central cylinder, a horizontal plate, a long cylinder reaching down to the
''' requested length, and a pair of side cylinders. Every part is centred on x = 0 and symmetric in
''' y.
''' </summary>
Module LiType11
#Region "Catalog Specific Routines"

    ''' <summary>
    ''' Holds the e dimension of the last type 11 record drawn; Li11 overwrites it on each call.
    ''' </summary>
    Private DimE_Typ11 As Double 'Dim of Type 11_1

    Sub Li11(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal LiEMass As Double, objs As List(Of Tekla.Structures.Model.ModelObject))

        ' Platte
        Dim P(7) As TypeDefs.Vector
        Dim TypeData11 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE11

        ' -1- Punkte der Kontur definieren
        P(0).x = 0
        TypeData11 = (modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType11(strLiArtikel))
        DimE_Typ11 = TypeData11.e

        ' Eight-point outline in the plane x = -d/2, extruded by d. Points 0-3 run down the -y
        ' side and points 4-7 mirror them to +y; for example, a = 40 puts P(1) at y = -20 and P(6)
        ' at y = +20.
        P(0).x = -TypeData11.d / 2
        P(0).y = -TypeData11.x
        P(0).z = TypeData11.x

        P(1).x = P(0).x
        P(1).y = -TypeData11.a / 2
        P(1).z = -TypeData11.O

        P(2) = P(1) : P(2).z = (P(1).z - TypeData11.P)

        P(3).x = P(2).x
        P(3).y = -TypeData11.l / 2
        P(3).z = P(0).z - TypeData11.h

        P(4) = P(3) : P(4).y = P(3).y + TypeData11.l

        P(5) = P(2) : P(5).y = P(2).y + TypeData11.a
        P(6) = P(1) : P(6).y = P(1).y + TypeData11.a
        P(7) = P(0) : P(7).y = P(0).y + (2 * TypeData11.x)

        objs.Add(Draw3Dobjects.PlaSurProj(8, P, TypeData11.d, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)) ' 11 Workplane und platte

        'Zylinder 1
        P(0).x = 0
        P(0).y = 0
        ' The central cylinder starts where the plate profile bottoms out (P(3).z = x - h), and
        ' each later part starts below the one before it.
        P(0).z = TypeData11.x - TypeData11.h

        P(1) = P(0) : P(1).z = P(0).z - TypeData11.F

        objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), TypeData11.DL)) '113 Workplane und zylinder

        'platte in z-richtung
        P(0).x = -TypeData11.g / 2
        P(0).y = -TypeData11.c / 2
        P(0).z = TypeData11.x - TypeData11.h - TypeData11.F - TypeData11.t1

        P(1) = P(0) : P(1).x = P(1).x + TypeData11.g
        P(2) = P(1) : P(2).y = P(2).y + TypeData11.c
        P(3) = P(2) : P(3).x = P(0).x

        objs.Add(Draw3Dobjects.PlaSurProj(4, P, TypeData11.t1, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)) '11 Workplane und platte_in_z

        'Zylinder 2
        P(0).x = 0
        P(0).y = 0
        P(0).z = (TypeData11.x - TypeData11.h - TypeData11.F - TypeData11.t1)

        ' Runs down to -LiEMass - x, so with LiEMass 500 and x 10 the cylinder ends at z = -510
        ' whatever the plate sizes are.
        P(1) = P(0) : P(1).z = -LiEMass - TypeData11.x

        objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), TypeData11.DL1)) '113 Workplane und zylinder2

        'Zylinder 3
        P(0).x = 0
        P(0).y = -TypeData11.z / 2
        P(0).z = TypeData11.x - TypeData11.h

        P(1) = P(0) : P(1).z = P(0).z - TypeData11.F - (2 * TypeData11.t1)

        objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), TypeData11.m)) '113 Workplane und zylinder3

        ' Negating y mirrors the side cylinder across y = 0, giving the second of the pair at
        ' +z/2.
        P(0).y = -P(0).y : P(1).y = -P(1).y
        objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), TypeData11.m)) '113 Workplane und zylinder3

    End Sub

#End Region

End Module
