' Builds the type 30 spring bracket hanging downward from the origin, as PlaZyl and PlaSurProj
' parts appended to objs. The upper and lower halves mirror each other across the hanging length.
' Each half has a rod along y (at z = 0 and at z = -LiEMass) and a flat-steel trapezoid of height
' F. The trapezoids lead to the vertical middle rod and tube.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType30
    '#############################################################################
    '# 30. Federbügel
    '#############################################################################
    '
    Sub Li30(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim pt(7) As TypeDefs.Vector        'Koordinaten Punkt

        '30er
        Dim Li As DataStructures.TYPE30

        '//=============================================================================================================
        '//Federbügel
        '//Funktionsdefinitionen
        Li = DimDataDb(strCatalog).LiDB_GetType30(strLiArtikel)

        ' //Stange oben
        pt(0).x = 0
        pt(0).y = -(Li.SG / 2)
        pt(0).z = 0
        pt(1) = pt(0)
        pt(1).y = pt(1).y + Li.SG

        ' The rod runs along y across the full width SG, centred on the origin, with size twice r.
        objs.Add(PlaZyl(pt(0), pt(1), (Li.r * 2)))
        ' //Flachstahl oben
        pt(0).x = -Li.r
        pt(0).y = -(Li.SG / 2)
        pt(0).z = 0
        pt(1).x = -(Li.c / 2)
        pt(1).y = pt(0).y
        pt(1).z = -Li.F
        pt(2) = pt(1)
        pt(2).x = pt(2).x + Li.c
        pt(3) = pt(0)
        pt(3).x = pt(3).x + (2.0 * Li.r)
        pt(4) = pt(0)
        pt(4).y = pt(4).y + Li.SG

        ' A trapezoid in the x-z plane at y = -SG/2: 2r wide at the rod and c wide at z = -F. It
        ' is extruded SG behind that plane, so it covers the rod's width.
        objs.Add(PlaSurProj(4, pt, Li.SG, Position.DepthEnum.BEHIND))
        ' //Stange mitte
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = -Li.F
        pt(1) = pt(0)
        pt(1).z = pt(1).z - Li.a

        objs.Add(PlaZyl(pt(0), pt(1), Li.d))

        ' //Rohr unten
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = -Li.F - Li.a
        pt(1) = pt(0)
        ' The tube fills the gap between the middle rod and the lower flat steel. With LiEMass =
        ' 400, F = 30 and a = 100, the rod spans -30 to -130 and the tube spans -130 to -370.
        pt(1).z = -LiEMass + Li.F

        objs.Add(PlaZyl(pt(0), pt(1), Li.B))

        ' //Flachstahl unten
        pt(0).x = -Li.r
        pt(0).y = -(Li.SG / 2)
        ' The lower flat steel is the upper one turned over: the c-wide end is at -LiEMass + F,
        ' and the 2r end is at -LiEMass, where the lower rod lies.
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

        objs.Add(PlaZyl(pt(0), pt(1), (Li.r * 2)))

        '//=============================================================================================================

    End Sub


End Module
