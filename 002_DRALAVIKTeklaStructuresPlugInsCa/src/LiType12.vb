''' <summary>
''' Builds type 12 hanger assemblies in 3D from catalog records. Li12 either hands the article
''' straight to Li12_internal or, for manual insertion, stacks three pieces and shifts each one down
''' by the running GlobalVars.mZoffset: an upper eye or type 71 part, the hangers, and a lower eye.
''' Li12_internal uses the fourth article character to choose between Li_12_oese, which draws eye
''' plates, and Li_12_haenger, which places type 11 hanger parts. Each drawing routine adds its
''' height to GlobalVars.mZoffset, so the calls must run in stacking order, and later pieces read
''' that total as their offset.
''' </summary>
Module LiType12
#Region "Catalog Specific Routines"
    Sub Li12(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiEMass As Double, ByVal ManualInsert As Integer, _
             ByRef objList As List(Of Tekla.Structures.Model.ModelObject))
        'LiType 12
        If ManualInsert = 0 Then
            ' A non-manual insert draws only the requested article, with no stacking and no offset
            ' reset.
            Li12_internal(strCatalog, strLiArtikel, LiEMass, ManualInsert, objList)
        Else
            ' The offset starts from zero so the height of each stacked piece accumulates from the
            ' top.
            GlobalVars.mZoffset = 0
            Dim Li_12_offset, Li_Typ11_offset As Double
            ' Standard hanger code is "11", then characters 3-4, then "15"; for example, "319512"
            ' gives "119515".
            Dim strLiArtikel_S9 As String = "11" & Mid(strLiArtikel, 3, 2) & "15"
            Dim strLiArtikel_11 As Long = CLng(strLiArtikel)
            Dim strLiArtikel_SP As String
            Dim strLiArtikel_Bol As String

            Dim Mod_Artikel_11 As Double = Int(strLiArtikel_11 / 100000) * 100000
            ' Takes decimal digits 2-4 of a six-digit code as a number: for 319512 it is (319512 -
            ' 300000 - 12) / 100 = 195, which selects the 905 eye code instead of 915.
            Dim Mod_Artikel_Bol As Double = (strLiArtikel_11 - Mod_Artikel_11 - (strLiArtikel_11 Mod 100)) / 100
            Dim TypeData11 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE11
            Dim TypeData12_9 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE12_9
            Dim TypeData71 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE71
            Dim objList_12_X As List(Of Tekla.Structures.Model.ModelObject)

            ' Either eye code has "9" as its fourth character, so Li12_internal routes it to
            ' Li_12_oese.
            If Mod_Artikel_Bol = 195 Then 'check for oese type
                strLiArtikel_SP = Left(strLiArtikel, 3) & "905"
            Else
                strLiArtikel_SP = Left(strLiArtikel, 3) & "915"
            End If

            ' Bolt code is "71", then characters 3-4, then "6", then digit 2 plus 4; for example,
            ' "319512" gives "719565".
            strLiArtikel_Bol = "71" & Mid(strLiArtikel, 3, 2) & "6" & (CInt(Mid(strLiArtikel, 2, 1)) + 4)

            TypeData11 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType11(strLiArtikel_S9)
            TypeData12_9 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType12_9(strLiArtikel_SP)
            TypeData71 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType71(strLiArtikel_Bol)

            ' With type 71 parts, the top piece is the type 71 part for the bolt code. Otherwise
            ' it is the upper eye, which gets LiKipp 0 as the first eye counted in Li12_internal.
            If GlobalVars.WithType_71_72 Then
                LiType71.Li71m(strCatalog, strLiArtikel_Bol, objList)
            Else
                Li12_internal(strCatalog, strLiArtikel_SP, TypeData12_9.w, ManualInsert, objList) ' Draw Type: 12.9
            End If

            ' Whatever the top piece added to mZoffset becomes the downward shift for the hangers.
            Li_Typ11_offset = GlobalVars.mZoffset

            ' Hanger length excludes two eye heights w and the gap y; for example, 1000 - 2*60 -
            ' 20 = 860.
            LiEMass = LiEMass - (2 * TypeData12_9.w) - TypeData12_9.y

            objList_12_X = New List(Of Tekla.Structures.Model.ModelObject)
            ' Hangers go into their own list so that the shift below moves only them, not the top
            ' piece already in objList.
            Li12_internal(strCatalog, strLiArtikel, LiEMass, ManualInsert, objList_12_X)

            ' With type 71 parts, the shift comes from the type 71 and type 11 e dimensions
            ' instead, and mZoffset is set to that shift plus the hanger length for the lower eye.
            If (GlobalVars.WithType_71_72) Then
                Li_Typ11_offset = -TypeData71.e - TypeData11.e
                GlobalVars.mZoffset = Li_Typ11_offset + LiEMass
            End If
            TransformObjFuncs.MoveObjects(objList_12_X, 0, 0, -Li_Typ11_offset)
            objList.AddRange(objList_12_X)


            ' The lower eye is shifted by the total height reached after the hangers.
            Li_12_offset = GlobalVars.mZoffset

            Dim objList_X_12 As New List(Of Tekla.Structures.Model.ModelObject)
            If GlobalVars.WithType_71_72 Then
                ' Passing 1 directly gives the flipped lower eye. Without type 71 parts, the
                ' static counter in Li12_internal supplies LiKipp 1, because this is the second
                ' eye it draws after the upper one.
                Li_12_oese(strCatalog, strLiArtikel_SP, 1, ManualInsert, objList_X_12) 'Type 12
            Else
                Li12_internal(strCatalog, strLiArtikel_SP, TypeData12_9.w + TypeData12_9.y, ManualInsert, objList_X_12) 'Type 12
            End If
            TransformObjFuncs.MoveObjects(objList_X_12, 0, 0, -Li_12_offset)
            objList.AddRange(objList_X_12)

        End If

    End Sub

    ''' <summary>
    ''' Routes by the fourth article character: "9" means an eye (type 12.9), and anything else
    ''' means hanger pairs.
    ''' </summary>
    Sub Li12_internal(ByVal strCatalog As String, ByVal strLiArtikel As String, _
                      ByVal LiEMass As Double, ByVal ManualInsert As Integer, ByRef objList As List(Of Tekla.Structures.Model.ModelObject))
        '' LiKenn1 = 1: ermöglicht die Berechnung der Sicherungssplinte
        '' LiKenn1 bleibt auf laufenden Nummer im Maschinenbefehl, und wird für die Berechnung der Sicherungssplinte benötigt.
        Dim objList_12 As New List(Of Tekla.Structures.Model.ModelObject)
        Dim LiKipp As Integer
        ' Static, so the count survives between calls. The first eye drawn gets LiKipp 0, and the
        ' second gets 1 and resets the count, which pairs upper and lower eyes across separate
        ' calls.
        Static LiStaticKenn1 As Integer = 0 'static: defines the value for Li12 only (Kenn1=2 -> reset Kenn1=0)

        If Mid(strLiArtikel, 4, 1) = "9" Then
            LiStaticKenn1 = LiStaticKenn1 + 1
            If LiStaticKenn1 = 2 Then
                LiKipp = 1
            Else
                LiKipp = 0
            End If
            Li_12_oese(strCatalog, strLiArtikel, LiKipp, ManualInsert, objList)     'Draw Type: 12.9
        Else
            Li_12_haenger(strCatalog, strLiArtikel, LiEMass, ManualInsert, objList)   'Draw Type: 12.1, 12.2, 12.3
        End If
        If LiStaticKenn1 = 2 Then LiStaticKenn1 = 0
    End Sub

    ''' <summary>
    ''' Places hanger pairs side by side along x, each one a catalog part of the standard type 11
    ''' article derived from the code. It then adds the hanger height to mZoffset.
    ''' </summary>
    Sub Li_12_haenger(ByVal strCatalog As String, ByVal strLiArtikel As String, _
                      ByVal LiEMass As Double, ByVal ManualInsert As Integer, _
                      ByRef objList As List(Of Tekla.Structures.Model.ModelObject))

        Dim LiAnzahlHaengerpaare As Integer
        Dim P(7) As TypeDefs.Vector
        Dim i As Integer
        Dim LiLage, LiLaenge, LiAsumand1 As Double
        Dim ObjTeklaSplint1 As Tekla.Structures.Model.ModelObject = Nothing
        Dim ObjTeklaSplint As Tekla.Structures.Model.ModelObject = Nothing
        '____________________

        LiAnzahlHaengerpaare = (CInt(Mid$(strLiArtikel, 2, 1)) - CInt("0"))
        ' The rebuilt code keeps the original characters 3-4, so the check below still reads the
        ' original third character.
        strLiArtikel = "11" & Mid(strLiArtikel, 3, 2) & "15" 'Artikelnummer Standarthängermass_lage bilden.

        If Mid(strLiArtikel, 3, 1) = "8" Then
            GlobalVars.HaengerN = 300  'Entfernung zwischen Haengerpaaren

        Else
            ' Pair spacing is 300 when that character is "8", and 334 otherwise.
            GlobalVars.HaengerN = 2 * 167
        End If
        LiAsumand1 = GlobalVars.HaengerN  'Entfernung zwischen Haengerpaaren
        '____________________

        Dim TypeData11 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE11

        TypeData11 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType11(strLiArtikel)
        LiLaenge = TypeData11.e
        LiLage = 0
        'Schrauben
        LiEMass = LiEMass - TypeData11.x
        P(0).y = 0
        P(0).z = -TypeData11.x
        For i = 0 To (LiAnzahlHaengerpaare - 1)

            ' Centres the pairs on x = 0. For 3 pairs at spacing 334 the positions are -334, 0 and
            ' 334; for 2 pairs the even-count term adds 167, giving -167 and 167; a single pair
            ' sits at 0.
            P(0).x = CInt((LiAnzahlHaengerpaare + 1) Mod 2) * LiAsumand1 / 2 - Int(LiAnzahlHaengerpaare / 2) * LiAsumand1 + (i * LiAsumand1)
            Dim pnt As New Tekla.Structures.Geometry3d.Point(P(0).x, P(0).y, P(0).z)
            objList.Add(ModCreatePart.CreateDralavikPart(strCatalog, strLiArtikel, LiLaenge, LiLage, Nothing, pnt, 0, 0))

        Next i

        '------------------------------------------------------------------------------------------------------------------------------------------------'
        If GlobalVars.WithType_71_72 Then
            ' Without type 71 parts the net addition is the original LiEMass, since x was
            ' subtracted above and is added back here. With them, the record's O is taken off
            ' instead.
            GlobalVars.mZoffset = GlobalVars.mZoffset + LiEMass - TypeData11.O
        Else
            GlobalVars.mZoffset = GlobalVars.mZoffset + LiEMass + TypeData11.x
        End If

    End Sub

    ''' <summary>
    ''' Draws an eye from a type 12.9 record: a base plate l by B with thickness s at z = -w, and a
    ''' six-point upright plate above it. When LiKipp is 1 it also draws the bolt cylinders and then
    ''' flips or moves the whole list.
    ''' </summary>
    Sub Li_12_oese(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal LiKipp As Integer, _
                   ByVal ManualInsert As Integer, _
                   ByRef objList As List(Of Tekla.Structures.Model.ModelObject))

        Dim LiAnzahlHaengerpaare As Integer
        Dim obj As Tekla.Structures.Model.ContourPlate
        Dim P(7) As TypeDefs.Vector
        Dim i As Integer

        Dim oeseObj As Tekla.Structures.Model.Part
        Dim TypeData12_9 As DRALAVIK.Catalog.ThreeD.DataStructures.TYPE12_9

        TypeData12_9 = modVelvavex4TsDb.DimDataDb(strCatalog).LiDB_GetType12_9(strLiArtikel)

        '____________________

        P(0).x = 0
        P(0).y = 0
        P(0).z = 0

        '____________________
        LiAnzahlHaengerpaare = (CInt(Mid(strLiArtikel, 2, 1)) - CInt("0"))
        ' Moves the running origin down by the eye height w before anything is drawn, so later
        ' pieces stack below it.
        GlobalVars.mZoffset = GlobalVars.mZoffset + TypeData12_9.w        ' neuer Nullpunkt für die Platte

        'Zeichnung Oes
        GlobalVars.HaengerN = TypeData12_9.n   'Entfernung zwischen Haengerpaaren
        If LiKipp = 1 Then   'Ist der Kippsplint erreicht ?
            'Hänger  und Schrauben Zylinder zeichnung
            P(0).x = 0
            P(0).y = 0
            P(0).z = -TypeData12_9.w

            P(1) = P(0)
            P(1).z = P(1).z - TypeData12_9.y - (2 * TypeData12_9.s)
            ' Draws one cylinder per pair, spanning y plus two plate thicknesses below the base.
            ' Each is shifted along x by the same centring rule as the hangers, using spacing n.
            For i = 0 To (LiAnzahlHaengerpaare - 1)

                Dim LiAsumand1 As Double
                LiAsumand1 = (CInt(LiAnzahlHaengerpaare + 1) Mod 2) * TypeData12_9.n / 2 - Int(LiAnzahlHaengerpaare / 2) * TypeData12_9.n + (i * TypeData12_9.n)

                oeseObj = Draw3Dobjects.PlaZyl(P(0), P(1), TypeData12_9.D2)
                TransformObjFuncs.MoveObject(oeseObj, LiAsumand1, 0, 0)
                objList.Add(oeseObj)
            Next
        End If
        'Zeichnung oese+schrauben'
        P(0).x = -TypeData12_9.l / 2
        P(0).y = -TypeData12_9.B / 2
        P(0).z = -TypeData12_9.w

        P(1) = P(0) : P(1).x = P(1).x + TypeData12_9.l
        P(2) = P(1) : P(2).y = P(2).y + TypeData12_9.B
        P(3) = P(2) : P(3).x = P(0).x

        P(4) = P(0) : P(4).z = P(4).z + TypeData12_9.s
        'zeichne Workplane und Oese
        oeseObj = Draw3Dobjects.PlaSurProj(4, P, P(4).z - P(0).z, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
        objList.Add(oeseObj)


        ' Outline in the plane y = -s/2. It runs from (-B/2, r) down to the base at x = -l/2,
        ' across to x = +l/2 and back up to (B/2, r); P(6) serves only to give the thickness s.
        P(0).x = -TypeData12_9.B / 2
        P(0).y = -TypeData12_9.s / 2
        P(0).z = TypeData12_9.r
        P(1).x = -TypeData12_9.l / 2
        P(1).y = -TypeData12_9.s / 2
        P(1).z = (-TypeData12_9.w + 4 * TypeData12_9.s)

        P(2) = P(1) : P(2).z = P(2).z - 3 * TypeData12_9.s
        P(3) = P(2) : P(3).x = P(3).x + TypeData12_9.l
        P(4) = P(1) : P(4).x = P(4).x + TypeData12_9.l
        P(5) = P(0) : P(5).x = P(5).x + TypeData12_9.B
        P(6) = P(0) : P(6).y = P(6).y + TypeData12_9.s

        'Platte in x-richtung
        oeseObj = Draw3Dobjects.PlaSurProj(6, P, P(6).y - P(0).y, Tekla.Structures.Model.Position.DepthEnum.FRONT, Tekla.Structures.Model.Position.RotationEnum.TOP)
        obj = TryCast(oeseObj, Tekla.Structures.Model.ContourPlate)
        If Not obj Is Nothing Then
            ' Depth BEHIND lays the s thickness on the other side of the outline plane, and Modify
            ' applies the changed position to the model object.
            obj.Position.Depth = Tekla.Structures.Model.Position.DepthEnum.BEHIND
            obj.Modify()
        End If
        objList.Add(obj)

        ' The transform acts on every object in objList, including any the caller put there before
        ' this call. Manual insertion turns the eye upside down about X and lowers it by w + y;
        ' otherwise it is raised by w + y.
        If LiKipp = 1 Then
            If ManualInsert <> 0 Then
                TransformObjFuncs.RotateObjectsAboutX(objList, Math.PI)
                TransformObjFuncs.MoveObjects(objList, 0, 0, -(TypeData12_9.w + TypeData12_9.y))
            Else
                TransformObjFuncs.MoveObjects(objList, 0, 0, TypeData12_9.w + TypeData12_9.y)
            End If
        End If

    End Sub

#End Region

End Module
