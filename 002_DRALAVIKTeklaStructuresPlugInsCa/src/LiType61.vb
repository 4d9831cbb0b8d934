Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


''' <summary>
''' Builds a type-61 bracket article from its TYPE61 record. The parts are a vertical cylinder along
''' z, a horizontal cylinder and a side plate on each y side, and a cross cylinder of length g at
''' height e. Li61 then sets two module-wide type-77 values and shifts every object in objs down by
''' e, so the horizontal axis ends up at z = 0.
''' </summary>
Module LiType61

    Public Sub Li61(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Points(15) As Vector
        Dim I1 As Double
        '----------------------------------------------------------------------------- TYP61 (LiKonsole) ----

        Dim resType61 As TYPE61 = DimDataDb(strCatalog).LiDB_GetType61(strLiArtikel)
        Dim Obj As ModelObject

        Dim e1 As Double = resType61.e
        '====================================
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = -resType61.x
        Points(1) = Points(0)
        Points(1).z = -resType61.x + resType61.c
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType61.a))
        '====================================
        I1 = resType61.k / 2 * Math.Cos(Math.Asin(resType61.L1 / resType61.k))
        ' The loop runs twice, once per side, with posneg(i) setting the y direction.
        For i As Integer = 0 To 1
            Points(0).x = 0
            Points(0).y = posneg(i) * resType61.a / 2
            Points(0).z = e1
            Points(1) = Points(0)
            Points(1).y = posneg(i) * (resType61.F / 2)
            objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType61.k))
            '---------
            Points(0).x = -resType61.L1 / 2
            If i = 0 Then
                Points(0).y = -resType61.a / 2
            Else
                Points(0).y = resType61.F / 2 + 2
            End If
            Points(0).z = -resType61.x + resType61.c
            Points(1) = Points(0)
            ' The plate top stops at e − I1, the height where a chord of width L1 meets the
            ' cylinder of size k.
            Points(1).z = e1 - I1
            Points(2) = Points(1)
            Points(2).x += resType61.L1
            Points(3) = Points(2)
            Points(3).z = Points(0).z
            Points(4) = Points(0)
            Points(4).y = posneg(i) * resType61.a / 2
            '-----------
            objs.Add(Draw3Dobjects.PlaSurProj(4, Points, resType61.a / 2 - (resType61.F / 2 + 2), Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
        Next
        '---------
        Points(0).x = 0
        Points(0).y = -resType61.g / 2
        Points(0).z = e1
        Points(1) = Points(0)
        Points(1).y += resType61.g
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType61.D1))

        ' These values are set as a side effect, as in Li60.
        typ77anz = 1
        typ77dis = 0
        ' Every object in objs is shifted, including any the caller added before this call. The
        ' shift puts z = e1 at 0.
        For Each Obj In objs
            Tekla.Structures.Model.Operations.Operation.MoveObject(Obj, New Tekla.Structures.Geometry3d.Vector(0, 0, -e1))
        Next
    End Sub

End Module
