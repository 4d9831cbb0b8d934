' Dialog for the TYPE16..15 part type: it supplies the type key and, on load, binds the part
' number, e dimension and block position controls.
Imports Tekla.Structures.Dialog

Public Class LiType16_15PropForm

  Public Overrides ReadOnly Property Typschluessel() As String
    Get
      Return "TYPE16..15"
    End Get
  End Property

  Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)
  End Sub

End Class
