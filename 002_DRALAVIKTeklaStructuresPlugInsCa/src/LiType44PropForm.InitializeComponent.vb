<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiType44PropForm
    Inherits LiPluginFormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call, when disposing is True,
            ' and is skipped while it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in every case.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OkApplyModifyGetOnOffCancel1 = New Tekla.Structures.Dialog.UIControls.OkApplyModifyGetOnOffCancel()
        Me.SaveLoad1 = New Tekla.Structures.Dialog.UIControls.SaveLoad()
        Me.partnoCheckBox = New System.Windows.Forms.CheckBox()
        Me.partnoTextBox = New System.Windows.Forms.TextBox()
        Me.btnSelectPartNumber = New System.Windows.Forms.Button()
        Me.catalogCheckBox = New System.Windows.Forms.CheckBox()
        Me.catalogTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OkApplyModifyGetOnOffCancel1
        '
        Me.structuresExtender.SetAttributeName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        Me.structuresExtender.SetBindPropertyName(Me.OkApplyModifyGetOnOffCancel1, Nothing)
        Me.OkApplyModifyGetOnOffCancel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.OkApplyModifyGetOnOffCancel1.Location = New System.Drawing.Point(0, 310)
        Me.OkApplyModifyGetOnOffCancel1.Name = "OkApplyModifyGetOnOffCancel1"
        Me.OkApplyModifyGetOnOffCancel1.Size = New System.Drawing.Size(672, 29)
        Me.OkApplyModifyGetOnOffCancel1.TabIndex = 0
        '
        'SaveLoad1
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
        'partnoCheckBox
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
        Me.catalogCheckBox.Location = New System.Drawing.Point(23, 241)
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
        Me.catalogTextBox.Location = New System.Drawing.Point(129, 239)
        Me.catalogTextBox.Name = "catalogTextBox"
        Me.catalogTextBox.Size = New System.Drawing.Size(67, 20)
        Me.catalogTextBox.TabIndex = 68
        Me.catalogTextBox.Visible = False
        '
        'LiType44PropForm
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
        Me.Controls.Add(Me.partnoCheckBox)
        Me.Controls.Add(Me.SaveLoad1)
        Me.Controls.Add(Me.OkApplyModifyGetOnOffCancel1)
        Me.Name = "LiType44PropForm"
        Me.Text = "albl_DlgTitleType"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
