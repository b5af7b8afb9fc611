<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Batch_Calbera4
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Batch_Calbera4))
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
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ProgState = New System.Windows.Forms.ProgressBar()
        Me.FileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.group0 = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtMinimumElementLength = New System.Windows.Forms.TextBox()
        Me.txtCornerDist = New System.Windows.Forms.TextBox()
        Me.txtDist2Points = New System.Windows.Forms.TextBox()
        Me.txtMeasureDist = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbHCont = New System.Windows.Forms.ComboBox()
        Me.MenuStrip1.SuspendLayout()
        Me.group0.SuspendLayout()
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
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(7, 387)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(39, 13)
        Me.lblInfo.TabIndex = 69
        Me.lblInfo.Text = "Label8"
        '
        'ProgState
        '
        Me.ProgState.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 20)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Typ:"
        '
        'group0
        '
        Me.group0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group0.Controls.Add(Me.txtDescription)
        Me.group0.Controls.Add(Me.txtMinimumElementLength)
        Me.group0.Controls.Add(Me.txtCornerDist)
        Me.group0.Controls.Add(Me.txtDist2Points)
        Me.group0.Controls.Add(Me.txtMeasureDist)
        Me.group0.Controls.Add(Me.Label5)
        Me.group0.Controls.Add(Me.Label4)
        Me.group0.Controls.Add(Me.Label3)
        Me.group0.Controls.Add(Me.Label2)
        Me.group0.Controls.Add(Me.cmbHCont)
        Me.group0.Controls.Add(Me.Label1)
        Me.group0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.group0.Location = New System.Drawing.Point(0, 27)
        Me.group0.Name = "group0"
        Me.group0.Size = New System.Drawing.Size(577, 348)
        Me.group0.TabIndex = 93
        Me.group0.TabStop = False
        Me.group0.Text = "Höhensteuerung"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Enabled = False
        Me.txtDescription.Location = New System.Drawing.Point(6, 196)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(565, 146)
        Me.txtDescription.TabIndex = 96
        '
        'txtMinimumElementLength
        '
        Me.txtMinimumElementLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinimumElementLength.Location = New System.Drawing.Point(382, 151)
        Me.txtMinimumElementLength.Name = "txtMinimumElementLength"
        Me.txtMinimumElementLength.Size = New System.Drawing.Size(175, 26)
        Me.txtMinimumElementLength.TabIndex = 95
        Me.txtMinimumElementLength.Tag = "Definiert die Mindestlänge eines Elementes ab der die Höhensteuerung nach einer E" & _
    "cke aktiviert wird."
        '
        'txtCornerDist
        '
        Me.txtCornerDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCornerDist.Location = New System.Drawing.Point(382, 119)
        Me.txtCornerDist.Name = "txtCornerDist"
        Me.txtCornerDist.Size = New System.Drawing.Size(175, 26)
        Me.txtCornerDist.TabIndex = 94
        Me.txtCornerDist.Tag = "Definiert den Abstand nach einer Ecke um die Höhensteuerung zu aktivieren"
        '
        'txtDist2Points
        '
        Me.txtDist2Points.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDist2Points.Location = New System.Drawing.Point(382, 87)
        Me.txtDist2Points.Name = "txtDist2Points"
        Me.txtDist2Points.Size = New System.Drawing.Size(175, 26)
        Me.txtDist2Points.TabIndex = 93
        Me.txtDist2Points.Tag = "Definiert den Abstand zwischen Messpunkten an denen die Höhensteuerung aktiviert w" & _
    "ird."
        '
        'txtMeasureDist
        '
        Me.txtMeasureDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMeasureDist.Location = New System.Drawing.Point(382, 55)
        Me.txtMeasureDist.Name = "txtMeasureDist"
        Me.txtMeasureDist.Size = New System.Drawing.Size(175, 26)
        Me.txtMeasureDist.TabIndex = 92
        Me.txtMeasureDist.Tag = "Definiert die Länge der Strecke, die mit Höhensteuerung gefahren wird."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(255, 20)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "Mindestlänge für Höhensteuerung:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(161, 20)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "Abstand nach Ecken:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(242, 20)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Abstand zwischen Messpunkten:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 20)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Länge Messstrecke:"
        '
        'cmbHCont
        '
        Me.cmbHCont.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbHCont.FormattingEnabled = True
        Me.cmbHCont.Location = New System.Drawing.Point(87, 21)
        Me.cmbHCont.Name = "cmbHCont"
        Me.cmbHCont.Size = New System.Drawing.Size(470, 28)
        Me.cmbHCont.TabIndex = 87
        '
        'Batch_Calbera4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(714, 409)
        Me.Controls.Add(Me.ProgState)
        Me.Controls.Add(Me.lblInfo)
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
        Me.Name = "Batch_Calbera4"
        Me.Text = "LX-CNC-Converter    BatchWindow     Erl 4"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.group0.ResumeLayout(False)
        Me.group0.PerformLayout()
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
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ProgState As System.Windows.Forms.ProgressBar
    Friend WithEvents FileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FontScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents group0 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbHCont As System.Windows.Forms.ComboBox
    Friend WithEvents txtMinimumElementLength As System.Windows.Forms.TextBox
    Friend WithEvents txtCornerDist As System.Windows.Forms.TextBox
    Friend WithEvents txtDist2Points As System.Windows.Forms.TextBox
    Friend WithEvents txtMeasureDist As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
End Class
