' Builds 3D model objects for the type 79 catalog items. Each builder reads a dimension record
' from DimDataDb(strCatalog) and appends plates (PlaSurProj) and cylinders (PlaZyl) to the
' caller's objs list. Each outline is kept in a local Profile array in which every point copies
' the one before it and changes one coordinate. The composite items reuse other builders. Li_79_15
' draws a Li11 traverse, and Li_79_19 and Li_79_17 build a hanger body with Li21 or Li18 and pass
' it to Hängertraverse, which adds Li65, Li61 and Li_79_34_39 parts and places each with
' MoveObjects. The article codes of these related parts come from characters 3 to 6 of the
' incoming article string.
Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports DRALAVIK.TeklaStructures.PlugIns.Catalog.Utils

Module LiType79

    ''' <summary>
    ''' Reads the 79_34_39 record for this article and width. For each of the two i passes it adds
    ''' two flange plates (the j loop), a web plate of height .U - 2*.t, and a plate .c wide centred
    ''' on x = 0. The flange and web plates run in y from -LiBreiteEing/2 - .w to LiBreiteEing/2 +
    ''' .w, e.g. width 200 and .w 10 give -110 to 110. A last plate is added only when .Q and .P are
    ''' both nonzero.
    ''' </summary>
    Public Sub Li_79_34_39(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiBreiteEing As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        ' Only indices 0 to 4 are used here, and each point is derived from the previous one, so
        ' the order of the assignments matters.
        Dim Profile(15) As TypeDefs.Vector

        With DimDataDb(strCatalog).LiDB_GetType79_34_39(strLiArtikel, LiBreiteEing)

            For i As Integer = 0 To 1

                For j As Integer = 0 To 1

                    ' If Posneg(j) is 1, z becomes .e and the next step subtracts 2*.t. If it is
                    ' -1, z becomes .e - .U and nothing is subtracted. With .e 100, .U 60 and .t 5
                    ' this gives 90 or 40.
                    Profile(0).x = -.B / 2 * Posneg(i)
                    Profile(0).y = -LiBreiteEing / 2 - .w
                    Profile(0).z = .e - .U / 2 + .U / 2 * Posneg(j)
                    Profile(0).z -= .t * (1 + Posneg(j))
                    Profile(1) = Profile(0)
                    Profile(1).x = Profile(0).x + .v * Posneg(i)
                    Profile(2) = Profile(1)
                    Profile(2).y = Profile(1).y + LiBreiteEing + 2 * .w
                    Profile(3) = Profile(2)
                    Profile(3).x = Profile(0).x
                    Profile(4) = Profile(0)
                    ' Profile(4) is offset from Profile(0) by .t in z, matching the .t thickness
                    ' passed to PlaSurProj.
                    Profile(4).z = Profile(0).z - .t * Posneg(j)
                    objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .t, 1, 1))

                Next

                ' The web starts .v in from the outer x edge and is .t wide in x. Its base is z =
                ' .e - .t - (.U - 2*.t), e.g. 45 for .e 100, .U 60 and .t 5, and it is passed .U -
                ' 2*.t as thickness.
                Profile(0).x = -(.B / 2 - .v) * Posneg(i)
                Profile(0).y = -LiBreiteEing / 2 - .w
                Profile(0).z = .e - .t - (.U - 2 * .t)
                Profile(1) = Profile(0)
                Profile(1).x = Profile(0).x - .t * Posneg(i)
                Profile(2) = Profile(1)
                Profile(2).y = Profile(1).y + LiBreiteEing + 2 * .w
                Profile(3) = Profile(2)
                Profile(3).x = Profile(0).x
                objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .U - 2 * .t, 1, 1))

                ' This plate starts at y = -LiBreiteEing/2*Posneg(i) and extends .s further by
                ' Posneg(i). Its thickness is taken as the absolute value of .r - .t because that
                ' difference can have either sign.
                Profile(0).x = -.c / 2
                Profile(0).y = -(LiBreiteEing / 2 * Posneg(i))
                Profile(0).z = .e - .U / 2 + (.U / 2 - .t) * -Posneg(0)
                Profile(0).z -= .r
                Profile(1) = Profile(0)
                Profile(1).x = Profile(0).x + .c
                Profile(2) = Profile(1)
                Profile(2).y = Profile(1).y + (.s) * Posneg(i)
                Profile(3) = Profile(2)
                Profile(3).x = Profile(0).x
                Profile(4) = Profile(0)
                Profile(4).z = Profile(0).z + (.r - .t) * Posneg(0)
                objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, System.Math.Abs(.r - .t), 0, 1))

            Next

            ' Both dimensions must be nonzero. The plate is .c by .Q, centred on the origin, and
            ' its thickness is computed as Profile(4).z - Profile(0).z, which is -(.r -
            ' .T)*Posneg(0).
            If (.Q <> 0) And (.P <> 0) Then
                Profile(0).x = -.c / 2
                Profile(0).y = -.Q / 2
                ' VB member access ignores case, so .T is the same field as .t used above.
                Profile(0).z = .e - .U / 2 + (.U / 2 - .T) * Posneg(0)
                Profile(1) = Profile(0)
                Profile(1).x = Profile(0).x + .c
                Profile(2) = Profile(1)
                Profile(2).y = Profile(1).y + .Q
                Profile(3) = Profile(2)
                Profile(3).x = Profile(0).x
                Profile(4) = Profile(0)
                Profile(4).z = Profile(0).z - (.r - .T) * Posneg(0)
                objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, (Profile(4).z - Profile(0).z), 1, 1))
            End If

        End With

    End Sub

    ''' <summary>
    ''' Builds two type 11 traverses plus bearer plates from the 79_15 record. strLiArtikel and
    ''' LiEMass are replaced by the derived type 11 article and height while the traverse is built,
    ''' then restored from zw and zWy, because the plate code below needs the caller's values. Both
    ''' are ByVal, so only this method's copies change.
    ''' </summary>
    Public Sub Li_79_15(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiBreiteEing As Double, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Profile(15) As TypeDefs.Vector

        Dim zw As String = strLiArtikel
        Dim zWy As Double = LiEMass

        Dim Type11Data As TYPE11
        With DimDataDb(strCatalog).LiDB_GetType79_15(strLiArtikel, LiBreiteEing)

            ' Derives the type 11 article from characters 3 to 6 (Mid is 1-based). A 'C' or 'D' in
            ' position 3 makes the last digit 9, and a '7' in position 5 becomes 6. Examples:
            ' '792375' gives '112365', '79C315' gives '11C319', '79C375' gives '11C369' and
            ' '792315' gives '112315'.
            If Mid(strLiArtikel, 3, 1) <> "C" And Mid(strLiArtikel, 3, 1) <> "D" And Mid(strLiArtikel, 5, 1) = "7" Then
                strLiArtikel = "11" & Mid(strLiArtikel, 3, 2) & "6" & Mid(strLiArtikel, 6, 1)
            ElseIf (Mid(strLiArtikel, 3, 1) = "C" Or Mid(strLiArtikel, 3, 1) = "D") And Mid(strLiArtikel, 5, 1) <> "7" Then
                strLiArtikel = "11" & Mid(strLiArtikel, 3, 2) & Mid(strLiArtikel, 5, 1) & "9"
            ElseIf (Mid(strLiArtikel, 3, 1) = "C" Or Mid(strLiArtikel, 3, 1) = "D") And Mid(strLiArtikel, 5, 1) = "7" Then
                strLiArtikel = "11" & Mid(strLiArtikel, 3, 2) & "69"
            Else
                strLiArtikel = "11" & Mid(strLiArtikel, 3, 4)
            End If
            Type11Data = DimDataDb(strCatalog).LiDB_GetType11(strLiArtikel)
            ' Keeps the caller's offset from the 79_15 e but applies it to the type 11 e. For
            ' example, caller 120, .e 80 and type 11 e 100 give 140.
            LiEMass = Type11Data.e + (LiEMass - .e)

            Dim objsTraverse As New List(Of Tekla.Structures.Model.ModelObject)
            ' Li11 fills its own list so that only the traverse objects are turned a quarter turn
            ' about Z and a half turn about X, then moved to y = LiBreiteEing/2 and down by
            ' LiEMass.
            Li11(strCatalog, strLiArtikel, LiEMass, objsTraverse)
            RotateObjectsAboutZ(objsTraverse, System.Math.PI / 2)
            RotateObjectsAboutX(objsTraverse, System.Math.PI)
            MoveObjects(objsTraverse, 0, LiBreiteEing / 2, -LiEMass)
            objs.AddRange(objsTraverse)
            ' AddRange has already put the originals in objs. Each object is also copied
            ' LiBreiteEing in -y, which gives the second traverse at y = -LiBreiteEing/2.
            For Each o As Tekla.Structures.Model.ModelObject In objsTraverse
                objs.Add(Tekla.Structures.Model.Operations.Operation.CopyObject(o, New Tekla.Structures.Geometry3d.Vector(0, -LiBreiteEing, 0)))
            Next
            strLiArtikel = zw
            LiEMass = zWy

            ' Side plates at x = Type11Data.a/2*Posneg(i), .PH deep from z = -LiEMass, running in
            ' y over LiBreiteEing + .B, that is .B/2 past each traverse. For example, width 400
            ' and .B 60 give y from -230 to 230.
            For i As Integer = 0 To 1

                Profile(0).x = Type11Data.a / 2 * Posneg(i)
                Profile(0).y = -LiBreiteEing / 2 - .B / 2
                Profile(0).z = -LiEMass
                Profile(1) = Profile(0)
                Profile(1).y = Profile(1).y + LiBreiteEing + .B
                Profile(2) = Profile(1)
                Profile(2).z = Profile(2).z - .PH
                Profile(3) = Profile(2)
                Profile(3).y = Profile(0).y
                objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .PD, 1, 1))

                For j As Integer = 0 To 1

                    Profile(0).x = Type11Data.a / 2 * Posneg(i) + ((i - 1) * (.PB))             'Left(i) XPos
                    ' The x offset (i - j)*.PB is 0 when i equals j, .PB for i 1 and j 0, and -.PB
                    ' for i 0 and j 1.
                    Profile(0).x = Type11Data.a / 2 * Posneg(i) + ((i - j) * (.PB))             'Left(i) XPos
                    Profile(0).y = -(LiBreiteEing / 2) - (.B / 2)                           'Width start
                    ' j 0 puts the strip at z = -LiEMass and j 1 at -LiEMass - .PH. Each strip is
                    ' .PD in z, with .PB passed as thickness.
                    Profile(0).z = -LiEMass - .PH * j                                       'Top of beam - height of profile
                    Profile(1) = Profile(0)                                                 'Set top corner of profile
                    Profile(1).y = Profile(1).y + LiBreiteEing + .B                         'Width of column
                    Profile(2) = Profile(1)
                    Profile(2).z = Profile(2).z + .PD * Posneg(j)                           'Thickness of web (T-Bar)
                    Profile(3) = Profile(2)
                    Profile(3).y = Profile(0).y
                    objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .PB, 1, 1))

                Next

            Next

            ' A second pair of plates spans the full Type11Data.a in x at y = 50*Posneg(i), .T3PH
            ' deep. The j loop adds .T3PD strips at its top and bottom, in the same way as the
            ' loop above.
            For i As Integer = 0 To 1

                Profile(0).x = -Type11Data.a / 2
                Profile(0).y = 50 * Posneg(i)
                Profile(0).z = -LiEMass
                Profile(1) = Profile(0)
                Profile(1).x = Profile(1).x + Type11Data.a
                Profile(2) = Profile(1)
                Profile(2).z = Profile(2).z - .T3PH
                Profile(3) = Profile(2)
                Profile(3).x = Profile(0).x
                objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .T3PD, 1, 1))

                For j As Integer = 0 To 1

                    Profile(0).x = -Type11Data.a / 2
                    Profile(0).y = 50 * Posneg(i)
                    Profile(0).z = -LiEMass - .T3PH * j
                    Profile(1) = Profile(0)
                    Profile(1).x = Profile(1).x + Type11Data.a
                    Profile(2) = Profile(1)
                    Profile(2).z = Profile(2).z + .T3PD * Posneg(j)
                    Profile(3) = Profile(2)
                    Profile(3).x = Profile(0).x
                    Profile(4) = Profile(0)
                    Profile(4).y = Profile(4).y + .T3PB * Posneg(i)
                    ' The thickness is .T3PB*Posneg(i), so its sign follows the side.
                    objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, Profile(4).y - Profile(0).y, 1, 1))

                Next

            Next

        End With

    End Sub

    ''' <summary>
    ''' Reads the 79_11 record. It adds top and bottom plates .a by LiBreiteEing at z = -LiEMass and
    ''' -LiEMass - .U, each with .U/10 as thickness, and a web .a/10 wide between them. At each end
    ''' of the width it adds two cylinders.
    ''' </summary>
    Public Sub Li_79_11(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiBreiteEing As Double, ByVal LiEMass As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Profile(15) As TypeDefs.Vector

        With DimDataDb(strCatalog).LiDB_GetType79_11(strLiArtikel, LiBreiteEing)

            Profile(0).x = -.a / 2
            Profile(0).y = -LiBreiteEing / 2
            Profile(0).z = -LiEMass
            Profile(1) = Profile(0)
            Profile(1).x = Profile(0).x + .a
            Profile(2) = Profile(1)
            Profile(2).y = Profile(1).y + LiBreiteEing
            Profile(3) = Profile(2)
            Profile(3).x = Profile(0).x
            objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .U / 10, 2, 1))

            Profile(0).x = -.a / 2
            Profile(0).y = -LiBreiteEing / 2
            Profile(0).z = -LiEMass - .U
            Profile(1) = Profile(0)
            Profile(1).x = Profile(0).x + .a
            Profile(2) = Profile(1)
            Profile(2).y = Profile(1).y + LiBreiteEing
            Profile(3) = Profile(2)
            Profile(3).x = Profile(0).x
            objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, .U / 10, 1, 1))

            Profile(0).x = -.a / 20
            Profile(0).y = -LiBreiteEing / 2
            Profile(0).z = -LiEMass - .U / 10
            Profile(1) = Profile(0)
            Profile(1).x = Profile(0).x + .a / 10
            Profile(2) = Profile(1)
            Profile(2).y = Profile(1).y + LiBreiteEing
            Profile(3) = Profile(2)
            Profile(3).x = Profile(0).x
            Profile(4) = Profile(0)
            Profile(4).z = Profile(0).z - .U + .U / 10
            ' The thickness is -(.U - .U/10), e.g. -90 for .U 100, which covers the gap from
            ' -LiEMass - 10 to -LiEMass - 100.
            objs.Add(Draw3Dobjects.PlaSurProj(4, Profile, (Profile(4).z - Profile(0).z), 2, 1))

            For i As Integer = 0 To 1                                           ' Für die Bohrung oben/unten

                Profile(0).x = 0                                                                'Loch in Grundplatte XAchse auf ZylinderMitte
                ' i 0 gives y = -LiBreiteEing/2 and i 1 gives +LiBreiteEing/2. Here the side comes
                ' from i itself rather than from Posneg.
                Profile(0).y = -LiBreiteEing / 2 + i * LiBreiteEing             'Loch in Grundplatte YAchse auf ZylinderMitte
                Profile(0).z = .x                                               'Mittelpunkt des Zylinders Z-Achse
                Profile(1) = Profile(0)
                Profile(1).z = -LiEMass + .H1                                                   'Senken auch im Längenlimit negativ
                ' The first cylinder runs from z = .x to -LiEMass + .H1 with size .a/2. The second
                ' starts at that same point and runs to z = -.h with size .a.
                objs.Add(Draw3Dobjects.PlaZyl(Profile(0), Profile(1), .a / 2)) 'Zylinder erzeugen Y und Z Richtung

                Profile(0).x = 0                                                                'Schaft des Zylinders
                Profile(0).y = -LiBreiteEing / 2 + i * LiBreiteEing
                Profile(0).z = -LiEMass + .H1
                Profile(1) = Profile(0)
                Profile(1).z = -.h                                                              'Auch im Längenlimit negativ
                objs.Add(Draw3Dobjects.PlaZyl(Profile(0), Profile(1), .a))    'Zylinder erzeugen Y und Z Richtung

            Next

        End With

    End Sub

    ''' <summary>
    ''' Places a prebuilt hanger body (Hänger) and its parts. For each of the two y sides it places
    ''' the hanger, a Li65 plate and a half-turned Li61 part, then adds one Li_79_34_39 angle at y =
    ''' 0. All heights derive from the 79_19 e, the type 61 e and the angle's e. LiEMass is reused
    ''' as scratch, and because it is ByVal the caller's value is unchanged.
    ''' </summary>
    Private Sub Hängertraverse(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal LiBreiteEing As Double, ByVal Hänger_E As Double, ByVal Hänger_X As Double, ByVal Hänger As List(Of Tekla.Structures.Model.ModelObject), ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim zw As Double = 0
        Dim zWy As String = strLiArtikel

        With DimDataDb(strCatalog).LiDB_GetType79_19(strLiArtikel, LiBreiteEing)
            Dim e79_19 As Double = LiEMass
            ' ey is the caller's excess over the catalog e, and it shifts the hanger's e by the
            ' same amount. For example, LiEMass 300, .e 250 and Hänger_E 40 give Hänger_E79_19 =
            ' 90.
            Dim ey As Double = LiEMass - .e
            Dim Hänger_E79_19 As Double = Hänger_E + ey

            Dim Type61Data As TYPE61

            Dim Lixhäng As Double
            Dim w_5 As Double

            Dim yHP3 As Double
            Dim Lie As Double
            Dim yTra As Integer
            Dim xTra As TypeDefs.Vector
            Dim yRo As Double
            Dim zyT As Double

            Dim Type79_34_39Data As TYPE79_34_39
            Dim Ob_Winkel As String
            Dim LiArtikelLasche As String
            Dim LiArtikelbasic2 As String
            Dim Profile(15) As TypeDefs.Vector
            Dim Winkel_79_34_39 As String

            ' The plate article is '67' plus characters 3 and 4, then '19' for C/D or '13'
            ' otherwise, with a '1' in position 3 changed to '2'. For example, '791519' gives
            ' '671513' and then '672513', and '79C319' gives '67C319'.
            LiArtikelLasche = "67" & Mid(zWy, 3, 2)
            If Mid(LiArtikelLasche, 3, 1) = "C" Or Mid(LiArtikelLasche, 3, 1) = "D" Then
                LiArtikelLasche = LiArtikelLasche & "19"
            Else
                LiArtikelLasche = LiArtikelLasche & "13"
            End If
            If Mid(LiArtikelLasche, 3, 1) = "1" Then
                LiArtikelLasche = Left(LiArtikelLasche, 2) + "2" + Mid(LiArtikelLasche, 4, 3)
            End If

            ' The type 61 article uses only character 3: '61' plus that character, '9', and then
            ' '19' or '12', with the same change of '1' to '2'. For example, '791519' gives
            ' '611912' and then '612912'.
            LiArtikelbasic2 = "61" & Mid(zWy, 3, 1) & ""
            If Mid(LiArtikelbasic2, 3, 1) = "C" Or Mid(LiArtikelbasic2, 3, 1) = "D" Then
                LiArtikelbasic2 = LiArtikelbasic2 & "9" & "19"
            Else
                LiArtikelbasic2 = LiArtikelbasic2 & "9" & "12"
            End If
            If Mid(LiArtikelbasic2, 3, 1) = "1" Then
                LiArtikelbasic2 = Left(LiArtikelbasic2, 2) + "2" + Mid(LiArtikelbasic2, 4, 3)
            End If

            Type61Data = DimDataDb(strCatalog).LiDB_GetType61(LiArtikelbasic2)


            Lixhäng = Type61Data.e

            ' Winkel oben
            ' ===========

            Lie = -Hänger_E79_19 + Hänger_X
            xTra.z = zw

            Ob_Winkel = Mid(zWy, 3, 1)

            ' Maps character 3 to a two-character code. 'D' and '1' both give '22', and '7' and
            ' '8' both give '92'. Any other character, such as 'C', is kept as it is, so '79C319'
            ' looks up '79C34'.
            Select Case Ob_Winkel
                Case "D"
                    Ob_Winkel = "22"
                Case "1"
                    Ob_Winkel = "22"
                Case "2"
                    Ob_Winkel = "32"
                Case "3"
                    Ob_Winkel = "42"
                Case "4"
                    Ob_Winkel = "52"
                Case "5"
                    Ob_Winkel = "62"
                Case "6"
                    Ob_Winkel = "82"
                Case "7"
                    Ob_Winkel = "92"
                Case "8"
                    Ob_Winkel = "92"
                Case "9"
                    Ob_Winkel = "10"
            End Select

            Winkel_79_34_39 = "79" & Ob_Winkel & "34"

            ' The angle record is read here for its e, which sets the placement z yHP3 = -e79_19 -
            ' e.
            Type79_34_39Data = DimDataDb(strCatalog).LiDB_GetType79_34_39(Winkel_79_34_39, LiBreiteEing)
            ' Maximale Hänger- Etagenhöhe
            yHP3 = -e79_19 - Type79_34_39Data.e

            ' Obere Verkürzungsmatrix einsetzen
            yRo = -Type79_34_39Data.e

            ' w_5 is the z of the type 61 part. zyT is computed as Lie - w_5 - Type61Data.e, and
            ' the type 61 e cancels, so zyT equals Lie + e79_19.
            w_5 = -e79_19 - Type61Data.e

            zyT = Lie - w_5 - Type61Data.e
            xTra.x = 0

            Dim Hilfsliste As List(Of Tekla.Structures.Model.ModelObject)
            ' yTra 0 and 1 give y = Posneg(yTra)*LiBreiteEing/2. On the first pass the hanger is
            ' cloned to that point and the clones are added to objs. On the second pass the
            ' objects in Hänger itself are moved.
            For yTra = 0 To 1
                xTra.y = Posneg(yTra) * LiBreiteEing / 2
                LiEMass = Hänger_E79_19
                xTra.z = zw
                If yTra = 0 Then
                    ' Einmal den Hänger zufügen
                    Hilfsliste = TransformObjFuncs.CloneObjects(Hänger, xTra.x, xTra.y, xTra.z) ' Hänger kopieren und an gewünschtem Punkt positionieren
                    objs.AddRange(Hilfsliste)
                Else
                    ' Alle weiteren nur noch verschieben
                    TransformObjFuncs.MoveObjects(Hänger, xTra.x, xTra.y, xTra.z)
                End If

                ' Obere Etagenhöhe
                LiEMass = zyT
                xTra.z = Lie

                ' Lasche Typ 65
                Hilfsliste = New List(Of Tekla.Structures.Model.ModelObject)
                ' Li65 draws into a fresh list so that only its objects are moved to z = Lie on
                ' this side.
                Li65(strCatalog, LiArtikelLasche, LiEMass, Hilfsliste)
                MoveObjects(Hilfsliste, xTra.x, xTra.y, xTra.z)
                objs.AddRange(Hilfsliste)

                ' Lasche Typ 61
                LiEMass = Lixhäng
                xTra.z = w_5
                Hilfsliste = New List(Of Tekla.Structures.Model.ModelObject)
                ' Li61 takes no height here; its objects are turned a half turn about X and then
                ' moved to z = w_5.
                LiType61.Li61(strCatalog, LiArtikelbasic2, Hilfsliste)
                RotateObjectsAboutX(Hilfsliste, System.Math.PI)
                MoveObjects(Hilfsliste, xTra.x, xTra.y, xTra.z)
                objs.AddRange(Hilfsliste)
            Next

            ' Unterer Winkel
            LiEMass = yRo
            xTra.y = 0
            xTra.z = yHP3
            Hilfsliste = New List(Of Tekla.Structures.Model.ModelObject)
            Li_79_34_39(strCatalog, Winkel_79_34_39, LiBreiteEing, Hilfsliste)
            MoveObjects(Hilfsliste, xTra.x, xTra.y, xTra.z)
            objs.AddRange(Hilfsliste)

        End With

    End Sub

    ''' <summary>
    ''' Builds the type 21 hanger article: '21' plus characters 3 and 4, then '19' for C/D or '18'
    ''' otherwise, so '792319' gives '212318'. The hanger is drawn with Li21 into its own list and
    ''' passed to Hängertraverse together with the type 21 record's e and x.
    ''' </summary>
    Public Sub Li_79_19(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal LiBreiteEing As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Hängerkörper As New List(Of Tekla.Structures.Model.ModelObject)
        Dim Type21_1 As String

        Type21_1 = "21" & Mid(strLiArtikel, 3, 2) & ""
        If Mid(Type21_1, 3, 1) = "C" Or Mid(Type21_1, 3, 1) = "D" Then
            Type21_1 = Type21_1 & "19"
        Else
            Type21_1 = Type21_1 & "18"
        End If

        With DimDataDb(strCatalog).LiDB_GetType21(Type21_1)
            LiType21.Li21(strCatalog, Type21_1, LiEMass, Hängerkörper)
            Hängertraverse(strCatalog, strLiArtikel, LiEMass, LiBreiteEing, .e, .x, Hängerkörper, objs)
        End With

    End Sub

    ''' <summary>
    ''' The type 18 article is '18' plus characters 3 to 6, so '792317' gives '182317'. The hanger
    ''' is turned a quarter turn about Z first, and the type 18 record's E and x go to
    ''' Hängertraverse.
    ''' </summary>
    Public Sub Li_79_17(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal LiBreiteEing As Double, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Hängerkörper As New List(Of Tekla.Structures.Model.ModelObject)

        Dim strHängerL As String = "18" & Mid(strLiArtikel, 3, 2) & Mid(strLiArtikel, 5, 2)
        With DimDataDb(strCatalog).LiDB_GetType18(strHängerL)
            LiType18.Li18(strCatalog, strHängerL, LiEMass, Hängerkörper)
            RotateObjectsAboutZ(Hängerkörper, System.Math.PI / 2)
            Hängertraverse(strCatalog, strLiArtikel, LiEMass, LiBreiteEing, .E, .x, Hängerkörper, objs)
        End With

    End Sub

    ''' <summary>
    ''' Draws one L-shaped section with legs .a long and .s thick, its corner at x = -.B and z =
    ''' -LiEMass. It is extruded along y over .Lmax + 80, which is 40 past each end. The lookup is
    ''' called with ll = 0, and ll is then set to .Lmax.
    ''' </summary>
    Public Sub Li_79_37(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of Tekla.Structures.Model.ModelObject))

        Dim Profile(15) As TypeDefs.Vector

        Dim ll As Double = 0

        With DimDataDb(strCatalog).LiDB_GetType79_37(strLiArtikel, ll)

            ll = .Lmax

            ' Any nonzero ManualInsert replaces the caller's height with the catalog .e.
            If ManualInsert <> 0 Then
                LiEMass = .e
            End If

            Profile(0).x = -.B
            Profile(0).y = -ll / 2 - 40
            Profile(0).z = -LiEMass
            Profile(1) = Profile(0)
            Profile(1).x += .a
            Profile(2) = Profile(1)
            ' This equals Profile(2).z - .s, so with .s 10 a z of -100 becomes -110.
            Profile(2).z = -(.s - Profile(2).z)
            Profile(3) = Profile(2)
            Profile(3).x = Profile(0).x + .s
            Profile(4) = Profile(3)
            Profile(4).z = Profile(0).z - .a
            Profile(5) = Profile(4)
            Profile(5).x = Profile(5).x - .s
            Profile(6) = Profile(0)
            ' Profile(6) is Profile(0) shifted ll + 80 in y, and that shift is also the thickness
            ' passed. For example, .Lmax 1000 gives y from -540 to 540.
            Profile(6).y = Profile(6).y + ll + 80

            objs.Add(Draw3Dobjects.PlaSurProj(6, Profile, (Profile(6).y - Profile(0).y), 1, 1))

        End With

    End Sub


End Module
