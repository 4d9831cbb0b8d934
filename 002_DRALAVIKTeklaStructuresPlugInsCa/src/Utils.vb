' Small helpers for a sign value and for locale-independent number parsing.
Option Explicit On

Module Utils

    ''' <summary>
    ''' Zero counts as negative, so posneg(0) returns -1.
    ''' </summary>
    Public Function posneg(ByVal x As Integer) As Integer

        If x > 0 Then
            Return 1
        End If
        Return -1
    End Function


    Function TextToDouble(ByVal text As String) As Double
        ' The invariant culture reads "." as the decimal separator on any system, so "2.5" parses
        ' to 2.5.
        Return Double.Parse(text, System.Globalization.CultureInfo.InvariantCulture.NumberFormat)
    End Function
End Module
