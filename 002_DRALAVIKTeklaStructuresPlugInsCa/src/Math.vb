Option Explicit On
Option Strict Off

Module Math

    Public Const Piover180 As Double = System.Math.PI / 180
    Public Const _180overPi As Double = 180 / System.Math.PI

    Public Function nmQuadrat(ByVal x As Double) As Double

        nmQuadrat = x ^ 2

    End Function

    Public Function nmWurzel(ByVal x As Double) As Double

        ' Values within 1e-8 of zero, including small negative rounding residue, return 0 instead
        ' of the NaN that Sqrt gives for negatives.
        If System.Math.Abs(x) < 0.00000001 Then
            nmWurzel = 0
        Else
            nmWurzel = System.Math.Sqrt(x)
        End If

    End Function

End Module
