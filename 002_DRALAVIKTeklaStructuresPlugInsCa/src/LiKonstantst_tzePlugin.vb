' Links the edim and blockpos text boxes for the selected part in the same way as the
' Konstanthänger form, but with the relation inverted. Here edim starts at the part's TOP_CON
' value, and raising the block position lowers edim by the same amount, and the reverse. The
' reference values come from mydata_array at PartIdx. The Focused checks keep each handler from
' reacting to the other's programmatic writes.
Imports Dralavik.Catalog.ThreeD.Catalog
Imports Dralavik.Catalog.ThreeD

Public Class LiKonstantstützePluginFormBase
    Inherits LiPluginFormBase

#Region "New_Dimensions"

    Protected Overrides Sub PartnoChanged()
        MyBase.PartnoChanged()
        If -1 < PartIdx Then
            ' TOP_CON is the upper limit of the edim range checked below, so the form opens at the
            ' top of that range.
            SetAttributeValue(refedimTextBox, mydata_array(Teile_Const_Feder.TOP_CON, PartIdx))
            SetAttributeValue(refblockposTextBox, 0)
        End If
    End Sub

#End Region

#Region "TextBoxChanged"
    Private Sub edimTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refedimTextBox.TextChanged
        If -1 < PartIdx And refedimTextBox.Focused Then
            Try
                SetAttributeValue(refedimTextBox, Utils.TextToDouble(refedimTextBox.Text))
                Dim elot, euot, orig_bpos, edimResult, bposResult As Double
                euot = mydata_array(Teile_Const_Feder.E_DIM, PartIdx)
                elot = mydata_array(Teile_Const_Feder.TOP_CON, PartIdx)
                orig_bpos = mydata_array(Teile_Const_Feder.Zoffset, PartIdx)
                edimResult = Utils.TextToDouble(refedimTextBox.Text)
                bposResult = orig_bpos
                ' The block position grows as edim drops below TOP_CON; for example, with euot
                ' 100, elot 150 and orig_bpos 20, typing 130 gives 20 + (150 - 130) = 40. Typing
                ' 150 gives the original Zoffset.
                If euot <= edimResult And edimResult <= elot Then
                    bposResult = orig_bpos + (elot - edimResult)
                    SetAttributeValue(refblockposTextBox, bposResult)
                End If
            Catch
            End Try
        End If
    End Sub

    Private Sub blockposTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refblockposTextBox.TextChanged
        If -1 < PartIdx And refblockposTextBox.Focused Then
            Try
                SetAttributeValue(refblockposTextBox, Utils.TextToDouble(refblockposTextBox.Text))
                Dim orig_bpos, OB_DIM, euot, bposResult, edimResult As Double
                orig_bpos = mydata_array(Teile_Const_Feder.Zoffset, PartIdx)
                OB_DIM = mydata_array(Teile_Const_Feder.OB_DIM, PartIdx)
                ' In this form the reference for edim is TOP_CON rather than E_DIM, matching the
                ' starting value set in PartnoChanged.
                euot = mydata_array(Teile_Const_Feder.TOP_CON, PartIdx)
                bposResult = Utils.TextToDouble(refblockposTextBox.Text)
                edimResult = euot
                If orig_bpos <= bposResult And bposResult <= OB_DIM Then
                    ' For example, with TOP_CON 150, orig_bpos 20 and a typed 35, edim becomes 150
                    ' - 15 = 135. Block positions outside Zoffset..OB_DIM leave edim unchanged.
                    edimResult = euot - (bposResult - orig_bpos)
                    SetAttributeValue(refedimTextBox, edimResult)
                End If
            Catch
            End Try
        End If
    End Sub

#End Region

End Class
