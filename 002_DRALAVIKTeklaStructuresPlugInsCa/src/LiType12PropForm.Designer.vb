Imports Tekla.Structures.Dialog.UIControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiType12PropForm
    Inherits LiKonstanthängerPluginFormBase


    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OkApplyModifyGetOnOffCancel = New Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel()
        Me.SaveLoad = New Tekla.Structures.Dialog.UIControls.SaveLoad()
        Me.partnoCheckBox = New System.Windows.Forms.CheckBox()
        Me.edimCheckBox = New System.Windows.Forms.CheckBox()
        Me.edimTextBox = New System.Windows.Forms.TextBox()
        Me.blockposTextBox = New System.Windows.Forms.TextBox()
        Me.typ71_72CheckBox = New System.Windows.Forms.CheckBox()
        Me.lEdimInfo = New System.Windows.Forms.Label()
        Me.lBlockPosInfo = New System.Windows.Forms.Label()
        Me.blockposCheckBox = New System.Windows.Forms.CheckBox()
        Me.partnoTextBox = New System.Windows.Forms.TextBox()
        Me.btnSelectPartNumber = New System.Windows.Forms.Button()
        Me.catalogCheckBox = New System.Windows.Forms.CheckBox()
        Me.catalogTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OkApplyModifyGetOnOffCancel
        '
        Me.structuresExtender.SetAttributeName(Me.OkApplyModifyGetOnOffCancel, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.OkApplyModifyGetOnOffCancel, Nothing)
        Me.structuresExtender.SetBindPropertyName(Me.OkApplyModifyGetOnOffCancel, Nothing)
        Me.OkApplyModifyGetOnOffCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OkApplyModifyGetOnOffCancel.Location = New System.Drawing.Point(0, 310)
        Me.OkApplyModifyGetOnOffCancel.Name = "OkApplyModifyGetOnOffCancel"
        Me.OkApplyModifyGetOnOffCancel.Size = New System.Drawing.Size(672, 29)
        Me.OkApplyModifyGetOnOffCancel.TabIndex = 0
        '
        'SaveLoad
        '
        Me.structuresExtender.SetAttributeName(Me.SaveLoad, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.SaveLoad, Nothing)
        Me.SaveLoad.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.structuresExtender.SetBindPropertyName(Me.SaveLoad, Nothing)
        Me.SaveLoad.Dock = System.Windows.Forms.DockStyle.Top
        Me.SaveLoad.HelpFileType = Tekla.Structures.Dialog.UIControls.SaveLoad.HelpFileTypeEnum.General
        Me.SaveLoad.HelpKeyword = ""
        Me.SaveLoad.HelpUrl = ""
        Me.SaveLoad.Location = New System.Drawing.Point(0, 0)
        Me.SaveLoad.Name = "SaveLoad"
        Me.SaveLoad.SaveAsText = ""
        Me.SaveLoad.Size = New System.Drawing.Size(672, 43)
        Me.SaveLoad.TabIndex = 1
        Me.SaveLoad.UserDefinedHelpFilePath = Nothing
        '
        'partnoCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.partnoCheckBox, "partno")
        Me.structuresExtender.SetAttributeTypeName(Me.partnoCheckBox, Nothing)
        Me.partnoCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.partnoCheckBox, Nothing)
        Me.partnoCheckBox.Checked = True
        Me.partnoCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.structuresExtender.SetIsFilter(Me.partnoCheckBox, True)
        Me.partnoCheckBox.Location = New System.Drawing.Point(23, 62)
        Me.partnoCheckBox.Name = "partnoCheckBox"
        Me.partnoCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.partnoCheckBox.TabIndex = 29
        Me.partnoCheckBox.Text = "albl_PartNo"
        Me.partnoCheckBox.UseVisualStyleBackColor = True
        '
        'edimCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.edimCheckBox, "edim")
        Me.structuresExtender.SetAttributeTypeName(Me.edimCheckBox, Nothing)
        Me.edimCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.edimCheckBox, Nothing)
        Me.edimCheckBox.Checked = True
        Me.edimCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.structuresExtender.SetIsFilter(Me.edimCheckBox, True)
        Me.edimCheckBox.Location = New System.Drawing.Point(353, 62)
        Me.edimCheckBox.Name = "edimCheckBox"
        Me.edimCheckBox.Size = New System.Drawing.Size(71, 17)
        Me.edimCheckBox.TabIndex = 43
        Me.edimCheckBox.Text = "albl_Edim"
        Me.edimCheckBox.UseVisualStyleBackColor = True
        '
        'edimTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.edimTextBox, "edim")
        Me.structuresExtender.SetAttributeTypeName(Me.edimTextBox, "Double")
        Me.structuresExtender.SetBindPropertyName(Me.edimTextBox, Nothing)
        Me.edimTextBox.Location = New System.Drawing.Point(459, 60)
        Me.edimTextBox.Name = "edimTextBox"
        Me.edimTextBox.Size = New System.Drawing.Size(117, 20)
        Me.edimTextBox.TabIndex = 47
        '
        'blockposTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.blockposTextBox, "blockpos")
        Me.structuresExtender.SetAttributeTypeName(Me.blockposTextBox, "Double")
        Me.structuresExtender.SetBindPropertyName(Me.blockposTextBox, Nothing)
        Me.blockposTextBox.Location = New System.Drawing.Point(459, 152)
        Me.blockposTextBox.Name = "blockposTextBox"
        Me.blockposTextBox.Size = New System.Drawing.Size(117, 20)
        Me.blockposTextBox.TabIndex = 53
        '
        'typ71_72CheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.typ71_72CheckBox, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.typ71_72CheckBox, Nothing)
        Me.typ71_72CheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.typ71_72CheckBox, Nothing)
        Me.typ71_72CheckBox.Location = New System.Drawing.Point(459, 212)
        Me.typ71_72CheckBox.Name = "typ71_72CheckBox"
        Me.typ71_72CheckBox.Size = New System.Drawing.Size(71, 17)
        Me.typ71_72CheckBox.TabIndex = 55
        Me.typ71_72CheckBox.Text = "albl_wt71"
        Me.typ71_72CheckBox.UseVisualStyleBackColor = True
        Me.typ71_72CheckBox.Visible = False
        '
        'lEdimInfo
        '
        Me.structuresExtender.SetAttributeName(Me.lEdimInfo, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.lEdimInfo, Nothing)
        Me.lEdimInfo.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.lEdimInfo, Nothing)
        Me.lEdimInfo.Location = New System.Drawing.Point(456, 86)
        Me.lEdimInfo.Name = "lEdimInfo"
        Me.lEdimInfo.Size = New System.Drawing.Size(10, 13)
        Me.lEdimInfo.TabIndex = 58
        Me.lEdimInfo.Text = "."
        '
        'lBlockPosInfo
        '
        Me.structuresExtender.SetAttributeName(Me.lBlockPosInfo, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.lBlockPosInfo, Nothing)
        Me.lBlockPosInfo.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.lBlockPosInfo, Nothing)
        Me.lBlockPosInfo.Location = New System.Drawing.Point(456, 178)
        Me.lBlockPosInfo.Name = "lBlockPosInfo"
        Me.lBlockPosInfo.Size = New System.Drawing.Size(10, 13)
        Me.lBlockPosInfo.TabIndex = 61
        Me.lBlockPosInfo.Text = "."
        '
        'blockposCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.blockposCheckBox, "blockpos")
        Me.structuresExtender.SetAttributeTypeName(Me.blockposCheckBox, Nothing)
        Me.blockposCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.blockposCheckBox, Nothing)
        Me.blockposCheckBox.Checked = True
        Me.blockposCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.structuresExtender.SetIsFilter(Me.blockposCheckBox, True)
        Me.blockposCheckBox.Location = New System.Drawing.Point(353, 154)
        Me.blockposCheckBox.Name = "blockposCheckBox"
        Me.blockposCheckBox.Size = New System.Drawing.Size(91, 17)
        Me.blockposCheckBox.TabIndex = 62
        Me.blockposCheckBox.Text = "albl_blockpos"
        Me.blockposCheckBox.UseVisualStyleBackColor = True
        '
        'partnoTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.partnoTextBox, "partno")
        Me.structuresExtender.SetAttributeTypeName(Me.partnoTextBox, "String")
        Me.structuresExtender.SetBindPropertyName(Me.partnoTextBox, Nothing)
        Me.partnoTextBox.Location = New System.Drawing.Point(112, 60)
        Me.partnoTextBox.Name = "partnoTextBox"
        Me.partnoTextBox.Size = New System.Drawing.Size(130, 20)
        Me.partnoTextBox.TabIndex = 64
        '
        'btnSelectPartNumber
        '
        Me.structuresExtender.SetAttributeName(Me.btnSelectPartNumber, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.btnSelectPartNumber, Nothing)
        Me.structuresExtender.SetBindPropertyName(Me.btnSelectPartNumber, Nothing)
        Me.btnSelectPartNumber.Location = New System.Drawing.Point(248, 58)
        Me.btnSelectPartNumber.Name = "btnSelectPartNumber"
        Me.btnSelectPartNumber.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectPartNumber.TabIndex = 65
        Me.btnSelectPartNumber.Text = "albl_select"
        Me.btnSelectPartNumber.UseVisualStyleBackColor = True
        '
        'catalogCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.catalogCheckBox, "Catalog")
        Me.structuresExtender.SetAttributeTypeName(Me.catalogCheckBox, Nothing)
        Me.catalogCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.catalogCheckBox, Nothing)
        Me.catalogCheckBox.Checked = True
        Me.catalogCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.structuresExtender.SetIsFilter(Me.catalogCheckBox, True)
        Me.catalogCheckBox.Location = New System.Drawing.Point(12, 278)
        Me.catalogCheckBox.Name = "catalogCheckBox"
        Me.catalogCheckBox.Size = New System.Drawing.Size(83, 17)
        Me.catalogCheckBox.TabIndex = 69
        Me.catalogCheckBox.Text = "albl_catalog"
        Me.catalogCheckBox.UseVisualStyleBackColor = True
        Me.catalogCheckBox.Visible = False
        '
        'catalogTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.catalogTextBox, "Catalog")
        Me.structuresExtender.SetAttributeTypeName(Me.catalogTextBox, "String")
        Me.structuresExtender.SetBindPropertyName(Me.catalogTextBox, Nothing)
        Me.catalogTextBox.Location = New System.Drawing.Point(118, 276)
        Me.catalogTextBox.Name = "catalogTextBox"
        Me.catalogTextBox.Size = New System.Drawing.Size(67, 20)
        Me.catalogTextBox.TabIndex = 68
        Me.catalogTextBox.Visible = False
        '
        'LiType12PropForm
        '
        Me.structuresExtender.SetAttributeName(Me, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me, Nothing)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.structuresExtender.SetBindPropertyName(Me, Nothing)
        Me.ClientSize = New System.Drawing.Size(672, 339)
        Me.Controls.Add(Me.catalogCheckBox)
        Me.Controls.Add(Me.catalogTextBox)
        Me.Controls.Add(Me.btnSelectPartNumber)
        Me.Controls.Add(Me.partnoTextBox)
        Me.Controls.Add(Me.blockposCheckBox)
        Me.Controls.Add(Me.lBlockPosInfo)
        Me.Controls.Add(Me.lEdimInfo)
        Me.Controls.Add(Me.typ71_72CheckBox)
        Me.Controls.Add(Me.blockposTextBox)
        Me.Controls.Add(Me.edimTextBox)
        Me.Controls.Add(Me.edimCheckBox)
        Me.Controls.Add(Me.partnoCheckBox)
        Me.Controls.Add(Me.SaveLoad)
        Me.Controls.Add(Me.OkApplyModifyGetOnOffCancel)
        Me.Name = "LiType12PropForm"
        Me.Text = "albl_DlgTitleType"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkApplyModifyGetOnOffCancel As Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel
    Friend WithEvents SaveLoad As Tekla.Structures.Dialog.UIControls.SaveLoad
    Friend WithEvents partnoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents edimCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents edimTextBox As System.Windows.Forms.TextBox
    Friend WithEvents blockposTextBox As System.Windows.Forms.TextBox
    Friend WithEvents typ71_72CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lEdimInfo As System.Windows.Forms.Label
    Friend WithEvents lBlockPosInfo As System.Windows.Forms.Label
    Friend WithEvents blockposCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents partnoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectPartNumber As System.Windows.Forms.Button
    Friend WithEvents catalogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents catalogTextBox As System.Windows.Forms.TextBox
End Class
