' Builds solid geometry for catalog articles of types 19, 20, 21, 22, 25, 26, 27 and 28, appending
' cylinders made by PlaZyl and extruded outlines made by PlaSurProj to the caller's objs list.
' Each builder reads one dimension record for the article from DimDataDb(strCatalog) and derives
' z-stations along the vertical axis from those dimensions and, for most types, from the length
' LiEMass. The dispatchers Li19, Li25m, Li27m and Li27 pick a variant from the table name or from
' characters of the article. Both type 19 variants share Körper. The joint variant also reuses
' LiType18.Lasche, and it builds its Auge around the origin before shifting it up by LiEMass.
Option Strict Off

Imports System.Windows.Forms
Imports Tekla.Structures.Model.UI
Imports Tekla.Structures.Model
Imports Tekla.Structures.Dialog

Imports DRALAVIK.Utilities.Localization
Imports DRALAVIK.Utilities.Logging

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures


Module LiType19

    ''' <summary>
    ''' Chooses the variant from the table that holds the article. A table name ending in "_G"
    ''' selects the joint variant, which needs a TYPE19_G record and also the TYPE19 record it
    ''' refers to. Any other table selects the plain TYPE19 variant.
    ''' </summary>
    Public Sub Li19(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim tableName As String
        tableName = DimDataDb(strCatalog).TableName(strLiArtikel)
        If Right(tableName, 2) = "_G" Then
            Call Li19_Konstantgelenkstütze(strCatalog, strLiArtikel, LiEMass, objs)
        Else
            Call Li19_Konstantstütze(strCatalog, strLiArtikel, LiEMass, objs)
        End If

    End Sub


    ''' <summary>
    ''' The z-stations chain so that the parts meet. Körper's tube ends at offsetZ + längeRohr = (U
    ''' + h) + (LiEMass - U - h - t3) = LiEMass - t3. That is exactly where the D3 cylinder, which
    ''' runs down from LiEMass, ends.
    ''' </summary>
    Public Sub Li19_Konstantstütze(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ19Dims As TYPE19
        Dim Punkte(10) As Vector

        Typ19Dims = DimDataDb(strCatalog).LiDB_GetType19(strLiArtikel)

        ' Konstantstütze
        Call Körper(Typ19Dims, Typ19Dims.U + Typ19Dims.h, LiEMass - Typ19Dims.U - Typ19Dims.h - Typ19Dims.t3, objs)       ' Körper

        'Quader
        Punkte(0).x = Typ19Dims.U1 / 2 - Typ19Dims.U2 : Punkte(0).y = Typ19Dims.X_KS / 2 : Punkte(0).z = 0
        ' With a = U1/2 - U2 and b = U1/2, the points trace (x,z) = (a,0), (b,0), (b,U), (a,U),
        ' (a,U-t3), (b-t3,U-t3), (b-t3,t3), (a,t3). This is a channel U tall and U2 wide with
        ' walls t3 thick, open toward the axis. Every point keeps y = X_KS/2.
        Punkte(1) = Punkte(0) : Punkte(1).x = Punkte(1).x + Typ19Dims.U2
        Punkte(2) = Punkte(1) : Punkte(2).z = Punkte(2).z + Typ19Dims.U
        Punkte(3) = Punkte(2) : Punkte(3).x = Punkte(3).x - Typ19Dims.U2
        Punkte(4) = Punkte(3) : Punkte(4).z = Punkte(4).z - Typ19Dims.t3
        Punkte(5) = Punkte(4) : Punkte(5).x = Punkte(5).x + Typ19Dims.U2 - Typ19Dims.t3
        Punkte(6) = Punkte(5) : Punkte(6).z = Punkte(6).z - Typ19Dims.U + 2 * Typ19Dims.t3
        Punkte(7) = Punkte(6) : Punkte(7).x = Punkte(0).x
        'Extrudieren
        objs.Add(PlaSurProj(8, Punkte, Typ19Dims.X_KS, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))
        'kopieren und mit Z drehen
        Dim listQuader As New List(Of ModelObject)
        ' The second channel is built from the same eight points but into its own list. That way
        ' the half-turn about Z acts on this channel alone and places it facing the first one from
        ' the opposite side of the axis.
        listQuader.Add(PlaSurProj(8, Punkte, Typ19Dims.X_KS, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))
        Call RotateObjectsAboutZ(listQuader, System.Math.PI)
        objs.AddRange(listQuader)

        'Rohr Federteller
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = LiEMass
        ' This cylinder is t3 tall and spans LiEMass - t3 to LiEMass, so the top of the assembly
        ' sits at LiEMass.
        Punkte(1) = Punkte(0) : Punkte(1).z = LiEMass - Typ19Dims.t3
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ19Dims.D3))

    End Sub

    ''' <summary>
    ''' Maps the fifth character 3→1, 4→2, 8→6 and 7→5, and leaves any other character unchanged. It
    ''' then joins the first four characters, that character and the last character; for example
    ''' "ABCD3E" gives "ABCD1E". Characters between the fifth and the last are dropped. The function
    ''' has no As clause, so under Option Strict Off it returns Object.
    ''' </summary>
    Function Referenz(ByVal typNr As String)

        Dim strTyp As String
        strTyp = Mid(typNr, 5, 1)
        Select Case strTyp
            Case "3" : strTyp = "1"
            Case "4" : strTyp = "2"
            Case "8" : strTyp = "6"
            Case "7" : strTyp = "5"
            Case Else
        End Select
        Referenz = Left(typNr, 4) & strTyp & Right(typNr, 1)
    End Function


    ''' <summary>
    ''' The base plate spans z = U to U + t. Körper gets offsetZ = U + t + h, and its outline hangs
    ''' h below offsetZ, so the body sits on top of the plate. The tube top is offsetZ + längeRohr =
    ''' LiEMass - J - EF. That matches the lowest Auge cylinder, which starts at -J - EF and is then
    ''' moved up by LiEMass.
    ''' </summary>
    Public Sub Li19_Konstantgelenkstütze(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim t19_G As TYPE19_G, t19 As TYPE19
        Dim Punkte(10) As Vector
        Dim absBetrag As Double


        t19_G = DimDataDb(strCatalog).LiDB_GetType19_G(strLiArtikel)
        ' The body dimensions come from a second TYPE19 record in the same catalog, looked up by
        ' the joint record's Referenz field.
        t19 = DimDataDb(strCatalog).LiDB_GetType19(t19_G.Referenz)


        ' Körper Konstantstütze
        absBetrag = t19_G.U + t19_G.t + t19.h

        Call Körper(t19, absBetrag, LiEMass - absBetrag - t19_G.J - t19_G.EF, objs)


        'Grundplatte

        Punkte(0).x = t19_G.B / 2 : Punkte(0).y = t19_G.A / 2 : Punkte(0).z = t19_G.U
        ' The sign flips walk the corners (B/2,A/2), (-B/2,A/2), (-B/2,-A/2), (B/2,-A/2) at z = U.
        ' The fifth point comes back to the first corner and falls outside the count of 4 given to
        ' PlaSurProj.
        Punkte(1) = Punkte(0) : Punkte(1).x = -Punkte(1).x
        Punkte(2) = Punkte(1) : Punkte(2).y = -Punkte(2).y
        Punkte(3) = Punkte(2) : Punkte(3).x = -Punkte(3).x
        Punkte(4) = Punkte(3) : Punkte(4).y = -Punkte(4).y

        objs.Add(PlaSurProj(4, Punkte, t19_G.t, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

        Dim ttt As New List(Of ModelObject)

        ' The tab is turned a quarter-turn about Z and then a half-turn about X. The half-turn
        ' maps z to -z, so the tab points the other way along Z. Swapping the two rotations would
        ' give a different orientation, because rotations about different axes do not commute.
        Call LiType18.Lasche(t19_G.C, t19_G.U, t19_G.R, t19_G.s, t19_G.d1, ttt)
        Call RotateObjectsAboutZ(ttt, System.Math.PI / 2)
        Call RotateObjectsAboutX(ttt, System.Math.PI)
        objs.AddRange(ttt)


        ' Auge
        Dim PListe As New List(Of ModelObject)
        ' Auge builds its parts downward from a local z = 0 in a separate list. Moving that list
        ' by LiEMass puts its top at the assembly top.
        Call Auge(t19_G.GewG, t19_G.V, t19_G.R, t19_G.SG, t19_G.d3, t19_G.J, t19_G.EF, t19_G.SW, t19_G.dAS, PListe)

        Call MoveObjects(PListe, 0, 0, LiEMass)
        objs.AddRange(PListe)

    End Sub


    ''' <summary>
    ''' Builds, in order: a ten-point outline hanging h below offsetZ and extruded by B_G, a foot
    ''' block Z3 wide and Pt tall standing on offsetZ, then two stacked cylinders. längeRohr is
    ''' measured from offsetZ, so the D2 cylinder is längeRohr - Pt - Pt1 long.
    ''' </summary>
    Public Sub Körper(ByVal Typ19Dims As TYPE19, ByVal offsetZ As Double, ByVal längeRohr As Double, ByVal objs As List(Of ModelObject))

        Dim p(10) As Vector

        'Körper
        ' 1/4 Grundrechteck vorn-oben
        p(0).x = -(Typ19Dims.B_G / 2) : p(0).y = -Typ19Dims.l / 2 : p(0).z = offsetZ
        ' p(2) is set before p(1) and p(3) because both are derived from it. Relative to offsetZ
        ' and at x = -B_G/2, the outline in array order is (y,z) = (-l/2,0), (-A/2+GRADE,-O),
        ' (-A/2,-O), (-A/2,-O-k1), (-x/2,-h), (x/2,-h), then the mirror images back to (l/2,0).
        p(2) = p(0) : p(2).y = -Typ19Dims.A / 2 : p(2).z = p(0).z - Typ19Dims.O
        p(1) = p(2) : p(1).y = p(2).y + Typ19Dims.GRADE
        p(3) = p(2) : p(3).z = p(2).z - Typ19Dims.k1
        ' The z of p(4) is taken from p(0), not from p(3), so the depth h is measured from
        ' offsetZ.
        p(4) = p(3) : p(4).y = -(Typ19Dims.x / 2) : p(4).z = p(0).z - Typ19Dims.h
        p(5) = p(4) : p(5).y = p(4).y + Typ19Dims.x
        p(6) = p(3) : p(6).y = p(3).y + Typ19Dims.A
        p(7) = p(2) : p(7).y = p(2).y + Typ19Dims.A
        p(8) = p(7) : p(8).y = p(7).y - Typ19Dims.GRADE
        p(9) = p(0) : p(9).y = p(0).y + Typ19Dims.l
        objs.Add(PlaSurProj(10, p, Typ19Dims.B_G, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

        ' Rechteck gr.Fuß vorn
        p(0).x = -(Typ19Dims.B_G / 2) : p(0).y = (Typ19Dims.Z3 / 2) : p(0).z = offsetZ
        ' The foot rectangle runs from y = Z3/2 to -Z3/2 and rises Pt above offsetZ.
        p(1) = p(0) : p(1).z = p(1).z + Typ19Dims.Pt
        p(2) = p(1) : p(2).y = p(2).y - Typ19Dims.Z3
        p(3) = p(2) : p(3).z = p(3).z - Typ19Dims.Pt
        objs.Add(PlaSurProj(4, p, Typ19Dims.B_G, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

        'Zylinder
        p(0).x = 0 : p(0).y = 0 : p(0).z = offsetZ + Typ19Dims.Pt
        p(1) = p(0) : p(1).z = p(1).z + Typ19Dims.Pt1
        objs.Add(PlaZyl(p(0), p(1), Typ19Dims.D1))

        'Zylinder
        p(0).x = 0 : p(0).y = 0 : p(0).z = offsetZ + Typ19Dims.Pt + Typ19Dims.Pt1
        ' For example, with offsetZ 100, Pt 10, Pt1 20 and längeRohr 400, the D1 cylinder spans
        ' 110 to 130 and the D2 cylinder spans 130 to 500.
        p(1) = p(0) : p(1).z = offsetZ + längeRohr

        objs.Add(PlaZyl(p(0), p(1), Typ19Dims.D2))

    End Sub


    ''' <summary>
    ''' Builds the eye around the local origin, with everything at or below z = 0. Unlike the base
    ''' tab in the joint variant, this tab gets only the quarter-turn about Z and no flip about X.
    ''' </summary>
    Public Sub Auge(ByVal GewG As Double, ByVal V As Double, ByVal R As Double, ByVal SG As Double, ByVal d1 As Double, ByVal J As Double, ByVal EF As Double, ByVal SW As Double, ByVal dAS As Double, ByVal objs As List(Of ModelObject))

        Dim p(3) As Vector
        Dim ttt As New List(Of ModelObject)

        Call LiType18.Lasche(GewG, V, R, SG, d1, ttt)
        Call RotateObjectsAboutZ(ttt, System.Math.PI / 2)
        objs.AddRange(ttt)

        ' The dAS cylinder is EF tall and spans -J - EF to -J.
        p(0).x = 0 : p(0).y = 0 : p(0).z = 0 - J - EF
        p(1) = p(0) : p(1).z = p(0).z + EF
        objs.Add(PlaZyl(p(0), p(1), dAS))

        ' p(1).z works out to -J - EF + EF + (J - V) = -V. The GewG cylinder below reuses p(0) and
        ' sets -V directly, so both cylinders cover the same span with different sizes.
        p(1).z = p(0).z + EF + (J - V)
        objs.Add(PlaZyl(p(0), p(1), SW / (nmWurzel(3) / 2)))

        p(1).z = 0 - V

        objs.Add(PlaZyl(p(0), p(1), GewG))

    End Sub

End Module


Module LiType20

    ''' <summary>
    ''' The shafts are centred at z = 0 and at z = -LiEMass, and everything is built downward. A
    ''' LiEMass of 0 falls back to the catalog value e. LiUAnschl = 1 adds the lower pin and shaft,
    ''' and so reserves a second F from the length.
    ''' </summary>
    Public Sub Li_20_2(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal LiUAnschl As Integer, ByVal objs As List(Of ModelObject))

        Dim Typ202Dims As TYPE202
        Dim Punkte(7) As Vector
        Dim Schaftlaenge As Double

        Typ202Dims = DimDataDb(strCatalog).LiDB_GetType202(strLiArtikel)

        If LiEMass = 0 Then LiEMass = Typ202Dims.e

        ' For example, with LiEMass 500, h 100 and F 50: with the lower fittings Schaftlaenge is
        ' 300, the a-tube ends at -450 and the lower pin starts there. Without them Schaftlaenge
        ' is 350, and the a-tube ends at -500 = -LiEMass.
        If LiUAnschl = 1 Then
            Schaftlaenge = LiEMass - Typ202Dims.h - 2 * Typ202Dims.F
        Else
            Schaftlaenge = LiEMass - Typ202Dims.h - Typ202Dims.F
        End If

        'oberer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ202Dims.SG / 2 : Punkte(0).z = 0
        Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ202Dims.SG
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.r * 2))

        'oberer Zapfen
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ202Dims.r
        Punkte(1) = Punkte(0) : Punkte(1).z = -Typ202Dims.F
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.k))

        'oberes Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ202Dims.F
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(1).z - Schaftlaenge
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.r * 2))

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -(Typ202Dims.F + Schaftlaenge)
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(1).z - Typ202Dims.h
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.a))

        If LiUAnschl = 1 Then
            'unterer Zapfen
            Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -LiEMass + Typ202Dims.F
            ' The lower pin runs from -LiEMass + F down to -LiEMass + r, just above the centre of
            ' the lower shaft.
            Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(0).z - Typ202Dims.F + Typ202Dims.r
            objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.k))

            'unterer Schaft
            Punkte(0).x = 0 : Punkte(0).y = -Typ202Dims.SG / 2 : Punkte(0).z = -LiEMass
            Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ202Dims.SG
            objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ202Dims.r * 2))
        End If

    End Sub


    Public Sub Li_20_9(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ209Dims As TYPE209
        Dim Punkte(7) As Vector
        Dim strTyp As String


        ' Replaces the fourth character with "2" and looks the article up under that name, so
        ' "XYZ9QR" becomes "XYZ2QR". Only the first three and last two characters are kept.
        strTyp = Left(strLiArtikel, 3) & "2" & Right(strLiArtikel, 2)

        Typ209Dims = DimDataDb(strCatalog).LiDB_GetType209(strTyp)

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = 0
        ' The tube runs from z = 0 down to -LiEMass + F, where the pin starts. This gives the same
        ' lower end as Li_20_2 with lower fittings, without any upper fittings.
        Punkte(1) = Punkte(0) : Punkte(1).z = -LiEMass + Typ209Dims.F
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ209Dims.r * 2))

        'oberer Zapfen
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -LiEMass + Typ209Dims.F
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(0).z - Typ209Dims.F + Typ209Dims.r
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ209Dims.k))

        'oberer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ209Dims.SG / 2 : Punkte(0).z = -LiEMass
        Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ209Dims.SG
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ209Dims.r * 2))


    End Sub

