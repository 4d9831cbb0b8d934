Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


''' <summary>
''' Builds a type-72 article as a single square plate of side B, centred on the origin. Its
''' thickness a is passed as the z gap between Points(4) and Points(0).
''' </summary>
Module LiType72

    Public Sub Li72(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim Points(15) As Vector

        '----------------------------------------------------------------------------- LiWiegenfusslager ----

        Dim resType72 As TYPE72 = DimDataDb(strCatalog).LiDB_GetType72(strLiArtikel)
        '====================================
        Points(0).x = -resType72.B / 2
        Points(0).y = -resType72.B / 2
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).x = Points(0).x + resType72.B
        Points(2) = Points(1)
        Points(2).y = Points(2).y + resType72.B
        Points(3) = Points(2)
        Points(3).x = Points(0).x
        Points(4) = Points(0)
        Points(4).z = Points(0).z + resType72.a
        objs.Add(Draw3Dobjects.PlaSurProj(4, Points, Points(4).z - Points(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
    End Sub

End Module
