' Builds two model objects for a type 60 catalog item from one database row: a straight cylinder
' made by Draw3Dobjects.PlaZyl and a bent bar made directly as a PolyBeam, both added to objs. The
' PolyBeam takes its class, finish and material from shared properties and is inserted into the
' model here. The method then writes typ77anz and typ77dis into shared state, so code that reads
' them depends on this call having run first.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Enumerations
Imports TypeDefs
Imports Tekla.Structures
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports System.Collections.Generic


Module LiType60

    Public Sub Li60(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Points(15) As Vector
        Dim Polygon As PolyBeam = Nothing
        Dim ContourPointStart As ContourPoint
        Dim ContourPointP1 As ContourPoint
        Dim ContourPointP2 As ContourPoint
        Dim ContourPointP3 As ContourPoint
        Dim ContourPointP4 As ContourPoint
        '----------------------------------------------------------------------------- LiVstab ----

        Dim resType60 As TYPE60 = DimDataDb(strCatalog).LiDB_GetType60(strLiArtikel)
        '====================================
        Points(0).x = 0
        Points(0).y = 0
        ' The cylinder runs along z from -(x + e) upward by c, with d as its size argument.
        Points(0).z = -resType60.x - resType60.e
        Points(1) = Points(0)
        Points(1).z = Points(0).z + resType60.c
        objs.Add(Draw3Dobjects.PlaZyl(Points(0), Points(1), resType60.d))
        '====================================
        Points(0).y = 0
        ' The bend path is a U in the x-z plane. Legs at x = ±g/2 run from z = -(x + e) up to 0
        ' and are joined over an apex at (0, 0, g/2).
        Points(0).x = -resType60.g / 2
        Points(0).z = -resType60.x - resType60.e
        Points(1) = Points(0)
        Points(1).z = 0
        ' Points(2) is set field by field rather than copied, because both x and y must be zero.
        Points(2).y = 0
        Points(2).x = 0
        Points(2).z = Points(1).z + resType60.g / 2
        Points(3) = Points(1)
        Points(3).x = -Points(3).x
        Points(4) = Points(0)
        Points(4).x = Points(3).x
        '-----------
        Polygon = New PolyBeam
        ContourPointStart = New ContourPoint(New Tekla.Structures.Geometry3d.Point(Points(0).x, Points(0).y, Points(0).z), Nothing)
        ContourPointP1 = New ContourPoint(New Tekla.Structures.Geometry3d.Point(Points(1).x, Points(1).y, Points(1).z), Nothing)
        ' The points (±g/2, 0, 0) and (0, 0, g/2) lie on a circle of radius g/2 about the origin,
        ' which matches the arc chamfer size given to the apex.
        ContourPointP2 = New ContourPoint(New Tekla.Structures.Geometry3d.Point(Points(2).x, Points(2).y, Points(2).z), New Chamfer((resType60.g / 2), 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        ContourPointP3 = New ContourPoint(New Tekla.Structures.Geometry3d.Point(Points(3).x, Points(3).y, Points(3).z), Nothing)
        ContourPointP4 = New ContourPoint(New Tekla.Structures.Geometry3d.Point(Points(4).x, Points(4).y, Points(4).z), Nothing)
        Polygon.AddContourPoint(ContourPointStart)
        Polygon.AddContourPoint(ContourPointP1)
        Polygon.AddContourPoint(ContourPointP2)
        Polygon.AddContourPoint(ContourPointP3)
        Polygon.AddContourPoint(ContourPointP4)

        With Polygon.Profile
            ' The profile string is the shared prefix plus floor(F), "*", and floor(g/4). For
            ' example, F=12.7 and g=50 give prefix + "12*12".
            .ProfileString = (DRALAVIK_CP_ProfileNameStart + (Math.Floor(resType60.F)).ToString + "*" + (Math.Floor(resType60.g / 4)).ToString)
        End With
        With Polygon
            .Class = PropClass
            .Finish = PropFinish
            .Material.MaterialString = PropMaterial
            .Position.Rotation = Tekla.Structures.Model.Position.RotationEnum.TOP
            .Position.Depth = Tekla.Structures.Model.Position.DepthEnum.MIDDLE
            ' Insert comes after profile, class, material and position are set, so the object
            ' enters the model with these values.
            .Insert()
        End With
        objs.Add(Polygon)
        ' typ77dis keeps the unrounded F, unlike the profile string.
        typ77anz = 2
        typ77dis = resType60.F
    End Sub

End Module
