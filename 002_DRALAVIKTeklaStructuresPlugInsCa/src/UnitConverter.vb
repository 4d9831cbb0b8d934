''' <summary>
''' Both functions ignore the given database and return a factor of 1.
''' </summary>
Public Class UnitConverter
    Shared Function MM2AcadUnits(ByVal _db As Acad.Database)
        Return 1
    End Function
    Shared Function AcadUnits2MM(ByVal _db As Acad.Database)
        Return 1
    End Function
End Class
