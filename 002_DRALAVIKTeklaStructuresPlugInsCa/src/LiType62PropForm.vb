' Dialog form for the TYPE62 plug-in, which wires its own button bar and part-number controls into
' the base class's Init when loaded.
Option Strict Off
Imports Tekla.Structures.Dialog

Partial Public Class LiType62PropForm
    Inherits LiPluginFormBase

    Public Overrides ReadOnly Property Typschluessel() As String
        Get
            Return "TYPE62"
        End Get
    End Property

    Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The trailing Nothing arguments leave the base class's other optional controls unset.
        Me.Init(OkApplyModifyGetOnOffCancel1, _
                partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
