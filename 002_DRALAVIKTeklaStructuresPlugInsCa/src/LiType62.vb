' Adds one cylinder for a type 62 catalog item along the z axis, from z = x down to z = x - B,
' with a as its size argument. For example, x=10 and B=30 give a span from z=10 to z=-20.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType62

    Public Sub Li62(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim Points(1) As Vector
        Dim NewObjPartType As ModelObject = Nothing

        Dim resType62 As TYPE62 = DimDataDb(strCatalog).LiDB_GetType62(strLiArtikel)
        '====================================
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = resType62.x
        Points(1).x = 0
        Points(1).y = 0
        Points(1).z = -resType62.B + resType62.x
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType62.a))
    End Sub

End Module
