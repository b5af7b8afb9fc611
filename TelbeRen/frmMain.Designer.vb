Partial Class frmMain
  Inherits System.Windows.Forms.Form

  'From Form Overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents txtState As System.Windows.Forms.TextBox
  Friend WithEvents DGVFiles As System.Windows.Forms.DataGridView
  Friend WithEvents DataSet1 As System.Data.DataSet
  Friend WithEvents DataTable1 As System.Data.DataTable
  Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Filename As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Filesize As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Complete As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents chkAnyVersion As System.Windows.Forms.CheckBox
  Friend WithEvents txtURL As System.Windows.Forms.TextBox
  Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
  Friend WithEvents cmdDownload As System.Windows.Forms.Button
  Friend WithEvents cmdClose As System.Windows.Forms.Button
  Friend WithEvents cmdGetFolder As System.Windows.Forms.Button
  Friend WithEvents txtDownloadTo As System.Windows.Forms.TextBox
  Friend WithEvents dlgFolderBrowse As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents lblProgress As System.Windows.Forms.Label

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Me.txtURL = New System.Windows.Forms.TextBox()
    Me.ProgBar = New System.Windows.Forms.ProgressBar()
    Me.cmdDownload = New System.Windows.Forms.Button()
    Me.cmdClose = New System.Windows.Forms.Button()
    Me.cmdGetFolder = New System.Windows.Forms.Button()
    Me.txtDownloadTo = New System.Windows.Forms.TextBox()
    Me.dlgFolderBrowse = New System.Windows.Forms.FolderBrowserDialog()
    Me.lblProgress = New System.Windows.Forms.Label()
    Me.txtState = New System.Windows.Forms.TextBox()
    Me.DGVFiles = New System.Windows.Forms.DataGridView()
    Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Filename = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Filesize = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Complete = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.DataSet1 = New System.Data.DataSet()
    Me.DataTable1 = New System.Data.DataTable()
    Me.chkAnyVersion = New System.Windows.Forms.CheckBox()
    CType(Me.DGVFiles, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'txtURL
    '
    Me.txtURL.Location = New System.Drawing.Point(26, 434)
    Me.txtURL.Name = "txtURL"
    Me.txtURL.Size = New System.Drawing.Size(230, 20)
    Me.txtURL.TabIndex = 0
    Me.txtURL.Text = "Type URL Here"
    Me.txtURL.Visible = False
    '
    'ProgBar
    '
    Me.ProgBar.Location = New System.Drawing.Point(359, 260)
    Me.ProgBar.Name = "ProgBar"
    Me.ProgBar.Size = New System.Drawing.Size(410, 16)
    Me.ProgBar.TabIndex = 1
    '
    'cmdDownload
    '
    Me.cmdDownload.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdDownload.Location = New System.Drawing.Point(359, 311)
    Me.cmdDownload.Name = "cmdDownload"
    Me.cmdDownload.Size = New System.Drawing.Size(191, 42)
    Me.cmdDownload.TabIndex = 3
    Me.cmdDownload.Text = "Download"
    '
    'cmdClose
    '
    Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdClose.Location = New System.Drawing.Point(593, 311)
    Me.cmdClose.Name = "cmdClose"
    Me.cmdClose.Size = New System.Drawing.Size(176, 42)
    Me.cmdClose.TabIndex = 4
    Me.cmdClose.Text = "Close"
    '
    'cmdGetFolder
    '
    Me.cmdGetFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdGetFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdGetFolder.Location = New System.Drawing.Point(381, 407)
    Me.cmdGetFolder.Name = "cmdGetFolder"
    Me.cmdGetFolder.Size = New System.Drawing.Size(32, 20)
    Me.cmdGetFolder.TabIndex = 2
    Me.cmdGetFolder.Text = "..."
    Me.cmdGetFolder.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.cmdGetFolder.Visible = False
    '
    'txtDownloadTo
    '
    Me.txtDownloadTo.Location = New System.Drawing.Point(26, 408)
    Me.txtDownloadTo.Name = "txtDownloadTo"
    Me.txtDownloadTo.Size = New System.Drawing.Size(344, 20)
    Me.txtDownloadTo.TabIndex = 1
    Me.txtDownloadTo.Visible = False
    '
    'lblProgress
    '
    Me.lblProgress.Location = New System.Drawing.Point(378, 279)
    Me.lblProgress.Name = "lblProgress"
    Me.lblProgress.Size = New System.Drawing.Size(272, 16)
    Me.lblProgress.TabIndex = 8
    Me.lblProgress.Text = "#Progress"
    '
    'txtState
    '
    Me.txtState.Location = New System.Drawing.Point(26, 12)
    Me.txtState.Multiline = True
    Me.txtState.Name = "txtState"
    Me.txtState.Size = New System.Drawing.Size(286, 327)
    Me.txtState.TabIndex = 9
    '
    'DGVFiles
    '
    Me.DGVFiles.AllowUserToAddRows = False
    Me.DGVFiles.AllowUserToDeleteRows = False
    Me.DGVFiles.AllowUserToResizeRows = False
    Me.DGVFiles.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
    Me.DGVFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DGVFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Type, Me.Filename, Me.Filesize, Me.Complete})
    Me.DGVFiles.Location = New System.Drawing.Point(359, 12)
    Me.DGVFiles.Name = "DGVFiles"
    Me.DGVFiles.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.DGVFiles.ShowCellToolTips = False
    Me.DGVFiles.ShowEditingIcon = False
    Me.DGVFiles.Size = New System.Drawing.Size(410, 242)
    Me.DGVFiles.TabIndex = 10
    Me.DGVFiles.TabStop = False
    '
    'Type
    '
    Me.Type.HeaderText = "Type"
    Me.Type.Name = "Type"
    Me.Type.Visible = False
    Me.Type.Width = 56
    '
    'Filename
    '
    Me.Filename.HeaderText = "Filename"
    Me.Filename.Name = "Filename"
    Me.Filename.ReadOnly = True
    Me.Filename.Width = 74
    '
    'Filesize
    '
    Me.Filesize.HeaderText = "Filesize"
    Me.Filesize.Name = "Filesize"
    Me.Filesize.ReadOnly = True
    Me.Filesize.Width = 66
    '
    'Complete
    '
    Me.Complete.HeaderText = "Complete"
    Me.Complete.Name = "Complete"
    Me.Complete.ReadOnly = True
    Me.Complete.Width = 57
    '
    'DataSet1
    '
    Me.DataSet1.DataSetName = "NewDataSet"
    Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
    '
    'DataTable1
    '
    Me.DataTable1.TableName = "Filename"
    '
    'chkAnyVersion
    '
    Me.chkAnyVersion.AutoSize = True
    Me.chkAnyVersion.Location = New System.Drawing.Point(26, 385)
    Me.chkAnyVersion.Name = "chkAnyVersion"
    Me.chkAnyVersion.Size = New System.Drawing.Size(97, 17)
    Me.chkAnyVersion.TabIndex = 11
    Me.chkAnyVersion.Text = "chkAnyVersion"
    Me.chkAnyVersion.UseVisualStyleBackColor = True
    Me.chkAnyVersion.Visible = False
    '
    'frmMain
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(800, 365)
    Me.Controls.Add(Me.chkAnyVersion)
    Me.Controls.Add(Me.DGVFiles)
    Me.Controls.Add(Me.txtState)
    Me.Controls.Add(Me.lblProgress)
    Me.Controls.Add(Me.cmdGetFolder)
    Me.Controls.Add(Me.txtDownloadTo)
    Me.Controls.Add(Me.cmdClose)
    Me.Controls.Add(Me.cmdDownload)
    Me.Controls.Add(Me.ProgBar)
    Me.Controls.Add(Me.txtURL)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.Name = "frmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "TelbeRen 2021"
    CType(Me.DGVFiles, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
