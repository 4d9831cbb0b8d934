''' <summary>
''' Tags a class with a single tab name that can be read back through reflection; subclasses inherit
''' the tag.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=False, Inherited:=True)> _
Public Class TabNameAttribute
    Inherits System.Attribute

    Private fTabName As String
    Public ReadOnly Property TabName() As String
        Get
            Return Me.fTabName
        End Get
    End Property


    Public Sub New(ByVal TabName As String)
        Me.fTabName = TabName
    End Sub
End Class
