' Property dialog for the TYPE70 variant. It reports that key through Typschluessel, and on load
' hands its controls to the base class's Init.
Imports Tekla.Structures.Catalogs
Imports Tekla.Structures.Dialog

Public Class LiType70PropForm
    Inherits LiPluginFormBase


    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE70"
        End Get
    End Property


    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the button strip, the part-number box and the selection button are passed; the six
        ' remaining arguments are Nothing.
        MyBase.Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub


End Class
