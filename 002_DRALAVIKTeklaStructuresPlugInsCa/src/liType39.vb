' Stacks five PlaZyl pieces from z = 0 down to z = -LiEMass using a TYPE39 record. The stack has a
' bar along y at each end and, between them, two pieces of length g around a middle piece of
' length m.
Imports DRALAVIK.TeklaStructures.CustomPart3DAdapter
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD
Imports TeklaStructuresAdapter.TeklaStructures

Module LiType39

    Sub Li39(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject), Optional ByVal LiEMass As Double = 0)

        '----------------------------------------------------
        ' HÄNGEPENDEL 3.9
        '----------------------------------------------------

        Dim LiArtikel39 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE39

        Dim p(15) As TypeDefs.Vector
        Dim g As Double

        LiArtikel39 = DimDataDb(strCatalog).LiDB_GetType39(strLiArtikel)

        ' Any LiEMass under 10 falls back to m + 2a, making g = a/2; for example, m 30 and a 20
        ' give 70 and g 10. The upper piece ends at -LiEMass + a/2, mirroring the a/2 gap at the
        ' bottom bar. A LiEMass below a + m gives a negative g.
        If LiEMass < 10 Then LiEMass = LiArtikel39.m + 2 * LiArtikel39.a
        g = (LiEMass - LiArtikel39.a - LiArtikel39.m) / 2

        ' Stange unten
        p(0).x = 0
        p(0).y = -LiArtikel39.B / 2
        p(0).z = 0
        p(1) = p(0)
        p(1).y = p(0).y + LiArtikel39.B
        objs.Add(PlaZyl(p(0), p(1), LiArtikel39.a))

        ' Gewindebegrenzung unten
        p(0).x = 0
        p(0).y = 0
        p(0).z = -LiArtikel39.a / 2
        p(1) = p(0)
        p(1).z = p(1).z - g
        objs.Add(PlaZyl(p(0), p(1), LiArtikel39.B))

        ' Hutmutter
        p(0).x = 0
        p(0).y = 0
        p(0).z = -LiArtikel39.a / 2 - g
        p(1) = p(0)
        p(1).z = p(0).z - LiArtikel39.m
        objs.Add(PlaZyl(p(0), p(1), LiArtikel39.d))

        ' Gewindebegrenzung oben
        p(0).x = 0
        p(0).y = 0
        p(0).z = -LiArtikel39.a / 2 - g - LiArtikel39.m
        p(1) = p(0)
        p(1).z = p(0).z - g
        objs.Add(PlaZyl(p(0), p(1), LiArtikel39.B))

        ' Stange oben
        p(0).x = 0
        p(0).y = -LiArtikel39.B / 2
        p(0).z = -LiEMass
        p(1) = p(0)
        p(1).y = p(1).y + LiArtikel39.B
        objs.Add(PlaZyl(p(0), p(1), LiArtikel39.a))

    End Sub

End Module
