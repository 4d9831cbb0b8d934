''' <summary>
''' The PropForm is just used to display the dialog window for the plugin. Data isn't handled here!
''' </summary>
Public Class LiType65PropForm
    ''' <summary>
    ''' Gives the name of the type for this part.
    ''' </summary>
    ''' <value>The Typschlüssel of this part.</value>
    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE65, 66 & 67"
        End Get
    End Property


    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This form has no controls for the four slots passed as Nothing; only the part-number
        ' field, its select button, and the edim info label and field are handed over.
        Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, lEdimInfo, EdimTextBox)
    End Sub

End Class
