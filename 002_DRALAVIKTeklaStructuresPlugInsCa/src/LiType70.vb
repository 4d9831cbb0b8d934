''' <summary>
''' Builds the solid for type 70 catalog items. Li70 routes by item number: characters 5 and 6 equal
''' to "13" take an older lookup and a plain cylinder. Otherwise the database row's Variante picks a
''' rectangular prism (1) or a cylinder (2). Each builder appends one object to objs. Only Li70_OLD
''' does its own lookup; the other two use the dimensions already fetched.
''' </summary>
Module LiType70

    Public Sub Li70(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))

        '============= Bis V1.4 HACK ===================
        If strLiArtikel.Substring(4, 2).Equals("13") Then
            Li70_OLD(strCatalog, strLiArtikel, objs)
        Else
            '============= Bis V1.4 HACK ===================
            Dim resType70 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE70 = DimDataDb(strCatalog).LiDB_GetType70(strLiArtikel)
            ' A Variante other than 1 or 2 matches no case, and nothing is added to objs.
            Select Case resType70.Variante
                Case 1 '---- Eckig ----
                    Li70_Eckig(strLiArtikel, resType70, objs)
                Case 2 '---- Rund ----
                    Li70_Rund(strLiArtikel, resType70, objs)
            End Select
        End If
    End Sub

    Public Sub Li70_OLD(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim Points(7) As TypeDefs.Vector
        Dim TChapeauInf As Double
        ' This path uses TYPE70_OLD and a different accessor, modVelvavex4TsDb.DimDataDb, then
        ' draws a cylinder from z=0 up to t with L1 as its size argument.
        Dim resType70 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE70_OLD = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType70_OLD(strLiArtikel)

        TChapeauInf = resType70.t
        '====================================
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).z = TChapeauInf
        objs.Add(DRALAVIK.TeklaStructures.PlugIns.Catalog.Draw3Dobjects.PlaZyl(Points(0), Points(1), resType70.L1))
    End Sub

    Public Sub Li70_Rund(ByVal strLiArtikel As String, ByRef Type70Dims As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE70, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim Points(2) As TypeDefs.Vector

        Dim H As Double = Type70Dims.H

        '====================================
        Points(0).x = 0
        Points(0).y = 0
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).z = H
        ' The larger of D and DA sets the size argument, and the height H runs from z=0 upward.
        objs.Add(DRALAVIK.TeklaStructures.PlugIns.Catalog.Draw3Dobjects.PlaZyl(Points(0), Points(1), System.Math.Max(Type70Dims.D, Type70Dims.DA)))
    End Sub

    Public Sub Li70_Eckig(ByVal strLiArtikel As String, ByRef Type70Dims As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE70, ByVal objs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject))
        Dim Points(4) As TypeDefs.Vector
        Dim wp1z As Double
        Dim wp2z As Double
        Dim H As Double
        Dim sm As String
        '====================================

        wp1z = 0.0
        wp2z = 0.0

        H = Type70Dims.H
        ' Character 5 of the item number picks which two of A, B and C form the footprint: "1"
        ' gives A by B, "2" gives C by B, and "3" gives A by C. Any other character leaves both at
        ' 0, so all corners fall on the origin.
        sm = Mid(strLiArtikel, 5, 1)
        If sm = "1" Then
            wp1z = Type70Dims.A
            wp2z = Type70Dims.B
        ElseIf sm = "2" Then
            wp1z = Type70Dims.C
            wp2z = Type70Dims.B
        ElseIf sm = "3" Then
            wp1z = Type70Dims.A
            wp2z = Type70Dims.C
        End If

        ' Corners are traced (+,+), (-,+), (-,-), (+,-) by flipping one sign at a time; for
        ' example, A=100 and B=60 give x=±50 and y=±30.
        Points(0).x = wp1z / 2
        Points(0).y = wp2z / 2
        Points(0).z = 0
        Points(1) = Points(0)
        Points(1).x = -Points(1).x
        Points(2) = Points(1)
        Points(2).y = -Points(2).y
        Points(3) = Points(2)
        Points(3).x = -Points(3).x
        ' The four corners form the base outline, and H is passed as the depth argument.
        objs.Add(DRALAVIK.TeklaStructures.PlugIns.Catalog.Draw3Dobjects.PlaSurProj(4, Points, Type70Dims.H, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))
    End Sub
End Module
