' Builds the type 32 weld clamp as a single PlaZyl part of size D1 along z, from the origin up to
' the catalog length e, appended to objs.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType32
    '#############################################################################
    '# 32. Schweißpratze
    '#############################################################################
    '
    Sub Li32(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim pt(12) As TypeDefs.Vector		' Koordinaten Punkt

        '32er
        Dim Li As DataStructures.TYPE32


        '//=============================================================================================================
        '//Schweißpratze

        '//Funktionsdefinition
        Li = DimDataDb(strCatalog).LiDB_GetType32(strLiArtikel)

        '//Schraube
        pt(0).x = 0
        pt(0).y = 0
        pt(0).z = 0
        pt(1) = pt(0)
        ' Only e and D1 of the catalog record are used. For example, e = 80 gives a part from z =
        ' 0 to 80.
        pt(1).z = pt(1).z + Li.e

        objs.Add(PlaZyl(pt(0), pt(1), Li.D1))

        '//=============================================================================================================

    End Sub


End Module
