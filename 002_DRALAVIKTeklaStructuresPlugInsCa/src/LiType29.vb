' Builds the geometry of catalog type 29 supports as model parts and appends them to the caller's
' list. Li29 and Li29_OLD look at characters 4 to 6 of the article number. The value "915" goes to
' Li29_verl; anything else goes to Li29_Federstütze or to Li29_haenger_OLD respectively. Each
' builder fetches its dimension record from DimDataDb for the given catalog. It then lays out
' plates and PlaZyl parts along the z axis, between the origin and the insertion length LiEMass,
' rewriting one point array between parts.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType29
    '#############################################################################
    '# 29. Federstützen (2 Arten) ab bis 2012
    '#############################################################################
    '
    Sub Li29_OLD(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        ' Mid$ counts from 1, so an article such as "123915..." has "915" at positions 4 to 6 and
        ' is built as an extension. A shorter string gives a shorter or empty match and takes the
        ' else branch.
        If (Mid$(strLiArtikel, 4, 3) = "915") Then
            Li29_verl(strCatalog, strLiArtikel, LiEMass, ManualInsert, objs)
        Else
            Li29_haenger_OLD(strCatalog, strLiArtikel, objs, LiEMass)
        End If

    End Sub

    Sub Li29(ByVal strCatalog As String, ByVal strLiArtikel As String, _
     ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        If (Mid$(strLiArtikel, 4, 3) = "915") Then
            Li29_verl(strCatalog, strLiArtikel, LiEMass, ManualInsert, objs)
        Else
            Li29_Federstütze(strCatalog, strLiArtikel, objs, LiEMass)
        End If

    End Sub

    Sub Li29_verl(ByVal strCatalog As String, ByVal strLiArtikel As String, _
                 ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        Dim pt(7) As TypeDefs.Vector        'Koordinaten Punkt

        '29er
        Dim Li As DataStructures.TYPE29_9

        Li = DimDataDb(strCatalog).LiDB_GetType29_9(strLiArtikel)
        ' Any nonzero ManualInsert discards the passed length and uses the catalog e instead.
        If (ManualInsert <> 0) Then
            LiEMass = Li.e
        End If

        '//Rohr zu Schmiederohr
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = Li.s
        pt(1).x = 0
        pt(1).y = 0
        ' The tube runs between the inner faces of the two flanges. With |LiEMass| = 500 and s =
        ' 20 it spans z = 20 to 480. Abs lets a negative length still build upward.
        pt(1).z = Math.Abs(LiEMass) - Li.s

        objs.Add(PlaZyl(pt(0), pt(1), Li.a))

        '//Quadratflansch 
        pt(0).x = -Li.B / 2
        pt(0).y = -Li.B / 2
        pt(0).z = 0
        pt(1) = pt(0)
        pt(1).x = pt(0).x + Li.B
        pt(2) = pt(1)
        pt(2).y = pt(1).y + Li.B
        pt(3) = pt(0)
        pt(3).y = pt(0).y + Li.B
        pt(4) = pt(0)
        pt(4).z = pt(0).z + Li.s

        ' pt(0) to pt(3) form a B by B square centred on the axis at z = 0. The depth pt(4).z -
        ' pt(0).z equals Li.s.
        objs.Add(PlaSurProj(4, pt, pt(4).z - pt(0).z))

        ' Keeps the same x and y corners and only lifts them, so the top flange starts at
        ' |LiEMass| - s (480 in the example), where the tube ends.
        pt(0).z = Math.Abs(LiEMass) - Li.s
        pt(1).z = pt(0).z
        pt(2).z = pt(0).z
        pt(3).z = pt(0).z
        pt(4).z = pt(0).z + Li.s

        objs.Add(PlaSurProj(4, pt, pt(4).z - pt(0).z))

    End Sub

    Sub Li29_Federstütze(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject), _
                         Optional ByVal LiEMass As Double = 0)

        Dim p(7) As TypeDefs.Vector         'Koordinaten Punkt

        '29er
        Dim Li As DataStructures.TYPE29


        '//=============================================================================================================
        '//Federstütze neu
        '//Funktionsdefinitionen
        Li = DimDataDb(strCatalog).LiDB_GetType29(strLiArtikel)
        ' Zero (the optional default) selects the catalog E. Unlike the other builders, the length
        ' is not passed through Abs here.
        If LiEMass = 0 Then
            LiEMass = Li.E
        End If

        '//Quadratflansch (oben)
        p(0).x = +(Li.B / 2)
        p(0).y = +(Li.B / 2)
        p(0).z = 0
        p(1) = p(0)
        ' Corners come from mirroring the first one: (B/2, B/2), (-B/2, B/2), (-B/2, -B/2), (B/2,
        ' -B/2). This gives a square centred on the axis at z = 0.
        p(1).x = -p(1).x
        p(2) = p(1)
        p(2).y = -p(2).y
        p(3) = p(2)
        p(3).x = -p(3).x

        objs.Add(PlaSurProj(4, p, Li.s))

        '//Rohr zu Erweiterungsrohr
        p(0).x = 0
        p(0).y = 0
        p(0).z = Li.s
        p(1).x = 0
        p(1).y = 0
        p(1).z = Li.s + Li.LA

        ' The first tube starts on the flange at z = s and runs for LA.
        objs.Add(PlaZyl(p(0), p(1), Li.A))

        ' //Rohr zu Erweiterungsflansch
        If (0.0 < Li.d2) Then
            p(1).z = LiEMass - Li.F
            objs.Add(PlaZyl(p(0), p(1), Li.d2))
        End If

        ' //Erweiterungsrohr U(oben)
        p(1).z = LiEMass - Li.t
        ' The upper extension tube ends t short of the full length. With E = 600 and t = 50 it
        ' reaches z = 550, and the D tube then fills 550 to 600.
        objs.Add(PlaZyl(p(0), p(1), Li.d1))

        ' //Erweiterungsrohr D(unten)
        p(0).z = LiEMass - Li.t
        p(1).z = LiEMass
        objs.Add(PlaZyl(p(0), p(1), Li.D))

        ' //=============================================================================================================

    End Sub

    Sub Li29_haenger_OLD(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject), Optional ByVal LiEMass As Double = 0)

        Dim pt(7) As TypeDefs.Vector        'Koordinaten Punkt

        ' //Federhalter
        Dim Li As DataStructures.TYPE29_OLD

        ' //=============================================================================================================
        ' //Federstütze
        ' //Funktionsdefinitionen
        Li = DimDataDb(strCatalog).LiDB_GetType29_OLD(strLiArtikel)
        ' //Lastlage
        If (LiEMass = 0) Then
            ' Zero selects the catalog E, and every later use goes through Math.Abs.
            LiEMass = Li.E
        End If

        ' //Erweiterungsrohr U
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = Math.Abs(LiEMass)
        pt(1).x = 0
        pt(1).y = 0
        pt(1).z = Math.Abs(LiEMass) - Li.S

        ' Parts stack downward from |LiEMass|: a D piece of length S, then D/2 down to H, then A
        ' from H down to S, and the square plate from 0 to S.
        objs.Add(PlaZyl(pt(0), pt(1), Li.D))

        ' //Erweiterungsrohr D
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = Math.Abs(LiEMass) - Li.S
        pt(1).x = 0
        pt(1).y = 0
        pt(1).z = Li.H

        objs.Add(PlaZyl(pt(0), pt(1), (Li.D / 2)))

        ' //Erweiterungsrohr D
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = Li.H
        pt(1).x = 0
        pt(1).y = 0
        pt(1).z = Li.S

        objs.Add(PlaZyl(pt(0), pt(1), Li.A))
        ' //Quadratplatte
        pt(0).x = -Li.B / 2
        pt(0).y = -Li.B / 2
        pt(0).z = 0
        pt(1) = pt(0)
        pt(1).x = pt(0).x + Li.B
        pt(2) = pt(1)
        pt(2).y = pt(1).y + Li.B
        pt(3) = pt(0)
        pt(3).y = pt(0).y + Li.B
        pt(4) = pt(0)
        pt(4).z = pt(0).z + Li.S

        objs.Add(PlaSurProj(4, pt, pt(4).z - pt(0).z))
        ' //=============================================================================================================

    End Sub


End Module
