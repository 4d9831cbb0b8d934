' Builds a type-78 article from catalog dimensions: a front plate with side lugs, a tube across
' it, and on each Y side a rectangular ring section plus an arched polybeam. Heights are measured
' from TYP78.v - LiEMass. A nonzero ManualInsert replaces the passed LiEMass with the catalog
' value TYP78.e. Each part is appended to objs, and the polybeams are inserted here directly.
Imports System.Diagnostics.Debug
Imports DRALAVIK.Catalog.ThreeD
Imports TSM = Tekla.Structures.Model
Imports TSMO = Tekla.Structures.Model.Operations

Module LiType78

    Public Sub Li78(ByVal strCatalog As String, _
                    ByVal strLiArtikel As String, _
                    ByVal ManualInsert As Integer, _
                    ByVal objs As Generic.List(Of TSM.ModelObject), _
                    Optional ByVal LiEMass As Double = 0 _
                    )

        Dim i As Integer
        Dim a(15) As TypeDefs.Vector
        Dim TYP78 As DataStructures.TYPE78

        Dim eingabebreite As Double = 0

        TYP78 = DimDataDb(strCatalog).LiDB_GetType78(strLiArtikel, eingabebreite)
        eingabebreite = TYP78.B
        ' The Integer ManualInsert works as a Boolean here: any nonzero value takes the catalog e.
        If ManualInsert Then LiEMass = TYP78.e

        ' front plate 
        a(0).x = -TYP78.U / 2
        a(0).y = -TYP78.B / 2
        a(0).z = TYP78.v - LiEMass
        a(1) = a(0)
        a(1).z = a(0).z - TYP78.j
        a(2) = a(1)
        a(2).y = a(2).y - TYP78.F
        a(3) = a(2)
        a(3).z = a(3).z - TYP78.g
        a(4) = a(1)
        a(4).z = a(4).z - TYP78.g
        a(5) = a(0)
        a(5).z = a(5).z - TYP78.w
        a(6).x = a(0).x
        a(6).y = -TYP78.O / 2
        a(6).z = a(0).z - TYP78.x
        a(7) = a(6)
        a(7).y = a(7).y + TYP78.O
        a(8) = a(5)
        a(8).y = a(8).y + TYP78.B
        a(9) = a(4)
        a(9).y = a(9).y + TYP78.B
        a(10) = a(3)
        a(10).y = a(10).y + TYP78.B + 2 * TYP78.F
        a(11) = a(2)
        a(11).y = a(11).y + TYP78.B + 2 * TYP78.F
        a(12) = a(1)
        a(12).y = a(12).y + TYP78.B
        a(13) = a(0)
        a(13).y = a(13).y + TYP78.B
        a(14) = a(0)
        a(14).x = a(14).x + TYP78.U

        objs.Add(PlaSurProj(14, a, a(14).x - a(0).x))

        ' centerline vertical tube
        a(0).x = 0
        a(0).y = -TYP78.c / 2
        ' The tube centre sits m/2 + 2 above the plate's top edge at z = v - LiEMass.
        a(0).z = TYP78.v - LiEMass + (TYP78.m / 2) + 2
        a(1) = a(0)
        a(1).y = a(1).y + TYP78.c

        objs.Add(PlaZyl(a(0), a(1), TYP78.m))

        ' top and bottom rings
        For i = 0 To 1
            ' This rectangle lies in the plane x = -d/2 and is projected d deep. It is s thick,
            ' between |y| = B/2 and B/2 + s, and h tall below z = 0.
            a(0).x = -TYP78.d / 2
            a(0).y = posneg(i) * ((TYP78.B / 2) + TYP78.s)
            a(0).z = 0

            a(1) = a(0)
            a(1).z = a(1).z - TYP78.h
            a(2) = a(1)
            a(2).y = a(2).y - posneg(i) * TYP78.s
            a(3) = a(2)
            a(3).z = a(0).z
            a(4) = a(0)
            a(4).x = a(4).x + TYP78.d

            ' Only i = 1 passes DepthEnum.BEHIND; i = 0 uses the overload without a depth
            ' argument.
            If i = 1 Then
                objs.Add(PlaSurProj(4, a, a(4).x - a(0).x, TSM.Position.DepthEnum.BEHIND))
            Else
                objs.Add(PlaSurProj(4, a, a(4).x - a(0).x))
            End If

            ' verdickung
            a(0).x = 0
            a(0).y = posneg(i) * (TYP78.B + TYP78.s) / 2
            a(0).z = 0

            a(1).x = 0
            a(1).y = a(0).y - posneg(i) * (TYP78.Ri + TYP78.s / 2)
            a(1).z = a(0).z + (TYP78.Ri + TYP78.s / 2)

            a(2).x = 0
            a(2).y = a(0).y - posneg(i) * 2 * (TYP78.Ri + TYP78.s / 2)
            a(2).z = a(0).z

            Dim myPolyBeam As New TSM.PolyBeam
            Dim cp1 As TSM.ContourPoint = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(a(0).x, a(0).y, a(0).z), Nothing)
            ' The arc chamfer on the middle point bends the beam through the three points instead
            ' of making two straight segments.
            Dim cp2 As TSM.ContourPoint = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(a(1).x, a(1).y, a(1).z), New Tekla.Structures.Model.Chamfer(TYP78.Ri + TYP78.s / 2, 0, Tekla.Structures.Model.Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
            Dim cp3 As TSM.ContourPoint = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(a(2).x, a(2).y, a(2).z), Nothing)

            myPolyBeam.AddContourPoint(cp1)
            myPolyBeam.AddContourPoint(cp2)
            myPolyBeam.AddContourPoint(cp3)

            ' The profile name is the prefix followed by d*s, each rounded down, so the swept
            ' section is d wide and s thick.
            myPolyBeam.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart & Math.Floor(TYP78.d).ToString & "*" & Math.Floor(TYP78.s).ToString
            myPolyBeam.Class = PropClass
            myPolyBeam.Finish = PropFinish
            myPolyBeam.Material.MaterialString = PropMaterial
            myPolyBeam.Position.Rotation = 0
            myPolyBeam.Position.Depth = 0

            myPolyBeam.Insert()
            objs.Add(myPolyBeam)

        Next

    End Sub

End Module
