' Builds the 3D parts of a type-54 pipe clamp in the Tekla model and adds them to the caller's
' objs list. Li54 reads the pipe diameter for the clamp number into a module field. It then picks
' a builder from the fifth article character and from whether that diameter is below 420. The 29
' and 39 builders first place a type-42 clamp from Li42 and a half-turned copy of it. The 29
' builders then call a 19 builder with a rewritten article number. LiRohrDM and LiEMass are shared
' module fields, so Li54 has to run before any builder reads them.
Option Strict Off
Option Explicit On

Imports DRALAVIK.Catalog.ThreeD
Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Model
Imports Tekla.Structures.Model.Operations

Module LiType54

    ''' <summary>
    ''' Pipe diameter for the current clamp number, set only by Li54. The builders use it as the
    ''' inner radius (LiRohrDM / 2), so calling a builder directly leaves it at 0 or at the previous
    ''' clamp's value.
    ''' </summary>
    Dim LiRohrDM As Double = 0
    Dim LiHoehendiff As Double = 0
    ''' <summary>
    ''' Outer radius of the clamp ring. Li_54_19a always sets it from Rmax. The other builders set
    ''' it only when ManualInsert is nonzero and otherwise keep what an earlier call left.
    ''' </summary>
    Dim LiEMass As Double = 0


    ''' <summary>
    ''' Mid is 1-based, so the fifth character chooses the group. For example, "540723" has "2", and
    ''' with a diameter below 420 it goes to Li_54_29a. Any fifth character other than "1" or "2"
    ''' goes to Li_54_39.
    ''' </summary>
    Public Sub Li54(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))


        LiRohrDM = DimDataDb(strCatalog).GetLiRohrDMFromClampNo(strLiArtikel)
        LiHoehendiff = -LiRohrDM / 2

        '+++++++++++++++++++++++++++++
        If Mid(strLiArtikel, 5, 1) = "1" Then                 ' Abstandsrohrschellengruppen 4-19
            If LiRohrDM < 420 Then                          'Unterkonstruktionen
                Li_54_19a(strCatalog, strLiArtikel, objs)
            Else
                Li_54_19b(strCatalog, strLiArtikel, ManualInsert, objs)
            End If

            '+++++++++++++++++++++++++++++
        ElseIf Mid(strLiArtikel, 5, 1) = "2" Then             ' Abstandsrohrschellengruppen 4-29
            If LiRohrDM < 420 Then                          'Unterkonstruktionen
                Li_54_29a(strCatalog, strLiArtikel, ManualInsert, objs)
            Else
                Li_54_29b(strCatalog, strLiArtikel, ManualInsert, objs)
            End If

            '+++++++++++++++++++++++++++++
        Else                                                ' Abstandsrohrschellengruppen 4-39
            Li_54_39(strCatalog, strLiArtikel, ManualInsert, objs)
        End If
    End Sub


    ''' <summary>
    ''' Builds one contour plate shaped as a ring segment under the pipe and inserts it at once. It
    ''' sets LiEMass to Rmax first, so this builder does not depend on ManualInsert.
    ''' </summary>
    Public Sub Li_54_19a(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))

        Dim P(15) As TypeDefs.Vector
        Dim R As DataStructures.TYPE54_19 = DimDataDb(strCatalog).LiDB_GetType54_19(strLiArtikel)

        Dim x As Double
        Dim yaa As Double, zaa As Double
        Dim ybu As Double, zbu As Double
        Dim yao As Double, zao As Double
        Dim ybo As Double, zbo As Double

        Dim Phiaa As Double, PhiAo As Double
        Dim s As Double, las As Double, Mas As Double

        LiEMass = R.Rmax
        x = LiEMass


        'Konkstruktionsstützen************************
        P(10).x = -R.l / 2 : P(10).y = 0 : P(10).z = 0
        ' Angles are converted from degrees to radians with /360*2π, so tan 60° and sin 30° are
        ' used here. calc_schnittpunkt returns two candidate points, and the one with the smaller
        ' z is kept.
        calc_schnittpunkt(Math.Tan(60 / 360 * 2 * Math.PI), -1, R.s / 2 / Math.Sin(30 / 360 * 2 * Math.PI),
                          P(10).y, P(10).z, x, yaa, zaa, ybo, zbo)
        P(0).x = P(10).x
        If zaa <= zbo Then
            P(0).y = yaa : P(0).z = zaa
        Else
            P(0).y = ybo : P(0).z = zbo
        End If
        ' Points are mirrored across the y = 0 plane by negating y, so both sides of the clamp
        ' stay symmetric.
        P(3) = P(0) : P(3).y = -P(3).y

        Phiaa = Math.Atan2(P(0).z - P(10).z, P(0).y - P(10).y)
        las = 270 / 360 * 2 * Math.PI + (270 / 360 * 2 * Math.PI - Phiaa)

        calc_schnittpunkt(Math.Tan(60 / 360 * 2 * Math.PI), -1, R.s / 2 / Math.Sin(30 / 360 * 2 * Math.PI),
                          P(10).y, P(10).z, x - R.s, ybu, zao, yao, zbu)
        P(1).x = P(10).x
        If zao <= zbu Then
            P(1).y = ybu : P(1).z = zao
        Else
            P(1).y = yao : P(1).z = zbu
        End If
        P(2) = P(1) : P(2).y = -P(2).y

        PhiAo = Math.Atan2(P(1).z - P(10).z, P(1).y - P(10).y)
        Mas = 270 / 360 * 2 * Math.PI + (270 / 360 * 2 * Math.PI - PhiAo)
        P(4).x = P(1).x : P(4).y = P(1).y : P(4).z = -x
        '**********************************************
        'Größen berechnen *****************************
        s = 240 / 360 * 2 * Math.PI
        Dim c As Double = Math.Cos(s)
        Dim S2 As Double = Math.Sin(s)
        '**********************************************
        '**********************************************
        P(0).x = 0
        P(0).y = LiRohrDM / 2 * c
        P(0).z = LiRohrDM / 2 * S2
        '   -----------------------------
        P(1).x = 0
        P(1).y = x * c
        P(1).z = x * S2
        P(2).x = 0
        P(2).y = 0
        P(2).z = -x
        '   -----------------------------
        P(3) = P(1) : P(3).y = -P(3).y
        P(4) = P(0) : P(4).y = -P(4).y
        ' P5 is P4 moved by the plate thickness R.s along the 240° direction. P9 mirrors it on the
        ' other side.
        P(5) = P(4) : P(5).y += R.s * c : P(5).z += R.s * S2
        '   -----------------------------
        P(9) = P(5) : P(9).y = -P(9).y
        ' P7 lies R.s above the lowest point P2, and the inner bottom corner is rounded from
        ' there.
        P(7) = P(2) : P(7).z = P(7).z + R.s
        '   -----------------------------
        P(8).x = P(1).x
        ' P8 is P1 moved by R.s along the 30° direction, which forms the stiffening edge. P6 is
        ' its mirror image.
        P(8).y = P(1).y + R.s * Math.Cos(30 / 360 * 2 * Math.PI)
        P(8).z = P(1).z + R.s * Math.Sin(30 / 360 * 2 * Math.PI)
        '   -----------------------------
        P(6) = P(8) : P(6).y = -P(6).y
        '******************************************************************************
        Dim myCp As ContourPlate = New ContourPlate()
        Dim cp1 As Chamfer

        Dim myChamferB As Chamfer, myChamfer600 As Chamfer, myChamferR As Chamfer, myChamferR3 As Chamfer

        myChamferB = New Chamfer(R.s * 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ROUNDING)
        myChamfer600 = New Chamfer(R.s * 3, 0, Chamfer.ChamferTypeEnum.CHAMFER_ROUNDING)
        myChamferR = New Chamfer(R.Rmax, 0, Chamfer.ChamferTypeEnum.CHAMFER_ROUNDING)
        myChamferR3 = New Chamfer(R.Rmax + R.s, 0, Chamfer.ChamferTypeEnum.CHAMFER_ROUNDING)

        ' The contour runs through P0 to P9 in index order, so reordering the points changes the
        ' outline. Corners 1 and 3 are rounded with 3·s, 6 and 8 with 2·s, 2 with Rmax + s and 7
        ' with Rmax. The other corners stay sharp.
        For i As Integer = 0 To 9
            If i = 1 Or i = 3 Then
                cp1 = myChamfer600
            ElseIf i = 8 Or i = 6 Then
                cp1 = myChamferB
            ElseIf i = 2 Then
                cp1 = myChamferR3
            ElseIf i = 7 Then
                cp1 = myChamferR
            Else : cp1 = Nothing
            End If
            myCp.AddContourPoint(New ContourPoint(New Tekla.Structures.Geometry3d.Point(P(i).x, P(i).y, P(i).z), cp1))
        Next
        myCp.Class = PropClass
        ' The profile name ends with R.l rounded to a whole number, for example 12.4 gives "12".
        ' With depth MIDDLE the plate is centred on the x = 0 contour plane.
        myCp.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Round(R.l).ToString
        myCp.Material.MaterialString = PropMaterial
        myCp.Position.Rotation = Position.RotationEnum.TOP
        myCp.Position.Depth = Position.DepthEnum.MIDDLE
        myCp.Insert()
        objs.Add(myCp)

    End Sub

    ''' <summary>
    ''' Works out the corner points and angles of the 19 ring for large pipes from LiEMass along
    ''' 240°. It also uses intersections with lines at 70°.
    ''' </summary>
    Public Sub Li_54_19b(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        Dim P(15) As TypeDefs.Vector
        Dim m1 As ModelObject = Nothing
        Dim Phi11 As Double, Phi12 As Double, Phi21 As Double, Phi22 As Double, zM4 As Double

        Dim R As DataStructures.TYPE54_19 = DimDataDb(strCatalog).LiDB_GetType54_19(strLiArtikel)
        ' When ManualInsert is 0, zM4 takes whatever LiEMass holds from earlier, which is 0 on the
        ' first call.
        If ManualInsert <> 0 Then LiEMass = R.Rmax

        Dim yVU As Double, zVu As Double, yHU As Double, ZHU As Double
        Dim yVO As Double, zVO As Double, yHO As Double, ZHO As Double

        zM4 = LiEMass
        '############################################

        P(10).x = -R.l / 2 : P(10).y = 0 : P(10).z = 0
        '-----
        P(0).x = P(10).x
        ' With zM4 = 250, cos 240° and sin 240° give y = -125 and z = -216.5, measured from the
        ' end point P(10) at x = -R.l/2.
        P(0).y = P(10).y + zM4 * Math.Cos(240 / 360 * 2 * Math.PI)
        P(0).z = P(10).z + zM4 * Math.Sin(240 / 360 * 2 * Math.PI)
        P(3) = P(0) : P(3).y = -P(3).y
        '-----
        P(1).x = P(10).x
        P(1).y = P(10).y + (zM4 - R.s) * Math.Cos(240 / 360 * 2 * Math.PI)
        P(1).z = P(10).z + (zM4 - R.s) * Math.Sin(240 / 360 * 2 * Math.PI)
        P(2) = P(1) : P(2).y = -P(2).y
        '-----
        P(2) = P(0) : P(2).x += R.l
        ' The line is at 70° with an offset of s/2/sin 20°, and the lower-z candidate is kept.
        ' Phi11 is the angle of the result as seen from P(10).
        calc_schnittpunkt(Math.Tan(70 / 360 * 2 * Math.PI), -1, R.s / 2 / Math.Sin(20 / 360 * 2 * Math.PI),
                          P(10).y, P(10).z, zM4 - R.s, yVU, ZHU, yHU, zVu)
        P(0).x = P(10).x
        If ZHU <= zVu Then
            P(0).y = yVU : P(0).z = ZHU
        Else
            P(0).y = yHU : P(0).z = zVu
        End If
        Phi11 = Math.Atan2(P(0).z - P(10).z, P(0).y - P(10).y)

        ' Negating the offset gives the mirrored line on the other side, whose angle is stored as
        ' Phi12.
        calc_schnittpunkt(Math.Tan(70 / 360 * 2 * Math.PI), -1, -(R.s / 2 / Math.Sin(20 / 360 * 2 * Math.PI)),
                          P(10).y, P(10).z, zM4 - R.s, yVU, ZHU, yHU, zVu)
        P(3).x = P(10).x
        If ZHU <= zVu Then
            P(3).y = yVU : P(3).z = ZHU
        Else
            P(3).y = yHU : P(3).z = zVu
        End If
        Phi12 = Math.Atan2(P(3).z - P(10).z, P(3).y - P(10).y)
        '-----
        calc_schnittpunkt(Math.Tan(70 / 360 * 2 * Math.PI), -1, R.s / 2 / Math.Sin(20 / 360 * 2 * Math.PI),
                          P(10).y, P(10).z, LiRohrDM / 2, yVO, ZHO, yHO, zVO)
        P(1).x = P(10).x
        If ZHO <= zVO Then
            P(1).y = yVO : P(1).z = ZHO
        Else
            P(1).y = yHO : P(1).z = zVO
        End If
        Phi21 = Math.Atan2(P(1).z - P(10).z, P(1).y - P(10).y)

        calc_schnittpunkt(Math.Tan(70 / 360 * 2 * Math.PI), -1, -(R.s / 2 / Math.Sin(20 / 360 * 2 * Math.PI)),
                          P(10).y, P(10).z, LiRohrDM / 2, yVO, ZHO, yHO, zVO)
        P(2).x = P(10).x
        If ZHO <= zVO Then
            P(2).y = yVO : P(2).z = ZHO
        Else
            P(2).y = yHO : P(2).z = zVO
        End If
        Phi22 = Math.Atan2(P(2).z - P(10).z, P(2).y - P(10).y)
    End Sub

    ''' <summary>
    ''' Places a type-42 clamp at one end and a copy turned half around at the other end. It then
    ''' builds the 19a ring plate through a rewritten article number.
    ''' </summary>
    Public Sub Li_54_29a(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        Dim T42 As DataStructures.TYPE42
        Dim P(15) As TypeDefs.Vector
        Dim pos42_Ref As TypeDefs.Vector
        Dim LiArtikelBez As String = strLiArtikel
        Dim schnellspannobj As List(Of Tekla.Structures.Model.ModelObject),
            schnellspan_spiegelobj As List(Of Tekla.Structures.Model.ModelObject)

        Dim R As DataStructures.TYPE54_29 = DimDataDb(strCatalog).LiDB_GetType54_29(strLiArtikel)
        If ManualInsert <> 0 Then LiEMass = R.Rmax


        '############################################
        strLiArtikel = "42" & Mid(strLiArtikel, 3, 2) & "19" ' Buegelschell-Typen
        ' The type-42 key is "42", then characters 3 to 4 of the article, then "19". For example,
        ' "540723" becomes "420719".
        T42 = DimDataDb(strCatalog).LiDB_GetType42(strLiArtikel)
        ' x = -R.l/2 + B/2 puts the clamp's outer face flush with the end of the part at -R.l/2. y
        ' is offset by -e.
        pos42_Ref.x = -R.l / 2 + T42.B / 2
        pos42_Ref.y = -T42.e
        pos42_Ref.z = 0
        schnellspannobj = New List(Of ModelObject)
        Li42(strCatalog, strLiArtikel, schnellspannobj)
        ' The rotation is done before the move, so the pos42_Ref offsets apply in the rotated
        ' orientation.
        RotateObjectsAboutX(schnellspannobj, (90 / 360) * 2 * Math.PI)
        MoveObjects(schnellspannobj, pos42_Ref.x, pos42_Ref.y, pos42_Ref.z)
        objs.AddRange(schnellspannobj)

        schnellspan_spiegelobj = New List(Of ModelObject)
        For Each m As ModelObject In schnellspannobj
            ' Each part is copied with a zero offset and the whole copy is then turned π about Z,
            ' so it faces the opposite end.
            schnellspan_spiegelobj.Add(Operation.CopyObject(m, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)))
        Next
        RotateObjectsAboutZ(schnellspan_spiegelobj, Math.PI)
        objs.AddRange(schnellspan_spiegelobj)

        ' The article becomes a group-19 number by putting "1" in position five and keeping
        ' character six. For example, "540723" becomes "540713".
        strLiArtikel = Left((LiArtikelBez), 4) & "1" & Mid(LiArtikelBez, 6, 1)   ' Abstandsrohrschellen
        Li_54_19a(strCatalog, strLiArtikel, objs)

    End Sub

    ''' <summary>
    ''' Same clamp pair as Li_54_29a, but it finishes with Li_54_19b and passes ManualInsert on.
    ''' Li_54_19b then sets LiEMass from the 19 record when ManualInsert is nonzero.
    ''' </summary>
    Public Sub Li_54_29b(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))
        Dim T42 As DataStructures.TYPE42
        Dim pos42_Ref As TypeDefs.Vector
        Dim LiArtikelBez As String = strLiArtikel
        Dim schnellspannobj As List(Of Tekla.Structures.Model.ModelObject),
            schnellspan_spiegelobj As List(Of Tekla.Structures.Model.ModelObject)

        Dim R As DataStructures.TYPE54_29 = DimDataDb(strCatalog).LiDB_GetType54_29(strLiArtikel)
        If ManualInsert <> 0 Then LiEMass = R.Rmax

        strLiArtikel = "42" & Mid(strLiArtikel, 3, 2) & "19" ' Buegelschell-Typen
        T42 = DimDataDb(strCatalog).LiDB_GetType42(strLiArtikel)
        pos42_Ref.x = -R.l / 2 + T42.B / 2
        pos42_Ref.y = -T42.e
        pos42_Ref.z = 0
        schnellspannobj = New List(Of ModelObject)
        Li42(strCatalog, strLiArtikel, schnellspannobj)
        RotateObjectsAboutX(schnellspannobj, (90 / 360) * 2 * Math.PI)
        MoveObjects(schnellspannobj, pos42_Ref.x, pos42_Ref.y, pos42_Ref.z)
        objs.AddRange(schnellspannobj)

        schnellspan_spiegelobj = New List(Of ModelObject)
        For Each m As ModelObject In schnellspannobj
            schnellspan_spiegelobj.Add(Operation.CopyObject(m, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)))
        Next
        RotateObjectsAboutZ(schnellspan_spiegelobj, Math.PI)

        objs.AddRange(schnellspan_spiegelobj)

        strLiArtikel = Left((LiArtikelBez), 4) & "1" & Mid(LiArtikelBez, 6, 1) ' Abstandsrohrschellen
        Li_54_19b(strCatalog, strLiArtikel, ManualInsert, objs)


    End Sub

    ''' <summary>
    ''' Places the type-42 clamp pair in the same way as the 29 builders, without a 19 ring. It then
    ''' works out the corner points at 225° from the pipe radius and the plate thickness.
    ''' </summary>
    Public Sub Li_54_39(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal ManualInsert As Integer, ByVal objs As List(Of ModelObject))

        Dim T42 As DataStructures.TYPE42
        Dim P(15) As TypeDefs.Vector
        Dim pos42_Ref As TypeDefs.Vector
        Dim LiArtikelBez As String = strLiArtikel
        Dim schnellspannobj As List(Of Tekla.Structures.Model.ModelObject),
            schnellspan_spiegelobj As List(Of Tekla.Structures.Model.ModelObject)

        Dim R As DataStructures.TYPE54_39 = DimDataDb(strCatalog).LiDB_GetType54_39(strLiArtikel)

        strLiArtikel = "42" & Mid(strLiArtikel, 3, 2) & "19" ' Buegelschell-Typen
        T42 = DimDataDb(strCatalog).LiDB_GetType42(strLiArtikel)
        pos42_Ref.x = -R.l / 2 + T42.B / 2
        pos42_Ref.y = -T42.e
        pos42_Ref.z = 0
        schnellspannobj = New List(Of ModelObject)
        Li42(strCatalog, strLiArtikel, schnellspannobj)
        RotateObjectsAboutX(schnellspannobj, (90 / 360) * 2 * Math.PI)
        MoveObjects(schnellspannobj, pos42_Ref.x, pos42_Ref.y, pos42_Ref.z)
        objs.AddRange(schnellspannobj)

        schnellspan_spiegelobj = New List(Of ModelObject)
        For Each m As ModelObject In schnellspannobj
            schnellspan_spiegelobj.Add(Operation.CopyObject(m, New Tekla.Structures.Geometry3d.Vector(0, 0, 0)))
        Next
        RotateObjectsAboutZ(schnellspan_spiegelobj, Math.PI)
        ' Only for parts 800 or longer, the copy gets a further quarter turn about X and is
        ' shifted in y by pos42_Ref.y.
        If R.l >= 800 Then
            RotateObjectsAboutX(schnellspan_spiegelobj, (90 / 360) * 2 * Math.PI)
            MoveObjects(schnellspan_spiegelobj, 0, pos42_Ref.y, 0)
        End If
        objs.AddRange(schnellspan_spiegelobj)
        strLiArtikel = LiArtikelBez '   = Abstandsrohrschellen
        '   ----------------------
        P(0).x = -R.l / 2
        ' For example, LiRohrDM = 300 and R.s = 10 give radius 160, and at 225° y = z ≈ -113.1.
        P(0).y = (LiRohrDM / 2 + R.s) * Math.Cos(225 / 360 * 2 * Math.PI)
        P(0).z = (LiRohrDM / 2 + R.s) * Math.Sin(225 / 360 * 2 * Math.PI)
        '-----
        P(1).x = -R.l / 2
        P(1).y = LiRohrDM / 2 * Math.Cos(225 / 360 * 2 * Math.PI)
        P(1).z = LiRohrDM / 2 * Math.Sin(225 / 360 * 2 * Math.PI)
        '-----
        P(2) = P(1) : P(2).y = -P(2).y
        P(3) = P(0) : P(3).y = -P(3).y
        '-----
        P(1) = P(0) : P(1).x += R.l

    End Sub

End Module
