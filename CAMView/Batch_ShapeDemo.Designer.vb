<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Batch_ShapeDemo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Batch_ShapeDemo))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestDirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdFileOpen = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.group0 = New System.Windows.Forms.GroupBox()
        Me.cmbBatch1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.group1 = New System.Windows.Forms.GroupBox()
        Me.cmbBatch2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.group2 = New System.Windows.Forms.GroupBox()
        Me.cmbBatch3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.group3 = New System.Windows.Forms.GroupBox()
        Me.cmbBatch4 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ProgState = New System.Windows.Forms.ProgressBar()
        Me.FileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.group4 = New System.Windows.Forms.GroupBox()
        Me.txtRepInterval = New System.Windows.Forms.TextBox()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.TimerRepeat = New System.Windows.Forms.Timer(Me.components)
        Me.chkAllFiles = New System.Windows.Forms.CheckBox()
        Me.chkRename = New System.Windows.Forms.CheckBox()
        Me.lblMultifile = New System.Windows.Forms.Label()
        Me.gbImport1 = New System.Windows.Forms.GroupBox()
        Me.txtFilter1 = New System.Windows.Forms.TextBox()
        Me.txtDir1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFilter2 = New System.Windows.Forms.TextBox()
        Me.txtDir2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.group0.SuspendLayout()
        Me.group1.SuspendLayout()
        Me.group2.SuspendLayout()
        Me.group3.SuspendLayout()
        Me.group4.SuspendLayout()
        Me.gbImport1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.SettingsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(765, 24)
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
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FontScaleToolStripMenuItem, Me.DestDirToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Tag = "_4000_000"
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'FontScaleToolStripMenuItem
        '
        Me.FontScaleToolStripMenuItem.Enabled = False
        Me.FontScaleToolStripMenuItem.Name = "FontScaleToolStripMenuItem"
        Me.FontScaleToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.FontScaleToolStripMenuItem.Text = "FontScale"
        '
        'DestDirToolStripMenuItem
        '
        Me.DestDirToolStripMenuItem.Name = "DestDirToolStripMenuItem"
        Me.DestDirToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.DestDirToolStripMenuItem.Tag = "_4000_002"
        Me.DestDirToolStripMenuItem.Text = "DestDir"
        '
        'cmdFileOpen
        '
        Me.cmdFileOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFileOpen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFileOpen.BackgroundImage = My.Resources.Resources.FileOpen
        Me.cmdFileOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdFileOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFileOpen.Location = New System.Drawing.Point(634, 27)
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
        Me.cmdCancel.BackgroundImage = My.Resources.Resources.ok_icon
        Me.cmdCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(634, 277)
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
        Me.cmdOk.BackgroundImage = My.Resources.Resources.Convert
        Me.cmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.Location = New System.Drawing.Point(634, 160)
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
        Me.group0.Controls.Add(Me.cmbBatch1)
        Me.group0.Controls.Add(Me.Label1)
        Me.group0.Enabled = False
        Me.group0.Location = New System.Drawing.Point(0, 27)
        Me.group0.Name = "group0"
        Me.group0.Size = New System.Drawing.Size(628, 41)
        Me.group0.TabIndex = 93
        Me.group0.TabStop = False
        Me.group0.Visible = False
        '
        'cmbBatch1
        '
        Me.cmbBatch1.Enabled = False
        Me.cmbBatch1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBatch1.FormattingEnabled = True
        Me.cmbBatch1.Location = New System.Drawing.Point(99, 8)
        Me.cmbBatch1.Name = "cmbBatch1"
        Me.cmbBatch1.Size = New System.Drawing.Size(454, 28)
        Me.cmbBatch1.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 20)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Batch 1:"
        '
        'group1
        '
        Me.group1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group1.Controls.Add(Me.cmbBatch2)
        Me.group1.Controls.Add(Me.Label2)
        Me.group1.Enabled = False
        Me.group1.Location = New System.Drawing.Point(0, 73)
        Me.group1.Name = "group1"
        Me.group1.Size = New System.Drawing.Size(628, 41)
        Me.group1.TabIndex = 94
        Me.group1.TabStop = False
        Me.group1.Visible = False
        '
        'cmbBatch2
        '
        Me.cmbBatch2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBatch2.FormattingEnabled = True
        Me.cmbBatch2.Location = New System.Drawing.Point(99, 8)
        Me.cmbBatch2.Name = "cmbBatch2"
        Me.cmbBatch2.Size = New System.Drawing.Size(454, 28)
        Me.cmbBatch2.TabIndex = 88
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 20)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Batch 2:"
        '
        'group2
        '
        Me.group2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group2.Controls.Add(Me.cmbBatch3)
        Me.group2.Controls.Add(Me.Label3)
        Me.group2.Enabled = False
        Me.group2.Location = New System.Drawing.Point(0, 119)
        Me.group2.Name = "group2"
        Me.group2.Size = New System.Drawing.Size(628, 41)
        Me.group2.TabIndex = 95
        Me.group2.TabStop = False
        Me.group2.Visible = False
        '
        'cmbBatch3
        '
        Me.cmbBatch3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBatch3.FormattingEnabled = True
        Me.cmbBatch3.Location = New System.Drawing.Point(99, 8)
        Me.cmbBatch3.Name = "cmbBatch3"
        Me.cmbBatch3.Size = New System.Drawing.Size(454, 28)
        Me.cmbBatch3.TabIndex = 89
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 20)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Batch 3:"
        '
        'group3
        '
        Me.group3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group3.Controls.Add(Me.cmbBatch4)
        Me.group3.Controls.Add(Me.Label4)
        Me.group3.Enabled = False
        Me.group3.Location = New System.Drawing.Point(0, 165)
        Me.group3.Name = "group3"
        Me.group3.Size = New System.Drawing.Size(628, 41)
        Me.group3.TabIndex = 96
        Me.group3.TabStop = False
        Me.group3.Visible = False
        '
        'cmbBatch4
        '
        Me.cmbBatch4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBatch4.FormattingEnabled = True
        Me.cmbBatch4.Location = New System.Drawing.Point(99, 8)
        Me.cmbBatch4.Name = "cmbBatch4"
        Me.cmbBatch4.Size = New System.Drawing.Size(454, 28)
        Me.cmbBatch4.TabIndex = 90
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 20)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Batch 4:"
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(7, 541)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(39, 13)
        Me.lblInfo.TabIndex = 69
        Me.lblInfo.Text = "Label8"
        '
        'ProgState
        '
        Me.ProgState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgState.BackColor = System.Drawing.Color.LightGray
        Me.ProgState.Enabled = False
        Me.ProgState.ForeColor = System.Drawing.Color.Lime
        Me.ProgState.Location = New System.Drawing.Point(425, 535)
        Me.ProgState.MarqueeAnimationSpeed = 40
        Me.ProgState.Name = "ProgState"
        Me.ProgState.Size = New System.Drawing.Size(340, 23)
        Me.ProgState.Step = 5
        Me.ProgState.TabIndex = 70
        '
        'FileOpen
        '
        Me.FileOpen.FileName = "FileOpen"
        Me.FileOpen.Title = "Dateiauswahl"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "Zyklus (s):"
        '
        'group4
        '
        Me.group4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group4.Controls.Add(Me.txtRepInterval)
        Me.group4.Controls.Add(Me.chkRepeat)
        Me.group4.Controls.Add(Me.Label5)
        Me.group4.Enabled = False
        Me.group4.Location = New System.Drawing.Point(0, 390)
        Me.group4.Name = "group4"
        Me.group4.Size = New System.Drawing.Size(628, 41)
        Me.group4.TabIndex = 97
        Me.group4.TabStop = False
        '
        'txtRepInterval
        '
        Me.txtRepInterval.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRepInterval.Location = New System.Drawing.Point(121, 10)
        Me.txtRepInterval.Name = "txtRepInterval"
        Me.txtRepInterval.Size = New System.Drawing.Size(200, 26)
        Me.txtRepInterval.TabIndex = 91
        Me.txtRepInterval.Text = "300"
        '
        'chkRepeat
        '
        Me.chkRepeat.AutoSize = True
        Me.chkRepeat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRepeat.Location = New System.Drawing.Point(349, 12)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(172, 24)
        Me.chkRepeat.TabIndex = 12
        Me.chkRepeat.Text = "Autom. Wiederholen"
        Me.chkRepeat.UseVisualStyleBackColor = True
        '
        'TimerRepeat
        '
        '
        'chkAllFiles
        '
        Me.chkAllFiles.AutoSize = True
        Me.chkAllFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllFiles.Location = New System.Drawing.Point(10, 446)
        Me.chkAllFiles.Name = "chkAllFiles"
        Me.chkAllFiles.Size = New System.Drawing.Size(271, 24)
        Me.chkAllFiles.TabIndex = 98
        Me.chkAllFiles.Text = "Gesamtes Verzeichnis verarbeiten"
        Me.chkAllFiles.UseVisualStyleBackColor = True
        '
        'chkRename
        '
        Me.chkRename.AutoSize = True
        Me.chkRename.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRename.Location = New System.Drawing.Point(10, 476)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Size = New System.Drawing.Size(182, 24)
        Me.chkRename.TabIndex = 99
        Me.chkRename.Text = "Dateien umbenennen"
        Me.chkRename.UseVisualStyleBackColor = True
        '
        'lblMultifile
        '
        Me.lblMultifile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMultifile.AutoSize = True
        Me.lblMultifile.Location = New System.Drawing.Point(7, 509)
        Me.lblMultifile.Name = "lblMultifile"
        Me.lblMultifile.Size = New System.Drawing.Size(0, 13)
        Me.lblMultifile.TabIndex = 100
        '
        'gbImport1
        '
        Me.gbImport1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbImport1.Controls.Add(Me.txtFilter1)
        Me.gbImport1.Controls.Add(Me.txtDir1)
        Me.gbImport1.Controls.Add(Me.Label7)
        Me.gbImport1.Controls.Add(Me.Label6)
        Me.gbImport1.Location = New System.Drawing.Point(0, 212)
        Me.gbImport1.Name = "gbImport1"
        Me.gbImport1.Size = New System.Drawing.Size(628, 83)
        Me.gbImport1.TabIndex = 101
        Me.gbImport1.TabStop = False
        Me.gbImport1.Text = "ImportDefinition1"
        '
        'txtFilter1
        '
        Me.txtFilter1.Enabled = False
        Me.txtFilter1.Location = New System.Drawing.Point(99, 50)
        Me.txtFilter1.Name = "txtFilter1"
        Me.txtFilter1.Size = New System.Drawing.Size(454, 20)
        Me.txtFilter1.TabIndex = 91
        '
        'txtDir1
        '
        Me.txtDir1.Location = New System.Drawing.Point(99, 16)
        Me.txtDir1.Name = "txtDir1"
        Me.txtDir1.Size = New System.Drawing.Size(454, 20)
        Me.txtDir1.TabIndex = 90
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 20)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Filter1:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 20)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Dir1:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtFilter2)
        Me.GroupBox2.Controls.Add(Me.txtDir2)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 301)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(628, 83)
        Me.GroupBox2.TabIndex = 102
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ImportDefinition2"
        '
        'txtFilter2
        '
        Me.txtFilter2.Enabled = False
        Me.txtFilter2.Location = New System.Drawing.Point(99, 50)
        Me.txtFilter2.Name = "txtFilter2"
        Me.txtFilter2.Size = New System.Drawing.Size(454, 20)
        Me.txtFilter2.TabIndex = 91
        '
        'txtDir2
        '
        Me.txtDir2.Location = New System.Drawing.Point(99, 16)
        Me.txtDir2.Name = "txtDir2"
        Me.txtDir2.Size = New System.Drawing.Size(454, 20)
        Me.txtDir2.TabIndex = 90
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 20)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Filter2:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 20)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Dir2:"
        '
        'Batch_ShapeDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(765, 563)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gbImport1)
        Me.Controls.Add(Me.lblMultifile)
        Me.Controls.Add(Me.chkRename)
        Me.Controls.Add(Me.chkAllFiles)
        Me.Controls.Add(Me.ProgState)
        Me.Controls.Add(Me.lblInfo)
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
        Me.MinimumSize = New System.Drawing.Size(722, 436)
        Me.Name = "Batch_ShapeDemo"
        Me.Text = "LX-CNC-Converter    BatchWindow     Shapes-Demo"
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
        Me.gbImport1.ResumeLayout(False)
        Me.gbImport1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdFileOpen As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents group0 As System.Windows.Forms.GroupBox
    Friend WithEvents group1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents group2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents group3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ProgState As System.Windows.Forms.ProgressBar
    Friend WithEvents FileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmbBatch1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBatch2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBatch3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBatch4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents group4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRepInterval As System.Windows.Forms.TextBox
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents TimerRepeat As System.Windows.Forms.Timer
    Friend WithEvents chkAllFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkRename As System.Windows.Forms.CheckBox
    Friend WithEvents lblMultifile As System.Windows.Forms.Label
    Friend WithEvents gbImport1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDir1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFilter1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilter2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDir2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FontScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DestDirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
