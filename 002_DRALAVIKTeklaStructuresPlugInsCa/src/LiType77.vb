' Builds a type-77 article: one or two flat plates, each outlined by a bottom edge, side edges
' tangent to circles and an upper arc, with discs at the three circle centres and, when there are
' two plates, thinner cylinders through both. The pipe diameter, passed in or looked up from the
' clamp number, sets the plate count and spacing in typ77anz and typ77dis. Those values stay set
' after the call. All parts go to objs.
Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations

Module LiType77

    Public Sub Li77(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As Generic.List(Of TSM.ModelObject), _
                    Optional ByVal LiRohrDM As Double = 0 _
                    )


        Dim i As Integer
        Dim a(15) As TypeDefs.Vector
        Dim Alpha As Double
        Dim e1 As Double
        Dim TYP77 As DataStructures.TYPE77

        TYP77 = DimDataDb(strCatalog).LiDB_GetType77(strLiArtikel)

        e1 = TYP77.e

        If LiRohrDM = 0 Then
            With DimDataDb(strCatalog)
                LiRohrDM = .GetLiRohrDMFromClampNo(strLiArtikel)
            End With
        End If

        ' Below 194 there is one plate at offset 0; otherwise there are two plates spaced TYP77.r
        ' apart.
        If LiRohrDM < 194 Then
            typ77anz = 1
            typ77dis = 0
        Else
            typ77anz = 2
            typ77dis = TYP77.r
        End If

        ' Alpha is the angle, measured from vertical, of the line from the upper circle centre (0,
        ' c - r) to a lower centre (±B/2, -e1). For example, B = 100, e1 = 50, c = 40 and r = 20
        ' give atan2(50, 70), about 0.62 rad.
        Alpha = Math.Atan2((TYP77.B) / 2, ((e1 + TYP77.c) - TYP77.r))

        For i = 0 To typ77anz - 1

            a(0).x = -TYP77.B / 2
            a(0).y = posneg(i) * 0.5 * typ77dis - 0.5 * TYP77.t
            a(0).z = -e1 - TYP77.R1
            a(1) = a(0)
            a(1).x = a(0).x + TYP77.B

            ' (cos Alpha, sin Alpha) is perpendicular to that centre line, so a(2) and a(3) are
            ' where the right edge leaves the lower and upper circles. a(4) and a(5) mirror them
            ' in X.
            a(2).x = a(1).x + (TYP77.R1 * Math.Cos(Alpha))
            a(2).y = a(1).y
            a(2).z = a(1).z + TYP77.R1 + TYP77.R1 * Math.Sin(Alpha)

            a(3).x = (+TYP77.r) * Math.Cos(Alpha)
            a(3).y = a(0).y
            a(3).z = (TYP77.c - TYP77.r) + TYP77.r * Math.Sin(Alpha)

            a(4).x = (-TYP77.r) * Math.Cos(Alpha)
            a(4).y = a(0).y
            a(4).z = (TYP77.c - TYP77.r) + TYP77.r * Math.Sin(Alpha)

            a(5).x = a(0).x - (TYP77.R1 * Math.Cos(Alpha))
            a(5).y = a(0).y
            a(5).z = a(0).z + TYP77.R1 + TYP77.R1 * Math.Sin(Alpha)

            objs.Add(PlaSurProj(6, a, TYP77.t, TSM.Position.DepthEnum.BEHIND))

            a(0).x = 0
            a(0).y = posneg(i) * 0.5 * typ77dis - 0.5 * TYP77.t
            a(0).z = TYP77.c - TYP77.r
            a(1) = a(0)
            a(1).y = a(1).y + TYP77.t
            ' Discs sized 2r and 2R1, each t thick, cover the rounded parts at the circle centres
            ' that the straight-edged outline does not.
            objs.Add(PlaZyl(a(0), a(1), 2 * TYP77.r))

            a(0).x = -TYP77.B / 2
            a(0).y = posneg(i) * 0.5 * typ77dis - 0.5 * TYP77.t
            a(0).z = -e1
            a(1) = a(0)
            a(1).y = a(1).y + TYP77.t
            objs.Add(PlaZyl(a(0), a(1), 2 * TYP77.R1))

            a(0).x = TYP77.B / 2
            a(0).y = posneg(i) * 0.5 * typ77dis - 0.5 * TYP77.t
            a(0).z = -e1
            a(1) = a(0)
            a(1).y = a(1).y + TYP77.t
            objs.Add(PlaZyl(a(0), a(1), 2 * TYP77.R1))
        Next

        ' With two plates, three cylinders at 0.6 of each circle's size run from -(2t + dis/2) to
        ' +(2t + dis/2) through both plates. For example, t = 10 and dis = 20 give y from -30 to
        ' 30.
        If typ77anz = 2 Then
            a(0).x = 0
            a(0).y = -(2 * TYP77.t + (typ77dis / 2))
            a(0).z = 0
            a(1) = a(0)
            a(1).y = a(0).y + 4 * TYP77.t + typ77dis
            objs.Add(PlaZyl(a(0), a(1), 0.6 * TYP77.r))

            a(0).x = -TYP77.B / 2
            a(0).y = -(2 * TYP77.t + (typ77dis / 2))
            a(0).z = -e1
            a(1) = a(0)
            a(1).y = a(0).y + 4 * TYP77.t + typ77dis
            objs.Add(PlaZyl(a(0), a(1), 0.6 * TYP77.R1))

            a(0).x = TYP77.B / 2
            a(0).y = -(2 * TYP77.t + (typ77dis / 2))
            a(0).z = -e1
            a(1) = a(0)
            a(1).y = a(0).y + 4 * TYP77.t + typ77dis
            objs.Add(PlaZyl(a(0), a(1), 0.6 * TYP77.R1))

        End If

    End Sub

End Module
