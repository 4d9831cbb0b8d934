' Identifies itself with the type key TYPE18 and, on load, passes its button bar and part-number
' and info controls to Init.
Imports DRALAVIK.Catalog.ThreeD.Database
Imports DRALAVIK.TeklaStructures.PlugIns.Common.Internal

Public Class LiType18PropForm

    Public Overrides ReadOnly Property Typschluessel As String
        Get
            Return "TYPE18"
        End Get
    End Property

    Private Sub PropForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The last two arguments are Nothing, so those two slots get no control.
        Init(Me.OkApplyModifyGetOnOffCancel, Me.partnoTextBox, Me.btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)
    End Sub

End Class
