' Builds the type 35 support arm from its catalog record: a contour plate for the rear strut, two
' cylinders across its width and a hinge bolt, all appended to objs. Every part is laid out
' relative to z = 0 and then moved down by the flange height e, held in LiBHT, so the arm hangs
' below the insertion point.
Imports Tekla.Structures
Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database


Friend Module LiType35
    '#############################################################################
    '# 35. Tragarme
    '#############################################################################
    '
    Sub Li35(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim pt(10) As TypeDefs.Vector		    '/* Koordinaten Punkt */
        Dim i As Integer					    '/* Laufvariable (lokal) */
        Dim LiBHT As Double
        Dim modelPart As Part = Nothing				'//== ModelObject
        '35er
        Dim Li As DataStructures.TYPE35

        '//=============================================================================================================
        '//Tragarme
        Li = DimDataDb(strCatalog).LiDB_GetType35(strLiArtikel)
        ' // Da: wird über Analysis erledigt
        ' Flansch
        LiBHT = Li.e

        '//Strebe hinten
        pt(0).x = -Li.l / 2
        pt(0).y = -Li.B / 2
        pt(0).z = 0
        pt(1) = pt(0)
        pt(1).z = pt(1).z + LiBHT
        pt(2) = pt(1)
        pt(2).y = pt(2).y + Li.B
        pt(3) = pt(2)
        pt(3).z = pt(0).z
        pt(4) = pt(3)
        ' The outline in the y-z plane is full width B from z = 0 to LiBHT. It has a slot of width
        ' i + 4, open at z = 0 and rising to LiBHT - PL, and pt(6).y works out to -(i + 4)/2. For
        ' example, i = 20 gives a slot from y = -12 to 12.
        pt(4).y = (Li.i + 4.0) / 2
        pt(5) = pt(4)
        pt(5).z = pt(5).z + LiBHT - Li.PL
        pt(6) = pt(5)
        pt(6).y = pt(5).y - Li.i - 4.0
        pt(7) = pt(6)
        pt(7).z = pt(0).z
        pt(8) = pt(0)
        pt(8).x = pt(8).x + Li.l

        ' Eight points are passed, starting at x = -l/2. Depth l and BEHIND are set on the
        ' returned ContourPlate, and Modify applies them before the move.
        modelPart = PlaSurProj(8, pt, Li.l)
        TryCast(modelPart, Tekla.Structures.Model.ContourPlate).Position.Depth = Position.DepthEnum.BEHIND
        modelPart.Modify()
        TransformObjFuncs.MoveObject(modelPart, 0, 0, -LiBHT)
        objs.Add(modelPart)		        '// Speicherverwaltung

        ' //Task 10804 
        '// Einfügung in die Ebene des Schraubendurchmessers
        For i = 0 To 1
            pt(0).x = 0
            pt(0).y = CDbl(posneg(i)) * (Li.B / 2)
            pt(0).z = 0
            pt(1) = pt(0)
            pt(1).y = pt(1).y - CDbl(posneg(i)) * (Li.B - (Li.i + 4.0)) / 2
            modelPart = PlaZyl(pt(0), pt(1), Li.l)
            TransformObjFuncs.MoveObject(modelPart, 0, 0, -LiBHT)
            objs.Add(modelPart)		        '// Speicherverwaltung
        Next i

        ' //Gelenkbolzen hinten
        pt(0).x = 0
        pt(0).y = -(Li.Q / 2)
        pt(0).z = 0
        pt(1) = pt(0)
        pt(1).y = pt(1).y + Li.Q
        ' The hinge bolt runs along y over length Q, centred on the origin with size F. Like the
        ' other parts, it ends up at z = -LiBHT.
        modelPart = PlaZyl(pt(0), pt(1), Li.F)
        TransformObjFuncs.MoveObject(modelPart, 0, 0, -LiBHT)
        objs.Add(modelPart)		        '// Speicherverwaltung
        '//=============================================================================================================

    End Sub

End Module
