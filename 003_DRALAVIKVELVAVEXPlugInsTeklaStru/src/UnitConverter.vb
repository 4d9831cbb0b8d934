''' <summary>
''' Declares an empty Database class and UnitConverter, whose two conversion functions ignore their
''' argument and return 1.
''' </summary>
Public Class Database

End Class


Public Class UnitConverter

    Public Shared Function MM2AcadUnits(ByVal _db As Database)
        Return 1
    End Function

    Public Shared Function AcadUnits2MM(ByVal _db As Database)
        Return 1
    End Function
End Class
