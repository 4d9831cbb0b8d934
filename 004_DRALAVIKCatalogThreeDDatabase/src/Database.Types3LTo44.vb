' Reads one catalog row per part type and turns it into a typed record from DataStructures, with
' one function for each type from 3L to 44. Each function passes the article number to
' strSqlSelect, runs the resulting query through CreateDbCommandObject and CreateDbDataReader, and
' maps only the first row returned; any further rows are ignored. The shared columns TypNr,
' CAT_METRIC, CAT_IMPERIAL and IS_NUCLEAR are copied the same way in every function, while the
' numeric dimension columns differ per type and are converted with CDbl. When the query returns no
' row, each function throws EPart3DdataDB instead of returning Nothing, so callers must handle
' that exception for unknown article numbers.
Option Strict On
Option Explicit On

Imports DRALAVIK.Utilities.Logging

Partial Public Module Database

    Partial Public MustInherit Class CustomPart3DdataDB

#Region "ReadStaticParameters"
        ''' <summary>
        ''' LiDB_GetType3L
        ''' </summary>
        Public Function LiDB_GetType3L(ByVal strArtNo As String) As DataStructures.TYPE3L
            ' The command and the reader are both held in Using blocks, so the reader is disposed
            ' first and then the command, whether the function returns a record or throws. The
            ' query text depends only on strArtNo through strSqlSelect, and this function adds no
            ' filter for the part type.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    ' Read moves to the first row and returns False when the result set is empty,
                    ' which sends control to the Else branch and the exception; a second matching
                    ' row is never read.
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE3L
                        ' TypNr is cast without a DBNull check, unlike the three text columns
                        ' below, so a null TypNr makes the CType conversion fail instead of
                        ' producing empty text.
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        ' Each catalog text column maps a database null to an empty string, so the
                        ' returned record never carries DBNull in these three fields.
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' These four dimensions are read through the Value helper with the reader
                        ' and column name, not straight from Item as in most other functions here.
                        ' The helper's result then goes through CDbl, so it must be something CDbl
                        ' can convert.
                        CurrentRecord.DA = CDbl(Value(dbrdrCurr, "DA"))
                        CurrentRecord.B1 = CDbl(Value(dbrdrCurr, "B1"))
                        CurrentRecord.F = CDbl(Value(dbrdrCurr, "F"))
                        CurrentRecord.N = CDbl(Value(dbrdrCurr, "N"))

                        ' The record is returned from inside both Using blocks, and disposal of
                        ' the reader and command still runs on the way out.
                        Return CurrentRecord
                    Else
                        ' The message gives the method name found through reflection, the
                        ' requested article number and the command text, so a log entry shows
                        ' which query found nothing. The third placeholder receives vbNewLine,
                        ' which puts the SQL on its own line.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType40
        ''' </summary>
        Public Function LiDB_GetType40(ByVal strArtNo As String) As DataStructures.TYPE40
            ' Follows the same lookup path as LiDB_GetType3L; only the dimension columns B, D2 and
            ' DA differ.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE40
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' These columns are read straight from Item, so a DBNull value makes CDbl
                        ' throw an InvalidCastException instead of giving 0. Every dimension
                        ' column must be filled for this part type. A stored integer 25 becomes
                        ' 25.0.
                        CurrentRecord.B = CDbl(dbrdrCurr.Item("B"))
                        CurrentRecord.D2 = CDbl(dbrdrCurr.Item("D2"))
                        CurrentRecord.DA = CDbl(dbrdrCurr.Item("DA"))

                        Return CurrentRecord
                    Else
                        ' Reflection reports LiDB_GetType40 as the method name here, so the
                        ' message tells this reader apart from the others that share the same
                        ' text.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType41_1
        ''' </summary>
        Public Function LiDB_GetType41_1(ByVal strArtNo As String) As DataStructures.TYPE41_1
            ' Same command, reader and first-row pattern as the readers above, with six lower-case
            ' dimension columns.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE41_1
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' The six columns a, h, c, g, r and t are copied without null checks. CDbl
                        ' widens integral or decimal values, so a stored 12 becomes 12.0 and 12.5
                        ' stays 12.5. A null in any of them stops the whole lookup.
                        CurrentRecord.a = CDbl(dbrdrCurr.Item("a"))
                        CurrentRecord.h = CDbl(dbrdrCurr.Item("h"))
                        CurrentRecord.c = CDbl(dbrdrCurr.Item("c"))
                        CurrentRecord.g = CDbl(dbrdrCurr.Item("g"))
                        CurrentRecord.r = CDbl(dbrdrCurr.Item("r"))
                        CurrentRecord.t = CDbl(dbrdrCurr.Item("t"))

                        Return CurrentRecord
                    Else
                        ' An unknown article number ends here, after the reader is found empty,
                        ' and both Using blocks dispose on the way out of the throw.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType41_3
        ''' </summary>
        Public Function LiDB_GetType41_3(ByVal strArtNo As String) As DataStructures.TYPE41_3
            ' Reads nine dimensions, including two angle-like columns whose field names differ
            ' from their column names.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE41_3
                        ' TypNr again has no null guard, so this column must always hold a value
                        ' for the record to be built.
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)

                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' e, r, RA, R1, t, c and g are read by name without null checks. r and R1
                        ' are distinct columns and fields, as are c and the shared column names
                        ' above.
                        CurrentRecord.e = CDbl(dbrdrCurr.Item("e"))
                        CurrentRecord.r = CDbl(dbrdrCurr.Item("r"))
                        CurrentRecord.RA = CDbl(dbrdrCurr.Item("RA"))
                        CurrentRecord.R1 = CDbl(dbrdrCurr.Item("R1"))
                        CurrentRecord.t = CDbl(dbrdrCurr.Item("t"))
                        CurrentRecord.c = CDbl(dbrdrCurr.Item("c"))
                        CurrentRecord.g = CDbl(dbrdrCurr.Item("g"))
                        ' The fields a1 and a2 are filled from columns named Alpha1 and Alpha2.
                        ' These are the only places in this file where a field name differs from
                        ' its column name, so renaming either column means editing these two
                        ' lines.
                        CurrentRecord.a1 = CDbl(dbrdrCurr.Item("Alpha1"))
                        CurrentRecord.a2 = CDbl(dbrdrCurr.Item("Alpha2"))

                        Return CurrentRecord
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType42
        ''' </summary>
        Public Function LiDB_GetType42(ByVal strArtNo As String) As DataStructures.TYPE42
            ' The type 42 reader uses the same lookup, first-row mapping and not-found exception
            ' as the readers above.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE42
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' B, s, c, D2, e and F are converted with CDbl directly from Item, so each
                        ' must be non-null and convertible. A text value would be parsed with the
                        ' current culture's number format.
                        CurrentRecord.B = CDbl(dbrdrCurr.Item("B"))
                        CurrentRecord.s = CDbl(dbrdrCurr.Item("s"))
                        CurrentRecord.c = CDbl(dbrdrCurr.Item("c"))
                        CurrentRecord.D2 = CDbl(dbrdrCurr.Item("D2"))
                        CurrentRecord.e = CDbl(dbrdrCurr.Item("e"))
                        CurrentRecord.F = CDbl(dbrdrCurr.Item("F"))

                        Return CurrentRecord
                    Else
                        ' The exception carries strArtNo unchanged, so the logged article number
                        ' matches exactly what the caller passed.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType4200
        ''' </summary>
        Public Function LiDB_GetType4200(ByVal strArtNo As String) As DataStructures.TYPE4200
            ' Reads only two dimensions and, like LiDB_GetType3L, goes through the Value helper
            ' for them instead of Item.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE4200
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' B and T are fetched with Value and then passed to CDbl. The column name
                        ' here is an upper-case T, while other readers in this file use a
                        ' lower-case t column.
                        CurrentRecord.B = CDbl(Value(dbrdrCurr, "B"))
                        CurrentRecord.T = CDbl(Value(dbrdrCurr, "T"))

                        ' Only the three shared text columns and these two numbers are set on the
                        ' returned record. Any other members of DataStructures.TYPE4200 keep
                        ' whatever the constructor gave them.
                        Return CurrentRecord
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType42_17
        ''' </summary>
        Public Function LiDB_GetType42_17(ByVal strArtNo As String) As DataStructures.TYPE42_17
            ' The type 42_17 reader follows the same pattern and shares the type-42 column names
            ' B, s, e and F alongside g and a.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE42_17
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' All six dimension columns are read directly from Item with CDbl, so a
                        ' single null among e, B, g, F, s or a aborts the lookup with a conversion
                        ' error instead of the not-found exception.
                        CurrentRecord.e = CDbl(dbrdrCurr.Item("e"))
                        CurrentRecord.B = CDbl(dbrdrCurr.Item("B"))
                        CurrentRecord.g = CDbl(dbrdrCurr.Item("g"))
                        CurrentRecord.F = CDbl(dbrdrCurr.Item("F"))
                        CurrentRecord.s = CDbl(dbrdrCurr.Item("s"))
                        CurrentRecord.a = CDbl(dbrdrCurr.Item("a"))

                        Return CurrentRecord
                    Else
                        ' A missing row and a row with bad data fail differently: only a missing
                        ' row reaches this EPart3DdataDB, which includes the SQL text.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType43
        ''' </summary>
        Public Function LiDB_GetType43(ByVal strArtNo As String) As DataStructures.TYPE43
            ' The type 43 reader follows the same pattern with nine dimension columns, the largest
            ' set after type 44.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE43
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' a, B, s, c, C1, D1, D2, e and F are read without null checks. c and C1
                        ' are separate columns feeding separate fields, as are D1 and D2.
                        CurrentRecord.a = CDbl(dbrdrCurr.Item("a"))
                        CurrentRecord.B = CDbl(dbrdrCurr.Item("B"))
                        CurrentRecord.s = CDbl(dbrdrCurr.Item("s"))
                        CurrentRecord.c = CDbl(dbrdrCurr.Item("c"))
                        CurrentRecord.C1 = CDbl(dbrdrCurr.Item("C1"))
                        CurrentRecord.D1 = CDbl(dbrdrCurr.Item("D1"))
                        CurrentRecord.D2 = CDbl(dbrdrCurr.Item("D2"))
                        CurrentRecord.e = CDbl(dbrdrCurr.Item("e"))
                        CurrentRecord.F = CDbl(dbrdrCurr.Item("F"))

                        ' The record is complete only when all nine conversions above succeed, so
                        ' a partial TYPE43 never reaches the caller.
                        Return CurrentRecord
                    Else
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

        ''' <summary>
        ''' LiDB_GetType44
        ''' </summary>
        Public Function LiDB_GetType44(ByVal strArtNo As String) As DataStructures.TYPE44
            ' The type 44 reader maps thirteen dimension columns, the most in this file, using the
            ' same lookup and first-row handling.
            Using dbcmdCurr As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using dbrdrCurr As System.Data.Common.DbDataReader = CreateDbDataReader(dbcmdCurr)
                    If (dbrdrCurr.Read) Then
                        Dim CurrentRecord As New DataStructures.TYPE44
                        CurrentRecord.TypNr = CType(dbrdrCurr.Item("TypNr"), String)
                        If IsDBNull(dbrdrCurr.Item("CAT_METRIC")) Then
                            CurrentRecord.CAT_METRIC = ""
                        Else
                            CurrentRecord.CAT_METRIC = CType(dbrdrCurr.Item("CAT_METRIC"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("CAT_IMPERIAL")) Then
                            CurrentRecord.CAT_IMPERIAL = ""
                        Else
                            CurrentRecord.CAT_IMPERIAL = CType(dbrdrCurr.Item("CAT_IMPERIAL"), String)
                        End If
                        If IsDBNull(dbrdrCurr.Item("IS_NUCLEAR")) Then
                            CurrentRecord.IS_NUCLEAR = ""
                        Else
                            CurrentRecord.IS_NUCLEAR = CType(dbrdrCurr.Item("IS_NUCLEAR"), String)
                        End If

                        ' Every one of these thirteen columns goes straight through Item and CDbl,
                        ' so the row must supply a non-null numeric value for each of them. For
                        ' example, a stored 40 for DA yields 40.0.
                        CurrentRecord.DA = CDbl(dbrdrCurr.Item("DA"))
                        CurrentRecord.e = CDbl(dbrdrCurr.Item("e"))
                        CurrentRecord.a = CDbl(dbrdrCurr.Item("a"))
                        CurrentRecord.BE = CDbl(dbrdrCurr.Item("BE"))
                        CurrentRecord.h = CDbl(dbrdrCurr.Item("h"))
                        ' The lower-case d column sits next to D1 further down; they are read into
                        ' different fields.
                        CurrentRecord.d = CDbl(dbrdrCurr.Item("d"))
                        CurrentRecord.c = CDbl(dbrdrCurr.Item("c"))
                        CurrentRecord.B = CDbl(dbrdrCurr.Item("B"))
                        CurrentRecord.F = CDbl(dbrdrCurr.Item("F"))
                        CurrentRecord.s = CDbl(dbrdrCurr.Item("s"))
                        CurrentRecord.t = CDbl(dbrdrCurr.Item("t"))
                        CurrentRecord.D1 = CDbl(dbrdrCurr.Item("D1"))
                        ' GT is the last field set before the record is returned, and it is read
                        ' with no default for a missing value.
                        CurrentRecord.GT = CDbl(dbrdrCurr.Item("GT"))

                        Return CurrentRecord
                    Else
                        ' A missing type 44 row raises the same exception as the other readers,
                        ' with LiDB_GetType44 as the method name.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", System.Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbcmdCurr.CommandText))
                    End If
                End Using
            End Using
        End Function

#End Region 'ReadStaticParameters

    End Class

End Module
