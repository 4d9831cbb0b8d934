''' <summary>
''' Plugin property form that, on load, gives its button panel, part number box and select button to
''' the inherited Init and reports a fixed type key.
''' </summary>
Public Class LiType53PropForm

    Inherits LiPluginFormBase

    Private Sub PropForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The six trailing Nothing values pass no control for the remaining Init parameters.
        Me.Init(Me.OkApplyModifyGetOnOffCancel1, Me.partnoTextBox, Me.btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub
    Public Overrides ReadOnly Property Typschluessel As String
        Get
            ' Must stay equal to the key returned by DralavikCatalogPartType53.GetTypschluessel.
            Return "TYPE53..19"
        End Get
    End Property

End Class
