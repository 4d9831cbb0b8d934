Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Firebird
Imports Xunit

' The program opens its catalogue from one thread; GetInstance is not made for more.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs against build/catalog.fdb, which setup.sh builds from sql/catalog.sql.</summary>
Public Class CatalogDatabaseTests
    Private Shared ReadOnly Property Db As CustomPart3DdataDB
        Get
            Return Firebird3DdataDB.GetInstance("2020")
        End Get
    End Property

    <Fact>
    Public Sub ConnectionProbeSucceeds()
        Assert.Equal(0, Db.Dbok())
    End Sub

    <Fact>
    Public Sub TypeRowIsRead()
        Dim row = Db.LiDB_GetType11("112215")
        Assert.Equal("112215", row.TypNr)
        Assert.Equal(450.0, row.e)
        Assert.Equal("", row.CAT_IMPERIAL)
    End Sub

    <Fact>
    Public Sub MissingPartThrowsWithItsNumber()
        Dim ex = Assert.Throws(Of EPart3DdataDB)(Function() Db.LiDB_GetType11("119999"))
        Assert.Contains("119999", ex.Message)
        Dim ex30 = Assert.Throws(Of EPart3DdataDB)(Function() Db.LiDB_GetType30("309999"))
        Assert.Contains("309999", ex30.Message)
        Assert.Contains("TYP30", ex30.Message)
    End Sub

    <Fact>
    Public Sub TypeNoListGivesBlockPositionAndERanges()
        Dim list As Object(,) = Db.LiDB_GetTypeNoList("TYPE11", "TYP11", True, True, False)
        Assert.Equal("112115", list(0, 0))
        Assert.Equal("112215", list(0, 1))
        ' The fourth character 2 gives a travel of 150: block position 0 .. 150, E from e up.
        Assert.Equal(0, CInt(list(1, 1)))
        Assert.Equal(150.0, CDbl(list(2, 1)))
        Assert.Equal(450.0, CDbl(list(3, 1)))
        Assert.Equal(600.0, CDbl(list(4, 1)))
        Assert.Null(list(5, 1))
    End Sub

    <Fact>
    Public Sub TypeNoListOverTablesJoinsTheirNumbers()
        Dim list As Object(,) = Db.LiDB_GetTypeNoList("TYPE12, 13 & 14", "TYP12, TYP12_9", True, True, False)
        Dim numbers = Enumerable.Range(0, UBound(list, 2) + 1).Select(Function(i) CStr(list(0, i))).ToList()
        Assert.Equal({"122215", "122915", "133315", "133915", "142915"}, numbers)
    End Sub

    <Fact>
    Public Sub TypeNoListWithLdimGivesLengthRange()
        Dim list As Object(,) = Db.LiDB_GetTypeNoList("TYPE79..15", "TYP79_15", True, True, True)
        ' L runs from a third of the smallest Lmax to the largest: 2000 / 3 rounded down.
        Assert.Equal(666.0, CDbl(list(5, 0)))
        Assert.Equal(2000.0, CDbl(list(6, 0)))
        ' Only rows whose Lmax reaches the given L are listed.
        Dim longer As Object(,) = Db.LiDB_GetTypeNoList("TYPE79..15", "TYP79_15", True, True, True, 2200)
        Assert.Equal(0, UBound(longer, 2))
        Assert.Equal("793225", longer(0, 0))
    End Sub

    <Fact>
    Public Sub FractionalWidthIsReadInAnyCulture()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' The narrowest row at least 350.5 wide.
            Assert.Equal(400.0, Db.LiDB_GetType78("781115", 350.5).B)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
