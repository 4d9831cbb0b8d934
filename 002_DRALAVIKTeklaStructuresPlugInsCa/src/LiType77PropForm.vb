''' <summary>
''' Property dialog for catalog type TYPE77 that returns that key through Typschluessel. On load it
''' passes the OK/apply control, the part-number text box and the selection button to the base Init.
''' The six remaining optional controls are left as Nothing, so only the part number is edited.
''' </summary>
Public Class LiType77PropForm

#Region "Ereignisprozeduren"
    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
#End Region

#Region "Private Funktionen"
#End Region

#Region "Öffentliche Funktionen"

#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Bauteildatenbank-Typschluessel
    ''' </summary>
    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE77"
        End Get
    End Property
#End Region


End Class
