Imports DRALAVIK.Utilities.Logging
Imports DRALAVIK.Catalog.ThreeD.DataStructures
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb


Partial Module Database


    Partial Public MustInherit Class CustomPart3DdataDB

        ''' <summary>
        ''' Reads catalog rows for one article number into typed records, with one method per part
        ''' type. Each method builds its query from strSqlSelect and runs it through
        ''' CreateDbCommandObject and CreateDbDataReader. The TYPE77 and TYPE__IP lookups take the
        ''' first row returned. The TYPE78 and TYPE79 lookups append a minimum-dimension filter to
        ''' the SQL and then scan every row, keeping the one with the smallest qualifying dimension.
        ''' CAT_METRIC, CAT_IMPERIAL and IS_NUCLEAR are read behind a DBNull guard in every method,
        ''' and when the query yields no row each method throws EPart3DdataDB carrying its own name,
        ''' the article number and the SQL text.
        ''' </summary>
        Public Function LiDB_GetType77(ByVal strArtNo As String) As DataStructures.TYPE77

            ' The command is created before the Try, so the outer Finally runs only once a command
            ' exists; if building it throws, there is nothing here to dispose.
            Dim dbCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            Try

                ' The reader is opened inside the outer Try, so if opening it fails the outer
                ' Finally still disposes the command. The inner Finally disposes the reader before
                ' the command, the reverse of creation order.
                Dim dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)
                Try

                    ' Only the first row is read. Any further rows for the same article number are
                    ' ignored, so when rows are duplicated the order the query returns decides
                    ' which one is used.
                    If (dbDataReader.Read()) Then
                        Dim typeRead As New DataStructures.TYPE77
                        typeRead.TypNr = dbDataReader("TypNr")
                        ' Assigning DBNull to a String field throws InvalidCastException, so this
                        ' guard turns a NULL into an empty string instead of failing the whole
                        ' lookup.
                        If IsDBNull(dbDataReader("CAT_METRIC")) Then
                            typeRead.CAT_METRIC = "" '               optional column 
                        Else
                            typeRead.CAT_METRIC = dbDataReader("CAT_METRIC")
                        End If
                        If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                            typeRead.CAT_IMPERIAL = "" '               optional column 
                        Else
                            typeRead.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                        End If
                        If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                            typeRead.IS_NUCLEAR = "" '               optional column 
                        Else
                            typeRead.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                        End If
                        ' These columns have no DBNull guard. A NULL in any of them makes the
                        ' assignment throw, and the lookup fails rather than returning a partial
                        ' record.
                        typeRead.LG_intern = dbDataReader("LG_intern")
                        typeRead.e = dbDataReader("e")
                        typeRead.B = dbDataReader("B")
                        typeRead.c = dbDataReader("c")
                        typeRead.r = dbDataReader("r")
                        typeRead.R1 = dbDataReader("R1")
                        typeRead.t = dbDataReader("t")
                        Return typeRead
                    End If
                    ' This is reached only when Read returned False, meaning the query produced no
                    ' row at all. Reflection supplies the method name, here "LiDB_GetType77", for
                    ' the message.
                    Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    ' CommandText is read before the Finally blocks dispose the command, so the
                    ' exact SQL that was sent appears in the error message.
                    Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")

                Finally
                    If dbDataReader IsNot Nothing Then dbDataReader.Dispose()
                End Try
            Finally
                If dbCommand IsNot Nothing Then dbCommand.Dispose()
            End Try

        End Function

        ''' <summary>
        ''' Returns the row for the article number whose b_Beam is the smallest value not below
        ''' CurrentFlangeWidth. Example with b_Beam values 100, 120 and 150 and a width of 110: the
        ''' SQL filter drops 100. The loop takes 120 because it is below the 99999 start value, then
        ''' skips 150 because 120 is not greater than 150. The result has B = 120.
        ''' </summary>
        Public Function LiDB_GetType78(ByVal strArtNo As String, ByVal CurrentFlangeWidth As Double) As DataStructures.TYPE78

            Dim strSQL78 As String
            ' InvariantCulture keeps the decimal separator a point, so 12.5 is sent as "12.5" and
            ' not "12,5" under a comma culture, which would change the SQL. Multiplying b_Beam by
            ' 1 makes the database compare the width numerically.
            strSQL78 = strSqlSelect(strArtNo) & " and ((b_Beam*1) >= " & CurrentFlangeWidth.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Dim MinFlxWidth As New DataStructures.TYPE78
            ' Start value meaning "no match yet". Any b_Beam below 99999 beats it on the first
            ' comparison, while a row with b_Beam at or above 99999 is never taken.
            MinFlxWidth.B = 99999

            ' The Using blocks dispose the reader and then the command on every exit, including
            ' the Return and the Throw further down.
            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL78)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    Dim RecFound As Boolean = False
                    While dbDataReader.Read()
                        ' Set for any returned row, whether or not that row passes the width check
                        ' below.
                        RecFound = True
                        ' VB's And evaluates both sides. The Object from the reader is compared
                        ' with Doubles at run time. The second test repeats the SQL filter in
                        ' code. The strict > keeps the first of several rows that share the same
                        ' b_Beam.
                        If MinFlxWidth.B > dbDataReader("b_Beam") And dbDataReader("b_Beam") >= CurrentFlangeWidth Then
                            ' B receives b_Beam, the selection key, so later rows are compared
                            ' against the best width found so far.
                            MinFlxWidth.B = dbDataReader("b_Beam")
                            MinFlxWidth.TypNr = dbDataReader("TypNr")
                            ' Every remaining field is overwritten whenever a better row is found,
                            ' so the record always reflects one single row rather than a mix of
                            ' rows.
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                MinFlxWidth.CAT_METRIC = "" '               optional column 
                            Else
                                MinFlxWidth.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                MinFlxWidth.CAT_IMPERIAL = "" '               optional column 
                            Else
                                MinFlxWidth.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                MinFlxWidth.IS_NUCLEAR = "" '               optional column 
                            Else
                                MinFlxWidth.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            MinFlxWidth.e = dbDataReader("e")
                            MinFlxWidth.v = dbDataReader("v")
                            MinFlxWidth.m = dbDataReader("m")
                            MinFlxWidth.c = dbDataReader("c")
                            MinFlxWidth.Ri = dbDataReader("Ri")
                            MinFlxWidth.d = dbDataReader("d")
                            MinFlxWidth.h = dbDataReader("h")
                            MinFlxWidth.s = dbDataReader("s")

                            MinFlxWidth.O = dbDataReader("O")
                            MinFlxWidth.U = dbDataReader("U")
                            MinFlxWidth.j = dbDataReader("j")
                            MinFlxWidth.g = dbDataReader("g")

                            MinFlxWidth.F = dbDataReader("F")
                            MinFlxWidth.w = dbDataReader("w")
                            MinFlxWidth.x = dbDataReader("x")
                            ' The table's own column B goes into B_x, because B already holds the
                            ' matched b_Beam width.
                            MinFlxWidth.B_x = dbDataReader("B")
                        End If
                    End While
                    ' Returns whenever the query yielded at least one row. The record then holds
                    ' the fields of the row the loop selected last.
                    If RecFound Then
                        Return MinFlxWidth
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If

                End Using
            End Using

        End Function

        ''' <summary>
        ''' Same minimum search as the TYPE78 lookup, keyed on Lmax against CurrentLdim. Example
        ''' with Lmax values 50, 80 and 200 and CurrentLdim 60: the SQL drops 50, the loop takes 80
        ''' first and then rejects 200, so the result has Lmax = 80.
        ''' </summary>
        Public Function LiDB_GetType79_11(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE79_11

            Dim strSQL As String
            ' Lmax*1 forces a numeric comparison in the database, and InvariantCulture keeps a
            ' point as the decimal separator in CurrentLdim.
            strSQL = strSqlSelect(strArtNo) & " and ((Lmax*1) >= " & CurrentLdim.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Dim FoundMatch As New DataStructures.TYPE79_11
            ' Start value of 999999. Only rows with Lmax below it can replace it, and the first
            ' row read that passes both tests always does.
            FoundMatch.Lmax = 999999

            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    Dim RecFound As Boolean = False
                    While dbDataReader.Read()
                        RecFound = True
                        ' Because the comparison is strict, rows with equal Lmax keep whichever
                        ' came first from the reader.
                        If FoundMatch.Lmax > dbDataReader("Lmax") And dbDataReader("Lmax") >= CurrentLdim Then

                            FoundMatch.Lmax = dbDataReader("Lmax")
                            FoundMatch.TypNr = dbDataReader("TypNr")
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                FoundMatch.CAT_METRIC = "" '               optional column 
                            Else
                                FoundMatch.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                FoundMatch.CAT_IMPERIAL = "" '               optional column 
                            Else
                                FoundMatch.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                FoundMatch.IS_NUCLEAR = "" '               optional column 
                            Else
                                FoundMatch.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            ' Only the columns of the row currently judged best are copied.
                            ' Rejected rows leave the record unchanged.
                            FoundMatch.x = dbDataReader("x")
                            FoundMatch.a = dbDataReader("a")
                            FoundMatch.h = dbDataReader("h")
                            FoundMatch.H1 = dbDataReader("H1")
                            FoundMatch.U = dbDataReader("U")
                            FoundMatch.e = dbDataReader("e")

                        End If
                    End While
                    ' The exception is raised only when the filtered query returned nothing, for
                    ' example when every Lmax for the article is below CurrentLdim.
                    If RecFound Then
                        Return FoundMatch
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If

                End Using
            End Using

        End Function

        ''' <summary>
        ''' Smallest-Lmax search over the same kind of filtered query, filling the e, B and the
        ''' P/T3P dimension fields of TYPE79_15.
        ''' </summary>
        Public Function LiDB_GetType79_15(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE79_15

            Dim strSQL As String
            strSQL = strSqlSelect(strArtNo) & " and ((Lmax*1) >= " & CurrentLdim.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Dim FoundMatch As New DataStructures.TYPE79_15
            ' The start value here is 9999999, ten times the start value of the other Lmax
            ' lookups, so larger Lmax values still qualify for selection.
            FoundMatch.Lmax = 9999999

            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    Dim RecFound As Boolean = False
                    While dbDataReader.Read()
                        RecFound = True
                        ' Example with Lmax values 300 and 250, read in that order, and
                        ' CurrentLdim 200: the loop takes 300 first, then replaces it with 250
                        ' because 300 > 250.
                        If FoundMatch.Lmax > dbDataReader("Lmax") And dbDataReader("Lmax") >= CurrentLdim Then

                            FoundMatch.Lmax = dbDataReader("Lmax")
                            FoundMatch.TypNr = dbDataReader("TypNr")
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                FoundMatch.CAT_METRIC = "" '               optional column 
                            Else
                                FoundMatch.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                FoundMatch.CAT_IMPERIAL = "" '               optional column 
                            Else
                                FoundMatch.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                FoundMatch.IS_NUCLEAR = "" '               optional column 
                            Else
                                FoundMatch.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            ' These copies sit inside the If, so they change only when a row
                            ' becomes the new best. The catalog text fields above switch to that
                            ' same row at the same moment.
                            FoundMatch.e = dbDataReader("e")
                            FoundMatch.B = dbDataReader("B")
                            FoundMatch.Pt = dbDataReader("Pt")
                            FoundMatch.PH = dbDataReader("PH")
                            FoundMatch.PB = dbDataReader("PB")
                            FoundMatch.PD = dbDataReader("PD")
                            FoundMatch.T3PH = dbDataReader("T3PH")
                            FoundMatch.T3PB = dbDataReader("T3PB")
                            FoundMatch.T3PD = dbDataReader("T3PD")
                        End If
                    End While
                    ' As in the other range lookups, a result is returned whenever the query
                    ' produced any row.
                    If RecFound Then
                        Return FoundMatch
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If

                End Using
            End Using

        End Function

        ''' <summary>
        ''' Smallest-Lmax search for TYPE79_19. Besides the catalog text columns, only e is filled.
        ''' </summary>
        Public Function LiDB_GetType79_19(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE79_19

            Dim strSQL As String
            ' Unlike the other Lmax queries, this filter compares Lmax as stored, without
            ' multiplying it by 1. The in-code check at the loop still compares the values at run
            ' time.
            strSQL = strSqlSelect(strArtNo) & " and ( Lmax >= " & CurrentLdim.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
            Dim MinNpsRange As New DataStructures.TYPE79_19
            ' Start value of 999999, so the first row read that passes the SQL filter and has Lmax
            ' below 999999 becomes the initial choice.
            MinNpsRange.Lmax = 999999

            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    Dim RecFound As Boolean = False
                    While dbDataReader.Read()
                        RecFound = True
                        ' The reader value is compared with the Double at run time. With values 40
                        ' and 40, the first row read wins because 40 > 40 is false.
                        If MinNpsRange.Lmax > dbDataReader("Lmax") And dbDataReader("Lmax") >= CurrentLdim Then

                            MinNpsRange.Lmax = dbDataReader("Lmax")
                            MinNpsRange.TypNr = dbDataReader("TypNr")
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                MinNpsRange.CAT_METRIC = "" '               optional column 
                            Else
                                MinNpsRange.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                MinNpsRange.CAT_IMPERIAL = "" '               optional column 
                            Else
                                MinNpsRange.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                MinNpsRange.IS_NUCLEAR = "" '               optional column 
                            Else
                                MinNpsRange.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            MinNpsRange.e = dbDataReader("e")
                        End If
                    End While
                    ' Returning depends only on whether any row came back, not on how many passed
                    ' the in-code check.
                    If RecFound Then
                        Return MinNpsRange
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If

                End Using
            End Using

        End Function

        ''' <summary>
        ''' Smallest-Lmax search for TYPE79_37, filling e, a, B and s from the row with the least
        ''' qualifying Lmax.
        ''' </summary>
        Public Function LiDB_GetType79_37(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE79_37

            Dim strSQL As String
            strSQL = strSqlSelect(strArtNo) & " and ((Lmax*1) >= " & CurrentLdim & ")"
            Dim FoundMatch As New DataStructures.TYPE79_37
            ' Start value of 999999. Any Lmax from the filtered query that is below it replaces it
            ' on the first pass.
            FoundMatch.Lmax = 999999

            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    Dim RecFound As Boolean = False
                    While dbDataReader.Read()
                        RecFound = True
                        ' Both conditions must hold. The second one repeats the SQL filter, so a
                        ' row counts only when its Lmax is not below CurrentLdim.
                        If FoundMatch.Lmax > dbDataReader("Lmax") And dbDataReader("Lmax") >= CurrentLdim Then

                            FoundMatch.Lmax = dbDataReader("Lmax")
                            FoundMatch.TypNr = dbDataReader("TypNr")
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                FoundMatch.CAT_METRIC = "" '               optional column 
                            Else
                                FoundMatch.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                FoundMatch.CAT_IMPERIAL = "" '               optional column 
                            Else
                                FoundMatch.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                FoundMatch.IS_NUCLEAR = "" '               optional column 
                            Else
                                FoundMatch.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            ' These fields are overwritten together with Lmax, keeping the record
                            ' consistent with a single row.
                            FoundMatch.e = dbDataReader("e")
                            FoundMatch.a = dbDataReader("a")
                            FoundMatch.B = dbDataReader("B")
                            FoundMatch.s = dbDataReader("s")

                        End If
                    End While
                    ' The exception path names this method through reflection, so the message
                    ' reads "Function LiDB_GetType79_37".
                    If RecFound Then
                        Return FoundMatch
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If

                End Using
            End Using

        End Function

        ''' <summary>
        ''' Smallest-length search keyed on column l, filling the U through Q dimension fields of
        ''' TYPE79_34_39.
        ''' </summary>
        Public Function LiDB_GetType79_34_39(ByVal strArtNo As String, ByVal CurrentLdim As Double) As DataStructures.TYPE79_34_39

            Dim strSQL As String
            ' The filter tests L*1 against CurrentLdim, formatted with InvariantCulture so the
            ' decimal separator stays a point.
            strSQL = strSqlSelect(strArtNo) & " and ((L*1) >= " & CurrentLdim.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")" '<ºººall numbers here must be *1 because they are stored as string
            Dim FoundMatch As New DataStructures.TYPE79_34_39
            ' Start value of 999999 for the length key. Any row with l below it and not below
            ' CurrentLdim replaces it.
            FoundMatch.l = 999999

            ' RecFound is declared outside the Using blocks, but it is set and tested only while
            ' the reader is open.
            Dim RecFound As Boolean = False
            Using dbCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)

                    While dbDataReader.Read()
                        RecFound = True
                        ' Example with l values 120 and 90 and CurrentLdim 80: 120 is taken first,
                        ' then 90 replaces it because 120 > 90, so the result has l = 90.
                        If FoundMatch.l > dbDataReader("l") And dbDataReader("l") >= CurrentLdim Then
                            FoundMatch.l = dbDataReader("l")
                            FoundMatch.l = dbDataReader("l")
                            FoundMatch.TypNr = dbDataReader("TypNr")
                            If IsDBNull(dbDataReader("CAT_METRIC")) Then
                                FoundMatch.CAT_METRIC = "" '               optional column 
                            Else
                                FoundMatch.CAT_METRIC = dbDataReader("CAT_METRIC")
                            End If
                            If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                                FoundMatch.CAT_IMPERIAL = "" '               optional column 
                            Else
                                FoundMatch.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                            End If
                            If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                                FoundMatch.IS_NUCLEAR = "" '               optional column 
                            Else
                                FoundMatch.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                            End If
                            ' All dimension columns are assigned directly, so a NULL in any of
                            ' them throws during the copy.
                            FoundMatch.U = dbDataReader("U")
                            FoundMatch.w = dbDataReader("w")
                            FoundMatch.s = dbDataReader("s")
                            FoundMatch.B = dbDataReader("B")
                            FoundMatch.e = dbDataReader("e")
                            FoundMatch.r = dbDataReader("r")
                            FoundMatch.c = dbDataReader("c")
                            FoundMatch.v = dbDataReader("v")
                            FoundMatch.t = dbDataReader("t")
                            FoundMatch.P = dbDataReader("P")
                            FoundMatch.Q = dbDataReader("Q")
                        End If
                    End While

                    ' Returns the best row once the loop has seen at least one row; otherwise the
                    ' error carries the SQL that was run.
                    If RecFound Then
                        Return FoundMatch
                    Else
                        Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB("Function " & MethodName & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : """ & dbCommand.CommandText & """")
                    End If
                End Using
            End Using

        End Function

        ''' <summary>
        ''' First-row lookup like the TYPE77 one, but the dimension columns DA, b, B42 and T go
        ''' through the Value helper instead of direct indexing.
        ''' </summary>
        Public Function LiDB_GetType__IP(ByVal strArtNo As String) As DataStructures.TYPE__IP

            ' The command is created outside the Try, so the Finally only ever disposes a command
            ' that was actually created.
            Dim dbCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            Try

                Dim dbDataReader As DbDataReader = CreateDbDataReader(dbCommand)
                Try

                    ' Only the first row counts. An empty result falls through to the throw below.
                    If (dbDataReader.Read()) Then
                        Dim typeRead As New DataStructures.TYPE__IP
                        typeRead.TypNr = dbDataReader("TypNr")
                        If IsDBNull(dbDataReader("CAT_METRIC")) Then
                            typeRead.CAT_METRIC = "" '               optional column 
                        Else
                            typeRead.CAT_METRIC = dbDataReader("CAT_METRIC")
                        End If
                        If IsDBNull(dbDataReader("CAT_IMPERIAL")) Then
                            typeRead.CAT_IMPERIAL = "" '               optional column 
                        Else
                            typeRead.CAT_IMPERIAL = dbDataReader("CAT_IMPERIAL")
                        End If
                        If IsDBNull(dbDataReader("IS_NUCLEAR")) Then
                            typeRead.IS_NUCLEAR = "" '               optional column 
                        Else
                            typeRead.IS_NUCLEAR = dbDataReader("IS_NUCLEAR")
                        End If
                        ' Each dimension is fetched through Value with the reader and a column
                        ' name. How a NULL is handled for these columns is decided inside Value,
                        ' not here.
                        typeRead.DA = Value(dbDataReader, "DA")
                        typeRead.b = Value(dbDataReader, "b")
                        typeRead.B42 = Value(dbDataReader, "B42")
                        typeRead.T = Value(dbDataReader, "T")
                        Return typeRead
                    End If
                    ' Reflection gives "LiDB_GetType__IP" as the method name for the message.
                    Dim MethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                    ' String.Format builds the message, with {2} placing a line break between the
                    ' article number and the SQL text.
                    Throw New EPart3DdataDB(
                        String.Format(
                            "Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                            MethodName,
                            strArtNo,
                            vbNewLine,
                            dbCommand.CommandText
                        )
                    )
                Finally
                    ' The reader is disposed first, on both the return path and the throw path.
                    If dbDataReader IsNot Nothing Then dbDataReader.Dispose()
                End Try
            Finally
                ' The command is disposed last, after the reader it produced has been released.
                If dbCommand IsNot Nothing Then dbCommand.Dispose()
            End Try

        End Function

    End Class

End Module
