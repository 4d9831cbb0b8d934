' Each function looks up one catalog part by its article number and copies that row's columns into
' a typed part record. Every function follows the same path. It builds the query text with
' strSqlSelect, wraps it in a command from CreateDbCommandObject, opens a reader with
' CreateDbDataReader and consumes only the first row. Catalog text columns tolerate database nulls
' and become empty strings, while the identifier and numeric dimension columns are converted
' directly and must hold values. When no row matches, the function throws EPart3DdataDB with the
' method name, the article number and the executed SQL text instead of returning a record.
Option Strict On
Option Explicit On

Imports System.Data.Common

Imports DRALAVIK.Catalog.ThreeD.DataStructures


Partial Public Module Database

    Partial Public MustInherit Class CustomPart3DdataDB

        ''' <summary>
        ''' Returns the TYPE51 record for strArtNo: TypNr, the three catalog strings and eight
        ''' dimension values are written onto the function's implicit return variable, and Exit
        ''' Function hands it back. If the query yields no row, EPart3DdataDB is thrown instead, so
        ''' the not-found path never returns a partly filled record.
        ''' </summary>
        Public Function LiDB_GetType51(ByVal strArtNo As String) As TYPE51

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                ' The reader is disposed before the command in both exits: on Exit Function both
                ' Using blocks unwind, and on the not-found path the inner block ends before the
                ' Throw.
                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' Read is called once, so only the first row is used; if the article number
                    ' matched several rows, all rows after the first are ignored.
                    If dr.Read Then

                        ' TypNr has no DBNull check, unlike the catalog columns below, so a null
                        ' in that column raises a cast exception instead of becoming an empty
                        ' string.
                        LiDB_GetType51.TypNr = CType(dr.Item("TypNr"), String)

                        ' A database null in a catalog text column is stored as "", so later code
                        ' cannot tell a missing value from a stored empty string.
                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType51.CAT_METRIC = ""
                        Else
                            LiDB_GetType51.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType51.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType51.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        ' IS_NUCLEAR is kept as text, not converted to a Boolean; a null becomes
                        ' "" exactly like the two catalog columns above.
                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType51.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType51.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Dimension columns go through CDbl with no null check: a DBNull value
                        ' throws an InvalidCastException out of this function, and a value stored
                        ' as text is parsed with the current culture's number format.
                        LiDB_GetType51.e = CDbl(dr.Item("e"))

                        ' The eight dimension columns read here (e, a1, c, B, s, a2, d, D1) must
                        ' all exist in the result set, because a missing column name makes the
                        ' reader throw.
                        LiDB_GetType51.a1 = CDbl(dr.Item("a1"))
                        LiDB_GetType51.c = CDbl(dr.Item("c"))
                        LiDB_GetType51.B = CDbl(dr.Item("B"))
                        LiDB_GetType51.s = CDbl(dr.Item("s"))
                        LiDB_GetType51.a2 = CDbl(dr.Item("a2"))
                        LiDB_GetType51.d = CDbl(dr.Item("d"))
                        LiDB_GetType51.D1 = CDbl(dr.Item("D1"))

                        ' Exit Function returns the filled record and skips the Throw that follows
                        ' the reader block. Without it, control would fall through to the
                        ' not-found exception even after a successful read.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE52 record for strArtNo with the same lookup, null handling and not-found
        ''' exception as LiDB_GetType51. It reads nine dimension columns: it adds l and D2, and it
        ''' does not read a2.
        ''' </summary>
        Public Function LiDB_GetType52(ByVal strArtNo As String) As TYPE52

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' When Read returns False, the article number has no row; the reader block
                    ' ends and the exception after it is raised.
                    If dr.Read Then

                        ' As in the other functions, TypNr is converted without a null guard and
                        ' therefore must be present in every matching row.
                        LiDB_GetType52.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType52.CAT_METRIC = ""
                        Else
                            LiDB_GetType52.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType52.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType52.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        ' A null IS_NUCLEAR value becomes "", the same as for the catalog number
                        ' columns.
                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType52.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType52.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Each of the nine dimensions is converted to Double with CDbl, so a
                        ' DBNull in any of them aborts the whole lookup with a cast exception
                        ' rather than leaving that one field at zero.
                        LiDB_GetType52.e = CDbl(dr.Item("e"))
                        LiDB_GetType52.a1 = CDbl(dr.Item("a1"))
                        LiDB_GetType52.c = CDbl(dr.Item("c"))
                        LiDB_GetType52.B = CDbl(dr.Item("B"))
                        LiDB_GetType52.s = CDbl(dr.Item("s"))
                        LiDB_GetType52.l = CDbl(dr.Item("l"))
                        LiDB_GetType52.d = CDbl(dr.Item("d"))
                        LiDB_GetType52.D1 = CDbl(dr.Item("D1"))
                        ' D2 is read alongside D1 and d; the three are separate columns in the
                        ' data table and separate fields in TYPE52.
                        LiDB_GetType52.D2 = CDbl(dr.Item("D2"))

                        ' Returning here leaves both Using blocks, so the reader and then the
                        ' command are disposed before the caller gets the record.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE53_19 record for strArtNo using the same single-row lookup. It reads
        ''' thirteen dimension columns, the largest set next to TYPE53_29, and every one of them
        ''' must be non-null for the call to succeed.
        ''' </summary>
        Public Function LiDB_GetType53_19(ByVal strArtNo As String) As TYPE53_19

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' Only the first matching row is read; an empty result falls through to
                    ' EPart3DdataDB after the reader is disposed.
                    If dr.Read Then

                        LiDB_GetType53_19.TypNr = CType(dr.Item("TypNr"), String)

                        ' The three text columns are the only ones in this method with null
                        ' handling; a null becomes "".
                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType53_19.CAT_METRIC = ""
                        Else
                            LiDB_GetType53_19.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType53_19.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType53_19.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType53_19.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType53_19.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' The dimension columns are read in a fixed order here, but the reader
                        ' looks each one up by name, so the order in the select statement does not
                        ' matter.
                        LiDB_GetType53_19.c = CDbl(dr.Item("c"))
                        LiDB_GetType53_19.F = CDbl(dr.Item("F"))
                        LiDB_GetType53_19.s = CDbl(dr.Item("s"))
                        LiDB_GetType53_19.l = CDbl(dr.Item("l"))
                        LiDB_GetType53_19.h = CDbl(dr.Item("h"))
                        LiDB_GetType53_19.E1 = CDbl(dr.Item("E1"))
                        LiDB_GetType53_19.a1 = CDbl(dr.Item("a1"))
                        ' Column names in this record are case-sensitive in meaning: f1 and F, H1
                        ' and h, and D2 and d21 are distinct columns mapped to distinct fields.
                        LiDB_GetType53_19.f1 = CDbl(dr.Item("f1"))
                        LiDB_GetType53_19.H1 = CDbl(dr.Item("H1"))
                        LiDB_GetType53_19.L2 = CDbl(dr.Item("L2"))
                        LiDB_GetType53_19.D2 = CDbl(dr.Item("D2"))
                        LiDB_GetType53_19.d21 = CDbl(dr.Item("d21"))
                        ' n1 is read with CDbl like the dimensions, so it arrives as a Double even
                        ' if the column holds whole numbers; an integer 4 becomes 4.0.
                        LiDB_GetType53_19.n1 = CDbl(dr.Item("n1"))

                        ' A successful read exits here and disposes the reader and command; the
                        ' Throw below is reached only when no row was found.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE53_29 record for strArtNo with the common lookup and not-found
        ''' exception. It reads fourteen numeric columns, one of them into a field whose name
        ''' differs from its column.
        ''' </summary>
        Public Function LiDB_GetType53_29(ByVal strArtNo As String) As TYPE53_29

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' One Read call, so only the first row for the article number is used.
                    If dr.Read Then

                        LiDB_GetType53_29.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType53_29.CAT_METRIC = ""
                        Else
                            LiDB_GetType53_29.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType53_29.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType53_29.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType53_29.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType53_29.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Every numeric column below must be non-null, because CDbl on DBNull
                        ' throws and the exception is not caught inside this method.
                        LiDB_GetType53_29.c = CDbl(dr.Item("c"))
                        LiDB_GetType53_29.F = CDbl(dr.Item("F"))
                        LiDB_GetType53_29.d = CDbl(dr.Item("d"))
                        LiDB_GetType53_29.D2 = CDbl(dr.Item("D2"))
                        LiDB_GetType53_29.D1 = CDbl(dr.Item("D1"))
                        ' The column f1 is stored in the field f_s. The field and column names
                        ' differ here, so renaming either one requires updating this line.
                        LiDB_GetType53_29.f_s = CDbl(dr.Item("f1"))
                        LiDB_GetType53_29.s = CDbl(dr.Item("s"))
                        LiDB_GetType53_29.h = CDbl(dr.Item("h"))
                        LiDB_GetType53_29.a = CDbl(dr.Item("a"))
                        LiDB_GetType53_29.z = CDbl(dr.Item("z"))
                        LiDB_GetType53_29.B = CDbl(dr.Item("B"))
                        LiDB_GetType53_29.g = CDbl(dr.Item("g"))
                        LiDB_GetType53_29.n = CDbl(dr.Item("n"))
                        ' Ages is converted to Double like the dimensions; a null or non-numeric
                        ' value in it ends the lookup with an exception.
                        LiDB_GetType53_29.Ages = CDbl(dr.Item("Ages"))

                        ' Returning here skips the not-found exception; both Using blocks dispose
                        ' their objects on the way out.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE54_19 record for strArtNo. Besides the shared identifier and catalog
        ''' fields it reads only four numbers: s, l, Rmin and Rmax.
        ''' </summary>
        Public Function LiDB_GetType54_19(ByVal strArtNo As String) As TYPE54_19

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' Without a matching row, control leaves the reader block and the exception
                    ' with the SQL text is thrown.
                    If dr.Read Then

                        LiDB_GetType54_19.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType54_19.CAT_METRIC = ""
                        Else
                            LiDB_GetType54_19.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType54_19.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType54_19.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType54_19.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType54_19.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' All four values are converted with CDbl and no null check. The code does
                        ' not check the order of Rmin and Rmax, so whatever the table holds is
                        ' passed through.
                        LiDB_GetType54_19.s = CDbl(dr.Item("s"))
                        LiDB_GetType54_19.l = CDbl(dr.Item("l"))
                        LiDB_GetType54_19.Rmin = CDbl(dr.Item("Rmin"))
                        LiDB_GetType54_19.Rmax = CDbl(dr.Item("Rmax"))

                        ' Exit Function returns the record and disposes the reader before the
                        ' command.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE54_29 record for strArtNo. It reads the same four columns as
        ''' LiDB_GetType54_19 but stores column s in a differently named field.
        ''' </summary>
        Public Function LiDB_GetType54_29(ByVal strArtNo As String) As TYPE54_29

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                ' The reader is scoped inside the command block, so the command text is still
                ' readable if the not-found exception is raised.
                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' Only the first row is consumed, even if several rows match.
                    If dr.Read Then

                        ' TypNr must be non-null here as well, because it is cast without a DBNull
                        ' guard.
                        LiDB_GetType54_29.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType54_29.CAT_METRIC = ""
                        Else
                            LiDB_GetType54_29.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType54_29.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType54_29.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType54_29.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType54_29.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Column s is written to the field Sx, while TYPE54_19 keeps the name s;
                        ' code that reads this record must use Sx.
                        LiDB_GetType54_29.Sx = CDbl(dr.Item("s"))
                        LiDB_GetType54_29.l = CDbl(dr.Item("l"))
                        LiDB_GetType54_29.Rmin = CDbl(dr.Item("Rmin"))
                        ' Rmin and Rmax are copied as read, with no check that one is below the
                        ' other.
                        LiDB_GetType54_29.Rmax = CDbl(dr.Item("Rmax"))

                        ' Successful reads return here, so the exception path below is reached
                        ' only when Read found no row.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE54_39 record for strArtNo. Apart from the shared identifier and catalog
        ''' strings, it reads only two numeric columns, s and l.
        ''' </summary>
        Public Function LiDB_GetType54_39(ByVal strArtNo As String) As TYPE54_39

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' An empty result skips the assignments and ends in EPart3DdataDB after the
                    ' reader is disposed.
                    If dr.Read Then

                        LiDB_GetType54_39.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType54_39.CAT_METRIC = ""
                        Else
                            LiDB_GetType54_39.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType54_39.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType54_39.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType54_39.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType54_39.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Both values are converted with CDbl, so a null in either one throws
                        ' instead of producing zero.
                        LiDB_GetType54_39.s = CDbl(dr.Item("s"))
                        LiDB_GetType54_39.l = CDbl(dr.Item("l"))

                        ' Exit Function returns the record and skips the not-found exception.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE55 record for strArtNo. Only TypNr and the three catalog text fields are
        ''' read, and no numeric column is touched, so the row just has to exist and carry a
        ''' non-null TypNr.
        ''' </summary>
        Public Function LiDB_GetType55(ByVal strArtNo As String) As TYPE55

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' The existence test is the same as in the other functions: no row means
                    ' EPart3DdataDB with the SQL text.
                    If dr.Read Then

                        LiDB_GetType55.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType55.CAT_METRIC = ""
                        Else
                            LiDB_GetType55.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType55.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType55.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType55.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType55.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Any other fields of the returned record keep the default values of their
                        ' types, because nothing else is assigned before this exit.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE56 record for strArtNo. It adds four dimension columns, d, c, B and s,
        ''' to the shared identifier and catalog fields.
        ''' </summary>
        Public Function LiDB_GetType56(ByVal strArtNo As String) As TYPE56

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' Only the first matching row is read; duplicates for the same article number
                    ' are ignored.
                    If dr.Read Then

                        LiDB_GetType56.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType56.CAT_METRIC = ""
                        Else
                            LiDB_GetType56.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType56.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType56.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType56.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType56.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' These four columns go through CDbl with no null check, so a missing
                        ' value aborts the lookup with a cast exception.
                        LiDB_GetType56.d = CDbl(dr.Item("d"))
                        LiDB_GetType56.c = CDbl(dr.Item("c"))
                        LiDB_GetType56.B = CDbl(dr.Item("B"))
                        LiDB_GetType56.s = CDbl(dr.Item("s"))

                        ' Returning here disposes the reader and the command and bypasses the
                        ' not-found exception.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

        ''' <summary>
        ''' Returns the TYPE56_91 record for strArtNo. Like LiDB_GetType55, it reads only TypNr and
        ''' the three catalog text fields and converts no numeric column.
        ''' </summary>
        Public Function LiDB_GetType56_91(ByVal strArtNo As String) As TYPE56_91

            '##########################################################################
            '
            '           steps compliant w. UNIFORM GUA1,2,4
            '##########################################################################

            Using cmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))

                Using dr As DbDataReader = CreateDbDataReader(cmd)

                    ' A missing row leads to the exception after the reader block, which names
                    ' this method through reflection.
                    If dr.Read Then

                        LiDB_GetType56_91.TypNr = CType(dr.Item("TypNr"), String)

                        If IsDBNull(dr.Item("CAT_METRIC")) Then
                            LiDB_GetType56_91.CAT_METRIC = ""
                        Else
                            LiDB_GetType56_91.CAT_METRIC = CStr(dr.Item("CAT_METRIC"))
                        End If

                        If IsDBNull(dr.Item("CAT_IMPERIAL")) Then
                            LiDB_GetType56_91.CAT_IMPERIAL = ""
                        Else
                            LiDB_GetType56_91.CAT_IMPERIAL = CStr(dr.Item("CAT_IMPERIAL"))
                        End If

                        ' As everywhere else in this module, a null IS_NUCLEAR value becomes ""
                        ' rather than causing an error.
                        If IsDBNull(dr.Item("IS_NUCLEAR")) Then
                            LiDB_GetType56_91.IS_NUCLEAR = ""
                        Else
                            LiDB_GetType56_91.IS_NUCLEAR = CStr(dr.Item("IS_NUCLEAR"))
                        End If

                        ' Fields not assigned above stay at their type defaults in the returned
                        ' record.
                        Exit Function

                    End If

                End Using

                '*** let caller catch this
                'error happens if 'strArtNo' is not in the database
                Throw New EPart3DdataDB("Function " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ": Part " & _
                                        strArtNo & " not found in data table ! " & vbCrLf & "SQL : " & """" & cmd.CommandText & """")

            End Using

        End Function

    End Class

End Module
