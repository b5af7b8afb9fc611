<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportSettings_Essi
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
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GBMultitorch = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMinDist = New System.Windows.Forms.TextBox
        Me.lblCCThick = New System.Windows.Forms.Label
        Me.txtCCThick = New System.Windows.Forms.TextBox
        Me.opt_Absolut = New System.Windows.Forms.RadioButton
        Me.opt_Relative = New System.Windows.Forms.RadioButton
        Me.GBCoordinates = New System.Windows.Forms.GroupBox
        Me.chkResetCC = New System.Windows.Forms.CheckBox
        Me.chkSortDrillToolsComplete = New System.Windows.Forms.CheckBox
        Me.chkSortDrilltoolsSequence = New System.Windows.Forms.CheckBox
        Me.lbl_MidTool = New System.Windows.Forms.Label
        Me.txtMediToolDim = New System.Windows.Forms.TextBox
        Me.GBThickness = New System.Windows.Forms.GroupBox
        Me.opt_Thick_10 = New System.Windows.Forms.RadioButton
        Me.opt_Thick_100 = New System.Windows.Forms.RadioButton
        Me.GBCoord2 = New System.Windows.Forms.GroupBox
        Me.opt_Coord_10 = New System.Windows.Forms.RadioButton
        Me.opt_Coord_100 = New System.Windows.Forms.RadioButton
        Me.lblNoHeightcontrolMinLength = New System.Windows.Forms.Label
        Me.txtNoHeightcontrolMinLength = New System.Windows.Forms.TextBox
        Me.GBMultitorch.SuspendLayout()
        Me.GBCoordinates.SuspendLayout()
        Me.GBThickness.SuspendLayout()
        Me.GBCoord2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(139, 386)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 113
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(10, 386)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 114
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GBMultitorch
        '
        Me.GBMultitorch.Controls.Add(Me.Label3)
        Me.GBMultitorch.Controls.Add(Me.txtMinDist)
        Me.GBMultitorch.Location = New System.Drawing.Point(4, 3)
        Me.GBMultitorch.Name = "GBMultitorch"
        Me.GBMultitorch.Size = New System.Drawing.Size(258, 42)
        Me.GBMultitorch.TabIndex = 0
        Me.GBMultitorch.TabStop = False
        Me.GBMultitorch.Tag = "_1400_000"
        Me.GBMultitorch.Text = "Mehrbrenner"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Tag = "_1400_001"
        Me.Label3.Text = "Mindestabstand (in mm):"
        '
        'txtMinDist
        '
        Me.txtMinDist.Location = New System.Drawing.Point(195, 16)
        Me.txtMinDist.Name = "txtMinDist"
        Me.txtMinDist.Size = New System.Drawing.Size(52, 20)
        Me.txtMinDist.TabIndex = 101
        Me.txtMinDist.Text = "7"
        Me.txtMinDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCCThick
        '
        Me.lblCCThick.AutoSize = True
        Me.lblCCThick.Location = New System.Drawing.Point(7, 57)
        Me.lblCCThick.Name = "lblCCThick"
        Me.lblCCThick.Size = New System.Drawing.Size(135, 13)
        Me.lblCCThick.TabIndex = 67
        Me.lblCCThick.Tag = "_1400_002"
        Me.lblCCThick.Text = "Max CC Thickness (in mm):"
        '
        'txtCCThick
        '
        Me.txtCCThick.Location = New System.Drawing.Point(199, 54)
        Me.txtCCThick.Name = "txtCCThick"
        Me.txtCCThick.Size = New System.Drawing.Size(52, 20)
        Me.txtCCThick.TabIndex = 102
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
        Me.opt_Absolut.TabIndex = 104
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
        Me.opt_Relative.TabIndex = 105
        Me.opt_Relative.Text = "Relative"
        Me.opt_Relative.UseVisualStyleBackColor = True
        '
        'GBCoordinates
        '
        Me.GBCoordinates.Controls.Add(Me.opt_Absolut)
        Me.GBCoordinates.Controls.Add(Me.opt_Relative)
        Me.GBCoordinates.Location = New System.Drawing.Point(3, 145)
        Me.GBCoordinates.Name = "GBCoordinates"
        Me.GBCoordinates.Size = New System.Drawing.Size(258, 43)
        Me.GBCoordinates.TabIndex = 0
        Me.GBCoordinates.TabStop = False
        Me.GBCoordinates.Tag = "_1500_000"
        Me.GBCoordinates.Text = "Koordinaten (default)"
        '
        'chkResetCC
        '
        Me.chkResetCC.AutoSize = True
        Me.chkResetCC.Location = New System.Drawing.Point(10, 306)
        Me.chkResetCC.Name = "chkResetCC"
        Me.chkResetCC.Size = New System.Drawing.Size(135, 17)
        Me.chkResetCC.TabIndex = 110
        Me.chkResetCC.Tag = "_1400_003"
        Me.chkResetCC.Text = "Reset CC after Contour"
        Me.chkResetCC.UseVisualStyleBackColor = True
        '
        'chkSortDrillToolsComplete
        '
        Me.chkSortDrillToolsComplete.AutoSize = True
        Me.chkSortDrillToolsComplete.Location = New System.Drawing.Point(9, 329)
        Me.chkSortDrillToolsComplete.Name = "chkSortDrillToolsComplete"
        Me.chkSortDrillToolsComplete.Size = New System.Drawing.Size(141, 17)
        Me.chkSortDrillToolsComplete.TabIndex = 111
        Me.chkSortDrillToolsComplete.Tag = "_1400_004"
        Me.chkSortDrillToolsComplete.Text = "Sort Drill Tools Complete"
        Me.chkSortDrillToolsComplete.UseVisualStyleBackColor = True
        '
        'chkSortDrilltoolsSequence
        '
        Me.chkSortDrilltoolsSequence.AutoSize = True
        Me.chkSortDrilltoolsSequence.Location = New System.Drawing.Point(9, 352)
        Me.chkSortDrilltoolsSequence.Name = "chkSortDrilltoolsSequence"
        Me.chkSortDrilltoolsSequence.Size = New System.Drawing.Size(146, 17)
        Me.chkSortDrilltoolsSequence.TabIndex = 112
        Me.chkSortDrilltoolsSequence.Tag = "_1400_005"
        Me.chkSortDrilltoolsSequence.Text = "Sort Drill Tools Sequence"
        Me.chkSortDrilltoolsSequence.UseVisualStyleBackColor = True
        Me.chkSortDrilltoolsSequence.UseWaitCursor = True
        '
        'lbl_MidTool
        '
        Me.lbl_MidTool.AutoSize = True
        Me.lbl_MidTool.Location = New System.Drawing.Point(7, 87)
        Me.lbl_MidTool.Name = "lbl_MidTool"
        Me.lbl_MidTool.Size = New System.Drawing.Size(157, 13)
        Me.lbl_MidTool.TabIndex = 75
        Me.lbl_MidTool.Tag = "_1400_006"
        Me.lbl_MidTool.Text = "Medium Tool bis Blechdicke * X"
        Me.lbl_MidTool.Visible = False
        '
        'txtMediToolDim
        '
        Me.txtMediToolDim.Location = New System.Drawing.Point(199, 84)
        Me.txtMediToolDim.Name = "txtMediToolDim"
        Me.txtMediToolDim.Size = New System.Drawing.Size(52, 20)
        Me.txtMediToolDim.TabIndex = 103
        Me.txtMediToolDim.Text = "0"
        Me.txtMediToolDim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMediToolDim.Visible = False
        '
        'GBThickness
        '
        Me.GBThickness.Controls.Add(Me.opt_Thick_10)
        Me.GBThickness.Controls.Add(Me.opt_Thick_100)
        Me.GBThickness.Location = New System.Drawing.Point(3, 243)
        Me.GBThickness.Name = "GBThickness"
        Me.GBThickness.Size = New System.Drawing.Size(258, 47)
        Me.GBThickness.TabIndex = 0
        Me.GBThickness.TabStop = False
        Me.GBThickness.Tag = "_1500_000"
        Me.GBThickness.Text = "Blechdicke"
        '
        'opt_Thick_10
        '
        Me.opt_Thick_10.AutoSize = True
        Me.opt_Thick_10.Location = New System.Drawing.Point(135, 19)
        Me.opt_Thick_10.Name = "opt_Thick_10"
        Me.opt_Thick_10.Size = New System.Drawing.Size(67, 17)
        Me.opt_Thick_10.TabIndex = 109
        Me.opt_Thick_10.Text = "1/10 mm"
        Me.opt_Thick_10.UseVisualStyleBackColor = True
        '
        'opt_Thick_100
        '
        Me.opt_Thick_100.AutoSize = True
        Me.opt_Thick_100.Checked = True
        Me.opt_Thick_100.Location = New System.Drawing.Point(6, 19)
        Me.opt_Thick_100.Name = "opt_Thick_100"
        Me.opt_Thick_100.Size = New System.Drawing.Size(73, 17)
        Me.opt_Thick_100.TabIndex = 108
        Me.opt_Thick_100.TabStop = True
        Me.opt_Thick_100.Text = "1/100 mm"
        Me.opt_Thick_100.UseVisualStyleBackColor = True
        '
        'GBCoord2
        '
        Me.GBCoord2.Controls.Add(Me.opt_Coord_10)
        Me.GBCoord2.Controls.Add(Me.opt_Coord_100)
        Me.GBCoord2.Location = New System.Drawing.Point(3, 194)
        Me.GBCoord2.Name = "GBCoord2"
        Me.GBCoord2.Size = New System.Drawing.Size(258, 43)
        Me.GBCoord2.TabIndex = 0
        Me.GBCoord2.TabStop = False
        Me.GBCoord2.Tag = "_1500_000"
        Me.GBCoord2.Text = "Koordinaten (default)"
        '
        'opt_Coord_10
        '
        Me.opt_Coord_10.AutoSize = True
        Me.opt_Coord_10.Location = New System.Drawing.Point(136, 19)
        Me.opt_Coord_10.Name = "opt_Coord_10"
        Me.opt_Coord_10.Size = New System.Drawing.Size(67, 17)
        Me.opt_Coord_10.TabIndex = 107
        Me.opt_Coord_10.Text = "1/10 mm"
        Me.opt_Coord_10.UseVisualStyleBackColor = True
        '
        'opt_Coord_100
        '
        Me.opt_Coord_100.AutoSize = True
        Me.opt_Coord_100.Checked = True
        Me.opt_Coord_100.Location = New System.Drawing.Point(7, 19)
        Me.opt_Coord_100.Name = "opt_Coord_100"
        Me.opt_Coord_100.Size = New System.Drawing.Size(73, 17)
        Me.opt_Coord_100.TabIndex = 106
        Me.opt_Coord_100.TabStop = True
        Me.opt_Coord_100.Text = "1/100 mm"
        Me.opt_Coord_100.UseVisualStyleBackColor = True
        '
        'lblNoHeightcontrolMinLength
        '
        Me.lblNoHeightcontrolMinLength.AutoSize = True
        Me.lblNoHeightcontrolMinLength.Location = New System.Drawing.Point(7, 118)
        Me.lblNoHeightcontrolMinLength.Name = "lblNoHeightcontrolMinLength"
        Me.lblNoHeightcontrolMinLength.Size = New System.Drawing.Size(172, 13)
        Me.lblNoHeightcontrolMinLength.TabIndex = 115
        Me.lblNoHeightcontrolMinLength.Tag = "_1400_007"
        Me.lblNoHeightcontrolMinLength.Text = "Mindestlänge ohne Höhenkontrolle"
        Me.lblNoHeightcontrolMinLength.Visible = False
        '
        'txtNoHeightcontrolMinLength
        '
        Me.txtNoHeightcontrolMinLength.Location = New System.Drawing.Point(199, 115)
        Me.txtNoHeightcontrolMinLength.Name = "txtNoHeightcontrolMinLength"
        Me.txtNoHeightcontrolMinLength.Size = New System.Drawing.Size(52, 20)
        Me.txtNoHeightcontrolMinLength.TabIndex = 116
        Me.txtNoHeightcontrolMinLength.Text = "0"
        Me.txtNoHeightcontrolMinLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNoHeightcontrolMinLength.Visible = False
        '
        'ImportSettings_Essi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNoHeightcontrolMinLength)
        Me.Controls.Add(Me.txtNoHeightcontrolMinLength)
        Me.Controls.Add(Me.GBCoord2)
        Me.Controls.Add(Me.GBThickness)
        Me.Controls.Add(Me.lbl_MidTool)
        Me.Controls.Add(Me.txtMediToolDim)
        Me.Controls.Add(Me.chkSortDrilltoolsSequence)
        Me.Controls.Add(Me.chkSortDrillToolsComplete)
        Me.Controls.Add(Me.chkResetCC)
        Me.Controls.Add(Me.GBCoordinates)
        Me.Controls.Add(Me.lblCCThick)
        Me.Controls.Add(Me.txtCCThick)
        Me.Controls.Add(Me.GBMultitorch)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "ImportSettings_Essi"
        Me.Size = New System.Drawing.Size(265, 417)
        Me.GBMultitorch.ResumeLayout(False)
        Me.GBMultitorch.PerformLayout()
        Me.GBCoordinates.ResumeLayout(False)
        Me.GBCoordinates.PerformLayout()
        Me.GBThickness.ResumeLayout(False)
        Me.GBThickness.PerformLayout()
        Me.GBCoord2.ResumeLayout(False)
        Me.GBCoord2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtVal2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GBMultitorch As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMinDist As System.Windows.Forms.TextBox
    Friend WithEvents lblCCThick As System.Windows.Forms.Label
    Friend WithEvents txtCCThick As System.Windows.Forms.TextBox
    Friend WithEvents opt_Absolut As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Relative As System.Windows.Forms.RadioButton
    Friend WithEvents GBCoordinates As System.Windows.Forms.GroupBox
    Friend WithEvents chkResetCC As System.Windows.Forms.CheckBox
    Friend WithEvents chkSortDrillToolsComplete As System.Windows.Forms.CheckBox
    Friend WithEvents chkSortDrilltoolsSequence As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_MidTool As System.Windows.Forms.Label
    Friend WithEvents txtMediToolDim As System.Windows.Forms.TextBox
    Friend WithEvents GBThickness As System.Windows.Forms.GroupBox
    Friend WithEvents opt_Thick_10 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Thick_100 As System.Windows.Forms.RadioButton
    Friend WithEvents GBCoord2 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_Coord_10 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_Coord_100 As System.Windows.Forms.RadioButton
    Friend WithEvents lblNoHeightcontrolMinLength As System.Windows.Forms.Label
    Friend WithEvents txtNoHeightcontrolMinLength As System.Windows.Forms.TextBox

End Class
