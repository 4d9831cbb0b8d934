''' <summary>
''' Property form keyed "TYPE37"; on load it passes its button bar, part number box and select
''' button to Init, leaving six further arguments Nothing.
''' </summary>
Public Class LiType37PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE37"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

End Class
