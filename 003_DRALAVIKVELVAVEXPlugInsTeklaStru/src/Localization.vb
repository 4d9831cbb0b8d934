''' <summary>
''' Returns the current culture's decimal separator by converting 1.3 to a string, then caching that
''' string's second character for later calls.
''' </summary>
Module Localization


    Dim strDecimalSeparator As String

    Public Function DecimalSeparator() As String

        If strDecimalSeparator = "" Then
            Dim lDoub As Double = 1.3
            Dim strDoub As String = lDoub
            Dim strMid As String = Strings.Mid(strDoub, 2, 1)
            strDecimalSeparator = strMid
        End If

        Return strDecimalSeparator

    End Function


End Module
