<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiType79_19PropForm
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiPluginFormBase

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
        Me.OkApplyModifyGetOnOffCancel1 = New Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel
        Me.SaveLoad1 = New Tekla.Structures.Dialog.UIControls.SaveLoad
        Me.partnoCheckBox = New System.Windows.Forms.CheckBox
        Me.partnoTextBox = New System.Windows.Forms.TextBox
        Me.btnSelectPartNumber = New System.Windows.Forms.Button
        Me.lLdimInfo = New System.Windows.Forms.Label
        Me.LdimTextBox = New System.Windows.Forms.TextBox
        Me.ldimCheckBox = New System.Windows.Forms.CheckBox
        Me.catalogCheckBox = New System.Windows.Forms.CheckBox
        Me.catalogTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        Me.structuresExtender.SetBindPropertyName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        '
        'OkApplyModifyGetOnOffCancel1
        '
        Me.OkApplyModifyGetOnOffCancel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OkApplyModifyGetOnOffCancel1.Location = New System.Drawing.Point(0, 310)
        Me.OkApplyModifyGetOnOffCancel1.Name = "OkApplyModifyGetOnOffCancel1"
        Me.OkApplyModifyGetOnOffCancel1.Size = New System.Drawing.Size(672, 29)
        Me.OkApplyModifyGetOnOffCancel1.TabIndex = 0
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.SaveLoad1, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.SaveLoad1, Nothing)
        Me.SaveLoad1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.structuresExtender.SetBindPropertyName(Me.SaveLoad1, Nothing)
        Me.SaveLoad1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SaveLoad1.HelpFileType = Tekla.Structures.Dialog.UIControls.SaveLoad.HelpFileTypeEnum.General
        Me.SaveLoad1.HelpKeyword = ""
        Me.SaveLoad1.HelpUrl = ""
        Me.SaveLoad1.Location = New System.Drawing.Point(0, 0)
        Me.SaveLoad1.Name = "SaveLoad1"
        Me.SaveLoad1.SaveAsText = ""
        Me.SaveLoad1.Size = New System.Drawing.Size(672, 43)
        Me.SaveLoad1.TabIndex = 1
        Me.SaveLoad1.UserDefinedHelpFilePath = Nothing
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.partnoCheckBox, "partno")
        Me.structuresExtender.SetAttributeTypeName(Me.partnoCheckBox, Nothing)
        Me.partnoCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.partnoCheckBox, Nothing)
        Me.structuresExtender.SetIsFilter(Me.partnoCheckBox, True)
        Me.partnoCheckBox.Location = New System.Drawing.Point(23, 62)
        Me.partnoCheckBox.Name = "partnoCheckBox"
        Me.partnoCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.partnoCheckBox.TabIndex = 29
        Me.partnoCheckBox.Text = "albl_PartNo"
        Me.partnoCheckBox.UseVisualStyleBackColor = True
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.partnoTextBox, "partno")
        Me.structuresExtender.SetAttributeTypeName(Me.partnoTextBox, "String")
        Me.structuresExtender.SetBindPropertyName(Me.partnoTextBox, Nothing)
        Me.partnoTextBox.Location = New System.Drawing.Point(112, 60)
        Me.partnoTextBox.Name = "partnoTextBox"
        Me.partnoTextBox.Size = New System.Drawing.Size(130, 20)
        Me.partnoTextBox.TabIndex = 64
        '
        'structuresExtender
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
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.lLdimInfo, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.lLdimInfo, Nothing)
        Me.lLdimInfo.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.lLdimInfo, Nothing)
        Me.lLdimInfo.Location = New System.Drawing.Point(456, 86)
        Me.lLdimInfo.Name = "lLdimInfo"
        Me.lLdimInfo.Size = New System.Drawing.Size(10, 13)
        Me.lLdimInfo.TabIndex = 71
        Me.lLdimInfo.Text = "."
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.LdimTextBox, "Ldim")
        Me.structuresExtender.SetAttributeTypeName(Me.LdimTextBox, "Double")
        Me.structuresExtender.SetBindPropertyName(Me.LdimTextBox, Nothing)
        Me.LdimTextBox.Location = New System.Drawing.Point(459, 60)
        Me.LdimTextBox.Name = "LdimTextBox"
        Me.LdimTextBox.Size = New System.Drawing.Size(117, 20)
        Me.LdimTextBox.TabIndex = 70
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.ldimCheckBox, "Ldim")
        Me.structuresExtender.SetAttributeTypeName(Me.ldimCheckBox, Nothing)
        Me.ldimCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.ldimCheckBox, Nothing)
        Me.structuresExtender.SetIsFilter(Me.ldimCheckBox, True)
        Me.ldimCheckBox.Location = New System.Drawing.Point(353, 62)
        Me.ldimCheckBox.Name = "ldimCheckBox"
        Me.ldimCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.ldimCheckBox.TabIndex = 69
        Me.ldimCheckBox.Text = "albl_Ldim"
        Me.ldimCheckBox.UseVisualStyleBackColor = True
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.catalogCheckBox, "Catalog")
        Me.structuresExtender.SetAttributeTypeName(Me.catalogCheckBox, Nothing)
        Me.catalogCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.catalogCheckBox, Nothing)
        Me.catalogCheckBox.Checked = True
        Me.catalogCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.structuresExtender.SetIsFilter(Me.catalogCheckBox, True)
        Me.catalogCheckBox.Location = New System.Drawing.Point(23, 254)
        Me.catalogCheckBox.Name = "catalogCheckBox"
        Me.catalogCheckBox.Size = New System.Drawing.Size(83, 17)
        Me.catalogCheckBox.TabIndex = 73
        Me.catalogCheckBox.Text = "albl_catalog"
        Me.catalogCheckBox.UseVisualStyleBackColor = True
        Me.catalogCheckBox.Visible = False
        '
        'structuresExtender
        '
        Me.structuresExtender.SetAttributeName(Me.catalogTextBox, "Catalog")
        Me.structuresExtender.SetAttributeTypeName(Me.catalogTextBox, "String")
        Me.structuresExtender.SetBindPropertyName(Me.catalogTextBox, Nothing)
        Me.catalogTextBox.Location = New System.Drawing.Point(129, 252)
        Me.catalogTextBox.Name = "catalogTextBox"
        Me.catalogTextBox.Size = New System.Drawing.Size(67, 20)
        Me.catalogTextBox.TabIndex = 72
        Me.catalogTextBox.Visible = False
        '
        'structuresExtender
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
        Me.Controls.Add(Me.lLdimInfo)
        Me.Controls.Add(Me.LdimTextBox)
        Me.Controls.Add(Me.ldimCheckBox)
        Me.Controls.Add(Me.btnSelectPartNumber)
        Me.Controls.Add(Me.partnoTextBox)
        Me.Controls.Add(Me.partnoCheckBox)
        Me.Controls.Add(Me.SaveLoad1)
        Me.Controls.Add(Me.OkApplyModifyGetOnOffCancel1)
        Me.Name = "LiType79_19PropForm"
        Me.Text = "albl_DlgTitleType"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OkApplyModifyGetOnOffCancel1 As Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel
    Friend WithEvents SaveLoad1 As Tekla.Structures.Dialog.UIControls.SaveLoad
    Friend WithEvents partnoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents partnoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectPartNumber As System.Windows.Forms.Button
    Friend WithEvents lLdimInfo As System.Windows.Forms.Label
    Friend WithEvents LdimTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ldimCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents catalogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents catalogTextBox As System.Windows.Forms.TextBox

End Class
