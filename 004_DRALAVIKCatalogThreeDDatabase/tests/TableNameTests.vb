Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.Catalog.ThreeD.Database.Firebird
Imports Xunit

Public Class TableNameTests
    ''' <summary>
    ''' Each catalog key is passed to GetInstance, so the 2020 and 2010 cases below run against
    ''' whichever instance it returns for that key.
    ''' </summary>
    Private Shared Function Db(catalog As String) As CustomPart3DdataDB
        Return Firebird3DdataDB.GetInstance(catalog)
    End Function

    ''' <summary>
    ''' The last characters can pick the table, not just the first two: for example, 16A019 gives
    ''' 16_9 while 16A015 gives 16_15.
    ''' </summary>
    <Theory>
    <InlineData("112115", "11")>
    <InlineData("112115-IP", "__IP")>
    <InlineData("130915", "12_9")>
    <InlineData("140615", "12")>
    <InlineData("16A019", "16_9")>
    <InlineData("16A015", "16_15")>
    <InlineData("16A065", "16_25")>
    <InlineData("190635", "19_G")>
    <InlineData("200906", "209")>
    <InlineData("290016", "29_1")>
    <InlineData("290026", "29_2")>
    <InlineData("290906", "29_9")>
    <InlineData("410620", "41_1")>
    <InlineData("410604", "41_3")>
    <InlineData("420006", "4200")>
    <InlineData("490506", "49_0")>
    <InlineData("5312ab", "53_ab")>
    <InlineData("790611", "79_11")>
    <InlineData("790634", "79_34_39")>
    <InlineData("580461", "58_12")>
    <InlineData("580436", "58_3456")>
    <InlineData("670612", "65")>
    <InlineData("700613", "70_OLD")>
    <InlineData("760006", "760")>
    <InlineData("761206", "761")>
    Public Sub ArticleNumberMapsToTypeOnCatalog2020(artNo As String, typ As String)
        Assert.Equal(typ, Db("2020").strLiTyp(artNo))
    End Sub

    ''' <summary>
    ''' On catalog 2010 these numbers map to the plain family, whereas on 2020 they give 29_1, 29_2
    ''' and 70_OLD.
    ''' </summary>
    <Theory>
    <InlineData("290016", "29")>
    <InlineData("290026", "29")>
    <InlineData("700613", "70")>
    Public Sub Catalog2010KeepsOldFamilies(artNo As String, typ As String)
        Assert.Equal(typ, Db("2010").strLiTyp(artNo))
    End Sub

    <Fact>
    Public Sub TableNameAndSelectQuoteTheNumber()
        ' TableName puts TYP in front of the strLiTyp result, so 761206 maps to 761 and then to
        ' TYP761.
        Assert.Equal("TYP761", Db("2020").TableName("761206"))
        Assert.Equal("SELECT * FROM TYP11 WHERE (TypNr = '112115')", Db("2020").strSqlSelect("112115"))
        ' The quote inside 11'x is doubled, so the whole number stays inside one SQL string
        ' literal.
        Assert.Equal("SELECT * FROM TYP11 WHERE (TypNr = '11''x')", Db("2020").strSqlSelect("11'x"))
    End Sub
End Class
