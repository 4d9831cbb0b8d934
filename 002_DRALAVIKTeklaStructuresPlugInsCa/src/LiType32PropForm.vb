' Property form whose type key is TYPE32; on load it passes its controls to the base class's Init.
Imports DRALAVIK.TeklaStructures.PlugIns.Library

Public Class LiType32PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE32"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the button bar, part-number box and selection button are supplied; the six
        ' remaining slots are Nothing.
        Init(OkApplyModifyGetOnOffCancel1, _
             partnoTextBox, _
             btnSelectPartNumber, _
             Nothing, _
             Nothing, _
             Nothing, _
             Nothing, _
             Nothing, _
             Nothing)
    End Sub
End Class
