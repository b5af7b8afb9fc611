<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShapeDorvetia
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
        Me.txtR4 = New System.Windows.Forms.TextBox
        Me.lblR4 = New System.Windows.Forms.Label
        Me.txtDAT = New System.Windows.Forms.TextBox
        Me.lblDAT = New System.Windows.Forms.Label
        Me.txtD3 = New System.Windows.Forms.TextBox
        Me.lblD3 = New System.Windows.Forms.Label
        Me.txtD2 = New System.Windows.Forms.TextBox
        Me.lblD2 = New System.Windows.Forms.Label
        Me.txtD1 = New System.Windows.Forms.TextBox
        Me.lblD1 = New System.Windows.Forms.Label
        Me.txtLAT = New System.Windows.Forms.TextBox
        Me.lblL3 = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.lblL1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.txtL3 = New System.Windows.Forms.TextBox
        Me.lblL2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblLAT = New System.Windows.Forms.Label
        Me.txtL2 = New System.Windows.Forms.TextBox
        Me.txtL1 = New System.Windows.Forms.TextBox
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.txtF1 = New System.Windows.Forms.TextBox
        Me.lblF1 = New System.Windows.Forms.Label
        Me.txtA = New System.Windows.Forms.TextBox
        Me.lblA = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtR4
        '
        Me.txtR4.Location = New System.Drawing.Point(202, 246)
        Me.txtR4.Name = "txtR4"
        Me.txtR4.Size = New System.Drawing.Size(52, 20)
        Me.txtR4.TabIndex = 90
        Me.txtR4.Text = "4"
        Me.txtR4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblR4
        '
        Me.lblR4.AutoSize = True
        Me.lblR4.Location = New System.Drawing.Point(10, 249)
        Me.lblR4.Name = "lblR4"
        Me.lblR4.Size = New System.Drawing.Size(63, 13)
        Me.lblR4.TabIndex = 1003
        Me.lblR4.Tag = " "
        Me.lblR4.Text = "Radius (R4)"
        '
        'txtDAT
        '
        Me.txtDAT.Location = New System.Drawing.Point(202, 221)
        Me.txtDAT.Name = "txtDAT"
        Me.txtDAT.Size = New System.Drawing.Size(52, 20)
        Me.txtDAT.TabIndex = 89
        Me.txtDAT.Text = "8"
        Me.txtDAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDAT
        '
        Me.lblDAT.AutoSize = True
        Me.lblDAT.Location = New System.Drawing.Point(10, 224)
        Me.lblDAT.Name = "lblDAT"
        Me.lblDAT.Size = New System.Drawing.Size(32, 13)
        Me.lblDAT.TabIndex = 1004
        Me.lblDAT.Tag = " _8000_013"
        Me.lblDAT.Text = "D-AT"
        '
        'txtD3
        '
        Me.txtD3.Location = New System.Drawing.Point(202, 195)
        Me.txtD3.Name = "txtD3"
        Me.txtD3.Size = New System.Drawing.Size(52, 20)
        Me.txtD3.TabIndex = 88
        Me.txtD3.Text = "7"
        Me.txtD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD3
        '
        Me.lblD3.AutoSize = True
        Me.lblD3.Location = New System.Drawing.Point(10, 198)
        Me.lblD3.Name = "lblD3"
        Me.lblD3.Size = New System.Drawing.Size(21, 13)
        Me.lblD3.TabIndex = 1005
        Me.lblD3.Tag = " _8000_012"
        Me.lblD3.Text = "D3"
        '
        'txtD2
        '
        Me.txtD2.Location = New System.Drawing.Point(202, 168)
        Me.txtD2.Name = "txtD2"
        Me.txtD2.Size = New System.Drawing.Size(52, 20)
        Me.txtD2.TabIndex = 87
        Me.txtD2.Text = "6"
        Me.txtD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD2
        '
        Me.lblD2.AutoSize = True
        Me.lblD2.Location = New System.Drawing.Point(10, 171)
        Me.lblD2.Name = "lblD2"
        Me.lblD2.Size = New System.Drawing.Size(21, 13)
        Me.lblD2.TabIndex = 1006
        Me.lblD2.Tag = " _8000_011"
        Me.lblD2.Text = "D2"
        '
        'txtD1
        '
        Me.txtD1.Location = New System.Drawing.Point(202, 142)
        Me.txtD1.Name = "txtD1"
        Me.txtD1.Size = New System.Drawing.Size(52, 20)
        Me.txtD1.TabIndex = 86
        Me.txtD1.Text = "10"
        Me.txtD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblD1
        '
        Me.lblD1.AutoSize = True
        Me.lblD1.Location = New System.Drawing.Point(10, 145)
        Me.lblD1.Name = "lblD1"
        Me.lblD1.Size = New System.Drawing.Size(135, 13)
        Me.lblD1.TabIndex = 1007
        Me.lblD1.Tag = " _8000_010"
        Me.lblD1.Text = "Schneidendurchmesser D1"
        '
        'txtLAT
        '
        Me.txtLAT.Location = New System.Drawing.Point(202, 115)
        Me.txtLAT.Name = "txtLAT"
        Me.txtLAT.Size = New System.Drawing.Size(52, 20)
        Me.txtLAT.TabIndex = 85
        Me.txtLAT.Text = "70"
        Me.txtLAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblL3
        '
        Me.lblL3.AutoSize = True
        Me.lblL3.Location = New System.Drawing.Point(10, 92)
        Me.lblL3.Name = "lblL3"
        Me.lblL3.Size = New System.Drawing.Size(99, 13)
        Me.lblL3.TabIndex = 1009
        Me.lblL3.Tag = " _8000_008"
        Me.lblL3.Text = "Schneidenlänge L3"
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
        Me.lblL1.Size = New System.Drawing.Size(84, 13)
        Me.lblL1.TabIndex = 1011
        Me.lblL1.Tag = " _8000_017"
        Me.lblL1.Text = "Gesamtlänge L1"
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
        Me.cmdOk.Location = New System.Drawing.Point(139, 381)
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
        Me.cmdCancel.Location = New System.Drawing.Point(10, 381)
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
        Me.lblL2.Size = New System.Drawing.Size(99, 13)
        Me.lblL2.TabIndex = 1010
        Me.lblL2.Tag = " _8000_007"
        Me.lblL2.Text = "Schneidenlänge L2"
        '
        'Timer1
        '
        '
        'lblLAT
        '
        Me.lblLAT.AutoSize = True
        Me.lblLAT.Location = New System.Drawing.Point(10, 118)
        Me.lblLAT.Name = "lblLAT"
        Me.lblLAT.Size = New System.Drawing.Size(110, 13)
        Me.lblLAT.TabIndex = 1008
        Me.lblLAT.Tag = " _8000_009"
        Me.lblLAT.Text = "Schneidenlänge L-AT"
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
        Me.cmdPreview.Location = New System.Drawing.Point(139, 347)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(115, 28)
        Me.cmdPreview.TabIndex = 93
        Me.cmdPreview.Tag = "_2000_103"
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'txtF1
        '
        Me.txtF1.Location = New System.Drawing.Point(202, 272)
        Me.txtF1.Name = "txtF1"
        Me.txtF1.Size = New System.Drawing.Size(52, 20)
        Me.txtF1.TabIndex = 91
        Me.txtF1.Text = "4"
        Me.txtF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblF1
        '
        Me.lblF1.AutoSize = True
        Me.lblF1.Location = New System.Drawing.Point(10, 275)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(51, 13)
        Me.lblF1.TabIndex = 1002
        Me.lblF1.Tag = " "
        Me.lblF1.Text = "Fase (F1)"
        '
        'txtA
        '
        Me.txtA.Location = New System.Drawing.Point(202, 299)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(52, 20)
        Me.txtA.TabIndex = 92
        Me.txtA.Text = "4"
        Me.txtA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblA
        '
        Me.lblA.AutoSize = True
        Me.lblA.Location = New System.Drawing.Point(10, 302)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(56, 13)
        Me.lblA.TabIndex = 1001
        Me.lblA.Tag = " _8000_016"
        Me.lblA.Text = "Winkel (α)"
        '
        'ShapeDorvetia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtA)
        Me.Controls.Add(Me.lblA)
        Me.Controls.Add(Me.txtF1)
        Me.Controls.Add(Me.lblF1)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.txtR4)
        Me.Controls.Add(Me.lblR4)
        Me.Controls.Add(Me.txtDAT)
        Me.Controls.Add(Me.lblDAT)
        Me.Controls.Add(Me.txtD3)
        Me.Controls.Add(Me.lblD3)
        Me.Controls.Add(Me.txtD2)
        Me.Controls.Add(Me.lblD2)
        Me.Controls.Add(Me.txtD1)
        Me.Controls.Add(Me.lblD1)
        Me.Controls.Add(Me.txtLAT)
        Me.Controls.Add(Me.lblL3)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.lblL1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtL3)
        Me.Controls.Add(Me.lblL2)
        Me.Controls.Add(Me.lblLAT)
        Me.Controls.Add(Me.txtL2)
        Me.Controls.Add(Me.txtL1)
        Me.Name = "ShapeDorvetia"
        Me.Size = New System.Drawing.Size(265, 416)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtR4 As System.Windows.Forms.TextBox
    Friend WithEvents lblR4 As System.Windows.Forms.Label
    Friend WithEvents txtDAT As System.Windows.Forms.TextBox
    Friend WithEvents lblDAT As System.Windows.Forms.Label
    Friend WithEvents txtD3 As System.Windows.Forms.TextBox
    Friend WithEvents lblD3 As System.Windows.Forms.Label
    Friend WithEvents txtD2 As System.Windows.Forms.TextBox
    Friend WithEvents lblD2 As System.Windows.Forms.Label
    Friend WithEvents txtD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblD1 As System.Windows.Forms.Label
    Friend WithEvents txtLAT As System.Windows.Forms.TextBox
    Friend WithEvents lblL3 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblL1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtL3 As System.Windows.Forms.TextBox
    Friend WithEvents lblL2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblLAT As System.Windows.Forms.Label
    Friend WithEvents txtL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtL1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents txtF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents lblA As System.Windows.Forms.Label

End Class
