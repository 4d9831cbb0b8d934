' Computes the spatial distance between two vectors by summing the squared x, y and z differences
' and passing that sum to nmWurzel.
Option Strict Off
Option Explicit On

Module CalcFuncs3D

    Public Function XYZDistance(ByVal Point1 As TypeDefs.Vector, ByVal Point2 As TypeDefs.Vector) As Double

        Dim xdist, ydist, ZDist As Double

        xdist = (Point1.x - Point2.x) ^ 2
        ydist = (Point1.y - Point2.y) ^ 2
        ZDist = (Point1.z - Point2.z) ^ 2
        XYZDistance = nmWurzel(xdist + ydist + ZDist)

    End Function

End Module
