''' <summary>
''' On load, the form gives the base Init its button set, the part-number box with its select
''' button, and two label/text-box pairs, passing Nothing for the last two arguments.
''' </summary>
Public Class LiType26PropForm
    Inherits Catalog.LiFederhängerPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE26"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(OkApplyModifyGetOnOffCancel, _
             partnoTextBox, _
             btnSelectPartNumber, _
             lEdimInfo, _
             edimTextBox, _
             lBlockPosInfo, _
             blockposTextBox, _
             Nothing, _
             Nothing)
    End Sub
End Class
