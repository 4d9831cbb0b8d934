' Looks up catalog dimension records for several fitting types and copies one database row into a
' DataStructures record per call. Every method builds its query with strSqlSelect from an article
' number, opens it with CreateDbCommandObject and CreateDbDataReader, and disposes both through
' nested Using blocks. The TYPE44_5 and TYPE49 variants take the first returned row. The TYPE45,
' TYPE46 and TYPE48 variants also take a required length and keep the row with the shortest l that
' is not below it. When no row comes back, each method throws EPart3DdataDB carrying its own name
' and the executed SQL text.
Option Explicit On

Imports System.Data.Common

Partial Module Database

    Partial MustInherit Class CustomPart3DdataDB

        'TYPE49 un/or French elbow
        'TYPE49 = O/+1 + French = KB_FAMILY 49, 1, +2 --> COMBI TYPE = 2CAT
        '      = O    + normal = KB_FAMILY 49, 0, +1 --> COMBI TYPE = 1CAT

        Public Overloads Function LiDB_GetType44_5(strArtNo As String) As DataStructures.TYPE44_5
            'TYPE44_5: welding neck flange without control gauge
            '(TYPE44 Gr.5 without opt. control gauge)

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                ' The reader is opened inside the command's Using, so it is disposed first. The
                ' command stays alive long enough for the error branch to read cmd.CommandText.
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    ' The With block fills the function's implicit return variable field by field.
                    ' Nothing is returned if the method throws.
                    With LiDB_GetType44_5
                        ' Only the first row is read. Any further rows the query returns are
                        ' ignored, so the order of rows from strSqlSelect decides which one is
                        ' used.
                        If dr.Read Then
                            .TypNr = CStr(dr("TypNr"))
                            ' The three catalog text columns may be null and are turned into empty
                            ' strings. The numeric columns below get no such check, so a null
                            ' dimension makes CDbl throw instead.
                            If IsDBNull(dr("CAT_METRIC")) Then
                                .CAT_METRIC = ""
                            Else
                                .CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                .CAT_IMPERIAL = ""
                            Else
                                .CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                .IS_NUCLEAR = ""
                            Else
                                .IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' The column names must exist in the result set exactly as written. A
                            ' missing column makes the reader indexer throw before the record is
                            ' complete.
                            .e = CDbl(dr("e"))
                            .a1 = CDbl(dr("a1"))
                            .b1 = CDbl(dr("b1"))
                            .C1 = CDbl(dr("C1"))
                            .f1 = CDbl(dr("f1"))
                            .G1 = CDbl(dr("G1"))
                            .k1 = CDbl(dr("k1"))
                            .Q1 = CDbl(dr("Q1"))
                            .U1 = CDbl(dr("U1"))
                            .s = CDbl(dr("s"))
                            .n2 = CDbl(dr("n2"))
                            .s1 = CDbl(dr("s1"))
                            .s2 = CDbl(dr("s2"))
                            .A4 = CDbl(dr("A4"))
                            .B4 = CDbl(dr("B4"))
                            .C4 = CDbl(dr("C4"))
                            .D4 = CDbl(dr("D4"))
                            .e4 = CDbl(dr("e4"))
                            .f4 = CDbl(dr("f4"))
                            .t = CDbl(dr("t"))
                            .A5 = CDbl(dr("A5"))
                            .C5 = CDbl(dr("C5"))
                            .D5 = CDbl(dr("D5"))
                            .E5 = CDbl(dr("E5"))
                            .f5 = CDbl(dr("f5"))
                            .s3 = CDbl(dr("s3"))
                            .DB4 = CDbl(dr("DB4"))
                            .D1 = CDbl(dr("D1"))
                            .B2 = CDbl(dr("B2"))
                            .b3 = CDbl(dr("b3"))

                        Else
                            ' The message names the running method through reflection and quotes
                            ' the SQL that found nothing, so a missing part can be traced to the
                            ' exact query.
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            ' Callers get EPart3DdataDB rather than an empty record, so an absent
                            ' article number never yields zero dimensions silently.
                            Throw New EPart3DdataDB(strInfo)
                        End If
                    End With
                End Using
            End Using
        End Function 'Function LiDB_GetType44_5 (direct data access)

        ''' <summary>
        ''' Returns the TYPE45 row for strArtNo whose length l is the smallest value still at least
        ''' CurrentLdim. The SQL narrows the rows and the loop picks the shortest among them.
        ''' </summary>
        Public Overloads Function LiDB_GetType45(strArtNo As String, CurrentLdim As Double) As DataStructures.TYPE45
            Dim strSql As String
            Dim TYPE45Temp As New DataStructures.TYPE45
            ' This flag records whether the query returned any row at all. It is separate from
            ' whether a row was actually chosen.
            Dim DataRecordFound As Boolean = False

            ' The sentinel starts above any expected length, so the first qualifying row always
            ' replaces it. If every returned l were 999999 or more, the record would come back
            ' with this sentinel and default fields.
            TYPE45Temp.l = 999999

            ' The length is formatted with "R" and invariant culture. This keeps the full double
            ' precision and a "." decimal point whatever the machine locale, so the SQL literal
            ' parses the same everywhere. The filter is appended to strSqlSelect's text with "
            ' and", so that text must end in a condition.
            strSql = strSqlSelect(strArtNo) & " and ( (L*1) >= " & CurrentLdim.ToString("R", System.Globalization.NumberFormatInfo.InvariantInfo) & ")"

            Using cmd As DbCommand = CreateDbCommandObject(strSql)
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    ' All rows are scanned, so their order does not matter. The minimum is found
                    ' in memory.
                    While dr.Read()
                        DataRecordFound = True
                        ' The condition keeps the smallest l that is not below CurrentLdim, and
                        ' the strict ">" lets the first of two equal lengths win. Worked example:
                        ' with CurrentLdim 120 and rows l = 150, 125, 200, the sentinel drops to
                        ' 150, then to 125, and 200 is skipped, so the 125 row is returned. Both
                        ' sides of And are always evaluated, so a null l fails here.
                        If TYPE45Temp.l > dr("l") And dr("l") >= CurrentLdim Then
                            'FOUND A SUITABEL ELONGATION
                            TYPE45Temp.l = CDbl(dr("l"))
                            TYPE45Temp.TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                TYPE45Temp.CAT_METRIC = ""
                            Else
                                TYPE45Temp.CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                TYPE45Temp.CAT_IMPERIAL = ""
                            Else
                                TYPE45Temp.CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                TYPE45Temp.IS_NUCLEAR = ""
                            Else
                                TYPE45Temp.IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' The dimension fields are copied only for the row that won so far.
                            ' Fields from a later, better row overwrite all of them together, so
                            ' the record never mixes rows.
                            TYPE45Temp.c = CDbl(dr("c"))
                            TYPE45Temp.a = CDbl(dr("a"))
                            TYPE45Temp.D2 = CDbl(dr("D2"))
                            TYPE45Temp.D1 = CDbl(dr("D1"))
                            TYPE45Temp.y = CDbl(dr("y"))
                            TYPE45Temp.x = CDbl(dr("x"))
                            TYPE45Temp.F = CDbl(dr("F"))
                            TYPE45Temp.s = CDbl(dr("s"))
                            TYPE45Temp.e = CDbl(dr("e"))
                            TYPE45Temp.B = CDbl(dr("B"))
                        End If
                    End While
                    ' The result is assigned before the empty check so the caller gets the chosen
                    ' row. The throw below replaces it only when the query returned nothing.
                    LiDB_GetType45 = TYPE45Temp
                    ' An empty result throws. If rows came back but none passed the comparison, no
                    ' exception is raised.
                    If Not DataRecordFound Then
                        With LiDB_GetType45
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End With
                    End If
                End Using
            End Using
        End Function 'Function LiDB_GetType45 (direct data access)

        ''' <summary>
        ''' Works like the TYPE45 lookup, picking the shortest l not below CurrentLdim, but fills
        ''' the TYPE46 field set, which includes PL and SP.
        ''' </summary>
        Public Overloads Function LiDB_GetType46(strArtNo As String, CurrentLdim As Double) As DataStructures.TYPE46
            Dim strSql As String
            Dim TYPE46Temp As New DataStructures.TYPE46
            Dim DataRecordFound As Boolean = False

            ' This sentinel is 99999, one digit shorter than in the TYPE45 lookup. Rows with l at
            ' or above 99999 can never be chosen here.
            TYPE46Temp.l = 99999

            ' The invariant "R" formatting keeps the SQL literal locale-independent, as in the
            ' TYPE45 query.
            strSql = strSqlSelect(strArtNo) & " and ((L*1) >= " & CurrentLdim.ToString("R", System.Globalization.NumberFormatInfo.InvariantInfo) & ")"

            Using cmd As DbCommand = CreateDbCommandObject(strSql)
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    While dr.Read()
                        DataRecordFound = True
                        ' Worked example: CurrentLdim 80 with rows l = 90, 80 and 100 selects the
                        ' row with l = 80, because equality satisfies the ">=" half of the test.
                        If TYPE46Temp.l > dr("l") And dr("l") >= CurrentLdim Then
                            'FOUND A SUITABEL ELONGATION
                            TYPE46Temp.l = CDbl(dr("l"))
                            TYPE46Temp.TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                TYPE46Temp.CAT_METRIC = ""
                            Else
                                TYPE46Temp.CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                TYPE46Temp.CAT_IMPERIAL = ""
                            Else
                                TYPE46Temp.CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                TYPE46Temp.IS_NUCLEAR = ""
                            Else
                                TYPE46Temp.IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' l is set again from the same column here, so its value is the same
                            ' as the one assigned just above.
                            TYPE46Temp.l = CDbl(dr("l"))
                            TYPE46Temp.a = CDbl(dr("a"))
                            TYPE46Temp.c = CDbl(dr("c"))
                            TYPE46Temp.B = CDbl(dr("B"))
                            TYPE46Temp.s1 = CDbl(dr("s1"))
                            TYPE46Temp.s = CDbl(dr("s"))
                            TYPE46Temp.n = CDbl(dr("n"))
                            TYPE46Temp.F = CDbl(dr("F"))
                            TYPE46Temp.d = CDbl(dr("d"))
                            TYPE46Temp.r = CDbl(dr("r"))
                            TYPE46Temp.PL = CDbl(dr("PL"))
                            TYPE46Temp.SP = CDbl(dr("SP"))
                        End If
                    End While
                    ' Returns the winning TYPE46 row. The not-found check that follows applies
                    ' only when the query returned no rows.
                    LiDB_GetType46 = TYPE46Temp
                    If Not DataRecordFound Then
                        With LiDB_GetType46
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End With
                    End If
                End Using
            End Using
        End Function 'Function LiDB_GetType46 (direct data access)

        ''' <summary>
        ''' This is the same shortest-sufficient-length selection for TYPE48, whose fields include
        ''' D4 instead of PL and SP.
        ''' </summary>
        Public Overloads Function LiDB_GetType48(strArtNo As String, CurrentLdim As Double) As DataStructures.TYPE48
            Dim strSql As String
            Dim TYPE48Temp As New DataStructures.TYPE48
            Dim DataRecordFound As Boolean = False

            ' The sentinel of 99999 caps which lengths can be selected, just as in the TYPE46
            ' lookup.
            TYPE48Temp.l = 99999

            ' The query text is built the same way as for TYPE45 and TYPE46, so strSqlSelect must
            ' again end in a condition that accepts a further " and" clause.
            strSql = strSqlSelect(strArtNo) & " and ( (L*1) >= " & CurrentLdim.ToString("R", System.Globalization.NumberFormatInfo.InvariantInfo) & ")"

            Using cmd As DbCommand = CreateDbCommandObject(strSql)
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    While dr.Read()
                        DataRecordFound = True
                        ' Replacing the record only on a strictly smaller l means ties keep the
                        ' earliest row the reader returned.
                        If TYPE48Temp.l > dr("l") And dr("l") >= CurrentLdim Then
                            'FOUND A SUITABEL ELONGATION
                            TYPE48Temp.l = CDbl(dr("l"))
                            TYPE48Temp.TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                TYPE48Temp.CAT_METRIC = ""
                            Else
                                TYPE48Temp.CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                TYPE48Temp.CAT_IMPERIAL = ""
                            Else
                                TYPE48Temp.CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                TYPE48Temp.IS_NUCLEAR = ""
                            Else
                                TYPE48Temp.IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' Unlike TYPE46, this record takes l only from the assignment at the
                            ' top of the branch, not again among the dimensions.
                            TYPE48Temp.a = CDbl(dr("a"))
                            TYPE48Temp.c = CDbl(dr("c"))
                            TYPE48Temp.B = CDbl(dr("B"))
                            TYPE48Temp.s1 = CDbl(dr("s1"))
                            TYPE48Temp.D4 = CDbl(dr("D4"))
                            TYPE48Temp.s = CDbl(dr("s"))
                            TYPE48Temp.n = CDbl(dr("n"))
                            TYPE48Temp.F = CDbl(dr("F"))
                            TYPE48Temp.d = CDbl(dr("d"))
                            TYPE48Temp.r = CDbl(dr("r"))
                        End If
                    End While
                    ' The result is published before the empty check, as in the other length-based
                    ' lookups.
                    LiDB_GetType48 = TYPE48Temp
                    If Not DataRecordFound Then
                        With LiDB_GetType48
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End With
                    End If
                End Using
            End Using
        End Function 'Function LiDB_GetType48 (direct data access)

        ''' <summary>
        ''' Reads the TYPE49_0 record with a single first-row lookup on the full article number. It
        ''' uses no length filter.
        ''' </summary>
        Public Overloads Function LiDB_GetType49_0(strArtNo As String) As DataStructures.TYPE49_0
            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    ' The fields are written straight onto the function result. The Else branch
                    ' exits by throwing, so a partly filled record never escapes.
                    With LiDB_GetType49_0
                        If dr.Read Then
                            .TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                .CAT_METRIC = ""
                            Else
                                .CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                .CAT_IMPERIAL = ""
                            Else
                                .CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                .IS_NUCLEAR = ""
                            Else
                                .IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' Upper-case A, B and C are read here, while the other TYPE49 records
                            ' use lower-case a. The column names must match the table for this
                            ' variant.
                            .A = CDbl(dr("A"))
                            .B = CDbl(dr("B"))
                            .C = CDbl(dr("C"))
                            .t = CDbl(dr("t"))
                            .a1 = CDbl(dr("a1"))

                        Else
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End If
                    End With
                End Using
            End Using
        End Function 'Function LiDB_GetType49_0 (direct data access)

        ''' <summary>
        ''' Reads the TYPE49_1 record by the full article number and takes the first returned row.
        ''' </summary>
        Public Overloads Function LiDB_GetType49_1(strArtNo As String) As DataStructures.TYPE49_1
            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    With LiDB_GetType49_1
                        If dr.Read Then
                            .TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                .CAT_METRIC = ""
                            Else
                                .CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                .CAT_IMPERIAL = ""
                            Else
                                .CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                .IS_NUCLEAR = ""
                            Else
                                .IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' This record stores l from the table as it stands. It does no length
                            ' selection like TYPE45.
                            .a = CDbl(dr("a"))
                            .B = CDbl(dr("B"))
                            .s = CDbl(dr("s"))
                            .c = CDbl(dr("c"))
                            .D2 = CDbl(dr("D2"))
                            .e = CDbl(dr("e"))
                            .F = CDbl(dr("F"))
                            .l = CDbl(dr("l"))
                            .n = CDbl(dr("n"))
                            .O = CDbl(dr("O"))
                            .h = CDbl(dr("h"))

                        Else
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End If
                    End With
                End Using
            End Using
        End Function 'Function LiDB_GetType49_1 (direct data access)

        ''' <summary>
        ''' Reads the TYPE49_2 record. The lookup uses only the first six characters of the article
        ''' number.
        ''' </summary>
        Public Overloads Function LiDB_GetType49_2(strArtNo As String) As DataStructures.TYPE49_2
            ' Substring(0, 6) throws ArgumentOutOfRangeException when strArtNo has fewer than six
            ' characters. For example, "123456789" is looked up as "123456".
            Dim RootArtNo As String = strArtNo.Substring(0, 6)
            'caution strArtNo maybe longer than 6 characters
            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(RootArtNo))
                ' The query runs against RootArtNo, so any article numbers that share those six
                ' characters return the same row.
                Using dr As DbDataReader = CreateDbDataReader(cmd)
                    With LiDB_GetType49_2
                        If dr.Read Then
                            .TypNr = CStr(dr("TypNr"))
                            If IsDBNull(dr("CAT_METRIC")) Then
                                .CAT_METRIC = ""
                            Else
                                .CAT_METRIC = CStr(dr("CAT_METRIC"))
                            End If
                            If IsDBNull(dr("CAT_IMPERIAL")) Then
                                .CAT_IMPERIAL = ""
                            Else
                                .CAT_IMPERIAL = CStr(dr("CAT_IMPERIAL"))
                            End If
                            If IsDBNull(dr("IS_NUCLEAR")) Then
                                .IS_NUCLEAR = ""
                            Else
                                .IS_NUCLEAR = CStr(dr("IS_NUCLEAR"))
                            End If

                            ' These columns, including BB and vFF, must all be non-null numbers
                            ' for the row to load.
                            .E1 = CDbl(dr("E1"))
                            .a = CDbl(dr("a"))
                            .BB = CDbl(dr("BB"))
                            .t = CDbl(dr("t"))
                            .vFF = CDbl(dr("vFF"))
                            .B = CDbl(dr("B"))
                            .s = CDbl(dr("s"))
                            .c = CDbl(dr("c"))
                            .D2 = CDbl(dr("D2"))
                            .e = CDbl(dr("e"))
                            .F = CDbl(dr("F"))

                        Else
                            ' The message reports the caller's full strArtNo, while the quoted SQL
                            ' shows the six-character root that was actually searched.
                            Dim strInfo As String = "Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name &
                                ": Part " & strArtNo & " not found in data table ! " & vbNewLine &
                                "SQL : """ & cmd.CommandText & """"
                            Throw New EPart3DdataDB(strInfo)
                        End If
                    End With
                End Using
            End Using
        End Function 'Function LiDB_GetType49_2 (direct data access)

    End Class 'CustomPart3DdataDB

End Module
