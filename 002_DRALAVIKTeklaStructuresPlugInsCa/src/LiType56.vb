' Builds a type-56 saddle support: a cylinder lying along x, small corner plates and pins, and an
' upright support plate. Each object goes into objs. Sizes come from the TYPE56 record and the
' pipe diameter for the clamp number. The shape of the upright plate depends on whether the
' cylinder diameter d is at most 165.
Option Strict Off
Option Explicit On

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Model

Module LiType56

    ''' <summary>
    ''' Module-level Dim is Private, so these fields are separate from the same-named fields in
    ''' LiType54.
    ''' </summary>
    Dim LiRohrDM As Double = 0
    Dim LiHoehendiff As Double = 0
    Dim LiEMass As Double = 0

    Public Sub Li56(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim PT53 As DataStructures.TYPE56
        Dim P(15) As TypeDefs.Vector
        Dim Varphi As Double
        Dim i As Integer, j As Integer, k As Integer
        Dim xr As TypeDefs.Vector, x As TypeDefs.Vector

        PT53 = DimDataDb(strCatalog).LiDB_GetType56(strLiArtikel)
        LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)

        ' The cylinder axis sits 50 above the underside. For example, d = 200 gives LiEMass = 150,
        ' so the cylinder bottom is at z = 50.
        LiEMass = PT53.d / 2 + 50

        P(0).x = 0
        P(0).y = 0
        P(0).z = 0

        P(0).x = -PT53.c / 2 - 75
        P(0).y = 0
        P(0).z = LiRohrDM / 2

        P(1) = P(0) : P(1).x = P(1).x + PT53.c + 150

        P(2) = P(1) : P(2).z = P(2).z + (PT53.d - LiRohrDM) / 4
        P(3) = P(2) : P(3).x = P(3).x - 25
        P(4) = P(3) : P(4).z = PT53.d / 2 - PT53.s
        P(5) = P(4) : P(5).x = P(5).x - (PT53.c + 100)
        P(6) = P(5) : P(6).z = P(3).z
        P(7) = P(0) : P(7).z = P(6).z

        xr.x = 0
        xr.y = 0
        xr.z = 0
        x.x = 100
        x.y = 0
        x.z = 0

        P(0).x = -PT53.c / 2 - 75
        P(0).y = 0
        P(0).z = LiEMass

        P(1) = P(0) : P(1).x = P(1).x + PT53.c + 150
        ' The cylinder runs from x = -c/2 - 75 to c/2 + 75 at height LiEMass.
        objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), PT53.d))



        ' Asin needs s ≤ d/2, otherwise it returns NaN. For example, d = 200 and s = 10 give about
        ' 0.1002 rad.
        Varphi = Math.Asin(PT53.s / (PT53.d / 2))
        P(0).x = -PT53.c / 2
        P(0).y = -PT53.d / 2
        P(0).z = PT53.d / 2 * Math.Sin(Varphi)

        P(1) = P(0) : P(1).x += PT53.c
        P(2) = P(1) : P(2).y += PT53.s * Math.Cos(Varphi) : P(2).z -= PT53.s * Math.Sin(Varphi)
        P(3) = P(2) : P(3).x -= PT53.c
        '**	----------------------------

        For j = 0 To 1

            For k = 0 To 1


                For i = 0 To 1
                    P(0).x = posneg(j) * (-PT53.c / 2 + 20)
                    P(0).y = posneg(k) * (-PT53.d / 2)
                    P(0).z = Math.Abs(LiEMass) - posneg(i) * (1.5 * PT53.s)

                    P(1) = P(0) : P(1).x += posneg(j) * 30
                    P(2) = P(1) : P(2).y -= posneg(k) * 30
                    P(3) = P(2) : P(3).x -= posneg(j) * 30
                    P(4) = P(0) : P(4).z -= posneg(i) * PT53.s
                    objs.Add(Draw3Dobjects.PlaSurProj(4, P, P(4).z - P(0).z, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))
                Next
                '**	----------------------------
                P(0).x = posneg(j) * (-PT53.c / 2 + 35)
                P(0).y = posneg(k) * (-PT53.d / 2 - 15)
                P(0).z = Math.Abs(LiEMass) - 3.5 * PT53.s
                P(1).x = posneg(j) * (-PT53.c / 2 + 35)
                P(1).y = posneg(k) * (-PT53.d / 2 - 15)
                P(1).z = Math.Abs(LiEMass) + 3.5 * PT53.s
                objs.Add(Draw3Dobjects.PlaZyl(P(0), P(1), 10))
            Next
        Next

        ' Here the upright reaches z = LiEMass - d/2, which is always 50 when d ≥ 0. That is the
        ' underside of the cylinder.
        If PT53.d <= 165 Then
            P(0).x = -PT53.c / 2 - 10
            P(0).y = -PT53.B / 2
            P(0).z = 0

            P(1) = P(0) : P(1).y += PT53.B
            P(2) = P(1) : P(2).z = P(2).z + PT53.s
            P(3) = P(2) : P(3).y = PT53.s / 2
            P(4) = P(3) : P(4).z = Math.Abs(LiEMass) - PT53.d / 2
            P(5) = P(4) : P(5).y = P(5).y - PT53.s
            P(6) = P(5) : P(6).z = P(0).z + PT53.s
            P(7) = P(0) : P(7).z = P(7).z + PT53.s
            P(8) = P(0) : P(8).x = P(8).x + PT53.c + 20

            objs.Add(Draw3Dobjects.PlaSurProj(8, P, P(8).x - P(0).x, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

        Else
            ' This case needs B ≤ d for Asin. The top edge is set where y = ±B/2 meets the
            ' cylinder. For example, d = 200 and B = 120 give cos = 0.8 and z = 150 - 80 = 70.
            Dim Varphi3 As Double = Math.Asin(PT53.B / PT53.d)
            Dim VarphiV2 As Object = Math.Asin((PT53.B - 2 * PT53.s) / PT53.d)

            P(0).x = -PT53.c / 2 + 10
            P(0).y = -PT53.B / 2
            P(0).z = 0
            P(1) = P(0) : P(1).y += PT53.B
            P(2) = P(1) : P(2).z = Math.Abs(LiEMass) - PT53.d / 2 * Math.Cos(Varphi3)
            P(3) = P(2) : P(3).y -= PT53.s
            P(3).z = Math.Abs(LiEMass) - PT53.d / 2 * Math.Cos(VarphiV2)
            P(4) = P(3) : P(4).z = P(0).z + PT53.s
            P(5) = P(4) : P(5).y = -PT53.B / 2 + PT53.s
            P(6) = P(5) : P(6).z = P(3).z
            P(7) = P(0) : P(7).z = P(2).z
            P(8) = P(0) : P(8).x = P(8).x + PT53.c - 20

            objs.Add(Draw3Dobjects.PlaSurProj(8, P, P(8).x - P(0).x, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))
        End If

    End Sub

End Module
