' Builds the type 33 parallel hanger bracket below the origin: a vertical rod, a flat-steel
' trapezoid and a cross rod, appended to objs in that order. The shape matches the lower half of
' the type 30 spring bracket. The rod runs straight from the origin to the wide end of the
' trapezoid.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType33
    '#############################################################################
    '# 33. Parallelhängebügel
    '#############################################################################'
    Sub Li33(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim pt(4) As TypeDefs.Vector		' Koordinaten Punkt

        '33er
        Dim Li As DataStructures.TYPE33

        Li = DimDataDb(strCatalog).LiDB_GetType33(strLiArtikel)

        ' //Stange oben
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = 0
        pt(1) = pt(0)
        ' The rod stops at the wide end of the flat steel. LiEMass = 300 and F = 25 give z = 0 to
        ' -275, and the plate spans -300 to -275.
        pt(1).z = -LiEMass + Li.F

        objs.Add(PlaZyl(pt(0), pt(1), Li.d))

        pt(0).x = -Li.r
        pt(0).y = -(Li.SG / 2)
        pt(0).z = -LiEMass
        pt(1).x = -(Li.c / 2)
        pt(1).y = pt(0).y
        pt(1).z = pt(0).z + Li.F
        pt(2) = pt(1)
        pt(2).x = pt(2).x + Li.c
        pt(3) = pt(0)
        pt(3).x = pt(3).x + (2.0 * Li.r)
        pt(4) = pt(0)
        pt(4).y = pt(4).y + Li.SG

        objs.Add(PlaSurProj(4, pt, Li.SG))

        ' //Stange unten
        pt(0).x = 0
        pt(0).y = -(Li.SG / 2)
        pt(0).z = -LiEMass
        pt(1) = pt(0)
        pt(1).y = pt(1).y + Li.SG

        ' The cross rod lies along y at z = -LiEMass with size 2r, at the narrow end of the
        ' trapezoid.
        objs.Add(PlaZyl(pt(0), pt(1), (Li.r * 2)))

    End Sub
End Module
