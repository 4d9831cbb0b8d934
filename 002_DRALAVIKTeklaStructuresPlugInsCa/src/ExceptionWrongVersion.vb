''' <summary>
''' Exception type whose three constructors pass their arguments unchanged to System.Exception.
''' </summary>
Public Class ExceptionWrongVersion
Inherits System.Exception

  Public Sub New()
      MyBase.New()
  End Sub

  Public Sub New(message As String)
      MyBase.New(message)
  End Sub

  Public Sub New(message As String, inner As Exception)
      MyBase.New(message, inner)
  End Sub
End Class
