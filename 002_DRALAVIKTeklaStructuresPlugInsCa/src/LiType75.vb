' Builds a type-75 article as one contour plate in the XZ plane: a strip of width TYP75.a with a
' rounded lower end and thickness TYP75.s. The plate is inserted into the model and then cut by a
' cylinder placed across it at depth -e. Only the cut plate goes into objs; the cylinder is used
' just for the cut.
Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations

Module LiType75

    Public Sub Li75(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As Generic.List(Of TSM.ModelObject))

        Dim i As Integer
        Dim a(15) As TypeDefs.Vector
        Dim zyl As TSM.Part
        Dim e, c As Double
        Dim achtkantplatte As TSM.ContourPlate
        Dim anf As TSM.Chamfer
        Dim cutObj As TSM.ModelObject

        Dim TYP75 As DataStructures.TYPE75

        TYP75 = DimDataDb(strCatalog).LiDB_GetType75(strLiArtikel)

        e = TYP75.e
        ' c is the length of the straight sides, so they end at -e - c, and the tip a(2) lies a/2
        ' lower. For example, a = 40, c = 60 and e = 50 give side ends at z = -90 and the tip at z
        ' = -110.
        c = TYP75.c - TYP75.a / 2

        a(0).x = -TYP75.a / 2
        a(0).y = 0
        a(0).z = 0
        a(1).x = a(0).x
        a(1).y = a(0).y
        a(1).z = -e - c
        a(2).x = 0
        a(2).y = a(1).y
        a(2).z = -e - TYP75.c
        a(3) = a(1)
        a(3).x = -a(3).x
        a(4) = a(0)
        a(4).x = -a(4).x

        achtkantplatte = New TSM.ContourPlate()
        achtkantplatte.Position.Depth = 0
        anf = Nothing
        ' anf is set at i = 2 and cleared at i = 3, so only the tip carries the arc chamfer. a(1),
        ' a(2) and a(3) lie on a circle of radius a/2, which turns the lower end into a
        ' semicircle.
        For i = 0 To 4
            If i = 2 Then
                anf = New Tekla.Structures.Model.Chamfer(-TYP75.a / 2, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT)
            End If
            If i = 3 Then anf = Nothing
            achtkantplatte.AddContourPoint(New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(a(i).x, a(i).y, a(i).z), anf))
        Next
        achtkantplatte.Class = PropClass
        achtkantplatte.Finish = PropFinish
        achtkantplatte.Profile.ProfileString = (DRALAVIK_CP_ProfileNameStart & Math.Floor(TYP75.s))
        achtkantplatte.Material.MaterialString = PropMaterial
        achtkantplatte.Position.Rotation = TSM.Position.RotationEnum.TOP
        achtkantplatte.Insert()

        a(0).x = 0
        a(0).y = -TYP75.s / 2
        a(0).z = -e
        a(1) = a(0)
        a(1).y = -a(1).y
        zyl = Nothing
        zyl = PlaZyl(a(0), a(1), TYP75.a / 3)
        zyl.Class = PropClass
        zyl.Finish = PropFinish
        zyl.Profile.ProfileString = (DRALAVIK_CP_ProfileNameStart & Math.Floor(TYP75.a / 3))
        zyl.Material.MaterialString = PropMaterial

        cutObj = achtkantplatte
        Cut3DObject(cutObj, zyl)
        objs.Add(cutObj)

    End Sub

End Module
