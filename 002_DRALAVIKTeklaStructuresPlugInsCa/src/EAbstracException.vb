' Exception type with the three usual constructors, each passing its arguments straight to the
' base Exception.
Option Explicit On

Public Class EAbstracException : Inherits Exception

    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As System.Exception)
        MyBase.New(message, inner)
    End Sub

End Class
