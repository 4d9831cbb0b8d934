' Builds 3D models of two catalog parts, type 46 and type 48, as Tekla model objects. Each Sub
' reads one dimension record from the catalog database for the given catalog and article, fills in
' a zero pipe diameter or width from the database, and shortens width-dependent dimensions so the
' part fits the requested width. It then runs a two-pass loop, one pass per side, that refills a
' shared point array and hands it to Draw3Dobjects. Draw3Dobjects builds plates and cylinders,
' which are appended to the caller's list, so that list must not be Nothing.
Imports System.Math
Imports TSD = TSDraw
Imports TS = Tekla.Structures
Imports TSM = Tekla.Structures.Model

Imports System.Collections.Generic

Module LiType46

  ''' <summary>
  ''' Adds the parts to objs rather than returning them; a zero LiRohrDM or LiBreiteEing means the
  ''' value is taken from the database.
  ''' </summary>
  Public Sub Li46(ByVal strCatalog As String, ByVal strLiArtikel As String, _
                  ByVal objs As System.Collections.Generic.List(Of TSM.ModelObject), _
                  Optional ByVal LiRohrDM As Double = 0, Optional ByVal LiBreiteEing As Double = 0)
    Dim Punkt(15) As TypeDefs.Vector
    Dim i As Integer
    Dim LiTempStraBr As Double
    Dim LiTempLi As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE46

    ' The record is requested with the input width, even while that width is still zero.
    LiTempLi = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType46(strLiArtikel, LiBreiteEing)
    LiTempStraBr = LiTempLi.l
    If LiRohrDM = 0 Then LiRohrDM = modVelvavex4TsDb.DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
    If LiBreiteEing = 0 Then LiBreiteEing = LiTempStraBr
    ' Shortens a by the difference between the catalog width l and the requested width; for
    ' example, l = 100 and LiBreiteEing = 80 reduce a by 20. With no width given, the difference
    ' is zero and a is unchanged.
    LiTempLi.a = LiTempLi.a - (LiTempStraBr - LiBreiteEing)

    For i = 0 To 1
      ' Pass 0 puts the side plate at y = +width/2 and pass 1 at y = -width/2, because -2*i+1 is 1
      ' and then -1. Points 0 to 7 trace its outline in the x-z plane.
      Punkt(0).x = -LiTempLi.r : Punkt(0).y = (-2 * i + 1) * (LiBreiteEing / 2) : Punkt(0).z = LiTempLi.r
      Punkt(1).x = -(LiTempLi.n + 4) / 2 : Punkt(1).y = Punkt(0).y : Punkt(1).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(2) = Punkt(1) : Punkt(2).x = -LiTempLi.F / 2
      Punkt(3) = Punkt(2) : Punkt(3).z -= LiTempLi.B / 2
      Punkt(4) = Punkt(3) : Punkt(4).x += LiTempLi.F
      Punkt(5) = Punkt(2) : Punkt(5).x = Punkt(4).x
      Punkt(6) = Punkt(1) : Punkt(6).x += (LiTempLi.n + 4)
      Punkt(7) = Punkt(0) : Punkt(7).x += 2 * LiTempLi.r
      ' Point 8 lies one plate thickness s beyond point 0 in y, matching the thickness argument of
      ' the next call.
      Punkt(8) = Punkt(0) : Punkt(8).y += LiTempLi.s
      objs.Add(Draw3Dobjects.PlaSurProj(8, Punkt, LiTempLi.s, TSM.Position.DepthEnum.MIDDLE, TSM.Position.RotationEnum.TOP))
      '----------------------------------------
      'Laufschiene:
      Punkt(0).x = -(LiTempLi.n + 4) / 2 + i * (LiTempLi.n + 4) : Punkt(0).y = -LiTempLi.a / 2 : Punkt(0).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(1) = Punkt(0) : Punkt(1).y += LiTempLi.a
      Punkt(2) = Punkt(1) : Punkt(2).z -= LiTempLi.B / 2
      ' Points 3 and 4 form a tab from y = B/4 to y = -B/4, centred on y = 0 and one B below the
      ' rail top.
      Punkt(3).x = Punkt(0).x : Punkt(3).y = 1 / 4 * LiTempLi.B : Punkt(3).z = Punkt(0).z - LiTempLi.B
      Punkt(4) = Punkt(3) : Punkt(4).y -= LiTempLi.B / 2
      Punkt(5) = Punkt(2) : Punkt(5).y = Punkt(0).y
      Punkt(6) = Punkt(0) : Punkt(6).x += LiTempLi.s * Utils.posneg(i)
      ' The thickness is point 6 minus point 0, so it carries the sign of the offset applied to
      ' point 6.
      objs.Add(Draw3Dobjects.PlaSurProj(6, Punkt, Punkt(6).x - Punkt(0).x, TSM.Position.DepthEnum.FRONT, TSM.Position.RotationEnum.TOP))
      '----------------------------------------
      'Rohrstutzen
      Punkt(0).x = LiTempLi.c / 2 * Utils.posneg(i) : Punkt(0).y = -LiRohrDM / 2 : Punkt(0).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(1) = Punkt(0) : Punkt(1).y += LiRohrDM
      Punkt(2) = Punkt(1) : Punkt(2).x = LiRohrDM / 2 * Utils.posneg(i)
      Punkt(3) = Punkt(2) : Punkt(3).y = Punkt(0).y
      ' Point 4 sits SP below point 0, so the thickness passed is -SP.
      Punkt(4) = Punkt(0) : Punkt(4).z -= LiTempLi.SP
      objs.Add(Draw3Dobjects.PlaSurProj(4, Punkt, Punkt(4).z - Punkt(0).z, TSM.Position.DepthEnum.FRONT, TSM.Position.RotationEnum.TOP))
      'Materialschieber
      Punkt(0).x = -LiTempLi.c / 2 : Punkt(0).y = LiRohrDM / 2 * Utils.posneg(i) : Punkt(0).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(1) = Punkt(0) : Punkt(1).y = LiTempLi.PL / 2 * Utils.posneg(i)
      Punkt(2) = Punkt(1) : Punkt(2).x = LiTempLi.c / 2
      Punkt(3) = Punkt(2) : Punkt(3).y = Punkt(0).y
      Punkt(4) = Punkt(0) : Punkt(4).z -= LiTempLi.SP
      objs.Add(Draw3Dobjects.PlaSurProj(4, Punkt, Punkt(4).z - Punkt(0).z, TSM.Position.DepthEnum.FRONT, TSM.Position.RotationEnum.TOP))
    Next i

  End Sub

