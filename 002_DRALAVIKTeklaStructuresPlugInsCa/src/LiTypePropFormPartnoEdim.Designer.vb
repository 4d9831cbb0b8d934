<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LiTypePropFormPartnoEdim
    Inherits DRALAVIK.TeklaStructures.PlugIns.Catalog.LiTypePropFormPartno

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
        Me.lEdimInfo = New System.Windows.Forms.Label()
        Me.edimTextBox = New System.Windows.Forms.TextBox()
        Me.edimCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lEdimInfo
        '
        Me.structuresExtender.SetAttributeName(Me.lEdimInfo, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me.lEdimInfo, Nothing)
        Me.lEdimInfo.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.lEdimInfo, Nothing)
        Me.lEdimInfo.Location = New System.Drawing.Point(456, 86)
        Me.lEdimInfo.Name = "lEdimInfo"
        Me.lEdimInfo.Size = New System.Drawing.Size(50, 13)
        Me.lEdimInfo.TabIndex = 69
        Me.lEdimInfo.Text = "lEdimInfo"
        '
        'edimTextBox
        '
        Me.structuresExtender.SetAttributeName(Me.edimTextBox, "edim")
        Me.structuresExtender.SetAttributeTypeName(Me.edimTextBox, "Double")
        Me.structuresExtender.SetBindPropertyName(Me.edimTextBox, Nothing)
        Me.edimTextBox.Location = New System.Drawing.Point(459, 60)
        Me.edimTextBox.Name = "edimTextBox"
        Me.edimTextBox.Size = New System.Drawing.Size(117, 20)
        Me.edimTextBox.TabIndex = 68
        '
        'edimCheckBox
        '
        Me.structuresExtender.SetAttributeName(Me.edimCheckBox, "edim")
        Me.structuresExtender.SetAttributeTypeName(Me.edimCheckBox, Nothing)
        Me.edimCheckBox.AutoSize = True
        Me.structuresExtender.SetBindPropertyName(Me.edimCheckBox, Nothing)
        Me.structuresExtender.SetIsFilter(Me.edimCheckBox, True)
        Me.edimCheckBox.Location = New System.Drawing.Point(353, 62)
        Me.edimCheckBox.Name = "edimCheckBox"
        Me.edimCheckBox.Size = New System.Drawing.Size(83, 17)
        Me.edimCheckBox.TabIndex = 67
        Me.edimCheckBox.Text = "E dimension"
        Me.edimCheckBox.UseVisualStyleBackColor = True
        '
        'LiTypePropFormPartnoEdim
        '
        Me.structuresExtender.SetAttributeName(Me, Nothing)
        Me.structuresExtender.SetAttributeTypeName(Me, Nothing)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.structuresExtender.SetBindPropertyName(Me, Nothing)
        Me.ClientSize = New System.Drawing.Size(672, 339)
        Me.Controls.Add(Me.lEdimInfo)
        Me.Controls.Add(Me.edimTextBox)
        Me.Controls.Add(Me.edimCheckBox)
        Me.Name = "LiTypePropFormPartnoEdim"
        Me.Controls.SetChildIndex(Me.edimCheckBox, 0)
        Me.Controls.SetChildIndex(Me.edimTextBox, 0)
        Me.Controls.SetChildIndex(Me.lEdimInfo, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lEdimInfo As System.Windows.Forms.Label
    Friend WithEvents edimTextBox As System.Windows.Forms.TextBox
    Friend WithEvents edimCheckBox As System.Windows.Forms.CheckBox
End Class
