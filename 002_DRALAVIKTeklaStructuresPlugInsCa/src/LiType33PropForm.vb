' Property form for type 33 parts: it reports the key "TYPE33" and, on load, hands its controls to
' the base Init, passing Nothing for four slots.
Imports Tekla.Structures.Model

Public Class LiType33PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE33"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, ldimInfo, ldimTextBox)
    End Sub

End Class