End Module

Module LiType48

  ''' <summary>
  ''' Takes the same inputs and builds the same side plates as Li46, but also adjusts c and adds
  ''' rollers.
  ''' </summary>
  Public Sub Li48(ByVal strCatalog As String, ByVal strLiArtikel As String, _
                  ByVal objs As System.Collections.Generic.List(Of TSM.ModelObject), _
                  Optional ByVal LiRohrDM As Double = 0, Optional ByVal LiBreiteEing As Double = 0)
    Dim Punkt(15) As TypeDefs.Vector
    Dim i As Integer
    Dim LiTempStraBr As Double
    Dim LiVorzeichen As Integer = -1
    Dim LiTempLi As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE48

    LiTempLi = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType48(strLiArtikel, LiBreiteEing)
    LiTempStraBr = LiTempLi.l
    If LiRohrDM = 0 Then LiRohrDM = modVelvavex4TsDb.DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
    If LiBreiteEing = 0 Then LiBreiteEing = LiTempStraBr
    LiTempLi.a = LiTempLi.a - (LiTempStraBr - LiBreiteEing)
    ' c is shortened like a, so the rollers placed at y = ±c/2 move inward when the width is
    ' narrower.
    LiTempLi.c = LiTempLi.c - (LiTempStraBr - LiBreiteEing)

    For i = 0 To 1
      Punkt(0).x = -LiTempLi.r : Punkt(0).y = (-2 * i + 1) * (LiBreiteEing / 2) : Punkt(0).z = LiTempLi.r
      Punkt(1).x = -(LiTempLi.n + 4) / 2 : Punkt(1).y = Punkt(0).y : Punkt(1).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(2) = Punkt(1) : Punkt(2).x = -LiTempLi.F / 2
      Punkt(3) = Punkt(2) : Punkt(3).z -= LiTempLi.B / 2
      Punkt(4) = Punkt(3) : Punkt(4).x += LiTempLi.F
      Punkt(5) = Punkt(2) : Punkt(5).x = Punkt(4).x
      Punkt(6) = Punkt(1) : Punkt(6).x += (LiTempLi.n + 4)
      Punkt(7) = Punkt(0) : Punkt(7).x += 2 * LiTempLi.r
      Punkt(8) = Punkt(0) : Punkt(8).y += LiTempLi.s
      objs.Add(Draw3Dobjects.PlaSurProj(8, Punkt, LiTempLi.s, TSM.Position.DepthEnum.MIDDLE, TSM.Position.RotationEnum.TOP))
      '----------------------------------------
      'Laufschiene:
      Punkt(0).x = -(LiTempLi.n + 4) / 2 + i * (LiTempLi.n + 4) : Punkt(0).y = -LiTempLi.a / 2 : Punkt(0).z = LiTempLi.r - LiTempLi.d + LiTempLi.B / 2
      Punkt(1) = Punkt(0) : Punkt(1).y += LiTempLi.a
      Punkt(2) = Punkt(1) : Punkt(2).z -= LiTempLi.B / 2
      Punkt(3).x = Punkt(0).x : Punkt(3).y = 1 / 4 * LiTempLi.B : Punkt(3).z = Punkt(0).z - LiTempLi.B
      Punkt(4) = Punkt(3) : Punkt(4).y -= LiTempLi.B / 2
      Punkt(5) = Punkt(2) : Punkt(5).y = Punkt(0).y
      Punkt(6) = Punkt(0) : Punkt(6).x += LiTempLi.s * Utils.posneg(i)
      ' Unlike Li46, this passes s itself as the rail thickness rather than the point 6 offset.
      objs.Add(Draw3Dobjects.PlaSurProj(6, Punkt, LiTempLi.s, TSM.Position.DepthEnum.FRONT, TSM.Position.RotationEnum.TOP))
      'Teflonrolle
      If LiTempLi.D4 > 0 Then
        Punkt(0).x = -LiTempLi.F / 2 : Punkt(0).y = -LiTempLi.c / 2 + i * LiTempLi.c : Punkt(0).z = LiTempLi.r - LiTempLi.d + 1 / 10 * LiTempLi.B
        Punkt(1) = Punkt(0) : Punkt(1).x += LiTempLi.F
        objs.Add(Draw3Dobjects.PlaZyl(Punkt(0), Punkt(1), LiTempLi.D4))
      End If
    Next i

  End Sub

End Module
