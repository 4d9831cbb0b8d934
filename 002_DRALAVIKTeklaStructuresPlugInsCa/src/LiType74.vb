Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations

Module LiType74

    ''' <summary>
    ''' Builds one object for catalog article strLiArtikel from its TYPE74 record and appends it to
    ''' the caller's list objs.
    ''' </summary>
    Public Sub Li74(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As Generic.List(Of TSM.ModelObject))

        Dim a(15) As TypeDefs.Vector
        Dim TYP74 As DataStructures.TYPE74

        TYP74 = DimDataDb(strCatalog).LiDB_GetType74(strLiArtikel)

        ' Square of side a centred on the origin at z=0, corners counterclockwise; with a=100 they
        ' run (-50,-50), (50,-50), (50,50), (-50,50).
        a(0).x = -TYP74.a / 2
        a(0).y = -TYP74.a / 2
        a(0).z = 0
        a(1) = a(0)
        a(1).x = a(0).x + TYP74.a
        a(2) = a(1)
        a(2).y = a(2).y + TYP74.a
        a(3) = a(2)
        a(3).x = a(0).x

        ' a(4) lies outside the four-point outline. It only fixes the projection length, which
        ' works out to e.
        a(4) = a(0)
        a(4).z = a(0).z + TYP74.e

        ' Only the first four entries of a form the outline.
        objs.Add(PlaSurProj(4, a, a(4).z - a(0).z))

    End Sub

End Module
