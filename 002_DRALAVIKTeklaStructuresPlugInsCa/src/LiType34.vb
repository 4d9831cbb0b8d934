' Builds a type 34 pipe clamp from its catalog record, resized to an actual clamp width, as plates
' and cylinders appended to objs. Widths are first reconciled with the catalog L. Each loop builds
' a group of parts in a temporary list twice. The second copy is turned by pi about z, so the
' clamp is symmetric about the z axis. Heights are measured from -Er.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType34
    '#############################################################################
    '# 34. Schellen
    '#############################################################################
    '
    Sub Li34(ByVal strCatalog As String, ByVal strLiArtikel As String, _
             ByVal objs As List(Of ModelObject), Optional ByVal LiRohrDM As Double = 0, _
             Optional ByVal LiBreiteEing As Double = 0)

        Dim pt(15) As TypeDefs.Vector		' Koordinaten Punkt

        '34er
        Dim Li As DataStructures.TYPE34
        Dim dummy As Double

        ' ne neue DB: evt. LiBreiteEing von Einfügung übernehmen
        ' die DB zeigt immer Durchschnitts-L für alle Durchmesser!
        Li = DimDataDb(strCatalog).LiDB_GetType34(strLiArtikel, LiBreiteEing)
        dummy = Li.L
        If LiRohrDM = 0 Then
            ' Einfügepunkt ist an der Schraube
            ' Rohrdurchmesser wird über den Artikelstamm ermittelt
            LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        End If
        ' With no width given, the catalog L is used, which leaves A and C unchanged below.
        If (LiBreiteEing = 0) Then
            LiBreiteEing = dummy
        End If

        ' maße von Rohr-Schellen, nicht vorgabe von ISAT/Katalog
        Li.A = Li.A - (dummy - LiBreiteEing)
        Li.C = Li.C - (dummy - LiBreiteEing)

        ' Each pass builds the screw plate and lug bolts and shifts them by width/2 in y. Pass k =
        ' 1 then turns them by pi about z, which places them at -width/2 on the mirrored side.
        For k As Integer = 0 To 1
            Dim objects As New List(Of ModelObject)()

            '//Schraubenplatten U innen
            pt(0).x = Li.N1 / 2
            pt(0).y = (Li.A - LiBreiteEing) / 2
            pt(0).z = -Li.Er + (Li.B / 2) - (Li.D / 2) - (Li.t1 / 2)
            pt(1) = pt(0)
            pt(1).y = pt(0).y - Li.F
            pt(2) = pt(1)
            pt(2).x = -pt(1).x
            pt(3) = pt(2)
            pt(3).y = pt(0).y

            objects.Add(PlaSurProj(4, pt, Li.t1))

            '//Lappenbolzen U innen
            For i As Integer = 0 To 1
                Dim objects2 As New List(Of ModelObject)()
                pt(0).x = Li.H / 2
                pt(0).y = 0
                pt(0).z = -Li.Er + (Li.B / 2) - (Li.D / 2)
                pt(1) = pt(0)
                pt(1).x = pt(0).x - Li.K

                objects2.Add(PlaZyl(pt(0), pt(1), Li.d2))

                ' The second bolt is the first turned half a turn, so the pair sits at x = ±H/2,
                ' each reaching inward by K.
                If i = 1 Then
                    TransformObjFuncs.RotateObjectsAboutZ(objects2, Math.PI)
                End If

                objects.AddRange(objects2)
            Next

            TransformObjFuncs.MoveObjects(objects, 0, LiBreiteEing / 2, 0)

            If k = 1 Then
                TransformObjFuncs.RotateObjectsAboutZ(objects, Math.PI)
            End If

            objs.AddRange(objects)
        Next


        For k As Integer = 0 To 1
            Dim objects As New List(Of ModelObject)()

            '//Grundplatte
            pt(0).x = -(Li.N1 / 2) - Li.s
            pt(0).y = +(Li.A / 2)
            pt(0).z = -Li.Er + (Li.B / 2)
            pt(1) = pt(0)
            pt(1).y = -pt(1).y
            pt(2) = pt(1)
            pt(2).z = pt(1).z - Li.D
            pt(3) = pt(2)
            pt(3).y = -(Li.d1 / 2)
            pt(3).z = pt(1).z - Li.B
            pt(4) = pt(3)
            pt(4).y = -pt(3).y
            pt(5) = pt(0)
            pt(5).z = pt(2).z
            objects.Add(PlaSurProj(6, pt, Li.s))

            '//Versteifung
            If (Li.d4 > 0.0) Then
                ' Built only when d4 is positive. The height interpolates between D and B by where
                ' C lies between d1 and A. For example, A = 100, C = 60 and d1 = 20 give fact 0.5,
                ' and with D = 30 and B = 50 the height is 40.
                Dim fact As Double = (1.0 - (Li.C - Li.d1) / (Li.A - Li.d1))
                Dim halusing As Double = (Li.D + ((Li.B - Li.D) * fact))
                pt(0).x = -Li.H / 2
                pt(0).y = -Li.C / 2
                pt(0).z = -Li.Er + Li.B / 2 - halusing / 2
                pt(1) = pt(0)
                pt(1).x = pt(1).x + Li.H
                objects.Add(PlaZyl(pt(0), pt(1), Li.d4))
            End If

            If k = 1 Then
                TransformObjFuncs.RotateObjectsAboutZ(objects, Math.PI)
            End If

            objs.AddRange(objects)
        Next

    End Sub
End Module
