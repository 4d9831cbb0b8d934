' Draws one hook-shaped PolyBeam for a TYPE40 record, made of two legs of length B at y = ±DA/2
' joined over the top by an arc. The beam is inserted into the model and then appended to objs.
Imports DRALAVIK.TeklaStructures.CustomPart3DAdapter
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD
Imports TeklaStructuresAdapter.TeklaStructures

Module LiType40

    Sub Li40(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject), Optional ByVal LiEMass As Double = 0)

        '----------------------------------------------------
        ' HÄNGESTANGE 4.0
        '----------------------------------------------------

        Dim LiArtikel40 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE40
        Dim newContourPointP1, newContourPointP2, newContourPointP3, newContourPointP4, newContourPointP5 As ContourPoint
        Dim p(4) As TypeDefs.Vector

        LiArtikel40 = DimDataDb(strCatalog).LiDB_GetType40(strLiArtikel)

        ' p(1), p(2) and p(3) lie on a circle of radius DA/2 centred at z = DA/2, and the chamfer
        ' on p(2) bends the beam through it. For example, DA 40 and B 100 give legs from z -80 to
        ' 20 at y ±20 and an apex at z 40.
        p(0).x = 0
        p(0).y = -LiArtikel40.DA / 2
        p(0).z = LiArtikel40.DA / 2 - LiArtikel40.B
        p(1) = p(0)
        p(1).z = p(1).z + LiArtikel40.B
        p(2).x = 0
        p(2).y = 0
        p(2).z = LiArtikel40.DA
        p(3) = p(1)
        p(3).y = -p(3).y
        p(4).x = p(3).x
        p(4).y = p(3).y
        p(4).z = p(0).z

        Dim Profile As Tekla.Structures.Model.PolyBeam
        Profile = New Tekla.Structures.Model.PolyBeam
        newContourPointP1 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(0).x, p(0).y, p(0).z), Nothing)
        newContourPointP2 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(1).x, p(1).y, p(1).z), Nothing)
        newContourPointP3 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(2).x, p(2).y, p(2).z), New Tekla.Structures.Model.Chamfer(LiArtikel40.DA / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        newContourPointP4 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(3).x, p(3).y, p(3).z), Nothing)
        newContourPointP5 = New Tekla.Structures.Model.ContourPoint(New Tekla.Structures.Geometry3d.Point(p(4).x, p(4).y, p(4).z), Nothing)
        Profile.AddContourPoint(newContourPointP1)
        Profile.AddContourPoint(newContourPointP2)
        Profile.AddContourPoint(newContourPointP3)
        Profile.AddContourPoint(newContourPointP4)
        Profile.AddContourPoint(newContourPointP5)
        ' Math.Round rounds halves to even, so a D2 of 16.5 yields 16 in the name.
        Profile.Profile.ProfileString = DRALAVIK_CYL_ProfileNameStart + CStr(Math.Round(LiArtikel40.D2))
        Profile.Material.MaterialString = PropMaterial
        Profile.Position.Rotation = Position.RotationEnum.TOP
        Profile.Position.Depth = Position.DepthEnum.FRONT
        Profile.Insert()
        objs.Add(Profile)

    End Sub

End Module
