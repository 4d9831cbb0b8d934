' Builds the 3D parts of a type-73 article from dimensions read from the catalog database and
' appends each part to objs. A square block comes first. Then a rectangular lug and a cylinder are
' each made twice, once in place and once after a half-turn about Z. Last comes one cylinder along
' Y.
Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations


Module LiType73

    Public Sub Li73(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As Generic.List(Of TSM.ModelObject))

        Dim i As Integer
        Dim a(15) As TypeDefs.Vector
        Dim zyl As TSM.Part

        Dim TYP73 As DataStructures.TYPE73

        TYP73 = DimDataDb(strCatalog).LiDB_GetType73(strLiArtikel)

        ' The square has side TYP73.a, is centred on the Z axis and sits at depth -c. For example,
        ' a = 40 gives a(0) to a(3) at (-20,-20), (-20,20), (20,20), (20,-20), in that order.
        a(0).x = -TYP73.a / 2
        a(0).y = -TYP73.a / 2
        a(0).z = -TYP73.c
        a(3) = a(0)
        a(3).x += TYP73.a
        a(2) = a(3)
        a(2).y += TYP73.a
        a(1) = a(2)
        a(1).x = a(0).x

        objs.Add(PlaSurProj(4, a, TYP73.c))

        a(0).x = -TYP73.k / 2
        a(0).y = -TYP73.h / 2
        a(0).z = -TYP73.e
        a(1) = a(0)
        a(1).y += TYP73.F / 2 + 2
        a(2) = a(1)
        a(2).x += TYP73.k
        a(3) = a(2)
        a(3).y = a(0).y
        For i = 0 To 1
            zyl = PlaSurProj(4, a, TYP73.e - TYP73.c)
            ' For i = 0 the part stays in place; for i = 1 it is turned by pi, which mirrors it to
            ' the opposite Y side.
            RotateObjectAboutZ(zyl, i * Math.PI)
            objs.Add(zyl)
        Next

        a(0).x = 0
        a(0).y = -TYP73.h / 2
        a(0).z = -TYP73.e
        a(1) = a(0)
        a(1).y = -TYP73.F / 2
        For i = 0 To 1
            zyl = PlaZyl(a(0), a(1), TYP73.k)
            RotateObjectAboutZ(zyl, i * Math.PI)
            objs.Add(zyl)
        Next

        a(0).x = 0
        a(0).y = -TYP73.g / 2
        a(0).z = -TYP73.e
        a(1) = a(0)
        a(1).y = TYP73.g / 2
        objs.Add(PlaZyl(a(0), a(1), TYP73.D1))

    End Sub

End Module
