''' <summary>
''' Property form reporting key TYPE16...9; on load it gives the base Init its buttons and its
''' part-number, E-dimension and block-position controls, with the last two arguments Nothing.
''' </summary>
Public Class LiType16_9PropForm

   Inherits LiKonstantstützePluginFormBase

   Overrides ReadOnly Property Typschluessel() As String
      Get
         Return "TYPE16...9"
      End Get
   End Property

   Private Sub PropForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Init(OkApplyModifyGetOnOffCancel, partnoTextBox, btnSelectPartNumber, lEdimInfo, edimTextBox, lBlockPosInfo, blockposTextBox, Nothing, Nothing)
   End Sub

End Class
