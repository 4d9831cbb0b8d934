' Reads the catalog row for one article number into the matching typed data structure, with one
' reader method per part type. Every method follows the same path. strSqlSelect builds the query
' text, CreateDbCommandObject and CreateDbDataReader wrap it, and only the first returned row is
' copied field by field. The three catalog text columns turn NULL into an empty string, numeric
' columns go through CDbl, and a few values are derived from others. When no row comes back, an
' EPart3DdataDB error with the method name, article number and SQL text is thrown, and the Using
' blocks release the reader and command on both paths.
Partial Public Module Database

    Partial Public MustInherit Class CustomPart3DdataDB

        '***************************************************************************
        '     TYPE 16
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE16 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE16</returns>
        ''' <remarks>Size*KG.TXT (Field 1 to 7)</remarks>
        Public Function LiDB_GetType16(ByVal strArtNo As String) As DataStructures.TYPE16

            ' The SQL text comes from strSqlSelect for this article. Because of the nested Using
            ' blocks, the reader is disposed first and then the command, whether the method
            ' returns normally or throws the not-found error.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    ' Filled only from the first row of the result; any further rows the query
                    ' returns are ignored.
                    Dim data As DataStructures.TYPE16

                    ' Read moves to the first row and returns False when the query matched
                    ' nothing, which sends control to the error branch instead of returning an
                    ' empty structure.
                    If readerPartInfo.Read Then
                        ' TypNr is converted without a NULL check, so a NULL in this column makes
                        ' CStr throw InvalidCastException rather than the not-found error.
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        ' The three catalog text columns map NULL to an empty string, so callers
                        ' receive "" rather than DBNull when a value is absent.
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If
                        ' These eight dimensions are required: CDbl throws InvalidCastException on
                        ' a NULL column or on text that is not a number, and the exception leaves
                        ' the method before Return.
                        data.e = CDbl(readerPartInfo.Item("e"))
                        data.a1 = CDbl(readerPartInfo.Item("a1"))
                        data.F = CDbl(readerPartInfo.Item("F"))
                        data.b1 = CDbl(readerPartInfo.Item("b1"))
                        data.t = CDbl(readerPartInfo.Item("t"))
                        data.k = CDbl(readerPartInfo.Item("k"))
                        data.l = CDbl(readerPartInfo.Item("l"))
                        data.s = CDbl(readerPartInfo.Item("s"))

                        ' Defaults for the extended fields. Every table except TYP16_9 returns
                        ' count 1 and zero for the ten extra dimensions, so these assignments must
                        ' stay before the branch below that overwrites them.
                        data.count = 1
                        data.A = 0.0
                        data.N = 0.0
                        data.Z = 0.0
                        data.C = 0.0
                        data.H = 0.0
                        data.O = 0.0
                        data.P = 0.0
                        data.t1 = 0.0
                        data.aa1 = 0.0
                        data.bb1 = 0.0

                        ' The extra columns are read only when TableName reports TYP16_9 for this
                        ' article; for any other table the defaults above are kept. TableName is
                        ' called with the article number separately from strSqlSelect.
                        If TableName(strArtNo) = "TYP16_9" Then
                            data.A = CDbl(readerPartInfo.Item("A"))
                            data.N = CDbl(readerPartInfo.Item("N"))
                            data.Z = CDbl(readerPartInfo.Item("Z"))
                            ' count is Z divided by N plus one, computed right after both are
                            ' read. For Z = 300 and N = 50 the quotient is 6, giving 7. The /
                            ' operator divides as Double, so an N of zero gives an infinite or NaN
                            ' quotient instead of a divide-by-zero exception.
                            data.count = data.Z / data.N + 1
                            data.C = CDbl(readerPartInfo.Item("C"))
                            data.H = CDbl(readerPartInfo.Item("H"))
                            data.O = CDbl(readerPartInfo.Item("O"))
                            data.P = CDbl(readerPartInfo.Item("P"))
                            data.t1 = CDbl(readerPartInfo.Item("t1"))
                            data.aa1 = CDbl(readerPartInfo.Item("aa1"))
                            data.bb1 = CDbl(readerPartInfo.Item("bb1"))
                        End If
                        ' Returning from inside the Using blocks still disposes the reader and the
                        ' command before the caller gets the data.
                        Return data
                    Else
                        ' GetCurrentMethod yields the name of the executing method, here
                        ' LiDB_GetType16, for use in the error text.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        ' The {2} slot is filled with vbCrLf, so the message breaks onto a new
                        ' line before the SQL text that is taken from the command.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))
                    End If
                End Using
            End Using
        End Function

        '***************************************************************************
        '     TYPE 16_25
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE16_25 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE16_25</returns>
        ''' <remarks>Size*KG25.TXT (Field 1 to 27)</remarks>
        Public Function LiDB_GetType16_25(ByVal strArtNo As String) As DataStructures.TYPE16_25

            ' Same query path as the TYPE16 reader, but there is no table-specific branch and
            ' nothing is derived, so the structure holds exactly what the row contains.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE16_25

                    ' Only the first row is used. If none comes back the method throws instead of
                    ' returning a partly filled structure.
                    If readerPartInfo.Read Then
                        ' TypNr has no NULL check here either; only the three catalog text columns
                        ' below fall back to an empty string.
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If
                        ' Every dimension column from a through z is required. A NULL or
                        ' non-numeric value in any one of them makes CDbl throw, so a single bad
                        ' column fails the whole read.
                        data.a = CDbl(readerPartInfo.Item("a"))
                        data.B = CDbl(readerPartInfo.Item("B"))
                        data.b1 = CDbl(readerPartInfo.Item("b1"))
                        data.c = CDbl(readerPartInfo.Item("c"))
                        data.d = CDbl(readerPartInfo.Item("d"))
                        data.D1 = CDbl(readerPartInfo.Item("D1"))
                        data.D2 = CDbl(readerPartInfo.Item("D2"))
                        data.d3 = CDbl(readerPartInfo.Item("d3"))
                        data.D4 = CDbl(readerPartInfo.Item("D4"))
                        data.e = CDbl(readerPartInfo.Item("e"))
                        data.F = CDbl(readerPartInfo.Item("F"))
                        data.g = CDbl(readerPartInfo.Item("g"))
                        data.h = CDbl(readerPartInfo.Item("h"))
                        data.i = CDbl(readerPartInfo.Item("i"))
                        data.j = CDbl(readerPartInfo.Item("j"))
                        data.k = CDbl(readerPartInfo.Item("k"))
                        data.k1 = CDbl(readerPartInfo.Item("k1"))
                        data.l = CDbl(readerPartInfo.Item("l"))
                        data.m = CDbl(readerPartInfo.Item("m"))
                        ' Field names follow the column names one to one in this method, including
                        ' case, such as n here and O just below.
                        data.n = CDbl(readerPartInfo.Item("n"))
                        data.O = CDbl(readerPartInfo.Item("O"))
                        data.P = CDbl(readerPartInfo.Item("P"))
                        data.p1 = CDbl(readerPartInfo.Item("p1"))
                        data.Q = CDbl(readerPartInfo.Item("Q"))
                        data.r = CDbl(readerPartInfo.Item("r"))
                        data.R1 = CDbl(readerPartInfo.Item("R1"))
                        data.R2 = CDbl(readerPartInfo.Item("R2"))
                        data.R3 = CDbl(readerPartInfo.Item("R3"))
                        data.R4 = CDbl(readerPartInfo.Item("R4"))
                        data.RD = CDbl(readerPartInfo.Item("RD"))
                        data.s = CDbl(readerPartInfo.Item("s"))
                        data.SG = CDbl(readerPartInfo.Item("SG"))
                        data.t = CDbl(readerPartInfo.Item("t"))
                        data.U = CDbl(readerPartInfo.Item("U"))
                        data.v = CDbl(readerPartInfo.Item("v"))
                        data.w = CDbl(readerPartInfo.Item("w"))
                        data.x = CDbl(readerPartInfo.Item("x"))
                        data.X1 = CDbl(readerPartInfo.Item("X1"))
                        data.y = CDbl(readerPartInfo.Item("y"))
                        data.z = CDbl(readerPartInfo.Item("z"))

                        ' Reached only after every listed column converted, so a partial result
                        ' never reaches the caller.
                        Return data
                    Else
                        ' Same error construction as the other readers; the method name comes from
                        ' reflection, so the message names LiDB_GetType16_25.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function

        '***************************************************************************
        '     TYPE 18
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE18 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE18</returns>
        ''' <remarks>Size*Ba18*_.TXT, Size*Ba18s.TXT   Sliding element</remarks>
        Public Function LiDB_GetType18(ByVal strArtNo As String) As DataStructures.TYPE18

            ' Query and reader are created the same way as in the other readers and are disposed
            ' when the method leaves the Using blocks.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE18

                    ' A missing row leads to the EPart3DdataDB error at the end of the method;
                    ' there is no default TYPE18.
                    If readerPartInfo.Read Then
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If
                        ' The geometry columns are required doubles. The only numeric value that
                        ' may be NULL is GRADE further down.
                        data.E = CDbl(readerPartInfo.Item("E"))                     ' = Länge verstellt
                        data.X1 = CDbl(readerPartInfo.Item("X1"))                   ' = Mutternbreite
                        data.B_G = CDbl(readerPartInfo.Item("B_G"))
                        data.W1 = CDbl(readerPartInfo.Item("W1"))
                        ' The field L is filled from the lowercase column l.
                        data.L = CDbl(readerPartInfo.Item("l"))
                        ' = Länge verstellt
                        data.A = CDbl(readerPartInfo.Item("A"))
                        data.k1 = CDbl(readerPartInfo.Item("k1"))
                        data.k2 = CDbl(readerPartInfo.Item("k2"))
                        ' O is derived, not read: it is the step k2 minus k1, so both must be read
                        ' before this line. For k1 = 20 and k2 = 25, O is 5; a k2 smaller than k1
                        ' gives a negative step.
                        data.O = data.k2 - data.k1              ' = Stufe Kopf-Originalpostion
                        data.h = CDbl(readerPartInfo.Item("h"))
                        data.x = CDbl(readerPartInfo.Item("x"))
                        data.sm_SW = CDbl(readerPartInfo.Item("sm_SW"))
                        data.d2 = CDbl(readerPartInfo.Item("d2"))                    ' = Gewindebohrung Kopf
                        data.smp_B2 = CDbl(readerPartInfo.Item("smp_B2"))
                        data.la_B = CDbl(readerPartInfo.Item("la_B"))
                        data.d3 = CDbl(readerPartInfo.Item("d3"))                    ' = Gewindebohrung - Schaft
                        data.R = CDbl(readerPartInfo.Item("R"))
                        data.s = CDbl(readerPartInfo.Item("s"))                      ' = Wirksame Wanddicke
                        ' The GRADE column name contains a hyphen and may be NULL. NULL becomes
                        ' 0.0, so a caller cannot tell a missing grade from a stored zero.
                        If IsDBNull(readerPartInfo.Item("Sonderform-GRADE")) Then
                            data.GRADE = 0.0
                        Else
                            data.GRADE = CDbl(readerPartInfo.Item("Sonderform-GRADE"))
                        End If

                        ' All fields, including the derived O and the defaulted GRADE, are set
                        ' before returning.
                        Return data
                    Else
                        ' Reflection supplies LiDB_GetType18 as the function name in the message.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function


        '***************************************************************************
        '     TYPE 19  Einfachgelenk
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE19 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE19</returns>
        ''' <remarks>GKL*KS.TXT, GKL*KD.TXT   Ball joint</remarks>
        Public Function LiDB_GetType19(ByVal strArtNo As String) As DataStructures.TYPE19

            ' Same query path as the other readers; the reader is disposed before the command when
            ' the method exits.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE19

                    ' As elsewhere, only the first matching row is mapped and an empty result
                    ' throws.
                    If readerPartInfo.Read Then
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If

                        ' Same NULL rule as the other readers: every dimension below must hold a
                        ' number, or CDbl throws.
                        data.E = CDbl(readerPartInfo.Item("E"))         ' = Gesamtlänge "E"
                        data.l = CDbl(readerPartInfo.Item("l"))         ' = Einschraublänge
                        data.A = CDbl(readerPartInfo.Item("A"))         ' = Übermass Kalt
                        data.k1 = CDbl(readerPartInfo.Item("k1"))       ' = Schaftlänge
                        data.k2 = CDbl(readerPartInfo.Item("k2"))
                        ' Derived the same way as in TYPE18, so k1 and k2 must already be read.
                        ' For k1 = 40 and k2 = 42.5, O is 2.5.
                        data.O = data.k2 - data.k1              ' = Stufe Kopf-Originalpostion
                        data.h = CDbl(readerPartInfo.Item("h"))
                        data.x = CDbl(readerPartInfo.Item("x"))
                        data.B_G = CDbl(readerPartInfo.Item("B_G"))
                        data.U = CDbl(readerPartInfo.Item("U"))
                        data.U1 = CDbl(readerPartInfo.Item("U1"))
                        data.U2 = CDbl(readerPartInfo.Item("U2"))
                        data.t3 = CDbl(readerPartInfo.Item("t3"))
                        data.X_KS = CDbl(readerPartInfo.Item("X_KS"))
                        data.Z3 = CDbl(readerPartInfo.Item("Z3"))
                        data.D1 = CDbl(readerPartInfo.Item("D1"))
                        ' D2 and D3 are read from the columns D2_KS and D3_KS, while D1 uses the
                        ' plain D1 column.
                        data.D2 = CDbl(readerPartInfo.Item("D2_KS"))
                        data.D3 = CDbl(readerPartInfo.Item("D3_KS"))
                        data.Pt = CDbl(readerPartInfo.Item("Pt"))
                        data.Pt1 = CDbl(readerPartInfo.Item("Pt1"))
                        ' A NULL grade becomes 0.0, as in the TYPE18 reader.
                        If IsDBNull(readerPartInfo.Item("Sonderform-GRADE")) Then
                            data.GRADE = 0.0
                        Else
                            data.GRADE = CDbl(readerPartInfo.Item("Sonderform-GRADE"))
                        End If

                        ' Returned only after all required columns converted and GRADE has a
                        ' value.
                        Return data
                    Else
                        ' The message names LiDB_GetType19, taken from the executing method.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function

        '***************************************************************************
        '     TYPE 19_G  Gabel
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE19_G from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE19_G</returns>
        ''' <remarks>Size*GA_*.TXT   Fork</remarks>
        Public Function LiDB_GetType19_G(ByVal strArtNo As String) As DataStructures.TYPE19_G

            ' Same query path as the other readers; this type has no derived values and no GRADE
            ' column.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE19_G

                    ' The first row is the only one used; no row leads to the not-found error.
                    If readerPartInfo.Read Then
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If

                        ' Referenz is a text column converted with CStr. Unlike the three catalog
                        ' columns it has no NULL check, so a NULL reference throws
                        ' InvalidCastException.
                        data.Referenz = CStr(readerPartInfo.Item("Referenz"))
                        ' The dimensions below are required doubles, each converted with CDbl.
                        data.A = CDbl(readerPartInfo.Item("A"))
                        data.B = CDbl(readerPartInfo.Item("B"))
                        data.t = CDbl(readerPartInfo.Item("t"))
                        data.U = CDbl(readerPartInfo.Item("U"))
                        data.C = CDbl(readerPartInfo.Item("C"))
                        data.R = CDbl(readerPartInfo.Item("R"))
                        data.s = CDbl(readerPartInfo.Item("s"))
                        data.d1 = CDbl(readerPartInfo.Item("d1"))
                        data.d3 = CDbl(readerPartInfo.Item("d3"))
                        data.J = CDbl(readerPartInfo.Item("J"))
                        ' Field and column names differ here: dAS reads the column AS, and GewG
                        ' reads Gew_gelenk.
                        data.dAS = CDbl(readerPartInfo.Item("AS"))
                        data.EF = CDbl(readerPartInfo.Item("EF"))
                        data.GewG = CDbl(readerPartInfo.Item("Gew_gelenk"))
                        data.V = CDbl(readerPartInfo.Item("V"))
                        data.SG = CDbl(readerPartInfo.Item("SG"))
                        data.SW = CDbl(readerPartInfo.Item("SW"))

                        ' The row maps straight onto the structure, with no derived value or
                        ' default.
                        Return data
                    Else
                        ' The message names LiDB_GetType19_G, taken from the executing method.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function


        '***************************************************************************
        '     TYPE 202
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE202 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE202</returns>
        ''' <remarks>SZ*SBARD.TXT, SZ*SBARS.TXT   Qype clamp</remarks>
        Public Function LiDB_GetType202(ByVal strArtNo As String) As DataStructures.TYPE202

            ' Same query path as the other readers; the Using blocks release both objects on
            ' return or throw.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE202

                    ' Only the first row is mapped; an empty result throws EPart3DdataDB.
                    If readerPartInfo.Read Then
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If
                        ' Seven required doubles follow. Apart from the catalog text fields, this
                        ' type has no optional columns.
                        data.e = CDbl(readerPartInfo.Item("e"))    ' = Isolatorhoehe
                        data.r = CDbl(readerPartInfo.Item("r"))    ' = Laenge Isolator
                        data.F = CDbl(readerPartInfo.Item("F"))    ' = E-Flaeche
                        data.h = CDbl(readerPartInfo.Item("h"))    ' = Elektrolink
                        data.SG = CDbl(readerPartInfo.Item("SG"))  ' = Isolatorbreite
                        data.k = CDbl(readerPartInfo.Item("k"))    ' = Laenge Isolator
                        data.a = CDbl(readerPartInfo.Item("a"))    ' = Hoehe
                        ' Values are returned as read, with no range checks and nothing derived
                        ' from them.
                        Return data
                    Else
                        ' The message names LiDB_GetType202, taken from the executing method.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function


        '***************************************************************************
        '     TYPE 209
        '***************************************************************************
        ''' <summary>
        ''' read data of TYPE209 from Data Base into data.
        ''' If something goes wrong raise an error
        ''' </summary>
        ''' <param name="strArtNo">Article-number</param>
        ''' <returns>Data structure TYPE209</returns>
        ''' <remarks>Type?>?9.txt (Field 1 to 4)  Slotted clamp</remarks>
        Public Function LiDB_GetType209(ByVal strArtNo As String) As DataStructures.TYPE209

            ' Same query path as the other readers; reader and command are disposed when the
            ' method exits.
            Using catalogCommand As System.Data.Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
                Using readerPartInfo As System.Data.Common.DbDataReader = CreateDbDataReader(catalogCommand)
                    Dim data As DataStructures.TYPE209

                    ' Only the first matching row is read; no row leads to the error branch.
                    If readerPartInfo.Read Then
                        data.TypNr = CStr(readerPartInfo.Item("TypNr"))
                        If IsDBNull(readerPartInfo.Item("CAT_METRIC")) Then
                            data.CAT_METRIC = ""
                        Else
                            data.CAT_METRIC = CStr(readerPartInfo.Item("CAT_METRIC"))
                        End If
                        If IsDBNull(readerPartInfo.Item("CAT_IMPERIAL")) Then
                            data.CAT_IMPERIAL = ""
                        Else
                            data.CAT_IMPERIAL = CStr(readerPartInfo.Item("CAT_IMPERIAL"))
                        End If
                        If IsDBNull(readerPartInfo.Item("IS_NUCLEAR")) Then
                            data.IS_NUCLEAR = ""
                        Else
                            data.IS_NUCLEAR = CStr(readerPartInfo.Item("IS_NUCLEAR"))
                        End If

                        ' Only four dimension columns are read for this type, and all must be
                        ' numeric or CDbl throws.
                        data.r = CDbl(readerPartInfo.Item("r"))
                        data.F = CDbl(readerPartInfo.Item("F"))
                        data.SG = CDbl(readerPartInfo.Item("SG"))
                        data.k = CDbl(readerPartInfo.Item("k"))

                        ' The structure is returned with only these four dimensions and the text
                        ' fields set.
                        Return data
                    Else
                        ' Reflection supplies LiDB_GetType209 for the message.
                        Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
                        ' As in every reader, vbCrLf fills the {2} slot, so the SQL text begins on
                        ' a new line of the message.
                        Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}",
                                                            strFunctionName, strArtNo, vbCrLf, catalogCommand.CommandText))

                    End If
                End Using
            End Using
        End Function

    End Class

End Module
