' Adds one cylinder for a type 65 catalog item along z, from the origin down to -LiEMass, with D2
' as its size argument. The length comes from the caller, not from the database.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType65

    Public Sub Li65(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Points(7) As Vector

        Dim resType65 As TYPE65 = DimDataDb(strCatalog).LiDB_GetType65(strLiArtikel)

        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = 0
        Points(1) = Points(0)
        ' A negative LiEMass makes the cylinder run upward: 80 ends at z=-80, while -80 ends at
        ' z=80.
        Points(1).z = -LiEMass
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType65.D2))
    End Sub

End Module
