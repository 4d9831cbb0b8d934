' Fetches one catalog row per part number from the database and copies its columns into a typed
' record, with one function per record type. Each function builds its SQL from strSqlSelect, which
' the two Type57 lookups narrow with a minimum OD. It opens a command and then a reader through
' CreateDbCommandObject and CreateDbDataReader, and reads only the first row returned. The three
' text columns CAT_METRIC, CAT_IMPERIAL and IS_NUCLEAR turn database nulls into empty strings,
' while TypNr and every numeric column are converted with no null check. When no row comes back,
' each function throws EPart3DdataDB naming itself, the part number and the SQL text.
Option Strict On
Option Explicit On

Imports System.Data.Common
Imports DRALAVIK.Catalog.ThreeD.DataStructures


Partial Public Module Database

    Partial Public MustInherit Class CustomPart3DdataDB

        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType57_11(ByVal strArtNo As String, ByVal currentOD As Double) As TYPE57_11
            ' Appends a lower bound on OD to the base query. CStr formats currentOD in the current
            ' culture, so under a culture with a decimal comma 12.5 becomes "12,5"; Replace turns
            ' that into "12.5", giving " and OD >= 12.5", a literal the SQL reads as a number. An
            ' integral value such as 40 passes through unchanged as "40".
            Dim strSQL As String = strSqlSelect(strArtNo) & " and OD >= " & Replace(CStr(currentOD), ",", ".")
            ' The nested Using blocks dispose the reader and then the command on every exit,
            ' including the Return inside the If and the Throw in the Else branch.
            Using objCommand As DbCommand = CreateDbCommandObject(strSQL)
                ' The reader is created from the command above, so it must come after the command,
                ' and the nesting closes it before the command is disposed.
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    ' Only the first row is consumed and any further matching rows are ignored.
                    ' Which row comes first depends on the query's ordering, and the appended OD
                    ' clause adds no ordering of its own.
                    If objDataReader.Read() Then
                        Dim result As TYPE57_11

                        ' TypNr is converted without a null check, so a database null in this
                        ' column makes CStr throw instead of yielding an empty string.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        ' Nullable text columns map DBNull to an empty string, so on the row-found
                        ' path these fields are never left as Nothing by this method.
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        ' IS_NUCLEAR is read as text, not as a Boolean, and follows the same
                        ' null-to-empty rule as the two catalog columns.
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' The numeric columns have no null check. CDbl on DBNull throws
                        ' InvalidCastException, which leaves the method after the Using blocks
                        ' have disposed the reader and command.
                        result.OD = CDbl(objDataReader("OD"))
                        result.e = CDbl(objDataReader("e"))
                        result.B = CDbl(objDataReader("B"))
                        result.t = CDbl(objDataReader("t"))
                        result.a = CDbl(objDataReader("a"))

                        ' Returning from inside both Using blocks still disposes the reader first
                        ' and then the command.
                        Return result
                    Else
                        ' Reflection supplies the running method's name, here "LiDB_GetType57_11",
                        ' so the message identifies the failed lookup without a hard-coded string.
                        ' The message also carries the full command text, which for this function
                        ' includes the OD bound, for example " and OD >= 12.5".
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType57_12(ByVal strArtNo As String, ByVal currentOD As Double) As TYPE57_12
            ' Builds the same query as LiDB_GetType57_11: the base selection limited to rows whose
            ' OD is at least currentOD, with any decimal comma from CStr replaced by a dot.
            Dim strSQL As String = strSqlSelect(strArtNo) & " and OD >= " & Replace(CStr(currentOD), ",", ".")
            Using objCommand As DbCommand = CreateDbCommandObject(strSQL)
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    ' As in LiDB_GetType57_11, only the first row is taken, and no row at all
                    ' leads to the exception in the Else branch.
                    If objDataReader.Read() Then
                        Dim result As TYPE57_12

                        ' TypNr has no null guard; a DBNull value makes CStr throw.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' The same five numeric columns as LiDB_GetType57_11 are read, each of
                        ' which must be non-null because CDbl throws on DBNull.
                        result.OD = CDbl(objDataReader("OD"))
                        result.e = CDbl(objDataReader("e"))
                        result.B = CDbl(objDataReader("B"))
                        result.t = CDbl(objDataReader("t"))
                        result.a = CDbl(objDataReader("a"))

                        Return result
                    Else
                        ' The reflected name here is "LiDB_GetType57_12", which keeps this failure
                        ' distinguishable from the Type57_11 lookup even when both commands carry
                        ' the same SQL text.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType58_12(ByVal strArtNo As String) As TYPE58_12
            ' Unlike the Type57 lookups, no condition is appended; the row is chosen only by the
            ' query strSqlSelect builds from the part number.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    ' The record is declared before Read here but is returned only on the
                    ' row-found path, because the Else branch always throws.
                    Dim result As TYPE58_12
                    If objDataReader.Read() Then
                        ' TypNr is converted directly, so a null in that column raises an
                        ' exception rather than producing an empty string.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        ' The null-to-empty mapping for the three text columns matches the other
                        ' lookups in this class.
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' Emin, Emax, Dxs, a and t must all be non-null in the row, since CDbl
                        ' throws on DBNull.
                        result.Emin = CDbl(objDataReader("Emin"))
                        result.Emax = CDbl(objDataReader("Emax"))
                        result.Dxs = CDbl(objDataReader("Dxs"))
                        result.a = CDbl(objDataReader("a"))
                        result.t = CDbl(objDataReader("t"))

                        ' The Return leaves both Using blocks, which dispose the reader and the
                        ' command.
                        Return result
                    Else
                        ' The reflected name, "LiDB_GetType58_12", and the command text go into
                        ' the exception message together with the part number.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ''' <summary>
        ''' Reads the same columns in the same order as LiDB_GetType58_12 and differs only in the
        ''' record type it fills, so column changes made to one are not picked up by the other.
        ''' </summary>
        Public Function LiDB_GetType58_3456(ByVal strArtNo As String) As TYPE58_3456
            ' The query comes from strSqlSelect alone, with no extra condition.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE58_3456
                    ' Only the first row returned is used.
                    If objDataReader.Read() Then
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' The five numeric reads match LiDB_GetType58_12 field for field; a null
                        ' in any of them throws.
                        result.Emin = CDbl(objDataReader("Emin"))
                        result.Emax = CDbl(objDataReader("Emax"))
                        result.Dxs = CDbl(objDataReader("Dxs"))
                        result.a = CDbl(objDataReader("a"))
                        result.t = CDbl(objDataReader("t"))

                        ' The record is returned only after every field has been assigned.
                        Return result
                    Else
                        ' The reflected name here is "LiDB_GetType58_3456", so an error message
                        ' tells the two Type58 lookups apart.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType60(ByVal strArtNo As String) As TYPE60
            ' The row is selected by the part number through strSqlSelect, with no extra
            ' condition.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE60
                    ' A missing row does not return an empty record; it falls through to the
                    ' exception in the Else branch.
                    If objDataReader.Read() Then
                        ' TypNr has no null guard, unlike the three text columns below.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' Six numeric columns are read here, each required to be non-null because
                        ' CDbl throws on DBNull.
                        result.g = CDbl(objDataReader("g"))
                        result.e = CDbl(objDataReader("e"))
                        result.x = CDbl(objDataReader("x"))
                        result.c = CDbl(objDataReader("c"))
                        result.d = CDbl(objDataReader("d"))
                        result.F = CDbl(objDataReader("F"))

                        ' Returning here disposes the reader and command through the enclosing
                        ' Using blocks.
                        Return result
                    Else
                        ' The message names "LiDB_GetType60", the part number and the SQL text.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType61(ByVal strArtNo As String) As TYPE61
            ' The same single-row pattern as the other lookups, with the row chosen only by
            ' strSqlSelect's query for the part number.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE61
                    If objDataReader.Read() Then
                        ' TypNr is converted directly; a null there throws.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' Nine numeric columns are read, the most of any lookup in this class.
                        ' Five of them (F, x, e, c, g) share names with the Type60 columns, but
                        ' each lookup reads its own row independently.
                        result.D1 = CDbl(objDataReader("D1"))
                        result.k = CDbl(objDataReader("k"))
                        result.F = CDbl(objDataReader("F"))
                        result.L1 = CDbl(objDataReader("L1"))
                        result.a = CDbl(objDataReader("a"))
                        result.x = CDbl(objDataReader("x"))
                        result.e = CDbl(objDataReader("e"))
                        result.c = CDbl(objDataReader("c"))
                        result.g = CDbl(objDataReader("g"))

                        ' All nine numeric fields must have succeeded before this Return is
                        ' reached; any null among them throws first.
                        Return result
                    Else
                        ' The message names "LiDB_GetType61" along with the part number and the
                        ' command text.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType62(ByVal strArtNo As String) As TYPE62
            ' The row is selected by part number alone through strSqlSelect.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE62
                    ' Only the first row is read, and no row leads to the exception below.
                    If objDataReader.Read() Then
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' Only three numeric columns are read for this record: a, B and x. Each
                        ' must be non-null.
                        result.a = CDbl(objDataReader("a"))
                        result.B = CDbl(objDataReader("B"))
                        result.x = CDbl(objDataReader("x"))

                        ' The Return disposes the reader and then the command.
                        Return result
                    Else
                        ' The reflected name "LiDB_GetType62" identifies this lookup in the
                        ' exception message.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function

        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType63(ByVal strArtNo As String) As TYPE63
            ' The query comes straight from strSqlSelect with no added condition.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE63
                    If objDataReader.Read() Then
                        ' TypNr has no null check, so a null value throws here.
                        result.TypNr = CStr(objDataReader("TypNr"))

                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' The five numeric columns M, G, S, H and Gew are converted with CDbl, and
                        ' none may be null.
                        result.M = CDbl(objDataReader("M"))
                        result.G = CDbl(objDataReader("G"))
                        result.S = CDbl(objDataReader("S"))
                        result.H = CDbl(objDataReader("H"))
                        result.Gew = CDbl(objDataReader("Gew"))

                        ' The record is returned with its text fields either filled or set to
                        ' empty strings.
                        Return result
                    Else
                        ' The message includes "LiDB_GetType63", the part number and the SQL text.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function


        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType64(ByVal strArtNo As String) As TYPE64
            ' The row is selected by part number alone through strSqlSelect.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE64
                    ' Only the first row is used; an empty result throws below.
                    If objDataReader.Read() Then
                        result.TypNr = CStr(objDataReader("TypNr"))


                        ' Nulls in the three text columns become empty strings, as in the other
                        ' lookups.
                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' Only two numeric columns, a and B, are read for this record, and both
                        ' must be non-null.
                        result.a = CDbl(objDataReader("a"))
                        result.B = CDbl(objDataReader("B"))

                        Return result
                    Else
                        ' The reflected name "LiDB_GetType64" goes into the exception message.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function

        ' --------------------------------------------------------------------------------------------
        Public Function LiDB_GetType65(ByVal strArtNo As String) As TYPE65
            ' The same pattern again: the query is built from the part number alone and read
            ' through a disposable command and reader.
            Using objCommand As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using objDataReader As DbDataReader = CreateDbDataReader(objCommand)
                    Dim result As TYPE65
                    ' No row means the Else branch throws instead of returning a default record.
                    If objDataReader.Read() Then
                        ' TypNr is converted without a null check.
                        result.TypNr = CStr(objDataReader("TypNr"))


                        If IsDBNull(objDataReader("CAT_METRIC")) Then
                            result.CAT_METRIC = ""
                        Else
                            result.CAT_METRIC = CStr(objDataReader("CAT_METRIC"))
                        End If

                        If IsDBNull(objDataReader("CAT_IMPERIAL")) Then
                            result.CAT_IMPERIAL = ""
                        Else
                            result.CAT_IMPERIAL = CStr(objDataReader("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(objDataReader("IS_NUCLEAR")) Then
                            result.IS_NUCLEAR = ""
                        Else
                            result.IS_NUCLEAR = CStr(objDataReader("IS_NUCLEAR"))
                        End If

                        ' l and D2 are the only numeric columns, and a null in either throws
                        ' before the record is returned.
                        result.l = CDbl(objDataReader("l"))
                        result.D2 = CDbl(objDataReader("D2"))

                        Return result
                    Else
                        ' The message carries "LiDB_GetType65", the part number and the command
                        ' text, which is enough to rerun the failed query by hand.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        '* auswerten
                        Throw New EPart3DdataDB("Function " & strFunctionName & ": Part " & strArtNo & " not found in data table ! " & vbCrLf & "SQL : """ & objCommand.CommandText & """")
                    End If
                End Using '  DbDataReader
            End Using     '  DbCommand
        End Function

    End Class

End Module
