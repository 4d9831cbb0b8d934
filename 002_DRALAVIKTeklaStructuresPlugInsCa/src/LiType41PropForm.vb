''' <summary>
''' On load, passes its button panel, part number box and selection button to Init, and leaves the
''' remaining six arguments as Nothing.
''' </summary>
Public Class LiType41PropForm

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE41"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
