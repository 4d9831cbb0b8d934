' Property form that reports its type key and, on load, passes its button bar and its part-number,
' edim and block-position controls to the base Init.
Partial Public Class LiType12PropForm
    Inherits LiKonstanthängerPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            ' One key string covers types 12, 13 and 14.
            Return "TYPE12, 13 & 14"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This form has no controls for the last two slots, so it passes Nothing for them.
        Me.Init( _
            Me.OkApplyModifyGetOnOffCancel, _
            Me.partnoTextBox, Me.btnSelectPartNumber, _
            Me.lEdimInfo, Me.edimTextBox, _
            Me.lBlockPosInfo, Me.blockposTextBox, _
            Nothing, Nothing)
    End Sub

End Class
