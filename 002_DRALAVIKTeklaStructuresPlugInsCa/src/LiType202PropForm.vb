''' <summary>
''' Property dialog for TYPE20.2.. parts: on load it hands the base form its part-number and E
''' controls, leaving the last four slots empty.
''' </summary>
Public Class LiType202PropForm

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, Nothing, Nothing, Nothing, Nothing)
    End Sub

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE20.2.."
        End Get
    End Property

End Class
