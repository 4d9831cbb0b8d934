' Property form for the type 29 plug-in: it reports the key "TYPE29..1." and, on load, passes its
' OK/apply button bar, part-number box and select button to Init.
Partial Public Class LiType29_1PropForm
  Inherits LiPluginFormBase

  Public Overrides ReadOnly Property Typschluessel() As String
    Get
      Return "TYPE29..1."
    End Get
  End Property

  Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Init(OkApplyModifyGetOnOffCancel1, partnoTextBox, btnSelectPartNumber, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
  End Sub

End Class
