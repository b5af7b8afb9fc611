<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapeDemo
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
        Me.components = New System.ComponentModel.Container
        Me.txtD4 = New System.Windows.Forms.TextBox
        Me.lblD4 = New System.Windows.Forms.Label
        Me.txtD3 = New System.Windows.Forms.TextBox
        Me.lblD3 = New System.Windows.Forms.Label
        Me.txtD2 = New System.Windows.Forms.TextBox
        Me.lblD2 = New System.Windows.Forms.Label
        Me.txtD1 = New System.Windows.Forms.TextBox
        Me.lblD1 = New System.Windows.Forms.Label
        Me.txtL5 = New System.Windows.Forms.TextBox
        Me.lblL5 = New System.Windows.Forms.Label
        Me.txtL4 = New System.Windows.Forms.TextBox
        Me.lblL3 = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblL1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtL3 = New System.Windows.Forms.TextBox
        Me.lblL2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblL4 = New System.Windows.Forms.Label
        Me.txtL2 = New System.Windows.Forms.TextBox
        Me.txtL1 = New System.Windows.Forms.TextBox
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.txtD5 = New System.Windows.Forms.TextBox
        Me.lblD5 = New System.Windows.Forms.Label
        Me.txtA1 = New System.Windows.Forms.TextBox
        Me.lblA1 = New System.Windows.Forms.Label
        Me.pbPreview = New System.Windows.Forms.PictureBox
        Me.txtA2 = New System.Windows.Forms.TextBox
        Me.lblA2 = New System.Windows.Forms.Label
        Me.txtR3 = New System.Windows.Forms.TextBox
        Me.lblR3 = New System.Windows.Forms.Label
        Me.txtR2 = New System.Windows.Forms.TextBox
        Me.lblR2 = New System.Windows.Forms.Label
        Me.txtR1 = New System.Windows.Forms.TextBox
        Me.lblR1 = New System.Windows.Forms.Label
        Me.txtC3 = New System.Windows.Forms.TextBox
        Me.lblC3 = New System.Windows.Forms.Label
        Me.txtC2 = New System.Windows.Forms.TextBox
        Me.lblC2 = New System.Windows.Forms.Label
        Me.txtC1 = New System.Windows.Forms.TextBox
        Me.lblC1 = New System.Windows.Forms.Label
        Me.txtNb1 = New System.Windows.Forms.TextBox
        Me.lblNb1 = New System.Windows.Forms.Label
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtD4
        '
        Me.txtD4.Location = New System.Drawing.Point(202, 246)
        Me.txtD4.Name = "txtD4"
        Me.txtD4.Size = New System.Drawing.Size(52, 20)
        Me.txtD4.TabIndex = 90
        Me.txtD4.Text = "4"
        Me.txtD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD4
        '
        Me.lblD4.AutoSize = True
        Me.lblD4.Location = New System.Drawing.Point(10, 249)
        Me.lblD4.Name = "lblD4"
        Me.lblD4.Size = New System.Drawing.Size(21, 13)
        Me.lblD4.TabIndex = 1003
        Me.lblD4.Tag = " "
        Me.lblD4.Text = "D4"
        '
        'txtD3
        '
        Me.txtD3.Location = New System.Drawing.Point(202, 221)
        Me.txtD3.Name = "txtD3"
        Me.txtD3.Size = New System.Drawing.Size(52, 20)
        Me.txtD3.TabIndex = 89
        Me.txtD3.Text = "8"
        Me.txtD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD3
        '
        Me.lblD3.AutoSize = True
        Me.lblD3.Location = New System.Drawing.Point(10, 224)
        Me.lblD3.Name = "lblD3"
        Me.lblD3.Size = New System.Drawing.Size(21, 13)
        Me.lblD3.TabIndex = 1004
        Me.lblD3.Tag = ""
        Me.lblD3.Text = "D3"
        '
        'txtD2
        '
        Me.txtD2.Location = New System.Drawing.Point(202, 195)
        Me.txtD2.Name = "txtD2"
        Me.txtD2.Size = New System.Drawing.Size(52, 20)
        Me.txtD2.TabIndex = 88
        Me.txtD2.Text = "7"
        Me.txtD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD2
        '
        Me.lblD2.AutoSize = True
        Me.lblD2.Location = New System.Drawing.Point(10, 198)
        Me.lblD2.Name = "lblD2"
        Me.lblD2.Size = New System.Drawing.Size(21, 13)
        Me.lblD2.TabIndex = 1005
        Me.lblD2.Tag = ""
        Me.lblD2.Text = "D2"
        '
        'txtD1
        '
        Me.txtD1.Location = New System.Drawing.Point(202, 168)
        Me.txtD1.Name = "txtD1"
        Me.txtD1.Size = New System.Drawing.Size(52, 20)
        Me.txtD1.TabIndex = 87
        Me.txtD1.Text = "6"
        Me.txtD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD1
        '
        Me.lblD1.AutoSize = True
        Me.lblD1.Location = New System.Drawing.Point(10, 171)
        Me.lblD1.Name = "lblD1"
        Me.lblD1.Size = New System.Drawing.Size(21, 13)
        Me.lblD1.TabIndex = 1006
        Me.lblD1.Tag = ""
        Me.lblD1.Text = "D1"
        '
        'txtL5
        '
        Me.txtL5.Location = New System.Drawing.Point(202, 142)
        Me.txtL5.Name = "txtL5"
        Me.txtL5.Size = New System.Drawing.Size(52, 20)
        Me.txtL5.TabIndex = 86
        Me.txtL5.Text = "10"
        Me.txtL5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblL5
        '
        Me.lblL5.AutoSize = True
        Me.lblL5.Location = New System.Drawing.Point(10, 145)
        Me.lblL5.Name = "lblL5"
        Me.lblL5.Size = New System.Drawing.Size(52, 13)
        Me.lblL5.TabIndex = 1007
        Me.lblL5.Tag = ""
        Me.lblL5.Text = "Länge L5"
        '
        'txtL4
        '
        Me.txtL4.Location = New System.Drawing.Point(202, 115)
        Me.txtL4.Name = "txtL4"
        Me.txtL4.Size = New System.Drawing.Size(52, 20)
        Me.txtL4.TabIndex = 85
        Me.txtL4.Text = "70"
        Me.txtL4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblL3
        '
        Me.lblL3.AutoSize = True
        Me.lblL3.Location = New System.Drawing.Point(10, 92)
        Me.lblL3.Name = "lblL3"
        Me.lblL3.Size = New System.Drawing.Size(52, 13)
        Me.lblL3.TabIndex = 1009
        Me.lblL3.Tag = ""
        Me.lblL3.Text = "Länge L3"
        '
        'cmbType
        '
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(89, 8)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(173, 21)
        Me.cmbType.TabIndex = 81
        '
        'lblL1
        '
        Me.lblL1.AutoSize = True
        Me.lblL1.Location = New System.Drawing.Point(10, 41)
        Me.lblL1.Name = "lblL1"
        Me.lblL1.Size = New System.Drawing.Size(52, 13)
        Me.lblL1.TabIndex = 1011
        Me.lblL1.Tag = ""
        Me.lblL1.Text = "Länge L1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Tag = "_8000_000"
        Me.Label2.Text = "Werkzeugtyp:"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(139, 599)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 94
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(10, 599)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 95
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtL3
        '
        Me.txtL3.Location = New System.Drawing.Point(202, 89)
        Me.txtL3.Name = "txtL3"
        Me.txtL3.Size = New System.Drawing.Size(52, 20)
        Me.txtL3.TabIndex = 84
        Me.txtL3.Text = "50"
        Me.txtL3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblL2
        '
        Me.lblL2.AutoSize = True
        Me.lblL2.Location = New System.Drawing.Point(10, 66)
        Me.lblL2.Name = "lblL2"
        Me.lblL2.Size = New System.Drawing.Size(52, 13)
        Me.lblL2.TabIndex = 1010
        Me.lblL2.Tag = ""
        Me.lblL2.Text = "Länge L2"
        '
        'lblL4
        '
        Me.lblL4.AutoSize = True
        Me.lblL4.Location = New System.Drawing.Point(10, 118)
        Me.lblL4.Name = "lblL4"
        Me.lblL4.Size = New System.Drawing.Size(52, 13)
        Me.lblL4.TabIndex = 1008
        Me.lblL4.Tag = ""
        Me.lblL4.Text = "Länge L4"
        '
        'txtL2
        '
        Me.txtL2.Location = New System.Drawing.Point(202, 63)
        Me.txtL2.Name = "txtL2"
        Me.txtL2.Size = New System.Drawing.Size(52, 20)
        Me.txtL2.TabIndex = 83
        Me.txtL2.Text = "30"
        Me.txtL2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtL1
        '
        Me.txtL1.Location = New System.Drawing.Point(202, 38)
        Me.txtL1.Name = "txtL1"
        Me.txtL1.Size = New System.Drawing.Size(52, 20)
        Me.txtL1.TabIndex = 82
        Me.txtL1.Text = "100"
        Me.txtL1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(139, 565)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(115, 28)
        Me.cmdPreview.TabIndex = 93
        Me.cmdPreview.Tag = "_2000_103"
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'txtD5
        '
        Me.txtD5.Location = New System.Drawing.Point(202, 272)
        Me.txtD5.Name = "txtD5"
        Me.txtD5.Size = New System.Drawing.Size(52, 20)
        Me.txtD5.TabIndex = 91
        Me.txtD5.Text = "4"
        Me.txtD5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD5
        '
        Me.lblD5.AutoSize = True
        Me.lblD5.Location = New System.Drawing.Point(10, 275)
        Me.lblD5.Name = "lblD5"
        Me.lblD5.Size = New System.Drawing.Size(21, 13)
        Me.lblD5.TabIndex = 1002
        Me.lblD5.Tag = " "
        Me.lblD5.Text = "D5"
        '
        'txtA1
        '
        Me.txtA1.Location = New System.Drawing.Point(202, 299)
        Me.txtA1.Name = "txtA1"
        Me.txtA1.Size = New System.Drawing.Size(52, 20)
        Me.txtA1.TabIndex = 92
        Me.txtA1.Text = "4"
        Me.txtA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblA1
        '
        Me.lblA1.AutoSize = True
        Me.lblA1.Location = New System.Drawing.Point(10, 302)
        Me.lblA1.Name = "lblA1"
        Me.lblA1.Size = New System.Drawing.Size(20, 13)
        Me.lblA1.TabIndex = 1001
        Me.lblA1.Tag = ""
        Me.lblA1.Text = "α1"
        '
        'pbPreview
        '
        Me.pbPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPreview.Location = New System.Drawing.Point(10, 538)
        Me.pbPreview.Name = "pbPreview"
        Me.pbPreview.Size = New System.Drawing.Size(115, 57)
        Me.pbPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPreview.TabIndex = 1012
        Me.pbPreview.TabStop = False
        '
        'txtA2
        '
        Me.txtA2.Location = New System.Drawing.Point(202, 325)
        Me.txtA2.Name = "txtA2"
        Me.txtA2.Size = New System.Drawing.Size(52, 20)
        Me.txtA2.TabIndex = 1013
        Me.txtA2.Text = "4"
        Me.txtA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblA2
        '
        Me.lblA2.AutoSize = True
        Me.lblA2.Location = New System.Drawing.Point(10, 328)
        Me.lblA2.Name = "lblA2"
        Me.lblA2.Size = New System.Drawing.Size(20, 13)
        Me.lblA2.TabIndex = 1014
        Me.lblA2.Tag = ""
        Me.lblA2.Text = "α2"
        '
        'txtR3
        '
        Me.txtR3.Location = New System.Drawing.Point(202, 404)
        Me.txtR3.Name = "txtR3"
        Me.txtR3.Size = New System.Drawing.Size(52, 20)
        Me.txtR3.TabIndex = 1017
        Me.txtR3.Text = "8"
        Me.txtR3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblR3
        '
        Me.lblR3.AutoSize = True
        Me.lblR3.Location = New System.Drawing.Point(10, 407)
        Me.lblR3.Name = "lblR3"
        Me.lblR3.Size = New System.Drawing.Size(21, 13)
        Me.lblR3.TabIndex = 1018
        Me.lblR3.Tag = ""
        Me.lblR3.Text = "R3"
        '
        'txtR2
        '
        Me.txtR2.Location = New System.Drawing.Point(202, 378)
        Me.txtR2.Name = "txtR2"
        Me.txtR2.Size = New System.Drawing.Size(52, 20)
        Me.txtR2.TabIndex = 1016
        Me.txtR2.Text = "7"
        Me.txtR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblR2
        '
        Me.lblR2.AutoSize = True
        Me.lblR2.Location = New System.Drawing.Point(10, 381)
        Me.lblR2.Name = "lblR2"
        Me.lblR2.Size = New System.Drawing.Size(21, 13)
        Me.lblR2.TabIndex = 1019
        Me.lblR2.Tag = ""
        Me.lblR2.Text = "R2"
        '
        'txtR1
        '
        Me.txtR1.Location = New System.Drawing.Point(202, 351)
        Me.txtR1.Name = "txtR1"
        Me.txtR1.Size = New System.Drawing.Size(52, 20)
        Me.txtR1.TabIndex = 1015
        Me.txtR1.Text = "6"
        Me.txtR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblR1
        '
        Me.lblR1.AutoSize = True
        Me.lblR1.Location = New System.Drawing.Point(10, 354)
        Me.lblR1.Name = "lblR1"
        Me.lblR1.Size = New System.Drawing.Size(21, 13)
        Me.lblR1.TabIndex = 1020
        Me.lblR1.Tag = ""
        Me.lblR1.Text = "R1"
        '
        'txtC3
        '
        Me.txtC3.Location = New System.Drawing.Point(202, 483)
        Me.txtC3.Name = "txtC3"
        Me.txtC3.Size = New System.Drawing.Size(52, 20)
        Me.txtC3.TabIndex = 1023
        Me.txtC3.Text = "8"
        Me.txtC3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblC3
        '
        Me.lblC3.AutoSize = True
        Me.lblC3.Location = New System.Drawing.Point(10, 486)
        Me.lblC3.Name = "lblC3"
        Me.lblC3.Size = New System.Drawing.Size(20, 13)
        Me.lblC3.TabIndex = 1024
        Me.lblC3.Tag = ""
        Me.lblC3.Text = "C3"
        '
        'txtC2
        '
        Me.txtC2.Location = New System.Drawing.Point(202, 457)
        Me.txtC2.Name = "txtC2"
        Me.txtC2.Size = New System.Drawing.Size(52, 20)
        Me.txtC2.TabIndex = 1022
        Me.txtC2.Text = "7"
        Me.txtC2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblC2
        '
        Me.lblC2.AutoSize = True
        Me.lblC2.Location = New System.Drawing.Point(10, 460)
        Me.lblC2.Name = "lblC2"
        Me.lblC2.Size = New System.Drawing.Size(20, 13)
        Me.lblC2.TabIndex = 1025
        Me.lblC2.Tag = ""
        Me.lblC2.Text = "C2"
        '
        'txtC1
        '
        Me.txtC1.Location = New System.Drawing.Point(202, 430)
        Me.txtC1.Name = "txtC1"
        Me.txtC1.Size = New System.Drawing.Size(52, 20)
        Me.txtC1.TabIndex = 1021
        Me.txtC1.Text = "6"
        Me.txtC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblC1
        '
        Me.lblC1.AutoSize = True
        Me.lblC1.Location = New System.Drawing.Point(10, 433)
        Me.lblC1.Name = "lblC1"
        Me.lblC1.Size = New System.Drawing.Size(20, 13)
        Me.lblC1.TabIndex = 1026
        Me.lblC1.Tag = ""
        Me.lblC1.Text = "C1"
        '
        'txtNb1
        '
        Me.txtNb1.Location = New System.Drawing.Point(203, 510)
        Me.txtNb1.Name = "txtNb1"
        Me.txtNb1.Size = New System.Drawing.Size(52, 20)
        Me.txtNb1.TabIndex = 1027
        Me.txtNb1.Text = "6"
        Me.txtNb1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNb1
        '
        Me.lblNb1.AutoSize = True
        Me.lblNb1.Location = New System.Drawing.Point(11, 513)
        Me.lblNb1.Name = "lblNb1"
        Me.lblNb1.Size = New System.Drawing.Size(27, 13)
        Me.lblNb1.TabIndex = 1028
        Me.lblNb1.Tag = ""
        Me.lblNb1.Text = "Nb1"
        '
        'ShapeDemo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtNb1)
        Me.Controls.Add(Me.lblNb1)
        Me.Controls.Add(Me.txtC3)
        Me.Controls.Add(Me.lblC3)
        Me.Controls.Add(Me.txtC2)
        Me.Controls.Add(Me.lblC2)
        Me.Controls.Add(Me.txtC1)
        Me.Controls.Add(Me.lblC1)
        Me.Controls.Add(Me.txtR3)
        Me.Controls.Add(Me.lblR3)
        Me.Controls.Add(Me.txtR2)
        Me.Controls.Add(Me.lblR2)
        Me.Controls.Add(Me.txtR1)
        Me.Controls.Add(Me.lblR1)
        Me.Controls.Add(Me.txtA2)
        Me.Controls.Add(Me.lblA2)
        Me.Controls.Add(Me.pbPreview)
        Me.Controls.Add(Me.txtA1)
        Me.Controls.Add(Me.lblA1)
        Me.Controls.Add(Me.txtD5)
        Me.Controls.Add(Me.lblD5)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.txtD4)
        Me.Controls.Add(Me.lblD4)
        Me.Controls.Add(Me.txtD3)
        Me.Controls.Add(Me.lblD3)
        Me.Controls.Add(Me.txtD2)
        Me.Controls.Add(Me.lblD2)
        Me.Controls.Add(Me.txtD1)
        Me.Controls.Add(Me.lblD1)
        Me.Controls.Add(Me.txtL5)
        Me.Controls.Add(Me.lblL5)
        Me.Controls.Add(Me.txtL4)
        Me.Controls.Add(Me.lblL3)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblL1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtL3)
        Me.Controls.Add(Me.lblL2)
        Me.Controls.Add(Me.lblL4)
        Me.Controls.Add(Me.txtL2)
        Me.Controls.Add(Me.txtL1)
        Me.Name = "ShapeDemo"
        Me.Size = New System.Drawing.Size(265, 634)
        CType(Me.pbPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtD4 As System.Windows.Forms.TextBox
    Friend WithEvents lblD4 As System.Windows.Forms.Label
    Friend WithEvents txtD3 As System.Windows.Forms.TextBox
    Friend WithEvents lblD3 As System.Windows.Forms.Label
    Friend WithEvents txtD2 As System.Windows.Forms.TextBox
    Friend WithEvents lblD2 As System.Windows.Forms.Label
    Friend WithEvents txtD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblD1 As System.Windows.Forms.Label
    Friend WithEvents txtL5 As System.Windows.Forms.TextBox
    Friend WithEvents lblL5 As System.Windows.Forms.Label
    Friend WithEvents txtL4 As System.Windows.Forms.TextBox
    Friend WithEvents lblL3 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblL1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtL3 As System.Windows.Forms.TextBox
    Friend WithEvents lblL2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblL4 As System.Windows.Forms.Label
    Friend WithEvents txtL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtL1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents txtD5 As System.Windows.Forms.TextBox
    Friend WithEvents lblD5 As System.Windows.Forms.Label
    Friend WithEvents txtA1 As System.Windows.Forms.TextBox
    Friend WithEvents lblA1 As System.Windows.Forms.Label
    Friend WithEvents pbPreview As System.Windows.Forms.PictureBox
    Friend WithEvents txtA2 As System.Windows.Forms.TextBox
    Friend WithEvents lblA2 As System.Windows.Forms.Label
    Friend WithEvents txtR3 As System.Windows.Forms.TextBox
    Friend WithEvents lblR3 As System.Windows.Forms.Label
    Friend WithEvents txtR2 As System.Windows.Forms.TextBox
    Friend WithEvents lblR2 As System.Windows.Forms.Label
    Friend WithEvents txtR1 As System.Windows.Forms.TextBox
    Friend WithEvents lblR1 As System.Windows.Forms.Label
    Friend WithEvents txtC3 As System.Windows.Forms.TextBox
    Friend WithEvents lblC3 As System.Windows.Forms.Label
    Friend WithEvents txtC2 As System.Windows.Forms.TextBox
    Friend WithEvents lblC2 As System.Windows.Forms.Label
    Friend WithEvents txtC1 As System.Windows.Forms.TextBox
    Friend WithEvents lblC1 As System.Windows.Forms.Label
    Friend WithEvents txtNb1 As System.Windows.Forms.TextBox
    Friend WithEvents lblNb1 As System.Windows.Forms.Label

End Class
