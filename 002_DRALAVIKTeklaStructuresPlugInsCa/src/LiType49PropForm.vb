' Property dialog for catalog type key TYPE49; on load it hands its button bar, part-number box
' and select button to Init, leaving six further arguments Nothing.
Imports DRALAVIK.TeklaStructures.PlugIns

Public Class LiType49PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE49"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
