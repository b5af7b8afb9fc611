<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportSettings_Messer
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GBMultitorch = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMidDist = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCCThick = New System.Windows.Forms.TextBox()
        Me.opt_Absolut = New System.Windows.Forms.RadioButton()
        Me.opt_Relative = New System.Windows.Forms.RadioButton()
        Me.GBCoordinates = New System.Windows.Forms.GroupBox()
        Me.chkResetCC = New System.Windows.Forms.CheckBox()
        Me.GBMultitorch.SuspendLayout()
        Me.GBCoordinates.SuspendLayout()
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
        'GBMultitorch
        '
        Me.GBMultitorch.Controls.Add(Me.Label3)
        Me.GBMultitorch.Controls.Add(Me.txtMidDist)
        Me.GBMultitorch.Location = New System.Drawing.Point(4, 15)
        Me.GBMultitorch.Name = "GBMultitorch"
        Me.GBMultitorch.Size = New System.Drawing.Size(258, 58)
        Me.GBMultitorch.TabIndex = 65
        Me.GBMultitorch.TabStop = False
        Me.GBMultitorch.Tag = "_1400_000"
        Me.GBMultitorch.Text = "Mehrbrenner"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Tag = "_1400_001"
        Me.Label3.Text = "Mindestabstand (in mm):"
        '
        'txtMidDist
        '
        Me.txtMidDist.Location = New System.Drawing.Point(195, 22)
        Me.txtMidDist.Name = "txtMidDist"
        Me.txtMidDist.Size = New System.Drawing.Size(52, 20)
        Me.txtMidDist.TabIndex = 43
        Me.txtMidDist.Text = "0"
        Me.txtMidDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 67
        Me.Label1.Tag = "_1400_002"
        Me.Label1.Text = "Max CC Thickness (in mm):"
        '
        'txtCCThick
        '
        Me.txtCCThick.Location = New System.Drawing.Point(199, 89)
        Me.txtCCThick.Name = "txtCCThick"
        Me.txtCCThick.Size = New System.Drawing.Size(52, 20)
        Me.txtCCThick.TabIndex = 66
        Me.txtCCThick.Text = "20"
        Me.txtCCThick.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'opt_Absolut
        '
        Me.opt_Absolut.AutoSize = True
        Me.opt_Absolut.Checked = True
        Me.opt_Absolut.Location = New System.Drawing.Point(7, 19)
        Me.opt_Absolut.Name = "opt_Absolut"
        Me.opt_Absolut.Size = New System.Drawing.Size(66, 17)
        Me.opt_Absolut.TabIndex = 68
        Me.opt_Absolut.TabStop = True
        Me.opt_Absolut.Text = "Absolute"
        Me.opt_Absolut.UseVisualStyleBackColor = True
        '
        'opt_Relative
        '
        Me.opt_Relative.AutoSize = True
        Me.opt_Relative.Location = New System.Drawing.Point(136, 19)
        Me.opt_Relative.Name = "opt_Relative"
        Me.opt_Relative.Size = New System.Drawing.Size(64, 17)
        Me.opt_Relative.TabIndex = 69
        Me.opt_Relative.Text = "Relative"
        Me.opt_Relative.UseVisualStyleBackColor = True
        '
        'GBCoordinates
        '
        Me.GBCoordinates.Controls.Add(Me.opt_Absolut)
        Me.GBCoordinates.Controls.Add(Me.opt_Relative)
        Me.GBCoordinates.Location = New System.Drawing.Point(3, 115)
        Me.GBCoordinates.Name = "GBCoordinates"
        Me.GBCoordinates.Size = New System.Drawing.Size(258, 49)
        Me.GBCoordinates.TabIndex = 70
        Me.GBCoordinates.TabStop = False
        Me.GBCoordinates.Tag = "_1500_000"
        Me.GBCoordinates.Text = "Koordinaten (default)"
        '
        'chkResetCC
        '
        Me.chkResetCC.AutoSize = True
        Me.chkResetCC.Location = New System.Drawing.Point(4, 171)
        Me.chkResetCC.Name = "chkResetCC"
        Me.chkResetCC.Size = New System.Drawing.Size(135, 17)
        Me.chkResetCC.TabIndex = 71
        Me.chkResetCC.Tag = "_1400_003"
        Me.chkResetCC.Text = "Reset CC after Contour"
        Me.chkResetCC.UseVisualStyleBackColor = True
        Me.chkResetCC.Visible = False
        '
        'ImportSettings_Essi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkResetCC)
        Me.Controls.Add(Me.GBCoordinates)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCCThick)
        Me.Controls.Add(Me.GBMultitorch)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "ImportSettings_Messer"
        Me.Size = New System.Drawing.Size(265, 350)
        Me.GBMultitorch.ResumeLayout(False)
        Me.GBMultitorch.PerformLayout()
        Me.GBCoordinates.ResumeLayout(False)
        Me.GBCoordinates.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtVal2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GBMultitorch As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMidDist As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCCThick As System.Windows.Forms.TextBox
    Friend WithEvents opt_Absolut As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Relative As System.Windows.Forms.RadioButton
    Friend WithEvents GBCoordinates As System.Windows.Forms.GroupBox
    Friend WithEvents chkResetCC As System.Windows.Forms.CheckBox
End Class
