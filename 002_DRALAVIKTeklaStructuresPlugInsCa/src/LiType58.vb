Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


''' <summary>
''' Builds the 3D objects for a type-58 catalogue article and appends them to the caller's list. The
''' objects are a square plate of side a and thickness t centred on the origin, and a cylinder
''' standing on the plate's top face. Li58 picks one of two builders from the article code. Each
''' builder reads its own dimension record from DimDataDb(strCatalog), and they differ in the record
''' type, in what triggers the lookup of E and the pipe value, and in whether Emax or Emin is used.
''' The geometry steps are the same in both.
''' </summary>
Module LiType58

    Public Sub Li58(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject), Optional ByVal LiEMass As Double = 0.0, Optional ByVal LiRohrDM As Double = 0.0)
        ' Character 6 equal to "1" or "2" selects Li_58_12, which takes no ManualInsert. Every
        ' other value goes to Li_58_3456.
        If Mid(strLiArtikel, 6, 1) = "1" Or Mid(strLiArtikel, 6, 1) = "2" Then
            Li_58_12(strCatalog, strLiArtikel, LiEMass, objs, LiRohrDM)
        Else
            Li_58_3456(strCatalog, strLiArtikel, LiEMass, ManualInsert, objs, LiRohrDM)
        End If
    End Sub

    Public Sub Li_58_12(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0.0)
        Dim Points(15) As Vector

        Dim resType58 As TYPE58_12 = DimDataDb(strCatalog).LiDB_GetType58_12(strLiArtikel)

        ' In this variant LiRohrDM = 0.0 is the signal to take Emax and look up LiRohrDM. With any
        ' nonzero LiRohrDM the passed LiEMass is kept, even if it is 0.
        If LiRohrDM = 0.0 Then
            LiEMass = resType58.Emax
            LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        End If
        '====================================
        Points(0).x = -resType58.a / 2
        Points(0).y = -resType58.a / 2
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).x += resType58.a
        Points(2) = Points(1)
        Points(2).y += resType58.a
        Points(3) = Points(0)
        Points(3).y += resType58.a
        Points(4) = Points(0)
        Points(4).z = resType58.t
        '==================================== PLATE
        objs.Add(Draw3Dobjects.PlaSurProj(4, Points, resType58.t, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
        '=================================== SCHWEISSOLIVE
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = resType58.t
        Points(1) = Points(0)
        ' The cylinder runs from the plate top at z = t up to |E| minus half the pipe value; for E
        ' = -300 and LiRohrDM = 100 it ends at z = 250, so the sign of E has no effect.
        Points(1).z = Math.Abs(LiEMass) - LiRohrDM / 2
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType58.Dxs))
    End Sub

    Public Sub Li_58_3456(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0.0)
        Dim Points(15) As Vector

        Dim resType58 As TYPE58_3456 = DimDataDb(strCatalog).LiDB_GetType58_3456(strLiArtikel)

        ' Here ManualInsert decides, not LiRohrDM, and Emin is taken instead of Emax.
        If ManualInsert Then
            LiEMass = resType58.Emin
            LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        End If
        '====================================
        Points(0).x = -resType58.a / 2
        Points(0).y = -resType58.a / 2
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).x += resType58.a
        Points(2) = Points(1)
        Points(2).y += resType58.a
        Points(3) = Points(0)
        Points(3).y += resType58.a
        Points(4) = Points(0)
        Points(4).z = resType58.t
        '==================================== PLATE
        objs.Add(Draw3Dobjects.PlaSurProj(4, Points, resType58.t, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
        '=================================== SCHWEISSOLIVE
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = resType58.t
        Points(1) = Points(0)
        Points(1).z = Math.Abs(LiEMass) - LiRohrDM / 2
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType58.Dxs))
    End Sub

End Module
