' Builds one flat contour plate for an article, inserts it into the model and appends it to the
' caller's list. Li41 picks one of two outlines from the sixth character of the article number.
' Each variant reads its dimensions from the catalog database through DimDataDb and computes
' corner points in x/z at y = -t/2. It resolves two corners with calc_schnittpunkte and adds arc
' chamfers so that part of the outline is curved. Both variants take class and material from the
' shared PropClass and PropMaterial values, and build the profile name from
' DRALAVIK_CP_ProfileNameStart plus the rounded thickness.
Option Strict Off
Option Explicit On

Imports Tekla.Structures.Geometry3d
Imports Tekla.Structures.Model
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.DataStructures

Module LiType41

    Sub Li41(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        ' The sixth character is compared as a string, not as a number. An article whose sixth
        ' character is "0", "1" or "2" takes the Li41_1 outline, while "3" and anything sorting
        ' after it takes Li41_3.
        If Mid$(strLiArtikel, 6, 1) < "3" Then
            Li41_1(strCatalog, strLiArtikel, objs)
        Else
            Li41_3(strCatalog, strLiArtikel, objs)
        End If
    End Sub


    ''' <summary>
    ''' Outline with a straight bottom and a top closed by an arc: a rectangle a wide and g high
    ''' whose bottom edge sits at z = -h, joined through two side points to an apex at (0, c).
    ''' </summary>
    Sub Li41_1(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Corner(15) As TypeDefs.Vector
        Dim obj(5) As ModelObject
        Dim values(2) As Double
        Dim counter As Integer

        Dim ContourObjectMasterPlate As ContourPlate
        Dim ContourCorner0 As ContourPoint
        Dim ContourCorner1 As ContourPoint
        Dim ContourCorner2 As ContourPoint
        Dim ContourCorner3 As ContourPoint
        Dim ContourCorner4 As ContourPoint
        Dim ContourCorner5 As ContourPoint
        Dim ContourCorner6 As ContourPoint

        Dim LiLength As Integer
        Dim ALength As Double
        Dim B As Double
        Dim RPlate1 As Double
        Dim t As Double
        Dim G As Double
        Dim k As Double

        LiLength = 6
        ' The record fields are read into renamed locals (a to ALength, g to B, r to RPlate1, h to
        ' G, c to k), and the rest of the method uses only the local names.
        Dim Li41 As TYPE41_1 = DimDataDb(strCatalog).LiDB_GetType41_1(strLiArtikel)
        ALength = Li41.a
        B = Li41.g
        RPlate1 = Li41.r
        G = Li41.h
        k = Li41.c
        t = Li41.t

        ' Worked example with a = 100, h = 20 and g = 10, in x/z: Corner(2) = (-50, -20) and
        ' Corner(3) = (50, -20). After the lift below, Corner(1) = (-50, -10) and Corner(4) = (50,
        ' -10).
        Corner(2).x = -ALength / 2
        Corner(2).y = -t / 2
        Corner(2).z = -G
        Corner(3) = Corner(2)
        Corner(3).x = Corner(3).x + ALength

        Corner(1) = Corner(2)
        Corner(1).z = Corner(1).z + B
        Corner(4) = Corner(3)
        Corner(4).z = Corner(4).z + B

        Corner(10).x = 0
        Corner(10).y = Corner(2).y
        ' Reference point for both calc_schnittpunkte calls, placed r below the apex Corner(6), so
        ' it lies exactly r away from the apex.
        Corner(10).z = k - RPlate1
        ' calc_schnittpunkte receives only x and z and writes its two results into Corner(8) and
        ' Corner(9). The candidate with the smaller x is kept as the left-hand point Corner(0),
        ' and its y is set explicitly because the call does not supply one.
        calc_schnittpunkte(Corner(1).x, Corner(1).z, Corner(10).x, Corner(10).z, RPlate1, Corner(8).x, Corner(9).x, Corner(8).z, Corner(9).z)
        If Corner(8).x < Corner(9).x Then
            Corner(0) = Corner(8)
            Corner(0).y = Corner(1).y
        Else
            Corner(0) = Corner(9)
            Corner(0).y = Corner(1).y
        End If

        ' Same call from the right-hand corner Corner(4), but here the candidate with the larger x
        ' becomes Corner(5). Corner(8) and Corner(9) are overwritten, so Corner(0) must be taken
        ' out of them before this line.
        calc_schnittpunkte(Corner(4).x, Corner(4).z, Corner(10).x, Corner(10).z, RPlate1, Corner(8).x, Corner(9).x, Corner(8).z, Corner(9).z)
        If Corner(8).x > Corner(9).x Then
            Corner(5) = Corner(8)
            Corner(5).y = Corner(1).y
        Else
            Corner(5) = Corner(9)
            Corner(5).y = Corner(1).y
        End If

        ' Apex of the outline. Its CHAMFER_ARC_POINT of radius r below makes the edge from
        ' Corner(5) over Corner(6) to Corner(0) an arc instead of two straight segments.
        Corner(6).x = 0
        Corner(6).y = Corner(0).y
        Corner(6).z = k

        For counter = 0 To LiLength - 2
        Next

        'Create Contourpoints and assign theses to contour plate
        ContourCorner0 = New ContourPoint(New Point(Corner(0).x, Corner(0).y, Corner(0).z), Nothing)
        ContourCorner1 = New ContourPoint(New Point(Corner(1).x, Corner(1).y, Corner(1).z), Nothing)
        ContourCorner2 = New ContourPoint(New Point(Corner(2).x, Corner(2).y, Corner(2).z), Nothing)
        ContourCorner3 = New ContourPoint(New Point(Corner(3).x, Corner(3).y, Corner(3).z), Nothing)
        ContourCorner4 = New ContourPoint(New Point(Corner(4).x, Corner(4).y, Corner(4).z), Nothing)
        ContourCorner5 = New ContourPoint(New Point(Corner(5).x, Corner(5).y, Corner(5).z), Nothing)
        ContourCorner6 = New ContourPoint(New Point(Corner(6).x, Corner(6).y, Corner(6).z), New Chamfer(RPlate1, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))

        ' Points are added in index order, so the outline runs from the left side point down the
        ' left edge, along the bottom, up the right edge, and over the arc back to the start.
        ' Reordering these calls changes the shape.
        ContourObjectMasterPlate = New ContourPlate()
        ContourObjectMasterPlate.AddContourPoint(ContourCorner0)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner1)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner2)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner3)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner4)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner5)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner6)
        ContourObjectMasterPlate.Class = PropClass
        ' Math.Round uses banker's rounding, so t = 7.6 gives the suffix "8" but t = 2.5 gives
        ' "2".
        ContourObjectMasterPlate.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Round(t).ToString()
        ContourObjectMasterPlate.Material.MaterialString = PropMaterial
        ContourObjectMasterPlate.Position.Rotation = Position.RotationEnum.TOP
        ContourObjectMasterPlate.Position.Depth = Position.DepthEnum.MIDDLE
        ' Insert places the plate in the model before it is handed to the caller through objs.
        ContourObjectMasterPlate.Insert()
        objs.Add(ContourObjectMasterPlate)
    End Sub


    ''' <summary>
    ''' Outline bounded by two arcs: an outer arc of radius RA between the angles a1 and a2, and an
    ''' inner arc built with R1 around a reference point at (-r, r + e + g).
    ''' </summary>
    Sub Li41_3(ByVal strCatalog As String, ByVal strLiArtikel As String, ByVal objs As List(Of ModelObject))
        Dim Corner(15) As TypeDefs.Vector
        Dim obj(4) As ModelObject
        Dim values(2) As Double

        Dim ContourObjectMasterPlate As ContourPlate
        Dim ContourCorner0 As ContourPoint
        Dim ContourCorner1 As ContourPoint
        Dim ContourCorner2 As ContourPoint
        Dim ContourCorner3 As ContourPoint
        Dim ContourCorner4 As ContourPoint
        Dim ContourCorner5 As ContourPoint
        Dim ContourCorner6 As ContourPoint

        Dim LiLength As Integer
        Dim RA As Double
        Dim Ra1 As Double
        Dim Ra2 As Double
        Dim R1 As Double
        Dim t As Double
        Dim e As Double
        Dim G As Double
        Dim r As Double

        LiLength = 6
        Dim Li43 As TYPE41_3 = DimDataDb(strCatalog).LiDB_GetType41_3(strLiArtikel)

        ' The catalog angles are in degrees and are converted to radians for Math.Cos and
        ' Math.Sin.
        Ra1 = Li43.a1 * Math.PI / 180
        Ra2 = Li43.a2 * Math.PI / 180
        RA = Li43.RA
        R1 = Li43.R1
        e = Li43.e
        G = Li43.g
        t = Li43.t
        r = Li43.r

        ' Points on the circle of radius RA, with the angle measured from the negative x axis. For
        ' example, a1 = 30° gives Corner(1) = (-0.866·RA, 0.5·RA) in x/z.
        Corner(1).x = RA * Math.Cos((Math.PI) - Ra1)
        Corner(1).y = -t / 2
        Corner(1).z = RA * Math.Sin(Math.PI - Ra1)
        Corner(2).x = RA * Math.Cos((Math.PI) - Ra2)
        Corner(2).y = Corner(1).y
        Corner(2).z = RA * Math.Sin(Math.PI - Ra2)
        ' Corner(5) lies on the same ray as Corner(1) but 10 units further out, which gives the
        ' short radial edge that closes the outline.
        Corner(5).x = (RA + 10) * Math.Cos((Math.PI) - Ra1)
        Corner(5).y = Corner(2).y
        Corner(5).z = (RA + 10) * Math.Sin(Math.PI - Ra1)


        Corner(10).x = -r
        Corner(10).y = Corner(2).y
        Corner(10).z = r + e + G

        ' Both calls use R1 around Corner(10). The smaller-x candidate from Corner(5) becomes
        ' Corner(4), and the larger-x candidate from Corner(2) becomes Corner(3). In each case y
        ' is reset because only x and z are returned.
        calc_schnittpunkte(Corner(5).x, Corner(5).z, Corner(10).x, Corner(10).z, R1, Corner(8).x, Corner(9).x, Corner(8).z, Corner(9).z)
        If Corner(8).x < Corner(9).x Then
            Corner(4) = Corner(8)
            Corner(4).y = Corner(1).y
        Else
            Corner(4) = Corner(9)
            Corner(4).y = Corner(1).y
        End If

        calc_schnittpunkte(Corner(2).x, Corner(2).z, Corner(10).x, Corner(10).z, R1, Corner(8).x, Corner(9).x, Corner(8).z, Corner(9).z)
        If Corner(8).x > Corner(9).x Then
            Corner(3) = Corner(8)
            Corner(3).y = Corner(1).y
        Else
            Corner(3) = Corner(9)
            Corner(3).y = Corner(1).y
        End If

        ' Corner(6) sits on the RA circle at the mean of the two angles, so it is the middle point
        ' of the outer arc. Corner(7) is R1 above Corner(3) and midway in x between Corner(3) and
        ' Corner(4), and serves the inner arc.
        Corner(6).x = RA * Math.Cos((Math.PI) - ((Ra2 + Ra1) / 2))
        Corner(6).y = -t / 2
        Corner(6).z = RA * Math.Sin(Math.PI - ((Ra2 + Ra1) / 2))
        Corner(7).x = (Corner(3).x + Corner(4).x) / 2
        Corner(7).y = Corner(6).y
        Corner(7).z = Corner(3).z + R1

        'Create Contourpoints and assign theses to contour plate
        ContourCorner0 = New ContourPoint(New Point(Corner(1).x, Corner(1).y, Corner(1).z), Nothing)
        ' Each ContourCornerN holds Corner(N+1), not Corner(N). So ContourCorner5 is the outer arc
        ' point and ContourCorner6 is the inner one.
        ContourCorner1 = New ContourPoint(New Point(Corner(2).x, Corner(2).y, Corner(2).z), Nothing)
        ContourCorner2 = New ContourPoint(New Point(Corner(3).x, Corner(3).y, Corner(3).z), Nothing)
        ContourCorner3 = New ContourPoint(New Point(Corner(4).x, Corner(4).y, Corner(4).z), Nothing)
        ContourCorner4 = New ContourPoint(New Point(Corner(5).x, Corner(5).y, Corner(5).z), Nothing)
        ContourCorner5 = New ContourPoint(New Point(Corner(6).x, Corner(6).y, Corner(6).z), New Chamfer(R1, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))
        ContourCorner6 = New ContourPoint(New Point(Corner(7).x, Corner(7).y, Corner(7).z), New Chamfer(RA / 2, 0, Chamfer.ChamferTypeEnum.CHAMFER_ARC_POINT))

        ContourObjectMasterPlate = New ContourPlate()
        ' Insertion order is Corner 1, 6, 2, 3, 7, 4, 5, which puts each arc point between the two
        ' ends of its arc as CHAMFER_ARC_POINT expects. Adding them in index order would break
        ' both arcs.
        ContourObjectMasterPlate.AddContourPoint(ContourCorner0)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner5)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner1)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner2)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner6)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner3)
        ContourObjectMasterPlate.AddContourPoint(ContourCorner4)
        ContourObjectMasterPlate.Class = PropClass
        ContourObjectMasterPlate.Profile.ProfileString = DRALAVIK_CP_ProfileNameStart + Math.Round(t).ToString()
        ContourObjectMasterPlate.Material.MaterialString = PropMaterial
        ContourObjectMasterPlate.Position.Rotation = Position.RotationEnum.TOP
        ContourObjectMasterPlate.Position.Depth = Position.DepthEnum.MIDDLE
        ContourObjectMasterPlate.Insert()
        objs.Add(ContourObjectMasterPlate)

    End Sub

End Module
