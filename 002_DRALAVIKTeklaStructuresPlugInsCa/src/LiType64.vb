' Adds one cylinder for a type 64 catalog item, centred on the origin along z from B/2 to -B/2,
' with a as its size argument.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType64

    Public Sub Li64(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim Points(1) As Vector

        Dim resType64 As TYPE64 = DimDataDb(strCatalog).LiDB_GetType64(strLiArtikel)

        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = resType64.B / 2
        Points(1).x = 0
        Points(1).y = 0
        ' For example, B=50 gives a span from z=25 to z=-25.
        Points(1).z = -resType64.B / 2
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType64.a))
    End Sub

End Module
