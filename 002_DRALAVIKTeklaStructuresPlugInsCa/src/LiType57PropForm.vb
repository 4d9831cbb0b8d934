' Property dialog for catalog type 57 parts. On load it passes its buttons, part-number text box
' and selection button to Init, leaving the remaining slots Nothing.
Imports Tekla.Structures.Catalogs
Public Class LiType57PropForm
    Inherits Catalog.LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE57..11"
        End Get
    End Property

    Private Sub PropForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
