' Provides project-level constants and functions that hand their arguments straight to
' System.Math. It adds a square helper and a square root that treats near-zero input as zero.
' Option Strict Off relaxes type checking in this file only.
Option Explicit On
Option Strict Off

Module Math

    ''' <summary>
    ''' Multiplying degrees by Piover180 gives radians, and multiplying radians by _180overPi gives
    ''' degrees; for example, 90 * Piover180 equals PI/2.
    ''' </summary>
    Public Const Piover180 As Double = System.Math.PI / 180
    Public Const _180overPi As Double = 180 / System.Math.PI

    ' This module hides System.Math inside the project, so the members the project calls on
    ' "Math" hand on to it.
    Public Const PI As Double = System.Math.PI
    Public Const PIdurch2 As Double = System.Math.PI / 2
    Public Function Sin(ByVal a As Double) As Double
        Return System.Math.Sin(a)
    End Function
    Public Function Cos(ByVal a As Double) As Double
        Return System.Math.Cos(a)
    End Function
    Public Function Tan(ByVal a As Double) As Double
        Return System.Math.Tan(a)
    End Function
    Public Function Asin(ByVal x As Double) As Double
        Return System.Math.Asin(x)
    End Function
    Public Function Acos(ByVal x As Double) As Double
        Return System.Math.Acos(x)
    End Function
    Public Function Atan2(ByVal y As Double, ByVal x As Double) As Double
        Return System.Math.Atan2(y, x)
    End Function
    Public Function Abs(ByVal x As Double) As Double
        Return System.Math.Abs(x)
    End Function
    Public Function Floor(ByVal x As Double) As Double
        Return System.Math.Floor(x)
    End Function
    ''' <summary>
    ''' System.Math.Round with one argument rounds halves to the even neighbour, so 2.5 gives 2 and
    ''' 3.5 gives 4.
    ''' </summary>
    Public Function Round(ByVal x As Double) As Double
        Return System.Math.Round(x)
    End Function
    Public Function Sqrt(ByVal x As Double) As Double
        Return System.Math.Sqrt(x)
    End Function
    Public Function Pow(ByVal x As Double, ByVal y As Double) As Double
        Return System.Math.Pow(x, y)
    End Function

    Public Function nmQuadrat(ByVal x As Double) As Double

        nmQuadrat = x ^ 2

    End Function

    ''' <summary>
    ''' Inputs within 1e-8 of zero give 0, so a rounding residue such as -1e-9 yields 0 instead of
    ''' NaN. Larger negative inputs still give NaN from System.Math.Sqrt.
    ''' </summary>
    Public Function nmWurzel(ByVal x As Double) As Double

        If System.Math.Abs(x) < 0.00000001 Then
            nmWurzel = 0
        Else
            nmWurzel = System.Math.Sqrt(x)
        End If

    End Function

End Module
