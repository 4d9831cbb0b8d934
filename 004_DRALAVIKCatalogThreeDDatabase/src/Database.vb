' Provides a database layer that turns catalog article numbers into table names and SQL queries,
' and maps codes inside those numbers to values. The string constants name registry values under
' one root key. The abstract class owns one shared connection, opened in its constructor through
' the factory methods that subclasses must supply. strLiTyp classifies an article number,
' TableName prefixes that class, and strSqlSelect builds the lookup query. Dbok runs one such
' query to test that the connection works. EPart3DdataDB is the error raised for pipe codes that
' have no mapping.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic



Imports DRALAVIK.Utilities.Logging
Imports System.Reflection

Partial Public Module Database


    ''' <summary>
    ''' Registry key under which the value names below are stored.
    ''' </summary>
    Public Const ROOT_CATALOG_KEY As String = "Software\DRALAVIK\3DCatalog"
    Public Const USER_REG_VALUE_NAME As String = "User"
    Public Const Password_REG_VALUE_NAME As String = "Password"
    Public Const Database_REG_VALUE_NAME As String = "Database"
    Public Const IsEmbeddedServer_REG_VALUE_NAME As String = "IsEmbeddedServer"
    Public Const ServerName_REG_VALUE_NAME As String = "ServerName"
    Public Const Port_REG_VALUE_NAME As String = "Port"

    ''' <summary>
    ''' Exception for catalog lookup errors, such as an unknown pipe code in GetLiRohrDMFromClampNo.
    ''' </summary>
    Public Class EPart3DdataDB
        Inherits Exception
        Public Sub New(ByVal ErrMsg As String)
            MyBase.New(ErrMsg)
        End Sub

        ''' <summary>
        ''' Wraps the base text in a prefix and quotes, so a message of x is read back as
        ''' EPart3DdataDB: "x".
        ''' </summary>
        Public Overrides ReadOnly Property Message() As String
            Get
                Return "EPart3DdataDB: """ + MyBase.Message + """"
            End Get
        End Property


    End Class

    Partial Public MustInherit Class CustomPart3DdataDB
        ''' <summary>
        ''' Only consulted by strLiTyp, where "2010" turns off some branches; the public constructor
        ''' always overwrites this default.
        ''' </summary>
        Private m_CatalogVersion As String = "2020"

        Protected Friend m_conn As System.Data.Common.DbConnection

        ''' <summary>
        ''' Being private, this forces every subclass through the constructor that sets the catalog
        ''' version and opens the connection.
        ''' </summary>
        Private Sub New()
        End Sub

        Public ReadOnly Property CatalogVersion() As String
            Get
                Return m_CatalogVersion
            End Get
        End Property

        ''' <summary>
        ''' InitBeforeCreateDbConnection runs before CreateDbConnection, and both run inside this
        ''' base constructor, before any derived constructor body. A failure in creating or opening
        ''' the connection is logged and not rethrown, so the object is still built, and m_conn may
        ''' be Nothing or left closed.
        ''' </summary>
        Protected Friend Sub New(ByVal CurrentCatalog As String)
            m_CatalogVersion = CurrentCatalog
            InitBeforeCreateDbConnection()
            Try
                m_conn = CreateDbConnection()
                m_conn.Open()
            Catch ex As Exception
                Logger.ShowExceptionMessage("CustomPart3DdataDB.New() :", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Returns 0 when the probe query builds, executes and reads without error. Otherwise it
        ''' returns the last stage marker reached: -2 if building the SQL, the command or the reader
        ''' fails, and -3 if the failure comes after the reader exists. The probe number resolves
        ''' through strLiTyp to table TYP11, because prefix "11" matches no branch.
        ''' </summary>
        Public Function Dbok() As Integer

            Dim i As Integer = -1
            Dim strSQL As String

            Try
                i = -2

                strSQL = strSqlSelect("112115")


                Using objCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSQL)
                    Using dr As System.Data.Common.DbDataReader = CreateDbDataReader(objCommand)
                        i = -3
                        dr.Read()
                    End Using
                End Using
                i = -4


                i = 0
            Catch ex As Exception
                Logger.ShowExceptionMessage(ex)
            End Try
            Return i
        End Function

        ''' <summary>
        ''' Boolean literals for SQL text; subclasses override them where their dialect differs.
        ''' </summary>
        Public Overridable Function SqlTrue() As String
            Return "1"
        End Function
        Public Overridable Function SqlFalse() As String
            Return "0"
        End Function

        ''' <summary>
        ''' Returns Nothing when the subclass factory gives none; otherwise the adapter uses the
        ''' given command as its SelectCommand. The function name serves as the return variable.
        ''' </summary>
        Public Function CreateDataAdapter(ByVal objCommand As System.Data.Common.DbCommand) As System.Data.Common.DbDataAdapter


            CreateDataAdapter = InternalCreateDataAdapter()
            If CreateDataAdapter Is Nothing Then
                Return Nothing
            End If
            CreateDataAdapter.SelectCommand = objCommand
        End Function

        ''' <summary>
        ''' The caller owns the returned reader and must dispose it. The command's connection must
        ''' already be open.
        ''' </summary>
        Public Function CreateDbDataReader(ByVal objCommand As System.Data.Common.DbCommand) As System.Data.Common.DbDataReader

            CreateDbDataReader = objCommand.ExecuteReader
        End Function
        ''' <summary>
        ''' Maps a DBNull column to the integer 0; other values are returned as read.
        ''' </summary>
        Private Function Value(ByVal dr As System.Data.Common.DbDataReader, ByVal key As String) As Object
            If Not IsDBNull(dr(key)) Then
                Return dr(key)
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Looks up characters 3 and 4 (1-based) of the article number, so "1205xx" gives "05" and
        ''' returns 48.3. Codes absent from the table, such as "12" or "15", throw EPart3DdataDB
        ''' naming this method and the code. So does a string shorter than four characters, since
        ''' Mid then yields a partial code.
        ''' </summary>
        Public Function GetLiRohrDMFromClampNo(ByVal strLiArtikel As String) As Double
            Dim strRohrNr As String
            GetLiRohrDMFromClampNo = 0d
            strRohrNr = VB.Mid(strLiArtikel, 3, 2)
            Select Case strRohrNr
                Case "01" : Return 21.3
                Case "02" : Return 26.9
                Case "03" : Return 33.7
                Case "04" : Return 42.4
                Case "05" : Return 48.3
                Case "06" : Return 60.3
                Case "07" : Return 73
                Case "08" : Return 76.1
                Case "09" : Return 88.9
                Case "10" : Return 108
                Case "11" : Return 114.3
                Case "13" : Return 133
                Case "14" : Return 139.7
                Case "16" : Return 159
                Case "17" : Return 168.3
                Case "19" : Return 193.7
                Case "22" : Return 219.1
                Case "24" : Return 244.5
                Case "26" : Return 267
                Case "27" : Return 273
                Case "32" : Return 323.9
                Case "36" : Return 355.6
                Case "37" : Return 368
                Case "38" : Return 377
                Case "41" : Return 406.4
                Case "42" : Return 419
                Case "46" : Return 457.2
                Case "51" : Return 508
                Case "56" : Return 558.8
                Case "61" : Return 609.6
                Case "66" : Return 660.4
                Case "71" : Return 711.2
                Case "76" : Return 762
                Case "81" : Return 812.8
                Case "86" : Return 864
                Case "91" : Return 914.4
                Case "97" : Return 965
                Case "T0" : Return 1016
                Case "T1" : Return 1067
                Case "T2" : Return 1118
                Case "T3" : Return 1168
                Case "T4" : Return 1219
                ' Every listed case returns directly, so reaching here means the code is not
                ' mapped.
                Case Else
                    Dim MyMethodBase As MethodBase
                    MyMethodBase = MethodBase.GetCurrentMethod()
                    Throw New EPart3DdataDB(String.Format("Function {0}: RohrId {1} Not Defined", MyMethodBase.Name, strRohrNr))
            End Select
        End Function

#Region "Logische Typen"

        ''' <summary>
        ''' Starts from the first two characters; the first matching branch wins, so the order of
        ''' the branches matters. A "-IP" suffix overrides every prefix. Prefixes 12, 13 and 14 all
        ''' collapse to "12" or "12_9". Prefix "29" in its _1 and _2 forms, and "70...13" getting
        ''' _OLD, apply only when CatalogVersion is not "2010". A prefix that matches nothing is
        ''' returned unchanged. Comparisons such as &lt; "3" are string comparisons, and Mid past
        ''' the end yields "".
        ''' </summary>
        Public Function strLiTyp(ByVal strArtNo As String) As String

            strLiTyp = VB.Left(strArtNo, 2)
            If VB.Right(strArtNo, 3) = "-IP" Then
                strLiTyp = "__IP"
            ElseIf (strLiTyp = "12" Or strLiTyp = "13" Or strLiTyp = "14") And VB.Mid(strArtNo, 4, 1) = "9" Then
                strLiTyp = "12_9"
            ElseIf (strLiTyp = "12" Or strLiTyp = "13" Or strLiTyp = "14") And VB.Mid(strArtNo, 4, 1) <> "9" Then
                strLiTyp = "12"
            ElseIf strLiTyp = "16" And VB.Right(strArtNo, 1) = "9" Then
                strLiTyp = strLiTyp & "_9"
            ElseIf strLiTyp = "16" And (VB.Mid(strArtNo, 5, 1) = "1" Or VB.Mid(strArtNo, 5, 1) = "5") Then
                strLiTyp = strLiTyp & "_15"
            ElseIf strLiTyp = "16" And (VB.Mid(strArtNo, 5, 1) = "2" Or VB.Mid(strArtNo, 5, 1) = "6") Then
                strLiTyp = strLiTyp & "_25"
            ElseIf strLiTyp = "19" And (VB.Mid(strArtNo, 5, 1) = "3" Or VB.Mid(strArtNo, 5, 1) = "4" Or VB.Mid(strArtNo, 5, 1) = "7" Or VB.Mid(strArtNo, 5, 1) = "8") Then
                strLiTyp = strLiTyp & "_G"
            ElseIf strLiTyp = "20" And VB.Mid(strArtNo, 4, 1) = "2" Then
                strLiTyp = strLiTyp & "2"
            ElseIf strLiTyp = "20" And VB.Mid(strArtNo, 4, 1) = "9" Then
                strLiTyp = strLiTyp & "9"
            ElseIf strLiTyp = "27" And VB.Mid(strArtNo, 4, 1) = "2" Then
                strLiTyp = strLiTyp & "_2"
            ElseIf strLiTyp = "27" And VB.Mid(strArtNo, 4, 1) = "9" Then
                strLiTyp = strLiTyp & "_9"
            ElseIf strLiTyp = "29" And Not (VB.Mid(strArtNo, 4, 1) = "9") And (VB.Mid(strArtNo, 5, 1) = "1" Or VB.Mid(strArtNo, 5, 1) = "5") And CatalogVersion <> "2010" Then
                strLiTyp = strLiTyp & "_1"
            ElseIf strLiTyp = "29" And Not (VB.Mid(strArtNo, 4, 1) = "9") And (VB.Mid(strArtNo, 5, 1) = "2" Or VB.Mid(strArtNo, 5, 1) = "6") And CatalogVersion <> "2010" Then
                strLiTyp = strLiTyp & "_2"
            ElseIf strLiTyp = "29" And VB.Mid(strArtNo, 4, 1) = "9" Then
                strLiTyp = strLiTyp & "_9"
            ElseIf strLiTyp = "41" And VB.Mid(strArtNo, 6, 1) < "3" Then
                strLiTyp = strLiTyp & "_1"
            ElseIf strLiTyp = "41" And VB.Mid(strArtNo, 6, 1) >= "3" Then
                strLiTyp = strLiTyp & "_3"
            ElseIf strLiTyp = "42" And VB.Mid(strArtNo, 3, 2) = "00" Then
                strLiTyp = strLiTyp & "00"
            ElseIf strLiTyp = "42" And VB.Mid(strArtNo, 5, 2) = "17" Then
                strLiTyp = strLiTyp & "_17"
            ElseIf strLiTyp = "44" And VB.Mid(strArtNo, 5, 1) = "5" Then
                strLiTyp = strLiTyp & "_5"

            ElseIf strLiTyp = "49" And VB.Mid(strArtNo, 5, 2) < "10" Then
                strLiTyp = strLiTyp & "_0"
            ElseIf strLiTyp = "49" And VB.Mid(strArtNo, 6, 1) < "3" Then
                strLiTyp = strLiTyp & "_1"
            ElseIf strLiTyp = "49" And VB.Mid(strArtNo, 6, 1) >= "3" Then
                strLiTyp = strLiTyp & "_2"
            ElseIf (strLiTyp = "41" And VB.Mid(strArtNo, 5, 2) = "17") Or _
                    (strLiTyp = "53") Or _
                    (strLiTyp = "54") Or _
                    (strLiTyp = "57") Then

                ' Appends the last two characters, so "531234" becomes "53_34".
                strLiTyp = strLiTyp & "_" & VB.Right(strArtNo, 2)

            ElseIf (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "11") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "21") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "51") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "61") Then
                strLiTyp = strLiTyp & "_11"
            ElseIf (strLiTyp = "79" And VB.Right(strArtNo, 1) = "5") Then
                strLiTyp = strLiTyp & "_15"
            ElseIf (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "19") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "29") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "59") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "69") Then
                strLiTyp = strLiTyp & "_19"
            ElseIf (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "17") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "27") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "57") Or _
                    (strLiTyp = "79" And VB.Mid(strArtNo, 5, 2) = "67") Then
                strLiTyp = strLiTyp & "_17"
            ElseIf (strLiTyp = "79" And VB.Right(strArtNo, 1) = "6") Then
                strLiTyp = strLiTyp & "_26"
            ElseIf (strLiTyp = "79" And VB.Right(strArtNo, 1) = "7") Then
                strLiTyp = strLiTyp & "_37"
            ElseIf (strLiTyp = "79" And (VB.Mid(strArtNo, 5, 2) = "34" Or _
                                    VB.Mid(strArtNo, 5, 2) = "39" Or _
                                    VB.Mid(strArtNo, 5, 2) = "84" Or _
                                    VB.Mid(strArtNo, 5, 2) = "89")) Then
                                        strLiTyp = strLiTyp & "_34_39"

            ElseIf strLiTyp = "44..5." And VB.Mid(strArtNo, 5, 1) = "5" Then
                strLiTyp = strLiTyp & "_5"
            ElseIf strLiTyp = "58" And (VB.Mid(strArtNo, 6, 1) = "1" Or VB.Mid(strArtNo, 6, 1) = "2") Then
                strLiTyp = strLiTyp & "_12"
            ElseIf strLiTyp = "58" Then
                strLiTyp = strLiTyp & "_3456"
            ElseIf strLiTyp = "66" Or strLiTyp = "67" Then
                strLiTyp = "65"
            ElseIf strLiTyp = "70" And VB.Mid(strArtNo, 5, 2) = "13" Then
                If CatalogVersion <> "2010" Then strLiTyp = strLiTyp & "_OLD"
            ElseIf strLiTyp = "76" And VB.Mid(strArtNo, 3, 2) = "00" Then
                'IGES Bezeichnung kann
                'für 7600 oder f. 76xx Artikel verwendet werden
                strLiTyp = strLiTyp & "0"
            ElseIf strLiTyp = "76" Then
                strLiTyp = strLiTyp & "1"
            End If

        End Function
#End Region


        ''' <summary>
        ''' Table names are "TYP" plus the type class, so "1290" gives TYP12_9.
        ''' </summary>
        Public Function TableName(ByVal strArtNo As String) As String
            TableName = "TYP" & strLiTyp(strArtNo)
        End Function


        ''' <summary>
        ''' Single quotes in the article number are doubled so that it stays one SQL string literal:
        ''' 12'3 becomes '12''3'. The table name comes from strLiTyp and is inserted without
        ''' quoting.
        ''' </summary>
        Public Function strSqlSelect(ByVal strArtNo As String) As String

            strSqlSelect = "SELECT * FROM " & TableName(strArtNo) & " WHERE (TypNr = '" & Replace(strArtNo, "'", "''") & "')"
        End Function

        ''' <summary>
        ''' Subclasses supply this as their dialect-specific ordering text.
        ''' </summary>
        Public MustOverride ReadOnly Property order_by_TypNr() As String

        ''' <summary>
        ''' Subclasses override this for dialects that round differently; the default wraps the
        ''' expression in FLOOR.
        ''' </summary>
        Public Overridable Function SqlRound(ByVal s As String) As String
            'Cast (x as int (on sql server)
            Return "FLOOR( " & s & ")"
        End Function

        ''' <summary>
        ''' Called once from the constructor; the base class opens the connection it returns and
        ''' keeps it in m_conn.
        ''' </summary>
        Public MustOverride Function CreateDbConnection() As System.Data.Common.DbConnection

        ''' <summary>
        ''' Used by Dbok to wrap the query text in a command for the subclass's provider.
        ''' </summary>
        Public MustOverride Function CreateDbCommandObject(ByVal strSQL As String) As System.Data.Common.DbCommand

        ''' <summary>
        ''' May return Nothing, which CreateDataAdapter passes on to its caller.
        ''' </summary>
        Public MustOverride Function InternalCreateDataAdapter() As System.Data.Common.DbDataAdapter

        ''' <summary>
        ''' Hook that runs before the connection is created, while the derived constructor has not
        ''' yet run.
        ''' </summary>
        Public MustOverride Sub InitBeforeCreateDbConnection()

    End Class
End Module
