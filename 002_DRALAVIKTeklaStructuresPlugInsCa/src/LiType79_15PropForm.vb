' Property form for the 79/15 part: on load it hands its buttons, part number, Edim, block
' position and Ldim controls to the inherited Init, and it reports the key TYPE79..15.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports Tekla.Structures.Model
Imports Tekla.Structures.Plugins

Partial Public Class LiType79_15PropForm

    Inherits LiKonstanthängerPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE79..15"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The controls are passed by position, so their order must follow Init's parameter list.
        Me.Init(Me.OkApplyModifyGetOnOffCancel, _
                Me.partnoTextBox, _
                Me.btnSelectPartNumber, _
                Me.lEdimInfo, _
                Me.edimTextBox, _
                Me.lBlockPosInfo, _
                Me.blockposTextBox, _
                Me.lLdimInfo, _
                Me.LdimTextBox)

    End Sub

End Class
