<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Batch_Calbera1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Batch_Calbera1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SourceDirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestDirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFileOpen = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.group0 = New System.Windows.Forms.GroupBox()
        Me.chk0 = New System.Windows.Forms.CheckBox()
        Me.txt0 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.chk1 = New System.Windows.Forms.CheckBox()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.group2 = New System.Windows.Forms.GroupBox()
        Me.chk2 = New System.Windows.Forms.CheckBox()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.group3 = New System.Windows.Forms.GroupBox()
        Me.chk3 = New System.Windows.Forms.CheckBox()
        Me.txt3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.group4 = New System.Windows.Forms.GroupBox()
        Me.chk4 = New System.Windows.Forms.CheckBox()
        Me.txt4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.group5 = New System.Windows.Forms.GroupBox()
        Me.chk5 = New System.Windows.Forms.CheckBox()
        Me.txt5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.group6 = New System.Windows.Forms.GroupBox()
        Me.chk6 = New System.Windows.Forms.CheckBox()
        Me.txt6 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ProgState = New System.Windows.Forms.ProgressBar()
        Me.FileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.group0.SuspendLayout()
        Me.group1.SuspendLayout()
        Me.group2.SuspendLayout()
        Me.group3.SuspendLayout()
        Me.group4.SuspendLayout()
        Me.group5.SuspendLayout()
        Me.group6.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.SettingsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(714, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 20)
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SourceDirToolStripMenuItem, Me.DestDirToolStripMenuItem, Me.MachineConfigurationToolStripMenuItem, Me.FontScaleToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.SettingsToolStripMenuItem.Tag = "_4000_000"
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'SourceDirToolStripMenuItem
        '
        Me.SourceDirToolStripMenuItem.Name = "SourceDirToolStripMenuItem"
        Me.SourceDirToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SourceDirToolStripMenuItem.Tag = "_4000_001"
        Me.SourceDirToolStripMenuItem.Text = "SourceDir"
        '
        'DestDirToolStripMenuItem
        '
        Me.DestDirToolStripMenuItem.Name = "DestDirToolStripMenuItem"
        Me.DestDirToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.DestDirToolStripMenuItem.Tag = "_4000_002"
        Me.DestDirToolStripMenuItem.Text = "DestDir"
        '
        'MachineConfigurationToolStripMenuItem
        '
        Me.MachineConfigurationToolStripMenuItem.Name = "MachineConfigurationToolStripMenuItem"
        Me.MachineConfigurationToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.MachineConfigurationToolStripMenuItem.Tag = "_1120_000"
        Me.MachineConfigurationToolStripMenuItem.Text = "Machine-Configuration"
        '
        'FontScaleToolStripMenuItem
        '
        Me.FontScaleToolStripMenuItem.Name = "FontScaleToolStripMenuItem"
        Me.FontScaleToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.FontScaleToolStripMenuItem.Tag = "_4000_005"
        Me.FontScaleToolStripMenuItem.Text = "FontScale"
        '
        'cmdFileOpen
        '
        Me.cmdFileOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFileOpen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFileOpen.BackgroundImage = Global.CAMView.My.Resources.Resources.FileOpen
        Me.cmdFileOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdFileOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFileOpen.Location = New System.Drawing.Point(583, 27)
        Me.cmdFileOpen.Name = "cmdFileOpen"
        Me.cmdFileOpen.Size = New System.Drawing.Size(131, 125)
        Me.cmdFileOpen.TabIndex = 15
        Me.cmdFileOpen.Tag = "_1000_002"
        Me.cmdFileOpen.Text = "File Open"
        Me.cmdFileOpen.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackgroundImage = Global.CAMView.My.Resources.Resources.ok_icon
        Me.cmdCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(583, 277)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(131, 112)
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Tag = "_1000_005"
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.BackgroundImage = Global.CAMView.My.Resources.Resources.Convert
        Me.cmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(583, 160)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(131, 111)
        Me.cmdOk.TabIndex = 16
        Me.cmdOk.Tag = "_4000_004"
        Me.cmdOk.Text = "Convert"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'group0
        '
        Me.group0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group0.Controls.Add(Me.chk0)
        Me.group0.Controls.Add(Me.txt0)
        Me.group0.Controls.Add(Me.Label1)
        Me.group0.Enabled = False
        Me.group0.Location = New System.Drawing.Point(0, 27)
        Me.group0.Name = "group0"
        Me.group0.Size = New System.Drawing.Size(577, 41)
        Me.group0.TabIndex = 93
        Me.group0.TabStop = False
        '
        'chk0
        '
        Me.chk0.AutoSize = True
        Me.chk0.Location = New System.Drawing.Point(470, 10)
        Me.chk0.Name = "chk0"
        Me.chk0.Size = New System.Drawing.Size(66, 17)
        Me.chk0.TabIndex = 8
        Me.chk0.Text = "Replace"
        Me.chk0.UseVisualStyleBackColor = True
        '
        'txt0
        '
        Me.txt0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt0.Location = New System.Drawing.Point(68, 10)
        Me.txt0.Name = "txt0"
        Me.txt0.Size = New System.Drawing.Size(368, 26)
        Me.txt0.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Text 0:"
        '
        'group1
        '
        Me.group1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group1.Controls.Add(Me.chk1)
        Me.group1.Controls.Add(Me.txt1)
        Me.group1.Controls.Add(Me.Label2)
        Me.group1.Enabled = False
        Me.group1.Location = New System.Drawing.Point(0, 73)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(577, 41)
        Me.group1.TabIndex = 94
        Me.group1.TabStop = False
        '
        'chk1
        '
        Me.chk1.AutoSize = True
        Me.chk1.Location = New System.Drawing.Point(470, 10)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(66, 17)
        Me.chk1.TabIndex = 9
        Me.chk1.Text = "Replace"
        Me.chk1.UseVisualStyleBackColor = True
        '
        'txt1
        '
        Me.txt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt1.Location = New System.Drawing.Point(68, 10)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(368, 26)
        Me.txt1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 20)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Text 1:"
        '
        'group2
        '
        Me.group2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group2.Controls.Add(Me.chk2)
        Me.group2.Controls.Add(Me.txt2)
        Me.group2.Controls.Add(Me.Label3)
        Me.group2.Enabled = False
        Me.group2.Location = New System.Drawing.Point(0, 119)
        Me.group2.Name = "group2"
        Me.group2.Size = New System.Drawing.Size(577, 41)
        Me.group2.TabIndex = 95
        Me.group2.TabStop = False
        '
        'chk2
        '
        Me.chk2.AutoSize = True
        Me.chk2.Location = New System.Drawing.Point(470, 10)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(66, 17)
        Me.chk2.TabIndex = 10
        Me.chk2.Text = "Replace"
        Me.chk2.UseVisualStyleBackColor = True
        '
        'txt2
        '
        Me.txt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt2.Location = New System.Drawing.Point(68, 10)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(368, 26)
        Me.txt2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 20)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Text 2:"
        '
        'group3
        '
        Me.group3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group3.Controls.Add(Me.chk3)
        Me.group3.Controls.Add(Me.txt3)
        Me.group3.Controls.Add(Me.Label4)
        Me.group3.Enabled = False
        Me.group3.Location = New System.Drawing.Point(0, 165)
        Me.group3.Name = "group3"
        Me.group3.Size = New System.Drawing.Size(577, 41)
        Me.group3.TabIndex = 96
        Me.group3.TabStop = False
        '
        'chk3
        '
        Me.chk3.AutoSize = True
        Me.chk3.Location = New System.Drawing.Point(470, 10)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(66, 17)
        Me.chk3.TabIndex = 11
        Me.chk3.Text = "Replace"
        Me.chk3.UseVisualStyleBackColor = True
        '
        'txt3
        '
        Me.txt3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt3.Location = New System.Drawing.Point(68, 10)
        Me.txt3.Name = "txt3"
        Me.txt3.Size = New System.Drawing.Size(368, 26)
        Me.txt3.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 20)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Text 3:"
        '
        'group4
        '
        Me.group4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group4.Controls.Add(Me.chk4)
        Me.group4.Controls.Add(Me.txt4)
        Me.group4.Controls.Add(Me.Label5)
        Me.group4.Enabled = False
        Me.group4.Location = New System.Drawing.Point(0, 211)
        Me.group4.Name = "group4"
        Me.group4.Size = New System.Drawing.Size(577, 41)
        Me.group4.TabIndex = 97
        Me.group4.TabStop = False
        '
        'chk4
        '
        Me.chk4.AutoSize = True
        Me.chk4.Location = New System.Drawing.Point(470, 16)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(66, 17)
        Me.chk4.TabIndex = 12
        Me.chk4.Text = "Replace"
        Me.chk4.UseVisualStyleBackColor = True
        '
        'txt4
        '
        Me.txt4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt4.Location = New System.Drawing.Point(68, 10)
        Me.txt4.Name = "txt4"
        Me.txt4.Size = New System.Drawing.Size(368, 26)
        Me.txt4.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 20)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "Text 4:"
        '
        'group5
        '
        Me.group5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group5.Controls.Add(Me.chk5)
        Me.group5.Controls.Add(Me.txt5)
        Me.group5.Controls.Add(Me.Label6)
        Me.group5.Enabled = False
        Me.group5.Location = New System.Drawing.Point(0, 257)
        Me.group5.Name = "group5"
        Me.group5.Size = New System.Drawing.Size(577, 41)
        Me.group5.TabIndex = 98
        Me.group5.TabStop = False
        '
        'chk5
        '
        Me.chk5.AutoSize = True
        Me.chk5.Location = New System.Drawing.Point(470, 10)
        Me.chk5.Name = "chk5"
        Me.chk5.Size = New System.Drawing.Size(66, 17)
        Me.chk5.TabIndex = 13
        Me.chk5.Text = "Replace"
        Me.chk5.UseVisualStyleBackColor = True
        '
        'txt5
        '
        Me.txt5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt5.Location = New System.Drawing.Point(68, 10)
        Me.txt5.Name = "txt5"
        Me.txt5.Size = New System.Drawing.Size(368, 26)
        Me.txt5.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 20)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "Text 5:"
        '
        'group6
        '
        Me.group6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group6.Controls.Add(Me.chk6)
        Me.group6.Controls.Add(Me.txt6)
        Me.group6.Controls.Add(Me.Label7)
        Me.group6.Enabled = False
        Me.group6.Location = New System.Drawing.Point(0, 303)
        Me.group6.Name = "group6"
        Me.group6.Size = New System.Drawing.Size(577, 41)
        Me.group6.TabIndex = 99
        Me.group6.TabStop = False
        '
        'chk6
        '
        Me.chk6.AutoSize = True
        Me.chk6.Location = New System.Drawing.Point(470, 10)
        Me.chk6.Name = "chk6"
        Me.chk6.Size = New System.Drawing.Size(66, 17)
        Me.chk6.TabIndex = 14
        Me.chk6.Text = "Replace"
        Me.chk6.UseVisualStyleBackColor = True
        '
        'txt6
        '
        Me.txt6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt6.Location = New System.Drawing.Point(68, 10)
        Me.txt6.Name = "txt6"
        Me.txt6.Size = New System.Drawing.Size(368, 26)
        Me.txt6.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 20)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "Text 6:"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(7, 387)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(39, 13)
        Me.lblInfo.TabIndex = 69
        Me.lblInfo.Text = "Label8"
        '
        'ProgState
        '
        Me.ProgState.BackColor = System.Drawing.Color.LightGray
        Me.ProgState.Enabled = False
        Me.ProgState.ForeColor = System.Drawing.Color.Lime
        Me.ProgState.Location = New System.Drawing.Point(184, 381)
        Me.ProgState.MarqueeAnimationSpeed = 40
        Me.ProgState.Name = "ProgState"
        Me.ProgState.Size = New System.Drawing.Size(387, 23)
        Me.ProgState.Step = 5
        Me.ProgState.TabIndex = 70
        '
        'FileOpen
        '
        Me.FileOpen.FileName = "FileOpen"
        Me.FileOpen.Title = "Dateiauswahl"
        '
        'Batch_Calbera1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(714, 409)
        Me.Controls.Add(Me.ProgState)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.group6)
        Me.Controls.Add(Me.group5)
        Me.Controls.Add(Me.group4)
        Me.Controls.Add(Me.group3)
        Me.Controls.Add(Me.group2)
        Me.Controls.Add(Me.group1)
        Me.Controls.Add(Me.group0)
        Me.Controls.Add(Me.cmdFileOpen)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.MenuStrip1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(722, 436)
        Me.Name = "Batch_Calbera1"
        Me.Text = "LX-CNC-Converter    BatchWindow     Erl 1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.group0.ResumeLayout(False)
        Me.group0.PerformLayout()
        Me.group1.ResumeLayout(False)
        Me.group1.PerformLayout()
        Me.group2.ResumeLayout(False)
        Me.group2.PerformLayout()
        Me.group3.ResumeLayout(False)
        Me.group3.PerformLayout()
        Me.group4.ResumeLayout(False)
        Me.group4.PerformLayout()
        Me.group5.ResumeLayout(False)
        Me.group5.PerformLayout()
        Me.group6.ResumeLayout(False)
        Me.group6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SourceDirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DestDirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachineConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFileOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents group0 As System.Windows.Forms.GroupBox
    Friend WithEvents txt0 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents group2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents group3 As System.Windows.Forms.GroupBox
    Friend WithEvents txt3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents group4 As System.Windows.Forms.GroupBox
    Friend WithEvents txt4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents group5 As System.Windows.Forms.GroupBox
    Friend WithEvents txt5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents group6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ProgState As System.Windows.Forms.ProgressBar
    Friend WithEvents FileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents chk0 As System.Windows.Forms.CheckBox
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk5 As System.Windows.Forms.CheckBox
    Friend WithEvents chk6 As System.Windows.Forms.CheckBox
    Friend WithEvents FontScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