End Module

Module LiType21

    ''' <summary>
    ''' Builds two coaxial cylinders. For example, with x 50, B 20, h 30 and LiEMass 400, the a
    ''' cylinder spans 50 to 0 and the a/2 cylinder continues from 0 to -450.
    ''' </summary>
    Public Sub Li21(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ21Dims As TYPE21
        Dim Punkte(7) As Vector

        Typ21Dims = DimDataDb(strCatalog).LiDB_GetType21(strLiArtikel)

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = 0
        Punkte(0).z = Typ21Dims.x
        Punkte(1) = Punkte(0) : Punkte(1).z = (Typ21Dims.x - Typ21Dims.B - Typ21Dims.h)
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ21Dims.a))

        'RohrFortsetzung
        Punkte(0).z = (Typ21Dims.x - Typ21Dims.B - Typ21Dims.h)
        Punkte(1) = Punkte(0) : Punkte(1).z = -Typ21Dims.x - LiEMass
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ21Dims.a / 2))

    End Sub

End Module

Module LiType22

    Public Sub Li22(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ22Dims As TYPE22
        Dim Punkte(7) As Vector

        Typ22Dims = DimDataDb(strCatalog).LiDB_GetType22(strLiArtikel)

        '4R
        Punkte(0).x = -Typ22Dims.r : Punkte(0).y = -Typ22Dims.SG / 2 : Punkte(0).z = -Typ22Dims.c
        ' The first four points trace a 2r by SG rectangle at z = -c. Punkte(4) lies outside the
        ' count of 4 passed to PlaSurProj, which extrudes the rectangle by c.
        Punkte(1) = Punkte(0) : Punkte(1).x = Punkte(1).x + 2 * Typ22Dims.r
        Punkte(2) = Punkte(1) : Punkte(2).y = Punkte(2).y + Typ22Dims.SG
        Punkte(3) = Punkte(0) : Punkte(3).y = Punkte(3).y + Typ22Dims.SG
        Punkte(4) = Punkte(0) : Punkte(4).z = Punkte(0).z + Typ22Dims.c
        objs.Add(PlaSurProj(4, Punkte, Typ22Dims.c, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

        'Zylinder oberer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ22Dims.SG / 2 : Punkte(0).z = 0
        Punkte(1).x = 0 : Punkte(1).y = Typ22Dims.SG / 2 : Punkte(1).z = 0
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ22Dims.r * 2))

        'RochrOben
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ22Dims.c
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = -Typ22Dims.h - Typ22Dims.c
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ22Dims.a))

        'RechrUnten
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ22Dims.c - Typ22Dims.h
        ' The lower tube continues from the bottom of the a-tube at -c - h down to -x - LiEMass.
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = -Typ22Dims.x - LiEMass
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ22Dims.D2 * 2))
    End Sub

