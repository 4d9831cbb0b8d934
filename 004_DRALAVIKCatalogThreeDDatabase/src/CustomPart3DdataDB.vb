' Each function here looks up one catalog part by its article number and copies the first matching
' database row into the parameter record of one part type (TYPE70 to TYPE761). All of them follow
' the same path: the SQL built by strSqlSelect for the article number goes to
' CreateDbCommandObject, then CreateDbDataReader opens a reader on that command, and the columns
' of the first row are copied field by field. In every function the text columns CAT_METRIC,
' CAT_IMPERIAL and IS_NUCLEAR turn NULL into an empty string, while the numeric columns are
' converted directly. When no row comes back, each function throws EPart3DdataDB with its own
' name, the article number and the SQL text, so a missing part never yields a half-filled record.
Partial Public Module Database
  Partial Public MustInherit Class CustomPart3DdataDB

    ''' <summary>TYPE70: get parameters out of DB for PIPE-RUPTUR DEVICE</summary>
    Public Function LiDB_GetType70_OLD(ByVal strArtNo As String) As DataStructures.TYPE70_OLD
      ' The nested Using blocks dispose the reader first and then the command, also when the throw
      ' in the Else branch leaves the method.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          ' Read returns False when the query finds no row. Only the first row is consumed, so if
          ' several rows match the article number, the rest are ignored.
          If reader.Read Then
            ' With on the function's own name sets the fields of its implicit return value, which
            ' is what the caller receives after End Function.
            With LiDB_GetType70_OLD
              ' TypNr has no DBNull check. A NULL there makes CStr throw InvalidCastException
              ' instead of producing an empty string.
              .TypNr = CStr(reader!TypNr)

              ' NULL becomes "" so callers can test the category text with plain string
              ' comparisons. Every getter in this module repeats this for CAT_METRIC, CAT_IMPERIAL
              ' and IS_NUCLEAR.
              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              ' IS_NUCLEAR stays a string and is not parsed into a Boolean, so its meaning depends
              ' on how the stored text is compared downstream. An empty string stands for NULL.
              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' The numeric columns have no DBNull guard: a NULL t or L1 raises
              ' InvalidCastException from CDbl, unlike the text columns above, which fall back to
              ' "".
              .t = CDbl(reader!t)
              .L1 = CDbl(reader!L1)
            End With
          Else
            ' GetCurrentMethod supplies the running function's name, here LiDB_GetType70_OLD, so
            ' the message shows which getter failed. The SQL is wrapped in double quotes (Chr(34))
            ' after a line break, which lets the exact query be copied for a manual check.
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE70: get parameters out of DB for Fluid filled equipment</summary>
    Public Function LiDB_GetType70(ByVal strArtNo As String) As DataStructures.TYPE70
      ' Same lookup as the older TYPE70 variant, but it fills a different set of dimension fields.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType70
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' These columns go through the Value helper with reader and column name instead of
              ' reader!Name. CInt rounds half to even: a value of 2.5 gives 2 and 3.5 gives 4, so
              ' a fractional Variante does not raise an error.
              .Variante = CInt(Value(reader, "Variante"))
              .D = CDbl(Value(reader, "D"))
              .DA = CDbl(Value(reader, "DA"))
              .A = CDbl(Value(reader, "A"))
              .B = CDbl(Value(reader, "B"))
              .C = CDbl(Value(reader, "C"))
              .H = CDbl(Value(reader, "H"))
              ' Gln is converted with CInt like Variante, while Gla and Glb next to it remain
              ' Double.
              .Gln = CInt(Value(reader, "Gln"))
              .Gla = CDbl(Value(reader, "Gla"))
              .Glb = CDbl(Value(reader, "Glb"))
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              ' Same not-found handling as above. The name in the message comes from reflection,
              ' so it stays correct if the function is renamed.
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE71: get parameters out of DB for 3D-Gerät (universal)</summary>
    Public Function LiDB_GetType71(ByVal strArtNo As String) As DataStructures.TYPE71
      ' Same read pattern for TYPE71, with ten numeric columns that are all read directly through
      ' reader!.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType71
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' Each CDbl here throws if its column is NULL or cannot be converted, so one missing
              ' value makes the whole lookup fail.
              .e = CDbl(reader!e)
              .a = CDbl(reader!a)
              .a1 = CDbl(reader!a1)
              .b1 = CDbl(reader!b1)
              .F = CDbl(reader!F)
              .t = CDbl(reader!t)
              .U = CDbl(reader!U)
              .L1 = CDbl(reader!L1)
              ' n and ANZ are read as Double, not Integer, so any stored fraction is kept as it
              ' is.
              .n = CDbl(reader!n)
              .ANZ = CDbl(reader!ANZ)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE72: get parameters out of DB for 3D-Hammer</summary>
    Public Function LiDB_GetType72(ByVal strArtNo As String) As DataStructures.TYPE72
      ' TYPE72 carries only the shared text fields plus two numeric values.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType72
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' The field names a and B are matched to columns of the same names. A renamed column
              ' shows up only at run time, as an exception raised by the reader's indexer.
              .a = CDbl(reader!a)
              .B = CDbl(reader!B)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE73: get parameters out of DB for boxes</summary>
    Public Function LiDB_GetType73(ByVal strArtNo As String) As DataStructures.TYPE73
      ' TYPE73 follows the same pattern, with eight numeric dimensions.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType73
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' These eight dimensions are copied one for one with no range or plausibility
              ' checks, so zero or negative values pass through unchanged to the caller.
              .a = CDbl(reader!a)
              .e = CDbl(reader!e)
              .k = CDbl(reader!k)
              .D1 = CDbl(reader!D1)
              .g = CDbl(reader!g)
              .h = CDbl(reader!h)
              .F = CDbl(reader!F)
              .c = CDbl(reader!c)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE74: get parameters out of DB for pipe clamps</summary>
    Public Function LiDB_GetType74(ByVal strArtNo As String) As DataStructures.TYPE74
      ' TYPE74 reads the shared text fields and two numeric values, a and e.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType74
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              .a = CDbl(reader!a)
              .e = CDbl(reader!e)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE75: get parameters out of DB for dummy flanges</summary>
    Public Function LiDB_GetType75(ByVal strArtNo As String) As DataStructures.TYPE75
      ' TYPE75 reads the shared text fields and four numeric values.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType75
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              .a = CDbl(reader!a)
              .e = CDbl(reader!e)
              .c = CDbl(reader!c)
              .s = CDbl(reader!s)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE760: get parameters out of DB for pipe guides/slides</summary>
    Public Function LiDB_GetType760(ByVal strArtNo As String) As DataStructures.TYPE760
      ' TYPE760 follows the same pattern. Beside c, bmin, tmax, s and the two a values, it also
      ' reads the k1 to k5 series.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType760
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              ' The values are only copied: nothing here checks, for example, that bmin and tmax
              ' are consistent with each other.
              .c = CDbl(reader!c)
              .bmin = CDbl(reader!bmin)
              .tmax = CDbl(reader!tmax)
              .s = CDbl(reader!s)
              .a1 = CDbl(reader!a1)
              .a2 = CDbl(reader!a2)
              .k1 = CDbl(reader!k1)
              .k2 = CDbl(reader!k2)
              .k3 = CDbl(reader!k3)
              .k4 = CDbl(reader!k4)
              .k5 = CDbl(reader!k5)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function

    ''' <summary>TYPE761: get parameters out of DB for COMBINED pipe support</summary>
    Public Function LiDB_GetType761(ByVal strArtNo As String) As DataStructures.TYPE761
      ' TYPE761 has the largest record in this module: it reads bmin/bmax and Lmin/Lmax pairs as
      ' well as the k1 to k5 series.
      Using cmd As Common.DbCommand = CreateDbCommandObject(strSqlSelect(strArtNo))
        Using reader As Common.DbDataReader = CreateDbDataReader(cmd)
          If reader.Read Then
            With LiDB_GetType761
              .TypNr = CStr(reader!TypNr)

              If IsDBNull(reader!CAT_METRIC) Then
                .CAT_METRIC = ""
              Else
                .CAT_METRIC = CStr(reader!CAT_METRIC)
              End If

              If IsDBNull(reader!CAT_IMPERIAL) Then
                .CAT_IMPERIAL = ""
              Else
                .CAT_IMPERIAL = CStr(reader!CAT_IMPERIAL)
              End If

              If IsDBNull(reader!IS_NUCLEAR) Then
                .IS_NUCLEAR = ""
              Else
                .IS_NUCLEAR = CStr(reader!IS_NUCLEAR)
              End If

              .c = CDbl(reader!c)
              ' The minimum and maximum columns are read separately and not compared, so a row
              ' where bmin is larger than bmax is returned as stored.
              .bmin = CDbl(reader!bmin)
              .bmax = CDbl(reader!bmax)
              .x = CDbl(reader!x)

              .tmax = CDbl(reader!tmax)

              .Lmin = CDbl(reader!Lmin)
              .Lmax = CDbl(reader!Lmax)

              .e = CDbl(reader!e)
              ' The field E_x is filled from the column E1, not from a column named E_x. Renaming
              ' the field therefore does not change the query, and renaming the column requires
              ' changing this line.
              .E_x = CDbl(reader!E1)
              .s = CDbl(reader!s)
              .a = CDbl(reader!a)

              ' The k1 to k5 values are read the same way as in LiDB_GetType760, each with its own
              ' CDbl conversion.
              .k1 = CDbl(reader!k1)
              .k2 = CDbl(reader!k2)
              .k3 = CDbl(reader!k3)
              .k4 = CDbl(reader!k4)
              .k5 = CDbl(reader!k5)
            End With
          Else
            With System.Reflection.MethodBase.GetCurrentMethod
              ' Same not-found exception as in the other getters, naming LiDB_GetType761 and the
              ' SQL that returned no row.
              Throw New EPart3DdataDB("Function " & .Name & ": Part " & strArtNo & " not found in data table ! " & vbNewLine & "SQL : " & Chr(34) & cmd.CommandText & Chr(34))
            End With
          End If
        End Using
      End Using
    End Function
  End Class
End Module
