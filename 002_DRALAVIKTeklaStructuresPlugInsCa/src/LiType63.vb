' Adds one cylinder for a type 63 catalog item, centred on the origin along z from +M/2 to -M/2,
' with S as its size argument.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType63

    Public Sub Li63(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Points(1) As Vector

        Dim resType63 As TYPE63 = DimDataDb(strCatalog).LiDB_GetType63(strLiArtikel)

        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = resType63.M / 2
        Points(1).x = 0
        Points(1).y = 0
        ' Negating Points(0).z keeps the cylinder symmetric about z=0; for example, M=40 spans
        ' from 20 to -20.
        Points(1).z = -Points(0).z
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType63.S))
    End Sub

End Module
