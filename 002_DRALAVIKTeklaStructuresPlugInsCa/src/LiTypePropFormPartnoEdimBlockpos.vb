' Part of a class with an empty handler for the base Load event, so loading performs no extra
' setup.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model

Public Class LiTypePropFormPartnoEdimBlockpos
    Private Sub LiTypePropFormPartnoEdimBlockpos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
