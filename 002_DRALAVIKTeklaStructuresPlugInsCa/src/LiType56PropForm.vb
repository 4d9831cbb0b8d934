' Property form for type 56 that reports its type key and, on load, passes its button strip and
' part-number controls to the base Init.
Partial Public Class LiType56PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE56"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MyBase.Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
