<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalberaCut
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
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SaveCalberaCut = New System.Windows.Forms.SaveFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkMultitorchAuto = New System.Windows.Forms.CheckBox()
        Me.txtOxy = New System.Windows.Forms.TextBox()
        Me.txtPlasma = New System.Windows.Forms.TextBox()
        Me.txtArcMarker = New System.Windows.Forms.TextBox()
        Me.chkIJIncremental = New System.Windows.Forms.CheckBox()
        Me.chkTextToMark = New System.Windows.Forms.CheckBox()
        Me.cmbFont = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMinDist1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkResetSpeed = New System.Windows.Forms.CheckBox()
        Me.txtTorchMinDist1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMinDist2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTorchMindist2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chk_MarkTool8 = New System.Windows.Forms.CheckBox()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chk_PiercePoint = New System.Windows.Forms.CheckBox()
        Me.txtDrill = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkValid_Oxy = New System.Windows.Forms.CheckBox()
        Me.chkValid_Plasma = New System.Windows.Forms.CheckBox()
        Me.chkValid_Mark = New System.Windows.Forms.CheckBox()
        Me.chkValid_Text = New System.Windows.Forms.CheckBox()
        Me.chkValid_Drill = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 395)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 51
        Me.cmdOk.Tag = "_2000_105"
        Me.cmdOk.Text = "Datei erzeugen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(3, 395)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 52
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'SaveCalberaCut
        '
        Me.SaveCalberaCut.DefaultExt = "din"
        Me.SaveCalberaCut.Title = "Ausgabe Erlcut-Datei"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 53
        Me.Label2.Tag = "_1080_236"
        Me.Label2.Text = "Wkz Autogen:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Tag = "_1080_237"
        Me.Label3.Text = "Wkz Plasma:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Tag = "_1080_238"
        Me.Label4.Text = "Wkz ArcMarker:"
        '
        'chkMultitorchAuto
        '
        Me.chkMultitorchAuto.AutoSize = True
        Me.chkMultitorchAuto.Location = New System.Drawing.Point(6, 230)
        Me.chkMultitorchAuto.Name = "chkMultitorchAuto"
        Me.chkMultitorchAuto.Size = New System.Drawing.Size(131, 17)
        Me.chkMultitorchAuto.TabIndex = 57
        Me.chkMultitorchAuto.Tag = "_1080_239"
        Me.chkMultitorchAuto.Text = "Autom. Brennerwagen"
        Me.chkMultitorchAuto.UseVisualStyleBackColor = True
        '
        'txtOxy
        '
        Me.txtOxy.Location = New System.Drawing.Point(111, 8)
        Me.txtOxy.Name = "txtOxy"
        Me.txtOxy.Size = New System.Drawing.Size(74, 20)
        Me.txtOxy.TabIndex = 58
        Me.txtOxy.Text = "1,2,3"
        Me.txtOxy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPlasma
        '
        Me.txtPlasma.Location = New System.Drawing.Point(111, 36)
        Me.txtPlasma.Name = "txtPlasma"
        Me.txtPlasma.Size = New System.Drawing.Size(74, 20)
        Me.txtPlasma.TabIndex = 59
        Me.txtPlasma.Text = "4,5,6"
        Me.txtPlasma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtArcMarker
        '
        Me.txtArcMarker.Location = New System.Drawing.Point(111, 63)
        Me.txtArcMarker.Name = "txtArcMarker"
        Me.txtArcMarker.Size = New System.Drawing.Size(74, 20)
        Me.txtArcMarker.TabIndex = 60
        Me.txtArcMarker.Text = "4,5,6"
        Me.txtArcMarker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkIJIncremental
        '
        Me.chkIJIncremental.AutoSize = True
        Me.chkIJIncremental.Location = New System.Drawing.Point(6, 253)
        Me.chkIJIncremental.Name = "chkIJIncremental"
        Me.chkIJIncremental.Size = New System.Drawing.Size(97, 17)
        Me.chkIJIncremental.TabIndex = 61
        Me.chkIJIncremental.Tag = "_1080_240"
        Me.chkIJIncremental.Text = "I/J Inkremental"
        Me.chkIJIncremental.UseVisualStyleBackColor = True
        '
        'chkTextToMark
        '
        Me.chkTextToMark.AutoSize = True
        Me.chkTextToMark.Location = New System.Drawing.Point(6, 276)
        Me.chkTextToMark.Name = "chkTextToMark"
        Me.chkTextToMark.Size = New System.Drawing.Size(169, 17)
        Me.chkTextToMark.TabIndex = 62
        Me.chkTextToMark.Tag = "_1080_241"
        Me.chkTextToMark.Text = "Text als Markierung ausgeben"
        Me.chkTextToMark.UseVisualStyleBackColor = True
        '
        'cmbFont
        '
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Location = New System.Drawing.Point(71, 367)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(176, 21)
        Me.cmbFont.TabIndex = 115
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 346)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Tag = "_1040_711"
        Me.Label5.Text = "Schriftart:"
        '
        'txtMinDist1
        '
        Me.txtMinDist1.Location = New System.Drawing.Point(132, 139)
        Me.txtMinDist1.Name = "txtMinDist1"
        Me.txtMinDist1.Size = New System.Drawing.Size(115, 20)
        Me.txtMinDist1.TabIndex = 117
        Me.txtMinDist1.Text = "-1"
        Me.txtMinDist1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 116
        Me.Label6.Tag = "_1080_242"
        Me.Label6.Text = "Mindestabstand1:"
        '
        'chkResetSpeed
        '
        Me.chkResetSpeed.AutoSize = True
        Me.chkResetSpeed.Location = New System.Drawing.Point(6, 298)
        Me.chkResetSpeed.Name = "chkResetSpeed"
        Me.chkResetSpeed.Size = New System.Drawing.Size(162, 17)
        Me.chkResetSpeed.TabIndex = 118
        Me.chkResetSpeed.Tag = "_1080_243"
        Me.chkResetSpeed.Text = "Geschwindigkeit rücksetzen:"
        Me.chkResetSpeed.UseVisualStyleBackColor = True
        '
        'txtTorchMinDist1
        '
        Me.txtTorchMinDist1.Location = New System.Drawing.Point(132, 161)
        Me.txtTorchMinDist1.Name = "txtTorchMinDist1"
        Me.txtTorchMinDist1.Size = New System.Drawing.Size(115, 20)
        Me.txtTorchMinDist1.TabIndex = 120
        Me.txtTorchMinDist1.Text = "1"
        Me.txtTorchMinDist1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 119
        Me.Label1.Tag = "_1080_244"
        Me.Label1.Text = "Tools1:"
        '
        'txtMinDist2
        '
        Me.txtMinDist2.Location = New System.Drawing.Point(132, 183)
        Me.txtMinDist2.Name = "txtMinDist2"
        Me.txtMinDist2.Size = New System.Drawing.Size(115, 20)
        Me.txtMinDist2.TabIndex = 122
        Me.txtMinDist2.Text = "-1"
        Me.txtMinDist2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 208)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 13)
        Me.Label7.TabIndex = 121
        Me.Label7.Tag = "_1080_245"
        Me.Label7.Text = "Mindestabstand2:"
        '
        'txtTorchMindist2
        '
        Me.txtTorchMindist2.Location = New System.Drawing.Point(132, 205)
        Me.txtTorchMindist2.Name = "txtTorchMindist2"
        Me.txtTorchMindist2.Size = New System.Drawing.Size(115, 20)
        Me.txtTorchMindist2.TabIndex = 124
        Me.txtTorchMindist2.Text = "2"
        Me.txtTorchMindist2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 186)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 123
        Me.Label8.Tag = "_1080_246"
        Me.Label8.Text = "Tools2:"
        '
        'chk_MarkTool8
        '
        Me.chk_MarkTool8.AutoSize = True
        Me.chk_MarkTool8.Location = New System.Drawing.Point(6, 321)
        Me.chk_MarkTool8.Name = "chk_MarkTool8"
        Me.chk_MarkTool8.Size = New System.Drawing.Size(165, 17)
        Me.chk_MarkTool8.TabIndex = 125
        Me.chk_MarkTool8.Tag = "_1080_247"
        Me.chk_MarkTool8.Text = "Markierwerkzeug 8 (sonst 11)"
        Me.chk_MarkTool8.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(111, 88)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(74, 20)
        Me.txtText.TabIndex = 127
        Me.txtText.Text = "4,5,6"
        Me.txtText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 91)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 126
        Me.Label9.Tag = "_1080_248"
        Me.Label9.Text = "Wkz Text:"
        '
        'chk_PiercePoint
        '
        Me.chk_PiercePoint.AutoSize = True
        Me.chk_PiercePoint.Location = New System.Drawing.Point(6, 344)
        Me.chk_PiercePoint.Name = "chk_PiercePoint"
        Me.chk_PiercePoint.Size = New System.Drawing.Size(168, 17)
        Me.chk_PiercePoint.TabIndex = 128
        Me.chk_PiercePoint.Tag = "_1080_249"
        Me.chk_PiercePoint.Text = "Körner als Punkt (sonst Kreuz)"
        Me.chk_PiercePoint.UseVisualStyleBackColor = True
        '
        'txtDrill
        '
        Me.txtDrill.Location = New System.Drawing.Point(111, 112)
        Me.txtDrill.Name = "txtDrill"
        Me.txtDrill.Size = New System.Drawing.Size(74, 20)
        Me.txtDrill.TabIndex = 130
        Me.txtDrill.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 13)
        Me.Label10.TabIndex = 129
        Me.Label10.Tag = "_1080_250"
        Me.Label10.Text = "Wkz Bohren:"
        '
        'chkValid_Oxy
        '
        Me.chkValid_Oxy.AutoSize = True
        Me.chkValid_Oxy.Checked = True
        Me.chkValid_Oxy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid_Oxy.Location = New System.Drawing.Point(192, 11)
        Me.chkValid_Oxy.Name = "chkValid_Oxy"
        Me.chkValid_Oxy.Size = New System.Drawing.Size(45, 17)
        Me.chkValid_Oxy.TabIndex = 131
        Me.chkValid_Oxy.Text = "Use"
        Me.chkValid_Oxy.UseVisualStyleBackColor = True
        '
        'chkValid_Plasma
        '
        Me.chkValid_Plasma.AutoSize = True
        Me.chkValid_Plasma.Checked = True
        Me.chkValid_Plasma.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid_Plasma.Location = New System.Drawing.Point(191, 38)
        Me.chkValid_Plasma.Name = "chkValid_Plasma"
        Me.chkValid_Plasma.Size = New System.Drawing.Size(45, 17)
        Me.chkValid_Plasma.TabIndex = 132
        Me.chkValid_Plasma.Text = "Use"
        Me.chkValid_Plasma.UseVisualStyleBackColor = True
        '
        'chkValid_Mark
        '
        Me.chkValid_Mark.AutoSize = True
        Me.chkValid_Mark.Checked = True
        Me.chkValid_Mark.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid_Mark.Location = New System.Drawing.Point(191, 65)
        Me.chkValid_Mark.Name = "chkValid_Mark"
        Me.chkValid_Mark.Size = New System.Drawing.Size(45, 17)
        Me.chkValid_Mark.TabIndex = 133
        Me.chkValid_Mark.Text = "Use"
        Me.chkValid_Mark.UseVisualStyleBackColor = True
        '
        'chkValid_Text
        '
        Me.chkValid_Text.AutoSize = True
        Me.chkValid_Text.Checked = True
        Me.chkValid_Text.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid_Text.Location = New System.Drawing.Point(191, 90)
        Me.chkValid_Text.Name = "chkValid_Text"
        Me.chkValid_Text.Size = New System.Drawing.Size(45, 17)
        Me.chkValid_Text.TabIndex = 134
        Me.chkValid_Text.Text = "Use"
        Me.chkValid_Text.UseVisualStyleBackColor = True
        '
        'chkValid_Drill
        '
        Me.chkValid_Drill.AutoSize = True
        Me.chkValid_Drill.Checked = True
        Me.chkValid_Drill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkValid_Drill.Location = New System.Drawing.Point(191, 113)
        Me.chkValid_Drill.Name = "chkValid_Drill"
        Me.chkValid_Drill.Size = New System.Drawing.Size(45, 17)
        Me.chkValid_Drill.TabIndex = 135
        Me.chkValid_Drill.Text = "Use"
        Me.chkValid_Drill.UseVisualStyleBackColor = True
        '
        'CalberaCut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkValid_Drill)
        Me.Controls.Add(Me.chkValid_Text)
        Me.Controls.Add(Me.chkValid_Mark)
        Me.Controls.Add(Me.chkValid_Plasma)
        Me.Controls.Add(Me.chkValid_Oxy)
        Me.Controls.Add(Me.txtDrill)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chk_PiercePoint)
        Me.Controls.Add(Me.txtText)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chk_MarkTool8)
        Me.Controls.Add(Me.txtTorchMindist2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtMinDist2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTorchMinDist1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkResetSpeed)
        Me.Controls.Add(Me.txtMinDist1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbFont)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkTextToMark)
        Me.Controls.Add(Me.chkIJIncremental)
        Me.Controls.Add(Me.txtArcMarker)
        Me.Controls.Add(Me.txtPlasma)
        Me.Controls.Add(Me.txtOxy)
        Me.Controls.Add(Me.chkMultitorchAuto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "CalberaCut"
        Me.Size = New System.Drawing.Size(250, 427)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents SaveCalberaCut As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkMultitorchAuto As System.Windows.Forms.CheckBox
    Friend WithEvents txtOxy As System.Windows.Forms.TextBox
    Friend WithEvents txtPlasma As System.Windows.Forms.TextBox
    Friend WithEvents txtArcMarker As System.Windows.Forms.TextBox
    Friend WithEvents chkIJIncremental As System.Windows.Forms.CheckBox
    Friend WithEvents chkTextToMark As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtMinDist1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkResetSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents txtTorchMinDist1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDist2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTorchMindist2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chk_MarkTool8 As System.Windows.Forms.CheckBox
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chk_PiercePoint As System.Windows.Forms.CheckBox
    Friend WithEvents txtDrill As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkValid_Oxy As System.Windows.Forms.CheckBox
    Friend WithEvents chkValid_Plasma As System.Windows.Forms.CheckBox
    Friend WithEvents chkValid_Mark As System.Windows.Forms.CheckBox
    Friend WithEvents chkValid_Text As System.Windows.Forms.CheckBox
    Friend WithEvents chkValid_Drill As System.Windows.Forms.CheckBox

End Class
