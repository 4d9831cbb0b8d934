Partial Class LiType44PropForm
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiPluginFormBase
    Private components As System.ComponentModel.IContainer
    Friend WithEvents OkApplyModifyGetOnOffCancel1 As Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel
    Friend WithEvents SaveLoad1 As Tekla.Structures.Dialog.UIControls.SaveLoad
    Friend WithEvents partnoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents partnoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectPartNumber As System.Windows.Forms.Button
    Friend WithEvents catalogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents catalogTextBox As System.Windows.Forms.TextBox
End Class
