Imports DRALAVIK.Catalog.ThreeD.Database.Database
Imports Tekla.Structures.Geometry3d
Imports Xunit

''' <summary>
''' These tests insert plug-ins through HostModel and compare what they build with the rows of
''' catalogue 2020.
''' </summary>
Public Class CatalogPluginTests
    Private Shared Function Db() As CustomPart3DdataDB
        Return modVelvavex4TsDb.DimDataDb("2020")
    End Function

    <Fact>
    Public Sub HostRunBuildsTheSolidsOfTheRow()
        Dim row = Db().LiDB_GetType21("212215")
        ' The component goes in at x 1000 with E 500, so the expected points come from that x,
        ' that E and the row of the same part number.
        Dim made = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_21", New Point(1000, 0, 0), "Catalog", "2020", "partno", "212215", "edim", 500.0)

        ' Insert lists the component first, ahead of the objects it created.
        Assert.Equal("Component", made(0)("kind"))
        ' The rod of diameter a runs down from x over B + h; its continuation down to -x - E.
        Dim rod = made.Single(Function(o) o("kind") = "Beam")
        Assert.Equal("D" & row.a, HostModel.Profile(rod))
        Assert.Equal({1000.0, 0, row.x}, HostModel.Points(rod)(0))
        ' The rod starts at the row's height x and runs down by B + h, along the vertical through
        ' the insertion point.
        Assert.Equal({1000.0, 0, row.x - row.B - row.h}, HostModel.Points(rod)(1))
        Dim rest = made.Single(Function(o) o("kind") = "BooleanPart")
        Assert.Equal("BOOLEAN_ADD", rest("type"))
        ' The continuation is a boolean add, so it joins the rod's part; its end at -x - 500 uses
        ' the E passed in.
        Assert.Equal({1000.0, 0, -row.x - 500}, HostModel.Points(rest)(1))
    End Sub

    <Fact>
    Public Sub EveryPieceIsAddedToTheFirstPart()
        ' The clamp's strap, its turned copy and the four bolts.
        Dim made = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_45", New Point(0, 0, 0), "Catalog", "2020", "partno", "451115")
        Dim strap = made.Single(Function(o) o("kind") = "PolyBeam")
        Dim pieces = made.Where(Function(o) o("kind") = "BooleanPart").ToList()
        Assert.Equal(5, pieces.Count)
        ' Each of the five boolean parts has the strap's id as its father, so the turned copy and
        ' all four bolts join that one strap.
        Assert.All(pieces, Sub(o) Assert.Equal(strap("id"), o("father")))
    End Sub

    <Fact>
    Public Sub BoltsSitAtTheFourCorners()
        ' The four bolts of diameter c sit at the four corners.
        Dim row = Db().LiDB_GetType53_29("531129")
        Dim parts = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_53", New Point(0, 0, 0), "Catalog", "2020", "partno", "531129").Where(Function(o) o("kind") = "BooleanPart").ToList()
        Dim bolts = parts.Where(Function(o) HostModel.Profile(o) = "D" & row.c)
        ' The bolts are picked by profile "D" plus c. Four distinct first points, compared as
        ' strings, mean no two bolts share a corner.
        Assert.Equal(4, bolts.Select(Function(o) String.Join(",", HostModel.Points(o)(0))).Distinct().Count())
        ' The two pins of diameter D1, one at each end, lie at one height.
        Assert.Single(parts.Where(Function(o) HostModel.Profile(o) = "D" & row.D1).Select(Function(o) HostModel.Points(o)(0)(2)).Distinct())
    End Sub

    <Fact>
    Public Sub BottomConnectionIsBuiltOnlyWhenAsked()
        Dim withCon = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_202", New Point(0, 0, 0), "Catalog", "2020", "partno", "202215", "edim", 400.0, "WithBottomCon", 1)
        ' Insert writes the whole number 0 or 1 through its Integer branch, so WithBottomCon
        ' reaches the plug-in as an integer attribute.
        Dim without = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_202", New Point(0, 0, 0), "Catalog", "2020", "partno", "202215", "edim", 400.0, "WithBottomCon", 0)
        ' The lower pin and shaft are left out.
        Assert.Equal(withCon.Count - 2, without.Count)
    End Sub

    <Fact>
    Public Sub MissingPartNumberInsertsNothing()
        Dim console As New IO.StringWriter()
        Dim out = System.Console.Out
        ' Console output is captured so the plug-in's message can be checked; Finally puts the
        ' real writer back even if an assertion throws.
        System.Console.SetOut(console)
        Try
            ' Insert returns an empty list either when Insert fails or when no object with a new
            ' id was added.
            Assert.Empty(HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_21", New Point(0, 0, 0), "Catalog", "2020", "partno", "219999"))
        Finally
            System.Console.SetOut(out)
        End Try
        Assert.Contains("Part 219999 Not Found", console.ToString())
    End Sub

    <Fact>
    Public Sub NewPartTakesTheFirstRowOfItsType()
        Dim data As New StructuresBaseDataPartNoEdimBlockPos With {.PartNo = "", .Catalog = "2010"}
        Dim plugin As New DralavikCatalogPartType11(data)
        ' Catalogue 2020, the first part number of TYPE11, its lowest E and block position.
        Assert.Equal("2020", data.Catalog)
        Assert.Equal("112115", data.PartNo)
        Assert.Equal(Db().LiDB_GetType11("112115").e, data.dEdim)
        ' The constructor changes the data object it is given, so the catalogue, part number, E
        ' and block position are checked on that object.
        Assert.Equal(0.0, data.dBlockPos)
    End Sub

    <Fact>
    Public Sub UnsetEAndBlockPositionComeFromTheRow()
        ' Integer.MinValue marks E, block position and manual insert as unset; CheckValues fills
        ' them from the row: E of the part, block position 0 and ManualInsert 1.
        Dim data As New StructuresBaseDataPartNoEdimBlockPos With {.PartNo = "212215", .Catalog = "2020", .dEdim = Integer.MinValue, .dBlockPos = Integer.MinValue, .ManualInsert = Integer.MinValue}
        Dim plugin As New DralavikCatalogPartType21(data)
        Assert.True(plugin.CheckValues())
        Assert.Equal(Db().LiDB_GetType21("212215").e, data.dEdim)
        Assert.Equal(0.0, data.dBlockPos)
        Assert.Equal(1, data.ManualInsert)
    End Sub

    <Fact>
    Public Sub CheckValuesRefusesAMissingPartNumberAndAForeignCatalogue()
        Dim unset As New StructuresBaseDataPartNoEdimBlockPos With {.PartNo = "212215", .Catalog = "2020", .dEdim = 500}
        Dim plugin As New DralavikCatalogPartType21(unset)
        ' The part number is cleared only after construction, because the constructor fills in the
        ' first row for an empty part number, as the test above shows.
        unset.PartNo = ""
        Assert.False(plugin.CheckValues())

        ' Plug-in 16 builds catalogue 2010 parts only.
        Dim data As New StructuresBaseDataPartNoEdimBlockPos With {.PartNo = "162215", .Catalog = "2020", .dEdim = 500, .dBlockPos = 0}
        Assert.False(New DralavikCatalogPartType16(data).CheckValues())
        data.Catalog = "2010"
        ' The same data now passes, and the catalogue is the only value that changed.
        Assert.True(New DralavikCatalogPartType16(data).CheckValues())
    End Sub

    <Fact>
    Public Sub ExtensionNumberBuildsPipeBetweenFlanges()
        ' "...915" is the extension: a pipe of diameter a between two flanges of thickness s.
        Dim row = Db().LiDB_GetType29_9("292915")
        Dim made = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_29_1", New Point(0, 0, 0), "Catalog", "2020", "partno", "292915", "edim", 500.0)
        ' made(1) is the first object after the component: the pipe of diameter a.
        Assert.Equal("D" & row.a, HostModel.Profile(made(1)))
        ' The pipe starts at height s, which is on top of the lower flange.
        Assert.Equal({0.0, 0, row.s}, HostModel.Points(made(1))(0))
        ' Exactly two objects have the flange profile "BL" plus s.
        Assert.Equal(2, made.Skip(1).Where(Function(o) HostModel.Profile(o) = "BL" & row.s).Count())

        ' Any other number builds the spring support from its own row.
        Dim support = HostModel.Insert("DRALAVIK_CATALOG_PART__TYPE_29_1", New Point(0, 0, 0), "Catalog", "2020", "partno", "292215")
        Assert.NotEmpty(support)
        ' The component is excluded first because it has no profile field and Profile would throw;
        ' the short-circuit AndAlso also reads points only for objects that match the pipe's
        ' profile.
        Assert.DoesNotContain(support, Function(o) o("kind") <> "Component" AndAlso HostModel.Profile(o) = "D" & row.a AndAlso HostModel.Points(o)(0)(2) = row.s)
    End Sub
End Class
