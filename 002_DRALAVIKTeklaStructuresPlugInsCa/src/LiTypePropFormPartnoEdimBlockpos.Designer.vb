<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiTypePropFormPartnoEdimBlockpos
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiTypePropFormPartnoEdim

    'Für Composite-typische Klassen ist die folgende Methode erforderlich.
    'Die Methode kann mit "Code neu organisieren" geändert werden.
    'Verwenden Sie nicht den Code-Editor zum Ändern der Methode.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für Composite-typische Klassen.
    Private components As System.ComponentModel.IContainer

    'Geändert mit der Code-Designer-basierten Funktionen.
    'Verwenden Sie nicht den Code-Editor zum Ändern.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.blockposCheckBox = New System.Windows.Forms.CheckBox()
        Me.lBlockPosInfo = New System.Windows.Forms.Label()
        Me.blockposTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'blockposCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.blockposCheckBox, "blockpos")
        Me.structuresExtender.SetAttributeTypeName(Me.blockposCheckBox, Nothing)
        Me.blockposCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.blockposCheckBox, Nothing)
        Me.structuresExtender.SetIsFilter(Me.blockposCheckBox, True)
        Me.blockposCheckBox.Location = New System.Drawing.Point(353, 132)
        Me.blockposCheckBox.Name = "blockposCheckBox"
        Me.blockposCheckBox.Size = New System.Drawing.Size(106, 17)
        Me.blockposCheckBox.TabIndex = 73
        Me.blockposCheckBox.Text = "Blocking position"
        Me.blockposCheckBox.UseVisualStyleBackColor = True
        '
        'lBlockPosInfo
        '
        Me.structuresExtender.SetAttributeName(Me.lBlockPosInfo, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.lBlockPosInfo, Nothing)
        Me.lBlockPosInfo.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.lBlockPosInfo, Nothing)
        Me.lBlockPosInfo.Location = New System.Drawing.Point(456, 156)
        Me.lBlockPosInfo.Name = "lBlockPosInfo"
        Me.lBlockPosInfo.Size = New System.Drawing.Size(72, 13)
        Me.lBlockPosInfo.TabIndex = 72
        Me.lBlockPosInfo.Text = "lBlockPosInfo"
        '
        'blockposTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.blockposTextBox, "blockpos")
        Me.structuresExtender.SetAttributeTypeName(Me.blockposTextBox, "Double")
        Me.structuresExtender.SetBindPropertyName(Me.blockposTextBox, Nothing)
        Me.blockposTextBox.Location = New System.Drawing.Point(459, 130)
        Me.blockposTextBox.Name = "blockposTextBox"
        Me.blockposTextBox.Size = New System.Drawing.Size(117, 20)
        Me.blockposTextBox.TabIndex = 70
        '
        'LiTypePropFormPartnoEdimBlockpos
        '
        Me.structuresExtender.SetAttributeName(Me, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me, Nothing)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.structuresExtender.SetBindPropertyName(Me, Nothing)
        Me.ClientSize = New System.Drawing.Size(672, 339)
        Me.Controls.Add(Me.blockposCheckBox)
        Me.Controls.Add(Me.lBlockPosInfo)
        Me.Controls.Add(Me.blockposTextBox)
        Me.Name = "LiTypePropFormPartnoEdimBlockpos"
        Me.Controls.SetChildIndex(Me.blockposTextBox, 0)
        Me.Controls.SetChildIndex(Me.lBlockPosInfo, 0)
        Me.Controls.SetChildIndex(Me.blockposCheckBox, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents blockposCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lBlockPosInfo As System.Windows.Forms.Label
    Friend WithEvents blockposTextBox As System.Windows.Forms.TextBox
End Class
