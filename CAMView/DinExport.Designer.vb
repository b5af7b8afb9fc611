<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DinExport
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
        Me.RadioZ_No = New System.Windows.Forms.RadioButton()
        Me.RadioZ_Yes = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEndContour = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStartContour = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtEndRapid = New System.Windows.Forms.TextBox()
        Me.SaveDin = New System.Windows.Forms.SaveFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtStartRapid = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtZRapidHeight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdZDir = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtToolAng = New System.Windows.Forms.TextBox()
        Me.lblAng = New System.Windows.Forms.Label()
        Me.TxtScale = New System.Windows.Forms.TextBox()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RadioZ_No
        '
        Me.RadioZ_No.AutoSize = True
        Me.RadioZ_No.Checked = True
        Me.RadioZ_No.Location = New System.Drawing.Point(132, 158)
        Me.RadioZ_No.Name = "RadioZ_No"
        Me.RadioZ_No.Size = New System.Drawing.Size(47, 17)
        Me.RadioZ_No.TabIndex = 78
        Me.RadioZ_No.TabStop = True
        Me.RadioZ_No.Tag = "_1080_222"
        Me.RadioZ_No.Text = "Nein"
        Me.RadioZ_No.UseVisualStyleBackColor = True
        '
        'RadioZ_Yes
        '
        Me.RadioZ_Yes.AutoSize = True
        Me.RadioZ_Yes.Location = New System.Drawing.Point(132, 135)
        Me.RadioZ_Yes.Name = "RadioZ_Yes"
        Me.RadioZ_Yes.Size = New System.Drawing.Size(36, 17)
        Me.RadioZ_Yes.TabIndex = 77
        Me.RadioZ_Yes.Tag = "_1080_221"
        Me.RadioZ_Yes.Text = "Ja"
        Me.RadioZ_Yes.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 76
        Me.Label6.Tag = "_1080_220"
        Me.Label6.Text = "Ausgabe Z-Werte:"
        '
        'txtEndContour
        '
        Me.txtEndContour.Location = New System.Drawing.Point(132, 109)
        Me.txtEndContour.Name = "txtEndContour"
        Me.txtEndContour.Size = New System.Drawing.Size(115, 20)
        Me.txtEndContour.TabIndex = 75
        Me.txtEndContour.Text = "M08"
        Me.txtEndContour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 74
        Me.Label5.Tag = "_1080_219"
        Me.Label5.Text = "Ende Kontur:"
        '
        'txtStartContour
        '
        Me.txtStartContour.Location = New System.Drawing.Point(132, 83)
        Me.txtStartContour.Name = "txtStartContour"
        Me.txtStartContour.Size = New System.Drawing.Size(115, 20)
        Me.txtStartContour.TabIndex = 73
        Me.txtStartContour.Text = "M07"
        Me.txtStartContour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 72
        Me.Label4.Tag = "_1080_218"
        Me.Label4.Text = "Start Kontur:"
        '
        'txtEndRapid
        '
        Me.txtEndRapid.Location = New System.Drawing.Point(132, 57)
        Me.txtEndRapid.Name = "txtEndRapid"
        Me.txtEndRapid.Size = New System.Drawing.Size(115, 20)
        Me.txtEndRapid.TabIndex = 71
        Me.txtEndRapid.Text = "M04"
        Me.txtEndRapid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SaveDin
        '
        Me.SaveDin.DefaultExt = "din"
        Me.SaveDin.Title = "Ausgabe Din-Programm"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Tag = "_1080_217"
        Me.Label3.Text = "Ende Eilgang:"
        '
        'txtStartRapid
        '
        Me.txtStartRapid.Location = New System.Drawing.Point(132, 31)
        Me.txtStartRapid.Name = "txtStartRapid"
        Me.txtStartRapid.Size = New System.Drawing.Size(115, 20)
        Me.txtStartRapid.TabIndex = 69
        Me.txtStartRapid.Text = "M03"
        Me.txtStartRapid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Tag = "_1080_216"
        Me.Label2.Text = "Start Eilgang:"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 316)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 66
        Me.cmdOk.Tag = "_2000_105"
        Me.cmdOk.Text = "Datei erzeugen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(3, 316)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 67
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Tag = "_1080_214"
        Me.Label1.Text = "Steuerkommandos"
        '
        'txtZRapidHeight
        '
        Me.txtZRapidHeight.Location = New System.Drawing.Point(132, 181)
        Me.txtZRapidHeight.Name = "txtZRapidHeight"
        Me.txtZRapidHeight.Size = New System.Drawing.Size(115, 20)
        Me.txtZRapidHeight.TabIndex = 79
        Me.txtZRapidHeight.Text = "20"
        Me.txtZRapidHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtZRapidHeight.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 80
        Me.Label7.Tag = "_1080_215"
        Me.Label7.Text = "Überfahrhöhe:"
        Me.Label7.Visible = False
        '
        'cmdZDir
        '
        Me.cmdZDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdZDir.Location = New System.Drawing.Point(132, 260)
        Me.cmdZDir.Name = "cmdZDir"
        Me.cmdZDir.Size = New System.Drawing.Size(50, 50)
        Me.cmdZDir.TabIndex = 82
        Me.cmdZDir.UseVisualStyleBackColor = True
        Me.cmdZDir.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(98, 279)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "Z+"
        Me.Label8.Visible = False
        '
        'TxtToolAng
        '
        Me.TxtToolAng.Location = New System.Drawing.Point(132, 232)
        Me.TxtToolAng.Name = "TxtToolAng"
        Me.TxtToolAng.Size = New System.Drawing.Size(115, 20)
        Me.TxtToolAng.TabIndex = 84
        Me.TxtToolAng.Text = "60"
        Me.TxtToolAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToolAng.Visible = False
        '
        'lblAng
        '
        Me.lblAng.AutoSize = True
        Me.lblAng.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAng.Location = New System.Drawing.Point(3, 234)
        Me.lblAng.Name = "lblAng"
        Me.lblAng.Size = New System.Drawing.Size(78, 13)
        Me.lblAng.TabIndex = 83
        Me.lblAng.Tag = "_1080_206"
        Me.lblAng.Text = "Fräser(Winkel):"
        Me.lblAng.Visible = False
        '
        'TxtScale
        '
        Me.TxtScale.Location = New System.Drawing.Point(132, 207)
        Me.TxtScale.Name = "TxtScale"
        Me.TxtScale.Size = New System.Drawing.Size(115, 20)
        Me.TxtScale.TabIndex = 86
        Me.TxtScale.Text = "1"
        Me.TxtScale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtScale.Visible = False
        '
        'lblScale
        '
        Me.lblScale.AutoSize = True
        Me.lblScale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScale.Location = New System.Drawing.Point(3, 209)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(60, 13)
        Me.lblScale.TabIndex = 85
        Me.lblScale.Tag = "_1080_223"
        Me.lblScale.Text = "Skalierung:"
        Me.lblScale.Visible = False
        '
        'DinExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TxtScale)
        Me.Controls.Add(Me.lblScale)
        Me.Controls.Add(Me.TxtToolAng)
        Me.Controls.Add(Me.lblAng)
        Me.Controls.Add(Me.cmdZDir)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtZRapidHeight)
        Me.Controls.Add(Me.RadioZ_No)
        Me.Controls.Add(Me.RadioZ_Yes)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtEndContour)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtStartContour)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtEndRapid)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtStartRapid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "DinExport"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioZ_No As System.Windows.Forms.RadioButton
    Friend WithEvents RadioZ_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEndContour As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtStartContour As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEndRapid As System.Windows.Forms.TextBox
    Friend WithEvents SaveDin As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtStartRapid As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtZRapidHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdZDir As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtToolAng As System.Windows.Forms.TextBox
    Friend WithEvents lblAng As System.Windows.Forms.Label
    Friend WithEvents TxtScale As System.Windows.Forms.TextBox
    Friend WithEvents lblScale As System.Windows.Forms.Label

End Class
