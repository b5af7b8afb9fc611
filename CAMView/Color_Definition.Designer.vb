<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Color_Definition
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DGVColor = New System.Windows.Forms.DataGridView()
        Me.Color = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.aWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        CType(Me.DGVColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(139, 319)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 58
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(10, 319)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 59
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'DGVColor
        '
        Me.DGVColor.AllowUserToAddRows = False
        Me.DGVColor.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGVColor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVColor.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Color, Me.Tol, Me.aWidth})
        Me.DGVColor.Location = New System.Drawing.Point(14, 49)
        Me.DGVColor.Name = "DGVColor"
        Me.DGVColor.Size = New System.Drawing.Size(240, 264)
        Me.DGVColor.TabIndex = 61
        '
        'Color
        '
        Me.Color.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Color.HeaderText = "Color"
        Me.Color.MinimumWidth = 4
        Me.Color.Name = "Color"
        Me.Color.ReadOnly = True
        Me.Color.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Color.Width = 56
        '
        'Tol
        '
        Me.Tol.HeaderText = "Tol"
        Me.Tol.MinimumWidth = 3
        Me.Tol.Name = "Tol"
        Me.Tol.Width = 47
        '
        'aWidth
        '
        Me.aWidth.HeaderText = "Width"
        Me.aWidth.Name = "aWidth"
        Me.aWidth.Width = 60
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(208, 12)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(36, 31)
        Me.cmdAdd.TabIndex = 62
        Me.cmdAdd.Text = "+"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(166, 12)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(36, 31)
        Me.cmdDel.TabIndex = 63
        Me.cmdDel.Text = "-"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'Color_Definition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.DGVColor)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "Color_Definition"
        Me.Size = New System.Drawing.Size(265, 350)
        CType(Me.DGVColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DGVColor As System.Windows.Forms.DataGridView
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDel As System.Windows.Forms.Button
    Friend WithEvents Color As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents aWidth As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
