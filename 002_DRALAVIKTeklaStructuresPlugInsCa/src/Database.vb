' Declares an empty Database class inside the Acad namespace.
Namespace Acad
    Public Class Database

    End Class
End Namespace
