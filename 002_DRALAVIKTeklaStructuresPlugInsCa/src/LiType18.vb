' Builds a type 18 catalog article as Tekla model objects: a body mirrored about y = 0, a strap
' and pin, a stem down to the requested length, and a cylinder sized from a hexagon width below
' it. Lasche draws the strap, using Gamma for the tangent angle; Degree converts radians to
' degrees.
Option Explicit On
Option Strict On

Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database

Module LiType18

    Public Sub Li18(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim p(10) As TypeDefs.Vector

        Dim dim1 As TYPE18
        dim1 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType18(strLiArtikel)

        ' Zero means no length was requested, so the catalog length E is used.
        If LiEMass = 0 Then LiEMass = dim1.E

        ' Ten-point outline in the plane x = -B_G/2, mirrored about y = 0 (p(9) mirrors p(0), p(5)
        ' mirrors p(4)), with depth B_G.
        p(0).x = -dim1.B_G / 2
        p(0).y = -dim1.L / 2
        p(0).z = -dim1.W1

        p(2) = p(0)
        p(2).y = -dim1.A / 2
        p(2).z = p(0).z - dim1.O

        p(1) = p(2)
        p(1).y = p(2).y + dim1.GRADE

        p(3) = p(2)
        p(3).z = p(2).z - dim1.k1

        p(4) = p(3)
        p(4).y = -dim1.x / 2
        p(4).z = p(0).z - dim1.h

        p(5) = p(4)
        p(5).y = p(4).y + dim1.x

        p(6) = p(3)
        p(6).y = p(3).y + dim1.A

        p(7) = p(2)
        p(7).y = p(2).y + dim1.A

        p(8) = p(7)
        p(8).y = p(7).y - dim1.GRADE

        p(9) = p(0)
        p(9).y = p(0).y + dim1.L

        objs.Add(Draw3Dobjects.PlaSurProj(10, p, dim1.B_G, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        Lasche(dim1.la_B, dim1.W1, dim1.R, dim1.s, dim1.d3, objs)

        'Spitze
        p(0).x = 0
        p(0).y = 0
        p(0).z = -dim1.W1 - dim1.h

        p(1) = p(0)
        p(1).z = -LiEMass

        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.smp_B2))

        'Turas
        p(0).x = 0
        p(0).y = 0
        p(0).z = -LiEMass

        p(1) = p(0)
        p(1).z = -LiEMass - dim1.X1

        ' 2·SW/√3 is the corner-to-corner width of a regular hexagon whose flat width is SW.
        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), (2 * dim1.sm_SW) / Math.Sqrt(3)))

    End Sub

    ''' <summary>
    ''' Outline from a base C wide at z = -E up to the two tangent points on a circle of radius R
    ''' about the origin, plus a pin sized 2R; both have thickness s.
    ''' </summary>
    Public Sub Lasche(ByVal C As Double, ByVal E As Double, ByVal R As Double, ByVal s As Double, ByVal d As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim p(5) As TypeDefs.Vector
        Dim myAngle As Double

        myAngle = Gamma(R, C / 2, E)

        p(0).x = -C / 2
        p(0).y = -s / 2
        p(0).z = -E

        p(1) = p(0)
        p(1).x = -(R * Math.Cos(myAngle))
        p(1).z = R * Math.Sin(myAngle)

        p(2) = p(1)
        p(2).x = -p(2).x

        p(3) = p(0)
        p(3).x = -p(3).x

        objs.Add(Draw3Dobjects.PlaSurProj(4, p, s, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        p(0).x = 0
        p(0).y = -s / 2
        p(0).z = 0

        p(1) = p(0)
        p(1).y = -p(1).y

        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), 2 * R))

    End Sub

    ''' <summary>
    ''' Gives the angle that places Lasche's p(1) on the circle where a tangent from (-x, -y)
    ''' touches it. For x = 0 and y = 2R the result is -π/6, giving (-0.866R, -0.5R). If hypoth is
    ''' below R, Acos returns NaN.
    ''' </summary>
    Public Function Gamma(ByVal R As Double, ByVal x As Double, ByVal y As Double) As Double

        Dim TangentAlpha As Double
        Dim Beta As Double
        Dim myGamma As Double
        Dim hypoth As Double

        TangentAlpha = Math.Atan2(x, y)
        hypoth = Math.Sqrt(Math.Pow(x, 2) + Math.Pow(y, 2))
        Beta = Math.Acos(R / hypoth)
        myGamma = TangentAlpha + Beta - (Math.PI / 2)
        Return myGamma

    End Function

    Public Function Degree(ByVal rad As Double) As Double

        Dim tmp As Double

        ' For example, π/2 gives 90.
        tmp = rad * (180 / Math.PI)
        Return tmp

    End Function

End Module
