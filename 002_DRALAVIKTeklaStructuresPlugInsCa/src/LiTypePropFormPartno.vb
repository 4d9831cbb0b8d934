' On load, passes the OkApplyModifyGetOnOffCancel1 control, the part number box and the select
' button to Init, with Nothing in the six remaining slots.
Imports Tekla.Structures.Model

Public Class LiTypePropFormPartno

    Private Sub PropForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
