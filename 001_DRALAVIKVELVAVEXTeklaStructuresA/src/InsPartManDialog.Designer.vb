Imports DRALAVIK.Utilities.Localization

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsPartManDialog
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lBlockPos = New System.Windows.Forms.Label()
        Me.lEdim = New System.Windows.Forms.Label()
        Me.lLdim = New System.Windows.Forms.Label()
        Me.lEdimInfo = New System.Windows.Forms.Label()
        Me.lLdimInfo = New System.Windows.Forms.Label()
        Me.lBlockPosInfo = New System.Windows.Forms.Label()
        Me.lBlockPosUnits = New System.Windows.Forms.Label()
        Me.lEdimUnits = New System.Windows.Forms.Label()
        Me.lLDimUnits = New System.Windows.Forms.Label()
        Me.tbBlockPos = New System.Windows.Forms.TextBox()
        Me.tbEdim = New System.Windows.Forms.TextBox()
        Me.tbLdim = New System.Windows.Forms.TextBox()
        Me.cbArtNo = New System.Windows.Forms.ComboBox()
        Me.cbType71_72 = New System.Windows.Forms.CheckBox()
        Me.btnInsertPart = New System.Windows.Forms.Button()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.gbDims = New System.Windows.Forms.GroupBox()
        Me.cbType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDims.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 230)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "albl_PartNo"
        '
        'lBlockPos
        '
        Me.lBlockPos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lBlockPos.Location = New System.Drawing.Point(6, 28)
        Me.lBlockPos.Name = "lBlockPos"
        Me.lBlockPos.Size = New System.Drawing.Size(87, 13)
        Me.lBlockPos.TabIndex = 2
        Me.lBlockPos.Text = "albl_BlockPos"
        Me.lBlockPos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lEdim
        '
        Me.lEdim.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lEdim.Location = New System.Drawing.Point(9, 69)
        Me.lEdim.Name = "lEdim"
        Me.lEdim.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lEdim.Size = New System.Drawing.Size(87, 20)
        Me.lEdim.TabIndex = 3
        Me.lEdim.Text = "albl_Edim"
        '
        'lLdim
        '
        Me.lLdim.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lLdim.Location = New System.Drawing.Point(9, 109)
        Me.lLdim.Name = "lLdim"
        Me.lLdim.Size = New System.Drawing.Size(84, 17)
        Me.lLdim.TabIndex = 4
        Me.lLdim.Text = "albl_Ldim"
        Me.lLdim.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lEdimInfo
        '
        Me.lEdimInfo.AutoSize = True
        Me.lEdimInfo.Location = New System.Drawing.Point(96, 89)
        Me.lEdimInfo.Name = "lEdimInfo"
        Me.lEdimInfo.Size = New System.Drawing.Size(25, 13)
        Me.lEdimInfo.TabIndex = 5
        Me.lEdimInfo.Text = "0..0"
        '
        'lLdimInfo
        '
        Me.lLdimInfo.AutoSize = True
        Me.lLdimInfo.Location = New System.Drawing.Point(96, 129)
        Me.lLdimInfo.Name = "lLdimInfo"
        Me.lLdimInfo.Size = New System.Drawing.Size(25, 13)
        Me.lLdimInfo.TabIndex = 6
        Me.lLdimInfo.Text = "0..0"
        '
        'lBlockPosInfo
        '
        Me.lBlockPosInfo.AutoSize = True
        Me.lBlockPosInfo.Location = New System.Drawing.Point(96, 48)
        Me.lBlockPosInfo.Name = "lBlockPosInfo"
        Me.lBlockPosInfo.Size = New System.Drawing.Size(25, 13)
        Me.lBlockPosInfo.TabIndex = 7
        Me.lBlockPosInfo.Text = "0..0"
        '
        'lBlockPosUnits
        '
        Me.lBlockPosUnits.AutoSize = True
        Me.lBlockPosUnits.Location = New System.Drawing.Point(202, 39)
        Me.lBlockPosUnits.Name = "lBlockPosUnits"
        Me.lBlockPosUnits.Size = New System.Drawing.Size(23, 13)
        Me.lBlockPosUnits.TabIndex = 8
        Me.lBlockPosUnits.Text = "mm"
        '
        'lEdimUnits
        '
        Me.lEdimUnits.AutoSize = True
        Me.lEdimUnits.Location = New System.Drawing.Point(202, 80)
        Me.lEdimUnits.Name = "lEdimUnits"
        Me.lEdimUnits.Size = New System.Drawing.Size(23, 13)
        Me.lEdimUnits.TabIndex = 9
        Me.lEdimUnits.Text = "mm"
        '
        'lLDimUnits
        '
        Me.lLDimUnits.AutoSize = True
        Me.lLDimUnits.Location = New System.Drawing.Point(202, 120)
        Me.lLDimUnits.Name = "lLDimUnits"
        Me.lLDimUnits.Size = New System.Drawing.Size(23, 13)
        Me.lLDimUnits.TabIndex = 10
        Me.lLDimUnits.Text = "mm"
        '
        'tbBlockPos
        '
        Me.tbBlockPos.Location = New System.Drawing.Point(99, 25)
        Me.tbBlockPos.Name = "tbBlockPos"
        Me.tbBlockPos.Size = New System.Drawing.Size(100, 20)
        Me.tbBlockPos.TabIndex = 11
        '
        'tbEdim
        '
        Me.tbEdim.Location = New System.Drawing.Point(99, 66)
        Me.tbEdim.Name = "tbEdim"
        Me.tbEdim.Size = New System.Drawing.Size(100, 20)
        Me.tbEdim.TabIndex = 12
        '
        'tbLdim
        '
        Me.tbLdim.Location = New System.Drawing.Point(99, 106)
        Me.tbLdim.Name = "tbLdim"
        Me.tbLdim.Size = New System.Drawing.Size(100, 20)
        Me.tbLdim.TabIndex = 13
        '
        'cbArtNo
        '
        Me.cbArtNo.FormattingEnabled = True
        Me.cbArtNo.Location = New System.Drawing.Point(15, 252)
        Me.cbArtNo.Name = "cbArtNo"
        Me.cbArtNo.Size = New System.Drawing.Size(169, 21)
        Me.cbArtNo.TabIndex = 15
        '
        'cbType71_72
        '
        Me.cbType71_72.AutoSize = True
        Me.cbType71_72.Location = New System.Drawing.Point(99, 154)
        Me.cbType71_72.Name = "cbType71_72"
        Me.cbType71_72.Size = New System.Drawing.Size(106, 17)
        Me.cbType71_72.TabIndex = 17
        Me.cbType71_72.Text = "albl_WithType71"
        Me.cbType71_72.UseVisualStyleBackColor = True
        '
        'btnInsertPart
        '
        Me.btnInsertPart.Location = New System.Drawing.Point(15, 279)
        Me.btnInsertPart.Name = "btnInsertPart"
        Me.btnInsertPart.Size = New System.Drawing.Size(169, 23)
        Me.btnInsertPart.TabIndex = 18
        Me.btnInsertPart.Text = "albl_InsertPart"
        Me.btnInsertPart.UseVisualStyleBackColor = True
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PictureBox.Image = My.Resources.Resources.Typ11
        Me.PictureBox.Location = New System.Drawing.Point(31, 68)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(140, 140)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox.TabIndex = 19
        Me.PictureBox.TabStop = False
        '
        'gbDims
        '
        Me.gbDims.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDims.Controls.Add(Me.tbLdim)
        Me.gbDims.Controls.Add(Me.lBlockPos)
        Me.gbDims.Controls.Add(Me.lEdim)
        Me.gbDims.Controls.Add(Me.lLdim)
        Me.gbDims.Controls.Add(Me.cbType71_72)
        Me.gbDims.Controls.Add(Me.lEdimInfo)
        Me.gbDims.Controls.Add(Me.lLdimInfo)
        Me.gbDims.Controls.Add(Me.lBlockPosInfo)
        Me.gbDims.Controls.Add(Me.lBlockPosUnits)
        Me.gbDims.Controls.Add(Me.lEdimUnits)
        Me.gbDims.Controls.Add(Me.tbEdim)
        Me.gbDims.Controls.Add(Me.lLDimUnits)
        Me.gbDims.Controls.Add(Me.tbBlockPos)
        Me.gbDims.Location = New System.Drawing.Point(206, 12)
        Me.gbDims.Name = "gbDims"
        Me.gbDims.Size = New System.Drawing.Size(257, 290)
        Me.gbDims.TabIndex = 20
        Me.gbDims.TabStop = False
        Me.gbDims.Text = "albl_GrupBoxVarDimLabel"
        '
        'cbType
        '
        Me.cbType.Location = New System.Drawing.Point(15, 37)
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(169, 21)
        Me.cbType.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "albl_LISEGAtype"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'InsPartManDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(474, 312)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.gbDims)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.btnInsertPart)
        Me.Controls.Add(Me.cbArtNo)
        Me.Controls.Add(Me.cbType)
        Me.Controls.Add(Me.Label2)
        Me.MaximumSize = New System.Drawing.Size(490, 350)
        Me.MinimumSize = New System.Drawing.Size(210, 350)
        Me.Name = "InsPartManDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "albl_DlgTitle"
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDims.ResumeLayout(False)
        Me.gbDims.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lBlockPos As System.Windows.Forms.Label
    Friend WithEvents lEdim As System.Windows.Forms.Label
    Friend WithEvents lLdim As System.Windows.Forms.Label
    Friend WithEvents lEdimInfo As System.Windows.Forms.Label
    Friend WithEvents lLdimInfo As System.Windows.Forms.Label
    Friend WithEvents lBlockPosInfo As System.Windows.Forms.Label
    Friend WithEvents lBlockPosUnits As System.Windows.Forms.Label
    Friend WithEvents lEdimUnits As System.Windows.Forms.Label
    Friend WithEvents lLDimUnits As System.Windows.Forms.Label
    Friend WithEvents tbBlockPos As System.Windows.Forms.TextBox
    Friend WithEvents tbEdim As System.Windows.Forms.TextBox
    Friend WithEvents tbLdim As System.Windows.Forms.TextBox
    Friend WithEvents cbArtNo As System.Windows.Forms.ComboBox
    Friend WithEvents cbType71_72 As System.Windows.Forms.CheckBox
    Friend WithEvents btnInsertPart As System.Windows.Forms.Button
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents gbDims As System.Windows.Forms.GroupBox
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