End Module

Module LiType25

    Public Sub Li25m(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim tmpObj1 As ModelObject = Nothing
        Dim part1 As Part = Nothing

        If WithType_71_72 Then
            Dim BaugrößeType2 As String
            ' The type 72 article is built from "72", the third character of strLiArtikel and
            ' "928"; for example "XYZ..." gives "72Z928".
            BaugrößeType2 = "72" & Mid(strLiArtikel, 3, 1) & "928"
            Call LiType72.Li72(strCatalog, BaugrößeType2, objs)
            ' The type 25 parts go into their own list before being appended after the type 72
            ' parts.
            Dim objs2 As New List(Of ModelObject)
            Call Li25(strCatalog, strLiArtikel, LiEMass, objs2)
            Call MoveObjects(objs2, 0, 0, 0)
            objs.AddRange(objs2)
        Else
            Dim objs2 As New List(Of ModelObject)
            Call Li25(strCatalog, strLiArtikel, LiEMass, objs2)
            objs.AddRange(objs2)
        End If

        ' The shared mZoffset is set to 0 after either branch has finished building.
        mZoffset = 0

    End Sub

    ''' <summary>
    ''' Builds two coaxial cylinders: one from z = x to h sized a/3, and one from h down to 0 sized
    ''' a. LiEMass is not read here.
    ''' </summary>
    Public Sub Li25(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ25Dims As TYPE25
        Dim Punkte(7) As Vector


        Typ25Dims = DimDataDb(strCatalog).LiDB_GetType25(strLiArtikel)

        'Rohre
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = Typ25Dims.x
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = Typ25Dims.h
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ25Dims.a / 3))

        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = Typ25Dims.h
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = 0
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ25Dims.a))

    End Sub

