Module Localization
  ' -----------------------------------------------------------------------------
  ' Read the actual decimal separator.
  ' -----------------------------------------------------------------------------
  Dim strDecimalSeparator As String

  Function DecimalSeparator() As String

    ' Empty until the first call; once it is set, later culture changes are not picked up.
    If strDecimalSeparator = "" Then

      Dim tst0001 As Double     = 1.3          ' Check A Double Value
      Dim st As String          = CStr(tst0001) ' and convert to String
      ' CStr uses the current culture, so character 2 of "1.3" or "1,3" is the separator.
      strDecimalSeparator       = Mid(st,2,1)  ' Get Separator

    End If

    Return strDecimalSeparator

  End Function

End Module
