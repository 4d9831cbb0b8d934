''' <summary>
''' Holds two shared subs, CheckAll and CheckDbSettings, each taking an OnlyInfo flag.
''' </summary>
Public Class CheckSettings

#Region "Public Shared Methodes"
    Public Shared Sub CheckAll(ByVal OnlyInfo As Boolean)
    End Sub

    Public Shared Sub CheckDbSettings(ByVal OnlyInfo As Boolean)
    End Sub
#End Region

End Class
