' Reads one catalog part's dimension row from the database and copies it into the result type for
' its part family (21, 22, 25, 26, 27_2, 27_9, 28, 29_OLD and 29). Each function builds a command
' from strSqlSelect(strArtNo), opens a reader through CreateDbDataReader and uses only the first
' row. It copies TypNr, then three text columns with NULL turned into an empty string, then the
' family's own dimension columns. If no row comes back, it throws EPart3DdataDB. LiDB_GetType29
' alone reads through the Value helper and corrects some fields depending on the fifth character
' of the part number.
Imports System.Data.Common
Imports DRALAVIK.Catalog.ThreeD.DataStructures

Partial Public Module Database
   Partial Public MustInherit Class CustomPart3DdataDB

#Region "Dimensions"

      ''' <summary>
      ''' Returns the TYPE21 dimensions for strArtNo. Which table and columns are queried is decided
      ''' by strSqlSelect, so a column added here must also come back from that query. retVal starts
      ''' as the type's default value and is filled field by field.
      ''' </summary>
      Public Function LiDB_GetType21(ByVal strArtNo As String) As TYPE21
         Dim retVal As TYPE21
         ' Both Using blocks dispose the command and the reader on every exit path, including the
         ' not-found throw, and dbCmd.CommandText is still readable inside the block when the
         ' error message is built.
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               ' Read is called once, so when the query matches several rows only the first is
               ' used and the others are ignored.
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        ' The three text columns never return NULL to the caller: a DBNull becomes
                        ' an empty string, so a caller cannot tell a NULL from an empty string
                        ' stored in the database.
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     ' Unlike the three text columns above, the dimension columns are copied
                     ' without a DBNull check, so a NULL reaches the field's own type conversion
                     ' unchanged.
                     .x = dbDtView.Item("x")         ' flache traverse mm
                     .a = dbDtView.Item("a")         ' lange traverse mm

                     .e = dbDtView.Item("e")         ' breite mm
                     .B = dbDtView.Item("B")         ' hx mm
                     .h = dbDtView.Item("h")         ' hx HOEHE mm
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         ' This line is reached only after a row was read, because the other path throws, and both
         ' Using blocks have already been closed here.
         Return retVal
      End Function

      ''' <summary>
      ''' Same flow as LiDB_GetType21 for TYPE22. After the shared TypNr and text columns it copies
      ''' eight dimension columns, and a missing part throws the same EPart3DdataDB message with
      ''' this method's name.
      ''' </summary>
      Public Function LiDB_GetType22(ByVal strArtNo As String) As TYPE22
         Dim retVal As TYPE22
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     ' These eight columns must all exist in the row that strSqlSelect returns,
                     ' because Item with an unknown column name fails instead of returning a
                     ' default.
                     .h = dbDtView.Item("h")         ' hoehe mm
                     .c = dbDtView.Item("c")         ' dicke mm
                     .r = dbDtView.Item("r")         ' radius mm
                     .SG = dbDtView.Item("SG")       ' sloping groove mm
                     .D2 = dbDtView.Item("D2")       ' d2 mm
                     .a = dbDtView.Item("a")         ' a mm
                     .e = dbDtView.Item("e")         ' e mm
                     .x = dbDtView.Item("x")         ' x mm
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE25, which after the shared columns holds only the three dimensions x, a and h.
      ''' It follows the same read-first-row-or-throw pattern as the other functions.
      ''' </summary>
      Public Function LiDB_GetType25(ByVal strArtNo As String) As TYPE25
         Dim retVal As TYPE25
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .x = dbDtView.Item("x")         ' breite mm
                     .a = dbDtView.Item("a")         ' laenge mm
                     .h = dbDtView.Item("h")         ' hoehe mm
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE26, copying a, B, D2, h and x after the shared columns. A part with no row
      ''' throws EPart3DdataDB.
      ''' </summary>
      Public Function LiDB_GetType26(ByVal strArtNo As String) As TYPE26
         Dim retVal As TYPE26
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .a = dbDtView.Item("a")         ' a mm
                     .B = dbDtView.Item("B")         ' b mm
                     .D2 = dbDtView.Item("D2")       ' d mm
                     .h = dbDtView.Item("h")         ' h mm
                     .x = dbDtView.Item("x")         ' x mm
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE27_2, copying ten dimension columns directly with Item after the shared TypNr
      ''' and text columns, in the same read-first-row-or-throw flow.
      ''' </summary>
      Public Function LiDB_GetType27_2(ByVal strArtNo As String) As TYPE27_2
         Dim retVal As TYPE27_2
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .e = dbDtView.Item("e")
                     .h = dbDtView.Item("h")
                     .c = dbDtView.Item("c")
                     .F = dbDtView.Item("F")
                     .f1 = dbDtView.Item("f1")
                     .r = dbDtView.Item("r")
                     .D1 = dbDtView.Item("D1")
                     .D2 = dbDtView.Item("D2")
                     .d3 = dbDtView.Item("d3")
                     .s = dbDtView.Item("s")
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE27_9, copying the six columns c, F, r, D1, D2 and s, all of which also appear
      ''' among the columns read by LiDB_GetType27_2.
      ''' </summary>
      Public Function LiDB_GetType27_9(ByVal strArtNo As String) As TYPE27_9
         Dim retVal As TYPE27_9
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .c = dbDtView.Item("c")
                     .F = dbDtView.Item("F")
                     .r = dbDtView.Item("r")
                     .D1 = dbDtView.Item("D1")
                     .D2 = dbDtView.Item("D2")
                     .s = dbDtView.Item("s")
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE28. Here the query's column names d, e, h and s are lowercase while the fields
      ''' they fill (D, E, H, S) are capitalized, so renaming either side must keep this mapping.
      ''' </summary>
      Public Function LiDB_GetType28(ByVal strArtNo As String) As TYPE28
         Dim retVal As TYPE28
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .a = dbDtView.Item("a")
                     .B = dbDtView.Item("B")
                     ' The field name and the column name differ only in case, so the reader is
                     ' asked for the lowercase column "d".
                     .D = dbDtView.Item("d")
                     .E = dbDtView.Item("e")
                     .H = dbDtView.Item("h")
                     .S = dbDtView.Item("s")
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE29_OLD, reading ten columns including WEIGHT directly with Item.
      ''' LiDB_GetType29 below reads its own columns through Value instead and applies the
      ''' corrections for d2, E, LA and d1.
      ''' </summary>
      Public Function LiDB_GetType29_OLD(ByVal strArtNo As String) As TYPE29_OLD
         Dim retVal As TYPE29_OLD
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     .A = dbDtView.Item("A")
                     .B = dbDtView.Item("B")
                     .C = dbDtView.Item("C")
                     .D6 = dbDtView.Item("D6")
                     .E = dbDtView.Item("E")
                     .F = dbDtView.Item("F")
                     .H = dbDtView.Item("H")
                     .D = dbDtView.Item("D")
                     .S = dbDtView.Item("S")
                     .WEIGHT = dbDtView.Item("WEIGHT")
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         Return retVal
      End Function

      ''' <summary>
      ''' Returns TYPE29. The shared columns are read as in the other functions, while the dimension
      ''' columns go through Value and are then corrected from the part number: d2 and E depend on
      ''' the fifth character, LA may be shortened by s, and a zero d1 falls back to D.
      ''' </summary>
      Public Function LiDB_GetType29(ByVal strArtNo As String) As TYPE29
         Dim retVal As TYPE29
         Using dbCmd As DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
            ' execute statement
            Using dbDtView As DbDataReader = CreateDbDataReader(dbCmd)
               If dbDtView.Read() Then
                  With retVal
                     .TypNr = dbDtView.Item("TypNr")

                     ' metric catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_METRIC"))) Then
                        .CAT_METRIC = ""
                     Else
                        .CAT_METRIC = dbDtView.Item("CAT_METRIC")
                     End If

                     ' imperial catalog number mandatory
                     If (IsDBNull(dbDtView.Item("CAT_IMPERIAL"))) Then
                        .CAT_IMPERIAL = ""
                     Else
                        .CAT_IMPERIAL = dbDtView.Item("CAT_IMPERIAL")
                     End If

                     ' is nuclear ok
                     If (IsDBNull(dbDtView.Item("IS_NUCLEAR"))) Then
                        .IS_NUCLEAR = ""
                     Else
                        .IS_NUCLEAR = dbDtView.Item("IS_NUCLEAR")
                     End If

                     ' From here on columns are read through Value(dbDtView, name) rather than
                     ' dbDtView.Item, so any NULL or conversion handling for these fields is
                     ' whatever Value does.
                     .A = Value(dbDtView, "A")
                     .B = Value(dbDtView, "B")
                     .D = Value(dbDtView, "D")
                     ' A d1 of zero is replaced by D after the branch below, for example d1 = 0
                     ' with D = 50 gives d1 = 50. A nonzero d1 is kept as read.
                     .d1 = Value(dbDtView, "d1")
                     ' d2 keeps this 0 unless the branch below picks the "2"/"6" case. E is preset
                     ' too, but both branches overwrite it, so its 0 is never returned.
                     .d2 = 0                         ' only LK_TYP 2 and 6
                     .s = Value(dbDtView, "s")
                     .t = Value(dbDtView, "t")
                     .E = 0                          ' only LK_TYP 2 and 6
                     .F = Value(dbDtView, "F")
                     .LA = Value(dbDtView, "LA")
                     ' Mid is 1-based, so this tests the fifth character. For "29-02…" the
                     ' characters are 2, 9, -, 0, 2, so Mid returns "2" and this branch is taken.
                     ' "29-01…" gives "1" and goes to the Else branch. A part number shorter than
                     ' five characters makes Mid return an empty string, which also falls to Else.
                     If (Mid(strArtNo, 5, 1) = "2") Or (Mid(strArtNo, 5, 1) = "6") Then
                        ' Only in this branch are d2 and E read from the row, with E taken from
                        ' the "Emax" column rather than "E", and LA is left exactly as read.
                        .d2 = Value(dbDtView, "d2")
                        .E = Value(dbDtView, "Emax")
                     Else
                        ' In this branch E comes from the "E" column and d2 stays 0.
                        .E = Value(dbDtView, "E")                               ' without Fill-Hole (02,12)
                        ' to let the AF1100 work with those (02,12) without fill hole in E
                        ' sets a smaller length
                        ' LA includes partial S length
                        .LA = .LA - .s
                     End If

                     ' 30.12.2009 sometimes d1 value is not set
                     ' std (but not exclusive for): 29-01'1-050-080-1248-6020-006-B-A-Z and 0903'1-050-150-5000-5519-006-B-A-Z
                     If (0 = .d1) Then .d1 = .D
                  End With
                  ' Dimension retrieved ok
               Else
                  ' table part3d no records
                  Throw New EPart3DdataDB(String.Format("Function {0} Part {1} Not Found In DataTable {2} SQL {3}", Reflection.MethodInfo.GetCurrentMethod.Name, strArtNo, vbNewLine, dbCmd.CommandText))
               End If
            End Using
         End Using
         ' The returned value already has the part-number corrections and the d1 fallback applied.
         ' Without a row, the function throws before reaching this line.
         Return retVal
      End Function
#End Region

   End Class
End Module
