' Builds and runs catalog queries that feed part data to the 3D model code. LiDB_GetTypeNoList
' splits a list of table names, builds one SELECT per table, and joins them with UNION; the
' selected and grouped columns depend on the type string and the flags. It then packs each result
' row into a two-dimensional object array, calling GetMaxTravel to fill the travel entry and to
' derive the missing E bound. GetMaxTravel reads characters of a type number and picks one of two
' lookup tables. The three LiDB_GetType readers each fetch one part row by article number, copy
' its columns into a structure, and throw EPart3DdataDB when no row comes back.
Option Explicit On
Imports System.Data.Common
Partial Public Module Database
    ''' <summary>
    ''' LiDB partial class must be located within the data provider, therefore in this namespace
    ''' </summary>
    Partial Public MustInherit Class CustomPart3DdataDB
#Region " abstract declaration but partial part in DP implemented"
        ''' <summary>
        ''' Returns an Object(6, n) array with one column per result row, where n is the row count
        ''' minus one. Row 0 holds TypNr, 1 the block position, 2 the maximum travel, 3 and 4 the
        ''' lower and upper E values, and 5 and 6 L_min and L_max. Rows whose flag is False are left
        ''' as Nothing. strTabName is a list of table names separated by a comma and a space. Ldim
        ''' is the lower bound on length and defaults to -1.
        ''' </summary>
        Public Function LiDB_GetTypeNoList(ByVal strLiType As String, ByVal strTabName As String, _
                                ByVal HasBlockPos As Boolean, ByVal HasEdim As Boolean, _
                                ByVal HasLdim As Boolean, Optional ByVal Ldim As Double = -1) As Object
            Try
                Dim SelStr, GroupByStr, OrderByStr, stmtUnion, retval As String
                ' aFhTable has indices 0 to 5, so strTabName may name at most six tables.
                Dim WhereClauseStr, SelectStmt, aFhTable(5) As String
                Dim TableNr As Integer
                Dim Start As Long
                Dim aLiType(,) As Object
                ' Rows are stored in the second dimension because ReDim Preserve can only grow the
                ' last dimension of an array.
                ReDim aLiType(6, 0)
                Dim strMsg As String

                ' For example, "TabA, TabB" leaves "TabA" in slot 0 and "TabB" in slot 1. The
                ' split looks for comma plus space, so a bare comma stays inside a name.
                Start = InStr(1, strTabName, ", ", CompareMethod.Text)
                TableNr = 0
                Do While Start > 0
                    aFhTable(TableNr) = Left$(strTabName, CInt(Start - 1))
                    strTabName = Mid$(strTabName, CInt(Start + 2))
                    Start = InStr(1, strTabName, ", ", CompareMethod.Text)
                    TableNr = TableNr + 1
                Loop
                ' The text after the last separator is the final table name, or the whole string
                ' when there is no separator.
                aFhTable(TableNr) = strTabName

                SelStr = "TypNr"
                WhereClauseStr = ""
                GroupByStr = ""
                ' This default ordering applies only when a single table is queried; several
                ' tables replace it further down.
                OrderByStr = order_by_TypNr

                ' Only these types hold Emin and Emax instead of E.
                Dim HasEminEmax As Boolean = strLiType = "TYPE30" Or strLiType = "TYPE39" Or strLiType = "TYPE58...[12]" Or strLiType = "TYPE58...[3456]" Or strLiType = "TYPE29..2."
                ' Ldim goes into the SQL text with a point as decimal separator, whatever the culture.
                Dim LdimText As String = Ldim.ToString(System.Globalization.CultureInfo.InvariantCulture)

                If HasEdim Then
                    If strLiType = "TYPE25" Or strLiType = "TYPE26" Then
                        ' These two types keep their E value in column X, and the alias lets the
                        ' reader below find it under the name e.
                        SelStr = SelStr & ", X as E"
                    ElseIf HasEminEmax Then
                        SelStr = SelStr & ", Emin, Emax"
                    Else
                        SelStr = SelStr & ", E"
                    End If
                End If

                ' Each branch selects rounded aggregate length bounds and filters rows by the
                ' length column that the type actually has. Some types take a third of the minimum
                ' as the lower bound.
                If HasLdim Then
                    If strLiType = "TYPE79..15" Then
                        ' For this group of TYPE79 types, both bounds come from Lmax: L_min is
                        ' min(Lmax)/3 and L_max is max(Lmax). With Ldim 250.5, the filter reads
                        ' "where Lmax >= 250.5".
                        SelStr = SelStr & ", " + SqlRound("(min(Lmax) / 3)") + " as L_min,  " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE79..11" Then
                        SelStr = SelStr & ", " + SqlRound("(min(Lmax) / 3)") + " as L_min,  " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE79..[12]7" Then
                        SelStr = SelStr & ", " + SqlRound("(min(Lmax) / 3)") + " as L_min,  " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE79..19" Then
                        SelStr = SelStr & ", " + SqlRound("(min(Lmax) / 3)") + " as L_min,  " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE79..37" Then
                        SelStr = SelStr & ", " + SqlRound(" (min(Lmax) / 3)") + " as L_min, " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE79..3[49]" Then
                        ' Unlike the other TYPE79 branches, this type uses the L column rather
                        ' than Lmax.
                        SelStr = SelStr & ", " + SqlRound(" (min(L) / 3)") + " as L_min,  " + SqlRound("max(L)") + " as L_max"
                        WhereClauseStr = "where L >= " & LdimText
                    ElseIf strLiType = "TYPE20.9.." Then
                        ' Here the table already has L_min and L_max columns, so they are
                        ' aggregated directly and the filter uses L_max.
                        SelStr = SelStr & ",  " + SqlRound("min(L_min)") + "as L_min,  " + SqlRound(" max(L_max)") + " as L_max"
                        WhereClauseStr = "where L_max >= " & LdimText
                    ElseIf strLiType = "TYPE27.9.." Then
                        SelStr = SelStr & ",  " + SqlRound("min(Lmin)") + " as L_min,  " + SqlRound("max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE33" Then
                        SelStr = SelStr & ",  " + SqlRound("min(Lmin)") + " as L_min, " + SqlRound(" max(Lmax)") + " as L_max"
                        WhereClauseStr = "where Lmax >= " & LdimText
                    ElseIf strLiType = "TYPE65, 66 & 67" Then
                        SelStr = SelStr & ", " + SqlRound("(min(L) / 3)") + " as L_min,  " + SqlRound("max(L)") + " as L_max"
                        WhereClauseStr = "where L >= " & LdimText
                    Else
                        ' By default, the bounds are the plain minimum and maximum of L.
                        SelStr = SelStr & ",  " + SqlRound("min(L)") + " as L_min,  " + SqlRound("max(L)") + " as L_max"
                        WhereClauseStr = "where L >= " & LdimText
                    End If
                    ' Because min and max are aggregates, every other selected column must be
                    ' grouped. These are TypNr plus whichever E columns were added above.
                    GroupByStr = "GROUP BY TypNr"
                    If HasEdim Then
                        If HasEminEmax Then
                            GroupByStr = GroupByStr & ", Emin, Emax"
                        Else
                            GroupByStr = GroupByStr & ", E"
                        End If
                    End If
                End If
                ' Without HasLdim there is no GROUP BY, so DISTINCT alone removes repeated TypNr/E
                ' combinations.
                SelectStmt = "SELECT distinct " & SelStr
                TableNr = 0
                stmtUnion = ""
                ' Unfilled slots hold Nothing, which VB compares equal to "". The loop therefore
                ' stops at the first unused slot.
                While TableNr <= UBound(aFhTable) AndAlso aFhTable(TableNr) <> ""
                    If stmtUnion <> "" Then
                        stmtUnion = stmtUnion & " union "
                    End If
                    stmtUnion = stmtUnion & SelectStmt & " from " & aFhTable(TableNr) & " " & WhereClauseStr & " " & GroupByStr
                    TableNr = TableNr + 1
                End While
                ' With two or more SELECTs joined by UNION, the ordering refers to the first
                ' column, TypNr, by position.
                If TableNr > 1 Then
                    OrderByStr = "order by 1"
                End If
                ' The WHERE and GROUP BY text follows each SELECT of the union. The ORDER BY
                ' text is appended once, after the last SELECT, and covers the whole query.
                stmtUnion = stmtUnion & " " & OrderByStr
                Using objDbCommand As DbCommand = CreateDbCommandObject(stmtUnion)
                    Using objDataReader As DbDataReader = CreateDbDataReader(objDbCommand)
                        If objDataReader.HasRows Then
                            TableNr = 0
                            While objDataReader.Read()
                                ' Each Read adds one column to the array, reusing TableNr as the
                                ' row counter.
                                ReDim Preserve aLiType(6, TableNr)
                                aLiType(0, TableNr) = objDataReader("TypNr")
                                If HasBlockPos Then
                                    aLiType(1, TableNr) = 0
                                    ' The maximum travel is derived from the characters of TypNr,
                                    ' not from a database column.
                                    aLiType(2, TableNr) = GetMaxTravel(CStr(objDataReader("TypNr")))
                                Else
                                    aLiType(1, TableNr) = Nothing
                                    aLiType(2, TableNr) = Nothing
                                End If
                                If HasEdim Then
                                    ' Only these types return Emin and Emax columns.
                                    If HasEminEmax Then
                                        aLiType(3, TableNr) = objDataReader("Emin")
                                        aLiType(4, TableNr) = objDataReader("Emax")
                                    ElseIf strLiType = "TYPE16..15" Or strLiType = "TYPE16..25" Or Left(strLiType, 6) = "TYPE19" Then
                                        aLiType(4, TableNr) = objDataReader("e")
                                        aLiType(3, TableNr) = aLiType(4, TableNr) - aLiType(2, TableNr)
                                    Else
                                        aLiType(3, TableNr) = objDataReader("e")
                                        ' Otherwise e is the lower bound, and the upper bound adds
                                        ' the travel. For example, e = 120 with travel 150 gives
                                        ' Emax 270.
                                        aLiType(4, TableNr) = aLiType(3, TableNr) + aLiType(2, TableNr)
                                    End If
                                Else
                                    aLiType(3, TableNr) = Nothing
                                    aLiType(4, TableNr) = Nothing
                                End If
                                If HasLdim Then
                                    retval = CStr(aLiType(0, TableNr))
                                    ' When TypNr starts with "67" and its fourth character is "1",
                                    ' both length entries receive L_max.
                                    If Left$(retval, 2) = "67" And Mid$(retval, 4, 1) = "1" Then
                                        aLiType(5, TableNr) = objDataReader("L_max")
                                    Else
                                        aLiType(5, TableNr) = objDataReader("L_min")
                                    End If
                                    aLiType(6, TableNr) = objDataReader("L_max")
                                Else
                                    aLiType(5, TableNr) = Nothing
                                    aLiType(6, TableNr) = Nothing
                                End If
                                TableNr = TableNr + 1
                            End While
                            Return aLiType
                        Else
                            ' An empty result is treated as an error. The message quotes the
                            ' single SELECT text, not the full UNION statement.
                            Dim strFuncName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
                            Dim strSqlSelect As String = SelectStmt
                            strMsg = String.Format("Function {0}: SelStr {1} Returned No Rows", strFuncName, strSqlSelect)
                            Throw New EPart3DdataDB(strMsg)
                        End If
                    End Using
                End Using
            Finally
            End Try
        End Function

        ''' <summary>
        ''' Character 4 of TypNr selects the travel range, and the leading characters choose the
        ''' table. And binds tighter than Or, so any number starting with "1" or "2" qualifies on
        ''' its own. A number starting with "79" qualifies only when characters 5 and 6 match one of
        ''' the listed pairs.
        ''' </summary>
        Public Function GetMaxTravel(ByVal TypNr As String) As Double
            Dim travelRange As String = Mid$(TypNr, 4, 1)
            If Left(TypNr, 1) = "1" Or Left(TypNr, 2) = "79" And _
               (Mid$(TypNr, 5, 2) = "15" Or _
                Mid$(TypNr, 5, 2) = "17" Or _
                Mid$(TypNr, 5, 2) = "25" Or _
                Mid$(TypNr, 5, 2) = "27" Or _
                Mid$(TypNr, 5, 2) = "55" Or _
                Mid$(TypNr, 5, 2) = "75") Then
                ' For example, "791315" starts with "79", has "15" at position 5, and has range
                ' digit "3", so it returns 300.
                Return GetMaxTravelKH(travelRange)
            ElseIf Left(TypNr, 1) = "2" Or Left(TypNr, 2) = "79" And _
               (Mid$(TypNr, 5, 2) = "11" Or _
                Mid$(TypNr, 5, 2) = "21" Or _
                Mid$(TypNr, 5, 2) = "51" Or _
                Mid$(TypNr, 5, 2) = "61" Or _
                Mid$(TypNr, 5, 2) = "19" Or _
                Mid$(TypNr, 5, 2) = "29" Or _
                Mid$(TypNr, 5, 2) = "59" Or _
                Mid$(TypNr, 5, 2) = "69" Or _
                Mid$(TypNr, 5, 2) = "26" Or _
                Mid$(TypNr, 5, 2) = "76") Then
                ' For example, a number starting with "2" whose fourth character is "4" returns
                ' 300 from this table.
                Return GetMaxTravelFH(travelRange)
            Else
                ' Any other number, including a "79" number with an unlisted pair, has no travel
                ' and gives 0.
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Maps range digits "1" to "7" to travel values in steps of 150, except that "1" gives 75.
        ''' Any other text gives 0.
        ''' </summary>
        Public Function GetMaxTravelKH(ByVal TravelRange As String) As Double
            If TravelRange = "1" Then Return 75
            If TravelRange = "2" Then Return 150
            If TravelRange = "3" Then Return 300
            If TravelRange = "4" Then Return 450
            If TravelRange = "5" Then Return 600
            If TravelRange = "6" Then Return 750
            If TravelRange = "7" Then Return 900
            Return 0
        End Function

        ''' <summary>
        ''' Maps range digits "1" to "5" to 50, 100, 200, 300 and 400. Any other text gives 0.
        ''' </summary>
        Public Function GetMaxTravelFH(ByVal TravelRange As String) As Double
            If TravelRange = "1" Then Return 50
            If TravelRange = "2" Then Return 100
            If TravelRange = "3" Then Return 200
            If TravelRange = "4" Then Return 300
            If TravelRange = "5" Then Return 400
            Return 0
        End Function
        ''' <summary>
        ''' Only the first row returned for the article number is read. Any further rows are
        ''' ignored.
        ''' </summary>
        Public Function LiDB_GetType11(ByVal strArtNo As String) As DataStructures.TYPE11
            Using objDbCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objDbCommand)
                    If objDataReader.Read() Then
                        Dim RowType11 As DataStructures.TYPE11
                        RowType11.TypNr = CStr(objDataReader("TypNr"))
                        ' The three text columns may be NULL and are then stored as empty strings.
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            RowType11.CAT_METRIC = ""
                        Else
                            RowType11.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If
                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            RowType11.CAT_IMPERIAL = ""
                        Else
                            RowType11.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            RowType11.IS_NUCLEAR = ""
                        Else
                            RowType11.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If
                        ' The numeric columns have no NULL check, so CDbl on a DBNull value throws
                        ' InvalidCastException.
                        RowType11.a = CDbl(objDataReader("a"))
                        RowType11.l = CDbl(objDataReader("l"))
                        RowType11.DL = CDbl(objDataReader("DL"))
                        RowType11.DL1 = CDbl(objDataReader("DL1"))
                        RowType11.c = CDbl(objDataReader("c"))
                        RowType11.x = CDbl(objDataReader("x"))
                        RowType11.h = CDbl(objDataReader("h"))
                        RowType11.P = CDbl(objDataReader("P"))
                        RowType11.O = CDbl(objDataReader("O"))
                        RowType11.F = CDbl(objDataReader("F"))
                        RowType11.t1 = CDbl(objDataReader("t1"))
                        RowType11.e = CDbl(objDataReader("e"))
                        RowType11.d = CDbl(objDataReader("d"))
                        RowType11.g = CDbl(objDataReader("g"))
                        RowType11.m = CDbl(objDataReader("m"))
                        RowType11.z = CDbl(objDataReader("z"))
                        Return RowType11
                    Else
                        Dim strFuncName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
                        ' The message puts a line break between the table text and the SQL that
                        ' was run, to help trace a missing part.
                        Dim strMsg As String = String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", strFuncName, strArtNo, ChrW(13) & ChrW(10), objDbCommand.CommandText)
                        Throw New EPart3DdataDB(strMsg)
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' This reader follows the same pattern as LiDB_GetType11 but fills only the text columns
        ''' and E.
        ''' </summary>
        Public Function LiDB_GetType12(ByVal strArtNo As String) As DataStructures.TYPE12
            Using objDbCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objDbCommand)
                    If objDataReader.Read() Then
                        Dim RowType12 As DataStructures.TYPE12
                        RowType12.TypNr = CStr(objDataReader("TypNr"))
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            RowType12.CAT_METRIC = ""
                        Else
                            RowType12.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If
                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            RowType12.CAT_IMPERIAL = ""
                        Else
                            RowType12.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            RowType12.IS_NUCLEAR = ""
                        Else
                            RowType12.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If
                        ' E is not checked for NULL, so a DBNull value makes CDbl throw.
                        RowType12.E = CDbl(objDataReader("E"))
                        Return RowType12
                    Else
                        Dim strFuncName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
                        Dim strMsg As String = String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", strFuncName, strArtNo, ChrW(13) & ChrW(10), objDbCommand.CommandText)
                        Throw New EPart3DdataDB(strMsg)
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' This reader follows the same pattern as LiDB_GetType11 with a different set of numeric
        ''' columns.
        ''' </summary>
        Public Function LiDB_GetType12_9(ByVal strArtNo As String) As DataStructures.TYPE12_9
            Using objDbCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objDbCommand)
                    If objDataReader.Read() Then
                        Dim RowType12_9 As DataStructures.TYPE12_9
                        RowType12_9.TypNr = CStr(objDataReader("TypNr"))
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            RowType12_9.CAT_METRIC = ""
                        Else
                            RowType12_9.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If
                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            RowType12_9.CAT_IMPERIAL = ""
                        Else
                            RowType12_9.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            RowType12_9.IS_NUCLEAR = ""
                        Else
                            RowType12_9.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If
                        ' None of these numeric columns is checked for NULL, so any DBNull value
                        ' makes CDbl throw.
                        RowType12_9.l = CDbl(objDataReader("l"))
                        RowType12_9.B = CDbl(objDataReader("B"))
                        RowType12_9.w = CDbl(objDataReader("w"))
                        RowType12_9.r = CDbl(objDataReader("r"))
                        RowType12_9.s = CDbl(objDataReader("s"))
                        RowType12_9.D2 = CDbl(objDataReader("D2"))
                        RowType12_9.y = CDbl(objDataReader("y"))
                        RowType12_9.n = CDbl(objDataReader("n"))
                        RowType12_9.x = CDbl(objDataReader("x"))
                        Return RowType12_9
                    Else
                        Dim strFuncName As String = System.Reflection.MethodBase.GetCurrentMethod.Name
                        Dim strMsg As String = String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", strFuncName, strArtNo, ChrW(13) & ChrW(10), objDbCommand.CommandText)
                        Throw New EPart3DdataDB(strMsg)
                    End If
                End Using
            End Using
        End Function
#End Region
    End Class
End Module
