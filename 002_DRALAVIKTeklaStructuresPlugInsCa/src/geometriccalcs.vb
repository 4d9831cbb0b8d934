Option Strict Off
Option Explicit On

Module geometriccalcs

    ''' <summary>
    ''' Intersects the line a*x + B*y + c = 0 with the circle of radius r centred at (m,n), where L
    ''' is the distance from the centre to the line. With line y=0, centre (0,0) and r=5, the result
    ''' is (5,0) and (-5,0).
    ''' </summary>
    Function calc_schnittpunkt(ByVal a As Double, ByVal B As Double, ByVal c As Double, ByVal m As Double, ByVal n As Double, ByVal r As Double, ByRef X1 As Double, ByRef Y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Boolean

        Dim L As Double

        L = System.Math.Abs(a * m + B * n + c) / Math.nmWurzel(Math.nmQuadrat(a) + Math.nmQuadrat(B))

        ' A tangent line (L = r) also returns False, and in that case the outputs are left
        ' untouched.
        If L < r Then 'wenn = 0 ist, dann liegt der Kreis direkt auf der Gerade

            Dim Wurzel1, Wurzel2 As Double
            Wurzel1 = B * Math.nmWurzel(Math.nmQuadrat(r) * (Math.nmQuadrat(a) + Math.nmQuadrat(B)) - Math.nmQuadrat(a * m + B * n + c))
            Wurzel2 = a * Math.nmWurzel(Math.nmQuadrat(r) * (Math.nmQuadrat(a) + Math.nmQuadrat(B)) - Math.nmQuadrat(a * m + B * n + c))

            X1 = 1 / (Math.nmQuadrat(a) + Math.nmQuadrat(B)) * (Math.nmQuadrat(B) * m - a * B * n - a * c + Wurzel1)
            x2 = 1 / (Math.nmQuadrat(a) + Math.nmQuadrat(B)) * (Math.nmQuadrat(B) * m - a * B * n - a * c - Wurzel1)

            Y1 = 1 / (Math.nmQuadrat(a) + Math.nmQuadrat(B)) * (Math.nmQuadrat(a) * n - a * B * m - B * c - Wurzel2)
            y2 = 1 / (Math.nmQuadrat(a) + Math.nmQuadrat(B)) * (Math.nmQuadrat(a) * n - a * B * m - B * c + Wurzel2)

            calc_schnittpunkt = True
        Else
            calc_schnittpunkt = False
        End If

    End Function

    Function calc_schnittpunkte(ByVal px As Double, ByVal py As Double, ByVal m As Double, ByVal n As Double, ByVal r As Double, ByRef X1 As Double, ByRef x2 As Double, ByRef Y1 As Double, ByRef y2 As Double) As Boolean

        'Berechnung des Schnittpunktes vom Gleises ziwschen Punkt A(px,py) und O(m,n) und schneiden des Kreises mit dem Radius r 
        'py ist die Hohe oder Bruststuck 
        'und px ist die Länge auf "0"-Nullniveau 
        'r ist der Radius des Kreises 

        Dim Par_p, Par_q, division As Double

        ' Rejected before any division by py - n.
        If py - n = 0 Then
            calc_schnittpunkte = False 'achtung, wenn py = hb dann hat es kein Schnittpunkt
            Exit Function
        End If

        division = Math.nmQuadrat(r)
        Par_q = 1 + Math.nmQuadrat((px - m) / (py - n))
        Par_p = -(2 * m + 2 * ((division - Math.nmQuadrat(m) + px * m) / (py - n)) * ((px - m) / (py - n)))

        division = Math.nmQuadrat(m) - Math.nmQuadrat(r) + Math.nmQuadrat((Math.nmQuadrat(r) - Math.nmQuadrat(m) + px * m) / (py - n))

        X1 = (-Par_p + Math.nmWurzel(Math.nmQuadrat(Par_p) - 4 * division * Par_q)) / (2 * Par_q)
        x2 = (-Par_p - Math.nmWurzel(Math.nmQuadrat(Par_p) - 4 * division * Par_q)) / (2 * Par_q)
        ' Both Y values use the positive root plus n, so both points lie at or above the centre
        ' height n.
        Y1 = Math.nmWurzel(Math.nmQuadrat(r) - Math.nmQuadrat(X1 - m)) + n
        y2 = Math.nmWurzel(Math.nmQuadrat(r) - Math.nmQuadrat(x2 - m)) + n

        calc_schnittpunkte = True

    End Function

End Module
