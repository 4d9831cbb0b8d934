Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


''' <summary>
''' Builds a type-71 clamp article from its TYPE71 record. The parts are two rectangular plates, one
''' rotated 180° about z, offset to y = -a1/2 and +a1/2, and ANZ pairs of an eight-point profile
''' extruded by L1, spaced n apart in x. Each pair is one profile plus a copy rotated 180° about z.
''' Li71 also stores e and n in module-wide variables. Li71m runs Li71 and then copies that e into
''' mZoffset, so the offset matches the article just built.
''' </summary>
Module LiType71

    ''' <summary>
    ''' This holds e from the most recent Li71 call. Li71m reads it, so Li71 must run first.
    ''' </summary>
    Private EdimTyp71 As Double

    Public Sub Li71m(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Li71(strCatalog, strLiArtikel, objs)
        mZoffset = EdimTyp71
    End Sub

    Public Sub Li71(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim Anz As Integer
        Dim Points(4) As Vector
        Dim loopcounter As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Obj As ModelObject
        Dim offsetVector As Vector
        Dim resType71 As TYPE71
        Dim Points2(8) As Vector
        '----------------------------------------------------------------------------- TYP71 (LiKlemm) ----

        Obj = Nothing
        resType71 = DimDataDb(strCatalog).LiDB_GetType71(strLiArtikel)
        EdimTyp71 = resType71.e
        ' This sets a module-wide value as a side effect that survives after the call.
        HaengerN = resType71.n
        '====================================
        Anz = resType71.ANZ
        Points(0).x = -resType71.b1 / 2
        Points(0).y = 0
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).x += resType71.b1
        Points(2) = Points(1)
        Points(2).y = resType71.F
        Points(3) = Points(2)
        Points(3).x = Points(0).x
        Points(4) = Points(0)
        ' Points(4) only supplies the depth, t.
        Points(4).z = resType71.t

        '==================================== FUNDAMENTPLATTE
        Points2(0).x = -resType71.U / 2
        Points2(0).y = 0
        Points2(0).z = 0
        Points2(1) = Points2(0)
        Points2(1).x += resType71.U
        Points2(2) = Points2(1)
        Points2(2).y = -(resType71.a1 - resType71.a) / 2 + 10
        Points2(3) = Points2(2)
        Points2(3).x -= (resType71.t)
        Points2(4) = Points2(3)
        Points2(4).y = -resType71.t
        Points2(5) = Points2(4)
        Points2(5).x = Points2(0).x + resType71.t
        Points2(6) = Points2(5)
        Points2(6).y = Points2(3).y
        Points2(7) = Points2(6)
        Points2(7).x = Points2(0).x
        ' Points2(8) only supplies the depth, L1.
        Points2(8) = Points2(0)
        Points2(8).z = resType71.L1
        '====================================
        For i = 0 To Anz - 1
            '------ Oben und unten ------
            For j = 0 To 1
                '---- Kaltschweissplatte ----
                If i = 0 Then
                    offsetVector.x = 0
                    offsetVector.y = -resType71.a1 / 2
                    offsetVector.z = 0
                    Obj = Draw3Dobjects.PlaSurProj(4, Points, Points(4).z - Points(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
                    TransformObjFuncs.RotateObjectAboutZ(Obj, j * 180 * (Math.PI / 180))
                    ' For j = 0 the angle is 0 and the y offset is -a1/2; for j = 1 the angle is π
                    ' and the y offset is +a1/2.
                    TransformObjFuncs.MoveObject(Obj, offsetVector.x, (1 - j * 2) * offsetVector.y, offsetVector.z)
                    objs.Add(Obj)
                End If
                '---- Fundamentplatte ----
                offsetVector.x = (-0.5 * resType71.ANZ + 0.5 + i) * resType71.n
                offsetVector.y = -resType71.a / 2
                offsetVector.z = resType71.t
                Obj = Draw3Dobjects.PlaSurProj(8, Points2, Points2(8).z - Points2(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
                TransformObjFuncs.RotateObjectAboutZ(Obj, j * 180 * (Math.PI / 180))
                TransformObjFuncs.MoveObject(Obj, offsetVector.x, (1 - j * 2) * offsetVector.y, offsetVector.z)
                objs.Add(Obj)
            Next
        Next
    End Sub

End Module
