' Builds the parts of one TYPE37 article and appends each to the caller's objs list. The parts are
' optional bridging plates and then, for each arm, a notched plate around the pipe, two side
' blocks and an arc-bent PolyBeam. The arm count (one or two) comes from the article number's last
' character and drives the outer loop; the factor (count - 1) centres a single arm and spreads two
' apart. p(14) serves first as the arc centre and then as an outline point.
Imports TeklaStructuresAdapter.TeklaStructures
Imports DRALAVIK.TeklaStructures.CustomPart3DAdapter
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD

Module LiType37

    Sub Li37(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, _
             ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject), _
             Optional ByVal LiEMass As Double = 0, Optional ByVal LiRohrDM As Double = 0)

        '----------------------------------------------------
        ' HANGERSTUETZE 3.7, einstielig mit vertikaler Kippplatte
        '   IST KUNDENSPEZIFISCH
        '----------------------------------------------------

        Dim LiArtikel37 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE37

        Dim p(15) As TypeDefs.Vector
        Dim i, l, g, LiRohrhoehe, LiRadius As Double
        Dim LiAnzAuslegerBloechePP As Integer
        Dim iLoop1, iLoop2 As Integer
        Dim Profile As PolyBeam
        Dim newContourPointP1, newContourPointP2, newContourPointP3 As ContourPoint

        LiArtikel37 = DimDataDb(strCatalog).LiDB_GetType37(strLiArtikel)

        ' A non-zero ManualInsert replaces both sizes with catalog-derived values and resets the
        ' module-level LiDreh90. Otherwise the caller must pass a non-zero LiRohrDM, because it is
        ' used as a divisor below.
        If ManualInsert <> 0 Then
            LiEMass = LiArtikel37.e - LiArtikel37.EB
            LiDreh90 = 0
            LiRohrDM = LiArtikel37.DA
        End If

        ' LiRohrhoehe is taken from c before c shrinks. Then a and c shrink by l; for example, DA
        ' 60 and LiRohrDM 50 reduce both by 10.
        LiRohrhoehe = LiArtikel37.c - LiArtikel37.DA
        l = LiArtikel37.DA - LiRohrDM
        g = LiArtikel37.e - LiEMass
        LiArtikel37.a = LiArtikel37.a - l
        LiArtikel37.c = LiArtikel37.c - l
        ' This is a string comparison: a last character of 0 to 6 gives one arm, while 7 to 9 or a
        ' letter gives two. An empty article number also gives one arm.
        If Right(strLiArtikel, 1) <= "6" Then
            LiAnzAuslegerBloechePP = 1
        Else
            LiAnzAuslegerBloechePP = 2
        End If

        'Auslegerbleche
        If LiAnzAuslegerBloechePP = 2 Then
            ' These two stacked plates, each b1 + v wide, run from z = 0 down to -LiRohrhoehe and
            ' on below, bridging both arms.
            p(0).x = -LiArtikel37.b1 / 2 - LiArtikel37.v / 2
            p(0).y = -LiArtikel37.m / 2
            p(0).z = 0
            p(1) = p(0)
            p(1).x = p(1).x + LiArtikel37.b1 + LiArtikel37.v
            p(2) = p(1)
            p(2).y = p(2).y + LiArtikel37.m
            p(3) = p(2)
            p(3).x = p(0).x
            p(4) = p(0)
            p(4).z = p(4).z - LiRohrhoehe
            objs.Add(PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
            p(0).x = -LiArtikel37.b1 / 2 - LiArtikel37.v / 2
            p(0).y = -LiRohrhoehe / 2
            p(0).z = -LiRohrhoehe
            p(1) = p(0)
            p(1).x = p(1).x + LiArtikel37.b1 + LiArtikel37.v
            p(2) = p(1)
            p(2).y = p(2).y + LiRohrhoehe
            p(3) = p(2)
            p(3).x = p(0).x
            p(4) = p(0)
            p(4).z = p(4).z - LiArtikel37.w + LiRohrhoehe
            objs.Add(PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
        End If
        ' Kippplatte
        For iLoop1 = 0 To (LiAnzAuslegerBloechePP - 1)
            ' With one arm the offset term is 0. With two arms, for example b1 10 and v 20, each
            ' plate shifts by 15 scaled by posneg(iLoop1).
            p(0).x = -LiArtikel37.b1 / 2 + posneg(iLoop1) * (LiAnzAuslegerBloechePP - 1) * (LiArtikel37.v + LiArtikel37.b1) / 2
            p(0).y = -LiArtikel37.m / 2
            p(0).z = 0
            p(1).x = p(0).x
            p(1).y = -LiArtikel37.a / 2
            p(1).z = -LiArtikel37.h
            p(2) = p(1)
            p(2).z = -LiArtikel37.B + LiArtikel37.k
            p(3) = p(2)
            p(3).y = p(3).y + LiArtikel37.P
            p(14).x = 0
            p(14).y = 0
            p(14).z = -LiEMass
            ' This uses the same tangent-polygon notch as type 3.6. Its ends p(4) and p(9) sit
            ' LiEMass - B above the centre, so they lie at z = -B. For example, LiEMass 100, B 75
            ' and LiRohrDM 100 give acos(0.5) = 60°.
            LiRadius = Math.Acos((LiEMass - LiArtikel37.B) / (LiRohrDM / 2))
            i = LiRadius / 4
            g = (LiRohrDM / 2) / Math.Cos(i)
            l = Math.PI / 2 + LiRadius
            p(4).x = p(0).x
            p(4).y = p(14).y + LiRohrDM / 2 * Math.Cos(l)
            p(4).z = p(14).z + LiRohrDM / 2 * Math.Sin(l)
            p(5).x = p(0).x
            p(5).y = p(14).y + g * Math.Cos(l - i)
            p(5).z = p(14).z + g * Math.Sin(l - i)
            p(6).x = p(0).x
            p(6).y = p(14).y + g * Math.Cos(l - 3 * i)
            p(6).z = p(14).z + g * Math.Sin(l - 3 * i)
            p(7).x = p(0).x
            p(7).y = p(14).y + g * Math.Cos(l - 5 * i)
            p(7).z = p(14).z + g * Math.Sin(l - 5 * i)
            p(8).x = p(0).x
            p(8).y = p(14).y + g * Math.Cos(l - 7 * i)
            p(8).z = p(14).z + g * Math.Sin(l - 7 * i)
            p(9).x = p(0).x
            p(9).y = p(14).y + LiRohrDM / 2 * Math.Cos(Math.PI / 2 - LiRadius)
            p(9).z = p(14).z + LiRohrDM / 2 * Math.Sin(Math.PI / 2 - LiRadius)
            p(10) = p(3)
            p(10).y = p(3).y + LiArtikel37.a - 2 * LiArtikel37.P
            p(11) = p(2)
            p(11).y = p(2).y + LiArtikel37.a
            p(12) = p(1)
            p(12).y = p(1).y + LiArtikel37.a
            p(13) = p(0)
            p(13).y = p(0).y + LiArtikel37.m
            ' p(14) may be overwritten only after p(4) to p(9) have used it as the centre. p(10)
            ' to p(13) mirror the left side, with p(10) narrowed by 2P.
            p(14) = p(0)
            p(14).x = p(0).x + LiArtikel37.b1
            objs.Add(PlaSurProj(14, p, p(14).x - p(0).x, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
            For iLoop2 = 0 To 1
                ' Each arm gets two blocks B4 wide at y = ±LiRohrDM/2, each extending LiRohrhoehe
                ' outward. They run from -B + k down to -LiEMass.
                p(0).x = -LiArtikel37.B4 / 2 + posneg(iLoop1) * (LiAnzAuslegerBloechePP - 1) * (LiArtikel37.v / 2 + LiArtikel37.b1 / 2)
                p(0).y = -LiRohrDM / 2 * posneg(iLoop2)
                p(0).z = -LiArtikel37.B + LiArtikel37.k
                p(1) = p(0)
                p(1).y = p(0).y - LiRohrhoehe * posneg(iLoop2)
                p(2) = p(1)
                p(2).x = p(2).x + LiArtikel37.B4
                p(3) = p(2)
                p(3).y = p(0).y
                p(4) = p(0)
                p(4).z = -LiEMass
                objs.Add(PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.BEHIND, Tekla.Structures.Model.Position.RotationEnum.TOP))
            Next iLoop2
            ' Schraubenachse
            p(0).x = posneg(iLoop1) * (LiAnzAuslegerBloechePP - 1) * (LiArtikel37.v / 2 + LiArtikel37.b1 / 2)
            p(0).y = -LiArtikel37.c / 2
            p(0).z = -LiEMass
            p(1).x = p(0).x
            p(1).y = 0
            p(1).z = p(0).z - LiEMass / 2
            p(2) = p(0)
            p(2).y = -p(2).y

            Profile = New Tekla.Structures.Model.PolyBeam
            newContourPointP1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(0).x, p(0).y, p(0).z), Nothing)
            newContourPointP2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(1).x, p(1).y, p(1).z), New Tekla.Structures.Model.Chamfer(LiArtikel37.DA / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
            newContourPointP3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(2).x, p(2).y, p(2).z), Nothing)
            Profile.AddContourPoint(newContourPointP1)
            Profile.AddContourPoint(newContourPointP2)
            Profile.AddContourPoint(newContourPointP3)
            Profile.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Floor(LiArtikel37.B4).ToString + "*" + Math.Floor(LiRohrhoehe).ToString
            Profile.Class = PropClass
            Profile.Finish = PropFinish
            Profile.Material.MaterialString = PropMaterial
            Profile.Position.Rotation = Position.RotationEnum.FRONT
            Profile.Position.Depth = Position.DepthEnum.MIDDLE
            Profile.Insert()
            objs.Add(Profile)
        Next iLoop1

    End Sub

End Module
