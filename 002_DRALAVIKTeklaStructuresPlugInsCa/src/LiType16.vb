' Builds the 3D parts of a catalog article as Tekla model objects and appends them to the caller's
' list, with dimensions read from the catalog database by article number. Li16 chooses a builder
' from characters of the article number. Each builder fills the point array p for one part at a
' time, draws it, then rotates and moves it into place. Both builders also look up a type 11
' article whose key is derived from the article number, build it through LiType11.Li11 into a
' separate list, shift that list and merge it. LiEMass is changed only around that call and
' restored right after it.
Option Explicit On
Option Strict On

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures

Module LiType16

    ''' <summary>
    ''' Traces a U outline in the XY plane at z = 0 and passes it to PlaSurProj with depth l; p(8)
    ''' only serves to compute that depth. For h = 100, B = 50, t1 = 10, t2 = 10, the legs span x
    ''' -50..-40 and 40..50 down to y = -50, and the base strip lies between y = -10 and 0.
    ''' </summary>
    Function Uprofile(ByVal h As Double, ByVal B As Double, ByVal t1 As Double, ByVal t2 As Double, ByVal l As Double) As Tekla.Structures.Model.ModelObject
        Dim p(9) As TypeDefs.Vector
        Dim tmp As Tekla.Structures.Model.ModelObject

        p(0).x = -h / 2
        p(0).y = 0
        p(0).z = 0

        p(1) = p(0)
        p(1).x += h

        p(2) = p(1)
        p(2).y = -B

        p(3) = p(2)
        p(3).x = p(3).x - t1

        p(4) = p(3)
        p(4).y = -t2

        p(5) = p(4)
        p(5).x = p(0).x + t1

        p(6) = p(5)
        p(6).y = p(3).y

        p(7) = p(6)
        p(7).x = p(0).x

        p(8) = p(0)
        p(8).z = l

        tmp = Draw3Dobjects.PlaSurProj(8, p, p(8).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)

        Return tmp
    End Function

    ''' <summary>
    ''' A final "9" is tested before the fifth character, so an article with "2" in position 5 that
    ''' ends in "9" still goes to Li_16_9. An article shorter than five characters gets "" from Mid
    ''' and falls through to Li_16_15.
    ''' </summary>
    Public Sub Li16(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        If Microsoft.VisualBasic.Right(strLiArtikel, 1) = "9" Then
            Li_16_9(strCatalog, strLiArtikel, LiEMass, objs)
            Exit Sub
        End If

        If (Mid(strLiArtikel, 5, 1) = "2") Or (Mid(strLiArtikel, 5, 1) = "6") Then
            Li_16_25(strCatalog, strLiArtikel, LiEMass, objs)
            Exit Sub
        End If

        Li_16_15(strCatalog, strLiArtikel, LiEMass, objs)

    End Sub

    ''' <summary>
    ''' Articles ending in "9" get exactly the geometry of Li_16_15.
    ''' </summary>
    Public Sub Li_16_9(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))


        Li_16_15(strCatalog, strLiArtikel, LiEMass, objs)

        Exit Sub

    End Sub

    Public Sub Li_16_15(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim i As Integer
        Dim j As Integer
        Dim n As Double

        Dim p(9) As TypeDefs.Vector
        Dim rd As Double
        Dim mySchraube As Tekla.Structures.Model.ModelObject = Nothing
        Dim tmp As Double
        Dim LiKoMC As System.String
        Dim tmpObjs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject)

        Dim objSchraube As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE11

        Dim dim1 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE16
        ' Every later position in this method is derived from this record and from the requested
        ' length LiEMass.
        dim1 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType16(strLiArtikel)

        ' tmp keeps the requested length so it can be restored after the temporary change made for
        ' each type 11 part.
        tmp = LiEMass

        ' Four plates, b1 by F and t thick. For each side i, one sits at z = 0 and one at z = k -
        ' t, so together they span z 0 to k. The side offset is a1/2 - F/2 scaled by
        ' Utils.posneg(i), and side 1 is also turned by π.
        For i = 0 To 1

            p(0).x = -dim1.b1 / 2
            p(0).y = -dim1.F / 2
            p(0).z = 0
            p(1) = p(0)
            p(1).x = p(1).x + dim1.b1
            p(2) = p(1)
            p(2).y = p(2).y + dim1.F
            p(3) = p(2)
            p(3).x = p(0).x
            p(4) = p(0)
            p(4).z = p(0).z + dim1.t

            For j = 0 To 1
                p(5).x = 0
                p(5).y = Utils.posneg(i) * (dim1.a1 / 2 - dim1.F / 2)
                p(5).z = j * (dim1.k - dim1.t)
                mySchraube = Draw3Dobjects.PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
                TransformObjFuncs.RotateObjectAboutZ(mySchraube, i * Math.PI)
                TransformObjFuncs.MoveObject(mySchraube, p(5).x, p(5).y, p(5).z)
                objs.Add(mySchraube)
            Next

        Next

        ' One suspension set per count. If count is below 1, the body never runs and LiEMass stays
        ' at the caller's value.
        For n = 1 To dim1.count

            ' Centres the sets on x = 0, spaced N apart. For whole counts the CInt term equals
            ' -(count - 1), so count = 3 gives -N, 0, N and count = 2 gives -N/2, N/2.
            rd = (dim1.N / 2) * (CInt((dim1.count / 2 - 0.5) * -2) + 2 * (n - 1))

            For i = 0 To 1
                p(5).x = rd
                p(5).y = Utils.posneg(i) * (dim1.a1 / 2 - 10)
                p(5).z = dim1.t
                ' Each U-profile takes its share of the width, b1/count less 20, with leg depth F
                ' - 20. Its length k - 2t, starting at z = t, fills the gap between the lower and
                ' upper plates.
                mySchraube = Uprofile(dim1.b1 / dim1.count - 20, dim1.F - 20, dim1.t, dim1.t, dim1.k - 2 * dim1.t)
                TransformObjFuncs.RotateObjectAboutZ(mySchraube, (1 - i) * Math.PI)
                TransformObjFuncs.MoveObject(mySchraube, p(5).x, p(5).y, p(5).z)
                objs.Add(mySchraube)
            Next

            ' The type 11 key is "11", then characters 3-4 of the article, then "15"; for example,
            ' characters "20" give "112015".
            LiKoMC = "11" & Mid(strLiArtikel, 3, 2) & "15"
            objSchraube = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType11(LiKoMC)
            ' The type 11 length is shifted by the gap between catalog e and the requested length:
            ' objSchraube.e = 80, dim1.e = 500 and a request of 450 give 80 + 50 = 130.
            LiEMass = objSchraube.e + (dim1.e - tmp)

            p(5).x = rd
            p(5).y = 0
            p(5).z = dim1.k + objSchraube.h - objSchraube.x

            tmpObjs = New List(Of Tekla.Structures.Model.ModelObject)()
            LiType11.Li11(strCatalog, LiKoMC, LiEMass, tmpObjs)

            TransformObjFuncs.MoveObjects(tmpObjs, p(5).x, p(5).y, p(5).z)

            objs.AddRange(tmpObjs)

            ' Restoring here keeps the rod below, every later iteration and the top member tied to
            ' the caller's requested length.
            LiEMass = tmp

            p(0).x = rd
            p(0).y = 0
            p(0).z = dim1.k + objSchraube.h
            p(1).x = rd
            p(1).y = 0
            p(1).z = LiEMass - dim1.s

            ' The rod runs from the top of the type 11 part at k + objSchraube.h up to LiEMass -
            ' s, the underside level of the top member, and is sized by DL1.
            mySchraube = Draw3Dobjects.PlaZyl(p(0), p(1), objSchraube.DL1)
            objs.Add(mySchraube)

        Next

        ' With a single set, the top member is a cylinder sized by l that ends at LiEMass.
        ' Otherwise it is a C by l outline at z = LiEMass - s with depth s.
        If dim1.count <= 1 Then

            p(0).x = 0
            p(0).y = 0
            p(0).z = LiEMass

            p(1) = p(0)
            p(1).z = p(0).z - dim1.s

            mySchraube = Draw3Dobjects.PlaZyl(p(0), p(1), dim1.l)
            objs.Add(mySchraube)
        Else
            'Obere Traverse
            p(0).x = dim1.C / 2
            p(0).y = dim1.l / 2
            p(0).z = LiEMass - dim1.s

            p(1) = p(0)
            p(1).x = -p(1).x

            p(2) = p(1)
            p(2).y = -p(2).y

            p(3) = p(2)
            p(3).x = -p(3).x

            mySchraube = Draw3Dobjects.PlaSurProj(4, p, dim1.s, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
            objs.Add(mySchraube)
        End If

        ' Multi-set articles get two plates, aa1 by t1 with depth bb1, based at k + H - O - P +
        ' 10. Their offset is A/2 scaled by Utils.posneg(i), and side 0 is turned by π.
        If dim1.count > 1 Then

            For i = 0 To 1

                p(0).x = dim1.aa1 / 2
                p(0).y = dim1.t1 / 2
                p(0).z = dim1.k + dim1.H - dim1.O - dim1.P + 10

                p(1) = p(0)
                p(1).x = -p(1).x

                p(2) = p(1)
                p(2).y = -p(2).y

                p(3) = p(2)
                p(3).x = -p(3).x

                mySchraube = Draw3Dobjects.PlaSurProj(4, p, dim1.bb1, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)

                p(5).x = 0
                p(5).y = Utils.posneg(i) * (dim1.A / 2)
                p(5).z = 0

                TransformObjFuncs.RotateObjectAboutZ(mySchraube, (1 - i) * Math.PI)
                TransformObjFuncs.MoveObject(mySchraube, p(5).x, p(5).y, p(5).z)
                objs.Add(mySchraube)

            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds the variant for articles with "2" or "6" in position 5. Parts stack downward from a
    ''' pin at z = 0, with a type 11 part inserted at a depth that grows with the requested length.
    ''' </summary>
    Public Sub Li_16_25(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))


        Dim i As Integer
        Dim p(9) As TypeDefs.Vector
        Dim mySchraube As Tekla.Structures.Model.ModelObject
        Dim tmpObjs As System.Collections.Generic.List(Of Tekla.Structures.Model.ModelObject)
        Dim muttertmp As Double
        Dim LiKoSC As String
        Dim objMutter As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE11

        Dim dim1 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE16_25
        dim1 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType16_25(strLiArtikel)

        muttertmp = LiEMass

        ' g absorbs the difference between the requested length and catalog e, so everything
        ' placed below -j - g moves down with it. For example, e = 500 and LiEMass = 600 raise g
        ' by 100.
        dim1.g = dim1.g + LiEMass - dim1.e


        p(0).x = 0
        p(0).y = -dim1.SG / 2
        p(0).z = 0

        p(1) = p(0)
        p(1).y = p(1).y + dim1.SG
        ' Pin across y, SG long at the origin, sized 2r.
        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.r * 2))

        'Deckel
        p(0).x = -dim1.r
        p(0).y = -dim1.SG / 2
        p(0).z = 0

        p(1) = p(0)
        p(1).x = p(1).x + 2 * dim1.r

        ' The outline narrows from 2r wide at z = 0 to D4 wide at z = -v.
        p(2).x = dim1.D4 / 2
        p(2).y = p(1).y
        p(2).z = -dim1.v

        p(3) = p(2)
        p(3).x = p(3).x - dim1.D4

        p(4) = p(0)
        p(4).y = p(4).y + dim1.SG

        objs.Add(Draw3Dobjects.PlaSurProj(4, p, dim1.SG, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        'Schaft
        p(0).x = 0
        p(0).y = 0
        p(0).z = -dim1.v

        p(1) = p(0)
        p(1).z = -dim1.j

        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.D4))

        p(0).z = -dim1.j
        p(1).z = -dim1.j - dim1.F
        'Abzugslehre

        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.RD))
        p(0).z = -dim1.j - dim1.F
        p(0).z = -dim1.j - dim1.g

        ' p(1) still holds z = -j - F, so this cylinder runs from -j - g up to -j - F and is sized
        ' X1.
        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.X1))

        ' The key is "11", characters 3-4 of the article, "1", then character 6.
        LiKoSC = "11" & Mid(strLiArtikel, 3, 2) & "1" & Mid(strLiArtikel, 6, 1)
        objMutter = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType11(LiKoSC)
        ' Same correction as in Li_16_15: the type 11 e plus dim1.e minus the requested length.
        LiEMass = objMutter.e - muttertmp + dim1.e

        p(0).x = 0
        p(0).y = 0
        p(0).z = -dim1.j - dim1.g - objMutter.x

        tmpObjs = New List(Of Tekla.Structures.Model.ModelObject)()
        LiType11.Li11(strCatalog, LiKoSC, LiEMass, tmpObjs)
        TransformObjFuncs.MoveObjects(tmpObjs, p(0).x, p(0).y, p(0).z)
        objs.AddRange(tmpObjs)

        ' Restored so the lowest parts end at -LiEMass, the caller's length, whatever the g shift.
        LiEMass = muttertmp

        p(0).x = -dim1.h / 2
        p(0).y = -dim1.m / 2
        p(0).z = 0
        p(1) = p(0)

        p(1).x = p(1).x + dim1.h

        p(2) = p(1)
        p(2).y = p(2).y + dim1.m

        p(3) = p(2)
        p(3).x = p(0).x

        p(4) = p(0)
        ' p(4) lies F below p(0), so the depth argument evaluates to -F.
        p(4).z = p(0).z - dim1.F

        ' For each side, a plate h by m hangs under the type 11 part at offset (d - m)/2. Below
        ' it, a U-profile with width w, leg depth i, thickness P and length F - Q sits at offset
        ' d/2, turned by π for side 0.
        For i = 0 To 1
            p(5).x = 0
            p(5).y = Utils.posneg(i) * ((dim1.d - dim1.m) / 2)
            p(5).z = -dim1.j - dim1.g - objMutter.h

            mySchraube = Draw3Dobjects.PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
            TransformObjFuncs.MoveObject(mySchraube, p(5).x, p(5).y, p(5).z)

            objs.Add(mySchraube)

            p(5).x = 0
            p(5).y = Utils.posneg(i) * (dim1.d / 2)
            p(5).z = -dim1.j - dim1.g - objMutter.h - dim1.F

            mySchraube = Uprofile(dim1.w, dim1.i, dim1.P, dim1.P, -dim1.Q + dim1.F)

            TransformObjFuncs.RotateObjectAboutZ(mySchraube, (1 - i) * Math.PI)
            TransformObjFuncs.MoveObject(mySchraube, p(5).x, p(5).y, p(5).z)

            objs.Add(mySchraube)
        Next

        ' Plate w by n with height a, whose base sits P above the k1 plate built next, i.e.
        ' directly on top of it.
        p(0).x = -dim1.w / 2
        p(0).y = -(dim1.n / 2)
        p(0).z = -dim1.j - dim1.g - objMutter.h - dim1.k + dim1.P

        p(1) = p(0)
        p(1).y = p(0).y + dim1.n

        p(2) = p(1)
        p(2).x = p(1).x + dim1.w

        p(3) = p(2)
        p(3).y = p(0).y

        p(4) = p(0)
        p(4).z = p(0).z + dim1.a

        objs.Add(Draw3Dobjects.PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        p(0).y = -dim1.l / 2
        p(0).x = -dim1.k1 / 2
        p(0).z = -dim1.j - dim1.g - objMutter.h - dim1.k

        p(1) = p(0)
        p(1).x = p(0).x + dim1.k1

        p(2) = p(1)
        p(2).y = p(1).y + dim1.l

        p(3) = p(2)
        p(3).x = p(0).x

        p(4) = p(0)
        p(4).z = p(0).z + dim1.P

        objs.Add(Draw3Dobjects.PlaSurProj(4, p, p(4).z - p(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        ' Lug outline from p1 wide at the k1 plate level down to 2r wide at -LiEMass, with depth
        ' SG; the pin drawn next sits at its bottom.
        p(0).x = -dim1.p1 / 2
        p(0).y = -dim1.SG / 2
        p(0).z = -dim1.j - dim1.g - objMutter.h - dim1.k
        p(1) = p(0)
        p(1).x = p(0).x + dim1.p1

        p(2) = p(1)
        p(2).x = dim1.r
        p(2).z = -LiEMass

        p(3) = p(2)
        p(3).x = p(3).x - 2 * dim1.r

        p(4) = p(0)
        p(4).y = p(0).y + dim1.SG

        objs.Add(Draw3Dobjects.PlaSurProj(4, p, dim1.SG, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP))

        p(0).x = 0
        p(0).y = -dim1.SG / 2
        p(0).z = -LiEMass

        p(1) = p(0)
        p(1).y = p(1).y + dim1.SG

        objs.Add(Draw3Dobjects.PlaZyl(p(0), p(1), dim1.r * 2))

    End Sub

End Module
