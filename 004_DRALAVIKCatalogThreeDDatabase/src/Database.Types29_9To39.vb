' These functions each load the catalog data for one article number and return it as a typed
' record from DataStructures. They all start from the select text returned by strSqlSelect, get a
' command from CreateDbCommandObject and a reader from CreateDbDataReader, then copy the row's
' columns into the record's fields. CAT_METRIC, CAT_IMPERIAL and IS_NUCLEAR become an empty string
' when the column is DBNull, and the dimension columns are converted with CDbl. If no row comes
' back, an EPart3DdataDB is thrown whose message holds the method name, the article number and the
' SQL text. LiDB_GetType34 differs: it adds a length filter and scans every row for the shortest
' length that meets the requested one.
Option Explicit On

Imports System.Data
Imports System.Data.Common
Imports System.Resources

Partial Public Module Database

    Partial Public MustInherit Class CustomPart3DdataDB

        ''' <summary>
        ''' Reads only the first row the select returns, and ignores any further rows for the same
        ''' article number. The fields are set on the function's implicit return value through the
        ''' With block, so that value is what the caller gets.
        ''' </summary>
        Public Function LiDB_GetType29_9(ByVal strArtNo As String) As DataStructures.TYPE29_9
            ' The nested Using blocks dispose the reader and then the command, both when the
            ' record is filled and when the not-found exception leaves the method.
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType29_9
                            .TypNr = CStr(rdrDB("TypNr"))
                            ' The three text columns are checked for DBNull, but the numeric
                            ' columns below are not. A null dimension makes CDbl throw instead of
                            ' producing zero.
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            ' Each dimension column has to exist in the table and hold a value
                            ' CDbl can convert, or the lookup throws partway through the With
                            ' block.
                            .B = CDbl(rdrDB("B"))
                            .s = CDbl(rdrDB("s"))
                            .e = CDbl(rdrDB("e"))
                            .a = CDbl(rdrDB("a"))
                        End With
                    Else
                        ' vbCrLf is passed as argument {2}, so the SQL starts on a new line of the
                        ' message. For the article "ABC" the message reads "Function
                        ' LiDB_GetType29_9 Part ABC Not Found In DataTable", then a line break,
                        ' then " SQL " and the command text.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Follows the same single-row pattern as the other lookups. The one difference is that its
        ''' not-found message format comes from the assembly's resources instead of an inline
        ''' string.
        ''' </summary>
        Public Function LiDB_GetType30(ByVal strArtNo As String) As DataStructures.TYPE30
            ' The ResourceManager looks up resources by this base name in the executing assembly.
            ' It is created before the query runs, even though only the not-found branch uses it.
            Dim rm As New ResourceManager("Velvavex4Plant3D_V19 (2013).Resources", System.Reflection.Assembly.GetExecutingAssembly())
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType30
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .d = CDbl(rdrDB("d"))
                            .c = CDbl(rdrDB("c"))
                            .B = CDbl(rdrDB("B"))
                            .r = CDbl(rdrDB("r"))
                            .F = CDbl(rdrDB("F"))
                            .a = CDbl(rdrDB("a"))
                            .SG = CDbl(rdrDB("SG"))
                            .E_mid = CDbl(rdrDB("E_mid"))
                        End With
                    Else
                        ' The resource string fills the same four placeholders as the inline
                        ' format in the other methods: method name, article number, line break and
                        ' command text.
                        Throw New EPart3DdataDB(String.Format(rm.GetString("FunctionX0PartX1NotFoundInDataTableX2SQLX3"), Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE32. The common text columns are handled as in the other
        ''' methods, followed by nine numeric dimension columns.
        ''' </summary>
        Public Function LiDB_GetType32(ByVal strArtNo As String) As DataStructures.TYPE32
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType32
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .e = CDbl(rdrDB("e"))
                            .H1 = CDbl(rdrDB("H1"))
                            .D1 = CDbl(rdrDB("D1"))
                            .d3 = CDbl(rdrDB("d3"))
                            .r = CDbl(rdrDB("r"))
                            .k = CDbl(rdrDB("k"))
                            .R1 = CDbl(rdrDB("R1"))
                            .k1 = CDbl(rdrDB("k1"))
                            .SG = CDbl(rdrDB("SG"))
                        End With
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE33. The Lmin column is read like the other dimensions, so this
        ''' method applies no length check of its own.
        ''' </summary>
        Public Function LiDB_GetType33(ByVal strArtNo As String) As DataStructures.TYPE33
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType33
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .d = CDbl(rdrDB("d"))
                            .r = CDbl(rdrDB("r"))
                            .F = CDbl(rdrDB("F"))
                            .c = CDbl(rdrDB("c"))
                            .SG = CDbl(rdrDB("SG"))
                            .Lmin = CDbl(rdrDB("Lmin"))
                        End With
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Unlike the other lookups, this one can match several rows for an article number. It
        ''' returns the row with the smallest L that is still at least CurrentLdim.
        ''' </summary>
        Public Function LiDB_GetType34(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE34
            Dim sSQLSelect As String
            ' L starts at the sentinel 99999, so the first qualifying row always replaces it. A
            ' row whose L is 99999 or more is never chosen, because the test below needs the
            ' current L to be strictly greater.
            LiDB_GetType34 = New DataStructures.TYPE34 With {.L = 99999}
            ' The length filter is added to the shared select as text. CurrentLdim is
            ' formatted using the invariant culture.
            sSQLSelect = strSqlSelect(strArtNo) & " and ( (L*1) >= " & CurrentLdim.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Using CurrentDbCommand As DbCommand = CreateDbCommandObject(sSQLSelect)
                Using CurrentDbDataReader As DbDataReader = Me.CreateDbDataReader(CurrentDbCommand)
                    Dim RecordFound As Boolean = False
                    ' The rows are scanned in full because the select has no ORDER BY, so the
                    ' shortest length can turn up at any position. Example: with CurrentLdim 120
                    ' and rows L = 150, 125, 200, the 150 row replaces the sentinel, 125 then
                    ' replaces it, and 200 is skipped, giving L = 125.
                    Do While CurrentDbDataReader.Read
                        ' The flag records that the query returned at least one row, whether or
                        ' not that row is chosen.
                        RecordFound = True
                        ' Bestimmung der naechsten laenge
                        If (LiDB_GetType34.L > CurrentDbDataReader("L")) And (CurrentDbDataReader("L") >= CurrentLdim) Then
                            With LiDB_GetType34
                                ' L is stored first, so later rows are compared against this row's
                                ' length. All other fields are overwritten together, which means
                                ' the result always describes a single row.
                                .L = CDbl(CurrentDbDataReader("L"))
                                .TypNr = CStr(CurrentDbDataReader("TypNr"))
                                If IsDBNull(CurrentDbDataReader("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(CurrentDbDataReader("CAT_METRIC"), String)
                                If IsDBNull(CurrentDbDataReader("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(CurrentDbDataReader("CAT_IMPERIAL"), String)
                                If IsDBNull(CurrentDbDataReader("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(CurrentDbDataReader("IS_NUCLEAR"), String)
                                ' The dimension columns go through Value instead of indexing the
                                ' reader directly, which is different from the other lookups in
                                ' this class.
                                .A = CDbl(Value(CurrentDbDataReader, "A"))
                                .C = CDbl(Value(CurrentDbDataReader, "C"))
                                .B = CDbl(Value(CurrentDbDataReader, "B"))
                                .D = CDbl(Value(CurrentDbDataReader, "D"))
                                .d1 = CDbl(Value(CurrentDbDataReader, "d1"))
                                .d2 = CDbl(Value(CurrentDbDataReader, "d2"))
                                .d4 = CDbl(Value(CurrentDbDataReader, "d4"))
                                .Er = CDbl(Value(CurrentDbDataReader, "Er"))
                                .F = CDbl(Value(CurrentDbDataReader, "F"))
                                .s = CDbl(Value(CurrentDbDataReader, "s"))
                                .t1 = CDbl(Value(CurrentDbDataReader, "t1"))
                                .H = CDbl(Value(CurrentDbDataReader, "H"))
                                .K = CDbl(Value(CurrentDbDataReader, "K"))
                                .N1 = CDbl(Value(CurrentDbDataReader, "N1"))
                            End With
                        End If
                    Loop
                    ' The exception is thrown only when the query returned no rows at all. If rows
                    ' came back but none passed the check above, the record is returned with L
                    ' still 99999 and the other fields left at their defaults.
                    If RecordFound = False Then
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, CurrentDbCommand.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE35, with seven numeric columns after the common text columns.
        ''' </summary>
        Public Function LiDB_GetType35(ByVal strArtNo As String) As DataStructures.TYPE35
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType35
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            ' The lower-case column name "l" is passed as written. The exact
                            ' column the reader matches depends on its name lookup.
                            .l = CDbl(rdrDB("l"))
                            .B = CDbl(rdrDB("B"))
                            .i = CDbl(rdrDB("i"))
                            .PL = CDbl(rdrDB("PL"))
                            .Q = CDbl(rdrDB("Q"))
                            .F = CDbl(rdrDB("F"))
                            .e = CDbl(rdrDB("e"))
                        End With
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE36, the widest fixed-row record here, with fifteen numeric
        ''' columns. Each of them must be present and non-null.
        ''' </summary>
        Public Function LiDB_GetType36(ByVal strArtNo As String) As DataStructures.TYPE36
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType36
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .DA = CDbl(rdrDB("DA"))
                            .a = CDbl(rdrDB("a"))
                            .d = CDbl(rdrDB("d"))
                            .D1 = CDbl(rdrDB("D1"))
                            .e = CDbl(rdrDB("e"))
                            .s = CDbl(rdrDB("s"))
                            .B5 = CDbl(rdrDB("B5"))
                            .B7 = CDbl(rdrDB("B7"))
                            .H8 = CDbl(rdrDB("H8"))
                            .L12 = CDbl(rdrDB("L12"))
                            .g = CDbl(rdrDB("g"))
                            .h = CDbl(rdrDB("h"))
                            .HS = CDbl(rdrDB("HS"))
                            .HR = CDbl(rdrDB("HR"))
                            .b3 = CDbl(rdrDB("b3"))
                        End With
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE37, with fourteen numeric columns after the common text
        ''' columns.
        ''' </summary>
        Public Function LiDB_GetType37(ByVal strArtNo As String) As DataStructures.TYPE37
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType37
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .DA = CDbl(rdrDB("DA"))
                            .a = CDbl(rdrDB("a"))
                            .c = CDbl(rdrDB("c"))
                            .m = CDbl(rdrDB("m"))
                            .e = CDbl(rdrDB("e"))
                            .B = CDbl(rdrDB("B"))
                            .EB = CDbl(rdrDB("EB"))
                            .h = CDbl(rdrDB("h"))
                            .k = CDbl(rdrDB("k"))
                            .P = CDbl(rdrDB("P"))
                            .b1 = CDbl(rdrDB("b1"))
                            .v = CDbl(rdrDB("v"))
                            .w = CDbl(rdrDB("w"))
                            .B4 = CDbl(rdrDB("B4"))
                        End With
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Single-row lookup for TYPE39. Like LiDB_GetType30, it reads an E_mid column, but it
        ''' builds its not-found message from the inline format string.
        ''' </summary>
        Public Function LiDB_GetType39(ByVal strArtNo As String) As DataStructures.TYPE39
            Using cmdDB As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using rdrDB As DbDataReader = Me.CreateDbDataReader(cmdDB)
                    If rdrDB.Read Then
                        With LiDB_GetType39
                            .TypNr = CStr(rdrDB("TypNr"))
                            If IsDBNull(rdrDB("CAT_METRIC")) Then .CAT_METRIC = "" Else .CAT_METRIC = CType(rdrDB("CAT_METRIC"), String)
                            If IsDBNull(rdrDB("CAT_IMPERIAL")) Then .CAT_IMPERIAL = "" Else .CAT_IMPERIAL = CType(rdrDB("CAT_IMPERIAL"), String)
                            If IsDBNull(rdrDB("IS_NUCLEAR")) Then .IS_NUCLEAR = "" Else .IS_NUCLEAR = CType(rdrDB("IS_NUCLEAR"), String)
                            .a = CDbl(rdrDB("a"))
                            .B = CDbl(rdrDB("B"))
                            .d = CDbl(rdrDB("d"))
                            .m = CDbl(rdrDB("m"))
                            .E_mid = CDbl(rdrDB("E_mid"))
                        End With
                    Else
                        ' Uses the same inline message format as the other lookups apart from
                        ' LiDB_GetType30, and the method name comes from reflection at run time.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbCrLf, cmdDB.CommandText))
                    End If
                End Using
            End Using
        End Function

    End Class

End Module