End Module

Module LiType26

    ''' <summary>
    ''' Builds two coaxial cylinders: one from h down to 0 sized a, and one from B to h sized D2 *
    ''' 1.2. LiEMass is not read here.
    ''' </summary>
    Public Sub Li26(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ26Dims As TYPE26
        Dim Punkte(7) As Vector


        Typ26Dims = DimDataDb(strCatalog).LiDB_GetType26(strLiArtikel)

        'Rohre
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = Typ26Dims.h
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = 0
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ26Dims.a))

        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = Typ26Dims.B
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = Typ26Dims.h
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ26Dims.D2 * 1.2))

    End Sub

End Module

Module LiType27

    Public Sub Li27m(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        ' This is a string comparison. A fourth character that sorts below "9", including the
        ' empty string Mid returns for articles shorter than four characters, selects Li_27_2.
        If Mid(strLiArtikel, 4, 1) < "9" Then
            Call Li_27_2(strCatalog, strLiArtikel, LiEMass, objs)
        Else
            Call Li_27_9(strCatalog, strLiArtikel, LiEMass, objs)
        End If
    End Sub

    ''' <summary>
    ''' Passes a length of 0, so Li_27_2 falls back to the catalog value e.
    ''' </summary>
    Public Sub Li27(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim LiEMass As Double = 0

        If Mid(strLiArtikel, 4, 1) < "9" Then
            Call Li_27_2(strCatalog, strLiArtikel, LiEMass, objs)
        Else
            Call Li_27_9(strCatalog, strLiArtikel, LiEMass, objs)
        End If

    End Sub


    Public Sub Li_27_2(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ272Dims As TYPE27_2
        Dim Punkte(7) As Vector
        Dim Schaftlaenge As Double


        Typ272Dims = DimDataDb(strCatalog).LiDB_GetType27_2(strLiArtikel)

        If LiEMass = 0 Then LiEMass = Typ272Dims.e

        ' For example, with LiEMass 600, h 120, c 40 and f1 60, Schaftlaenge is 380. The d3
        ' section then ends at -540 = -(LiEMass - f1), while the lower pin starts at -560 =
        ' -LiEMass + c.
        Schaftlaenge = LiEMass - Typ272Dims.h - Typ272Dims.c - Typ272Dims.f1

        'oberer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ272Dims.s / 2 : Punkte(0).z = 0
        Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ272Dims.s
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.r * 2))

        'oberer Zapfen
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ272Dims.r
        Punkte(1) = Punkte(0) : Punkte(1).z = -Typ272Dims.c
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.D1))

        'oberes Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -Typ272Dims.c
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(1).z - Schaftlaenge
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.D2))

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -(Typ272Dims.c + Schaftlaenge)
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(1).z - Typ272Dims.h
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.d3))

        'unterer Zapfen
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -LiEMass + Typ272Dims.c
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(0).z - Typ272Dims.c + Typ272Dims.r
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.D1))

        'unterer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ272Dims.s / 2 : Punkte(0).z = -LiEMass
        Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ272Dims.s
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ272Dims.r * 2))

    End Sub

    ''' <summary>
    ''' Builds the lower end only: a D2 tube from z = 0 to -LiEMass + c, a D1 pin down to -LiEMass +
    ''' r, and a shaft across y at -LiEMass.
    ''' </summary>
    Public Sub Li_27_9(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal objs As List(Of ModelObject))

        Dim Typ279Dims As TYPE27_9
        Dim Punkte(7) As Vector


        Typ279Dims = DimDataDb(strCatalog).LiDB_GetType27_9(strLiArtikel)

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = 0
        Punkte(1) = Punkte(0) : Punkte(1).z = -LiEMass + Typ279Dims.c
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ279Dims.D2))

        'oberer Zapfen
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = -LiEMass + Typ279Dims.c
        Punkte(1) = Punkte(0) : Punkte(1).z = Punkte(0).z - Typ279Dims.c + Typ279Dims.r
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ279Dims.D1))

        'oberer Schaft
        Punkte(0).x = 0 : Punkte(0).y = -Typ279Dims.s / 2 : Punkte(0).z = -LiEMass
        Punkte(1) = Punkte(0) : Punkte(1).y = Punkte(0).y + Typ279Dims.s
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ279Dims.r * 2))

    End Sub

End Module

Module LiType28

    ''' <summary>
    ''' Builds upward from z = 0. Any non-zero ManualInsert converts to True under Option Strict Off
    ''' and replaces LiEMass with E. The D cylinder spans LiEMass to H, and the a cylinder spans H
    ''' to S.
    ''' </summary>
    Public Sub Li28(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        Dim Typ28Dims As TYPE28
        Dim Punkte(7) As Vector

        Typ28Dims = DimDataDb(strCatalog).LiDB_GetType28(strLiArtikel)

        If ManualInsert Then LiEMass = Typ28Dims.E

        'Rohr
        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = LiEMass
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = Typ28Dims.H
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ28Dims.D))

        Punkte(0).x = 0 : Punkte(0).y = 0 : Punkte(0).z = Typ28Dims.H
        Punkte(1).x = 0 : Punkte(1).y = 0 : Punkte(1).z = Typ28Dims.S
        objs.Add(PlaZyl(Punkte(0), Punkte(1), Typ28Dims.a))

        'Fuss
        Punkte(0).x = -Typ28Dims.B / 2 : Punkte(0).y = -Typ28Dims.B / 2 : Punkte(0).z = 0
        Punkte(1) = Punkte(0) : Punkte(1).x = Punkte(1).x + Typ28Dims.B
        Punkte(2) = Punkte(1) : Punkte(2).y = Punkte(2).y + Typ28Dims.B
        Punkte(3) = Punkte(2) : Punkte(3).x = Punkte(0).x
        ' Punkte(4) is used only to compute the extrusion depth Punkte(4).z - Punkte(0).z = S.
        ' That makes the B by B foot S thick, so its top meets the a cylinder at S.
        Punkte(4) = Punkte(0) : Punkte(4).z = Punkte(4).z + Typ28Dims.S
        objs.Add(PlaSurProj(4, Punkte, Punkte(4).z - Punkte(0).z, Position.DepthEnum.FRONT, Position.RotationEnum.TOP))

    End Sub

End Module
