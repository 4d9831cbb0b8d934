' Builds the 3D solid for type 57 catalog items. It reads dimensions from the catalog database and
' traces a closed cross-section outline, which is passed with a depth to Draw3Dobjects.PlaSurProj;
' the result is appended to objs. Li57 chooses between two outline shapes using characters 5 and 6
' of the item number. Both builders look up values in the same order and use the same depth rule.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType57

    Public Sub Li57(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject), Optional ByVal LiEMass As Double = 0.0, Optional ByVal LiRohrDM As Double = 0.0)
        ' Mid is 1-based, so this tests characters 5 and 6. Anything other than "11" goes to the
        ' _12 builder, including a number too short to have those characters.
        If Mid(strLiArtikel, 5, 2) = "11" Then
            Li_57_11(strCatalog, strLiArtikel, LiEMass, ManualInsert, objs, LiRohrDM)
        Else
            Li_57_12(strCatalog, strLiArtikel, LiEMass, ManualInsert, objs, LiRohrDM)
        End If
    End Sub

    Public Sub Li_57_11(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0.0)
        Dim Points(15) As Vector

        ' A nonzero ManualInsert makes the pipe diameter come from the item number. It must be set
        ' before the next lookup, which uses it as a key.
        If ManualInsert Then
            LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        End If
        Dim resType57 As TYPE57_11 = DimDataDb(strCatalog).LiDB_GetType57_11(strLiArtikel, LiRohrDM)

        ' In the same case the offset comes from the database row, not from the argument.
        If ManualInsert Then
            LiEMass = resType57.e
        End If
        '====================================
        Points(0).x = -resType57.a / 2
        Points(0).y = -resType57.B / 2
        Points(0).z = 0
        ' Each vertex starts from the previous one's values and changes one coordinate, walking
        ' the outline in order.
        Points(1) = Points(0)
        Points(1).y += resType57.B
        Points(2) = Points(1)
        Points(2).z = resType57.t
        Points(3) = Points(2)
        Points(3).y = resType57.t / 2
        Points(4) = Points(3)
        Points(4).z = Math.Abs(LiEMass) - LiRohrDM / 2
        Points(5) = Points(4)
        Points(5).y -= resType57.t
        Points(6) = Points(5)
        Points(6).z = resType57.t
        Points(7) = Points(0)
        Points(7).z = resType57.t
        Points(8) = Points(0)
        ' Points(8) differs from Points(0) only by a in x. It is used only to compute the depth
        ' argument, which equals a, and lies outside the eight-vertex outline.
        Points(8).x += resType57.a
        '====================================
        objs.Add(Draw3Dobjects.PlaSurProj(8, Points, Points(8).x - Points(0).x, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
    End Sub

    Public Sub Li_57_12(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0.0)
        Dim Points(15) As Vector
        Dim alpha As Double
        Dim dz As Double
        Dim dy As Double

        If ManualInsert Then
            LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        End If
        Dim resType57 As TYPE57_12 = DimDataDb(strCatalog).LiDB_GetType57_12(strLiArtikel, LiRohrDM)

        If ManualInsert Then
            LiEMass = resType57.e
        End If
        '====================================
        alpha = Math.Asin(resType57.B / LiRohrDM)
        ' dz tilts the leg tops: the outer edge sits at |e| - dy + dz and the inner edge at |e| -
        ' dy - dz. For example, B=30 and diameter 60 give alpha=30° and dy≈25.98; with t=4,
        ' dz≈1.15, so for e=100 the tops are at about 75.17 and 72.87.
        dz = resType57.t / 2 * Math.Tan(alpha)
        dy = LiRohrDM / 2 * Math.Cos(alpha)

        ' The outline is a channel open upward. Two legs t thick at y=±B/2 are joined by a bottom
        ' web t thick, traced from the left leg's outer foot round to the right leg's outer foot.
        Points(0).x = -resType57.a / 2
        Points(0).y = -resType57.B / 2
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).z = Math.Abs(LiEMass) - dy + dz
        Points(2) = Points(1)
        Points(2).y += resType57.t
        Points(2).z = Math.Abs(LiEMass) - dy - dz
        Points(3) = Points(2)
        Points(3).z = resType57.t
        Points(4) = Points(3)
        Points(4).y = resType57.B / 2 - resType57.t
        ' Points(5) starts from Points(2) to keep the inner leg-top height, and Points(6) starts
        ' from Points(1) to keep the outer one, mirroring the left leg.
        Points(5) = Points(2)
        Points(5).y = Points(4).y
        Points(6) = Points(1)
        Points(6).y = resType57.B / 2
        Points(7) = Points(6)
        Points(7).z = 0
        Points(8) = Points(0)
        Points(8).x += resType57.a
        '====================================
        objs.Add(Draw3Dobjects.PlaSurProj(8, Points, Points(8).x - Points(0).x, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
    End Sub

End Module
