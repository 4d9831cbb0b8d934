' Part of a class whose handler for the base Load event is empty, so loading adds no behaviour.
Imports Tekla.Structures
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Model

Public Class LiTypePropFormPartnoEdim
    Private Sub LiTypePropFormPartnoEdim_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
