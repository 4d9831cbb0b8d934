' Builds type-76 articles from catalog dimensions, choosing one of two layouts by the article
' number. Li76 passes the optional width on to Li_76_0 or Li_76_1, and each of those reads its own
' dimension record and appends its parts to objs. Li_76_0 draws a flanged cross-section twice, the
' second time mirrored, and places four blocks on the flanges by copying, turning and moving one
' block. Li_76_1 draws one angle section whose length follows the width, plus two end blocks.
Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations

Module LiType76

    Public Sub Li76(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal objs As Generic.List(Of TSM.ModelObject), _
                    Optional ByVal breite As Double = 0 _
                    )

        ' Mid is 1-based, so characters 3 and 4 are tested. For example, "760012" takes the
        ' Li_76_0 branch.
        If Mid(strLiArtikel, 3, 2) = "00" Then
            Li_76_0(strCatalog, strLiArtikel, breite, objs)
        Else
            Li_76_1(strCatalog, strLiArtikel, breite, objs)
        End If

    End Sub

    Public Sub Li_76_0(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal breite As Double, _
                    ByVal objs As Generic.List(Of TSM.ModelObject))

        '   |        B1                    |
        '   |  h3      | c|   |c   |      |
        '   |<-------->|<>|   |<-->|      |
        '   |                              |
        '   +-..  . - - h2 - . -..---------+   <---
        '  |   |                      h1  |          |                          |
        '  |   +-..  . - - h5 - . -..-------+        | 
        '  |   |                |a1| | a2|           |
        '  |   +-..  . - - s - - . -..-------+        |
        '  |   |                          s |       a
        '  |   |                            |        |
        '  |               . - - s - - .              |
        '  |   |                          s |         |
        '  |   |                            |         |
        '  |   +-..  . - - s - - . -..------+      <--|-->
        '  |   |                            |      h4|
        '  |   +-..  . - - h6 - . -..-----------------+
        '  |   |                            |  a2    |
        '  |   +-..  . - - h7 - . -..------------+    |
        ' <---|      <--e-->|     <-   B    ->              |
        '      <----------------e1--------------->

        Dim breite2 As Integer
        Dim a(15) As TypeDefs.Vector
        Dim d As Double
        Dim L As Double
        Dim sh As TSM.Part = Nothing
        Dim sh2 As TSM.Part = Nothing
        Dim sh3 As TSM.Part = Nothing

        Dim TYP760 As DataStructures.TYPE760
        Dim L1 As Double = 100  'mm

        TYP760 = DimDataDb(strCatalog).LiDB_GetType760(strLiArtikel)

        ' A width of 0 means none was given, and 100 is used instead. breite2 is an Integer, so a
        ' fractional width is rounded.
        If breite = 0 Then
            breite2 = 100
        Else
            breite2 = breite
        End If

        d = TYP760.bmin
        ' The profile length along X is bmin plus c at each end.
        L = d + 2 * TYP760.c

        ' The cross-section lies in the YZ plane at x = 0: a flange a2 wide and s thick at the
        ' bottom, with a leg s thick rising to height a1 at its inner edge. For example, breite2 =
        ' 100, a2 = 30 and s = 5 give y from -80 to -50, with the leg between -55 and -50.
        a(0).x = 0
        a(0).y = -breite2 / 2 - TYP760.a2
        a(0).z = 0
        a(1) = a(0)
        a(1).z = a(1).z + TYP760.s
        a(2) = a(1)
        a(2).y = a(2).y + TYP760.a2 - TYP760.s
        a(3) = a(2)
        a(3).z = a(3).z + TYP760.a1 - TYP760.s
        a(4) = a(3)
        a(4).y = a(4).y + TYP760.s
        a(5) = a(4)
        a(5).z = a(0).z

        ' front plane
        sh = PlaSurProj(6, a, L)
        MoveObject(sh, L / 2, 0, 0)
        objs.Add(sh)

        ' back plane
        sh2 = CType(TSMO.Operation.CopyObject(sh, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), TSM.Part)
        RotateObjectAboutZ(sh2, Math.PI)
        objs.Add(sh2)

        ' The block outline lies in the XZ plane. It reaches k4 below z = 0 over its first k2 in X
        ' and k3 below over the rest, ending at x = -L1/2. Its y start is k5/2 inward of the
        ' flange centre -breite2/2 - a2/2.
        a(0).x = -L1 / 2 - TYP760.k1
        a(0).y = -breite2 / 2 - (TYP760.a2 / 2) + TYP760.k5 / 2
        a(0).z = 0
        a(1) = a(0)
        a(1).z = a(1).z - TYP760.k4
        a(2) = a(1)
        a(2).x = a(2).x + TYP760.k2
        a(3) = a(2)
        a(3).z = a(3).z + TYP760.k4 - TYP760.k3
        a(4) = a(3)
        a(4).x = a(0).x + TYP760.k1
        a(5) = a(4)
        a(5).z = a(0).z

        ' middle cuboid 
        sh = PlaSurProj(6, a, TYP760.k5)
        objs.Add(sh)

        ' back plane
        sh2 = CType(TSMO.Operation.CopyObject(sh, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), TSM.Part)
        RotateObjectAboutZ(sh2, Math.PI)
        objs.Add(sh2)

        ' middle cuboid (back)
        sh3 = CType(TSMO.Operation.CopyObject(sh, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), TSM.Part)
        MoveObject(sh3, 0, breite2 + TYP760.a2, 0)
        objs.Add(sh3)

        ' second cuboid (back)
        sh3 = CType(TSMO.Operation.CopyObject(sh2, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)), TSM.Part)
        MoveObject(sh3, 0, -breite2 - TYP760.a2, 0)
        objs.Add(sh3)

    End Sub

    Public Sub Li_76_1(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal breite As Double, _
                    ByVal objs As Generic.List(Of TSM.ModelObject))

        '  +-----.-------------.--------------+   <---
        '  |                                  |     |
        '  |                                  |     |
        '  |   +-..  . - - d - . -..-------+  |     |
        '  |   |                e | | a2 |   |  |     |
        '
        '  | <--------------e1--------------> |
        ' <-e-> |

        Dim d As Double
        Dim a(15) As TypeDefs.Vector
        Dim Lprofile761 As Double
        Dim sh As TSM.Part = Nothing

        Dim TYP761 As DataStructures.TYPE761

        TYP761 = DimDataDb(strCatalog).LiDB_GetType761(strLiArtikel)

        ' Only articles whose sixth character is "6" use a given width. Any other article, or a
        ' width of 0, uses the catalog maximum Lmax.
        If (Mid(strLiArtikel, 6, 1) = "6") Then
            If breite = 0 Then
                Lprofile761 = TYP761.Lmax
            Else
                Lprofile761 = breite
            End If
        Else
            Lprofile761 = TYP761.Lmax
        End If

        d = TYP761.bmin

        ' This is an angle section in the XZ plane with legs a long and s thick, cornered at (-e,
        ' 0). a(6) is not a contour point; it only marks the far end, so the projection depth can
        ' be taken as a(6).y - a(0).y.
        a(0).x = -TYP761.e
        a(0).y = -d / 2 - TYP761.c - Lprofile761
        a(0).z = -TYP761.a
        a(1) = a(0)
        a(1).z = a(1).z + TYP761.a
        a(2) = a(1)
        a(2).x = a(2).x + TYP761.a
        a(3) = a(2)
        a(3).z = a(3).z - TYP761.s
        a(4) = a(3)
        a(4).x = a(0).x + TYP761.s
        a(5) = a(4)
        a(5).z = a(0).z
        a(6) = a(0)
        a(6).y = a(6).y + d / 2 + TYP761.c

        ' The depth is d + 2c when the length is below d/2, and d/2 + length + 2c otherwise. For
        ' example, d = 100, c = 10 and length 200 give a(0).y = -260 and a(6).y = 10, a depth of
        ' 270.
        If Lprofile761 < d / 2 Then
            a(6).y = a(6).y + d / 2 + TYP761.c
        Else
            a(6).y = a(6).y + Lprofile761 + TYP761.c
        End If

        objs.Add(PlaSurProj(6, a, a(6).y - a(0).y))

        ' The end block lies in the YZ plane, k5 deep in X, starting k5/2 before the leg centre -e
        ' + a/2. Its y start lies k2 + 5 beyond the profile end -d/2 - Lprofile761.
        a(0).x = -TYP761.e + (TYP761.a / 2) - (TYP761.k5 / 2)
        a(0).y = -d / 2 - Lprofile761 - TYP761.k2 - 5
        a(0).z = 0
        a(1) = a(0)
        a(1).z = a(1).z + TYP761.k4
        a(2) = a(1)
        a(2).y = a(2).y + TYP761.k2
        a(3) = a(2)
        a(3).z = a(3).z - TYP761.k4 + TYP761.k3
        a(4) = a(3)
        a(4).y = a(0).y + TYP761.k1
        a(5) = a(4)
        a(5).z = a(0).z
        a(6) = a(0)
        a(6).x = a(6).x + TYP761.k5
        objs.Add(PlaSurProj(6, a, a(6).x - a(0).x))

        ' An identical block is built and turned by pi about Z. a(0) is then reused as a
        ' displacement, not a contour point, to move it.
        sh = PlaSurProj(6, a, a(6).x - a(0).x)
        RotateObjectAboutZ(sh, Math.PI)
        a(0).x = -TYP761.e + (TYP761.a / 2)
        a(0).y = -d / 2 - Lprofile761
        a(0).z = 0
        MoveObject(sh, a(0).x, a(0).y, a(0).z)
        objs.Add(sh)

    End Sub

End Module
