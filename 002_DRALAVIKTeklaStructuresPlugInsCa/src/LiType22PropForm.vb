''' <summary>
''' Property form keyed "TYPE22"; on load it passes its own controls to the inherited Init routine.
''' </summary>
Public Class LiType22PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE22"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This form supplies nothing for Init's last two parameters.
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)
    End Sub

End Class
