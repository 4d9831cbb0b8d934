' Ties a property form to a type key and, on load, passes its controls to the base class's Init.
Imports DRALAVIK.Catalog.ThreeDdatabase.Firebird
Imports DRALAVIK.TeklaStructures.PlugIns.SelectorPlugIn

Public Class LiType19_37PropForm
    Inherits LiKonstantstützePluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE19..[34]7"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The controls go in label and text box pairs, and the final two slots get Nothing.
        Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, _
             lEdimInfo, edimTextBox, _
             lBlockPosInfo, blockposTextBox, _
             Nothing, Nothing)
    End Sub

End Class
