<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Drawing_Properties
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
        Me.chkConnect = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveMorbidelli = New System.Windows.Forms.SaveFileDialog()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdColor = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.gpText = New System.Windows.Forms.GroupBox()
        Me.optSingleLine = New System.Windows.Forms.RadioButton()
        Me.optStandard = New System.Windows.Forms.RadioButton()
        Me.chkRight = New System.Windows.Forms.CheckBox()
        Me.chkCenter = New System.Windows.Forms.CheckBox()
        Me.chkItalic = New System.Windows.Forms.CheckBox()
        Me.chkBold = New System.Windows.Forms.CheckBox()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.txtRot = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFont = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSize = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.gpText.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkConnect
        '
        Me.chkConnect.AutoSize = True
        Me.chkConnect.Location = New System.Drawing.Point(6, 25)
        Me.chkConnect.Name = "chkConnect"
        Me.chkConnect.Size = New System.Drawing.Size(102, 17)
        Me.chkConnect.TabIndex = 100
        Me.chkConnect.Tag = "_1040_701"
        Me.chkConnect.Text = "Punkte fangen?"
        Me.chkConnect.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'SaveMorbidelli
        '
        Me.SaveMorbidelli.DefaultExt = "xxl"
        Me.SaveMorbidelli.Title = "Ausgabe Morbidelli-Datei"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(147, 319)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 78
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(18, 319)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 79
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 76
        Me.Label1.Tag = "_1040_700"
        Me.Label1.Text = "Farbe: "
        '
        'cmdColor
        '
        Me.cmdColor.Location = New System.Drawing.Point(132, 4)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(115, 20)
        Me.cmdColor.TabIndex = 102
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'gpText
        '
        Me.gpText.Controls.Add(Me.optSingleLine)
        Me.gpText.Controls.Add(Me.optStandard)
        Me.gpText.Controls.Add(Me.chkRight)
        Me.gpText.Controls.Add(Me.chkCenter)
        Me.gpText.Controls.Add(Me.chkItalic)
        Me.gpText.Controls.Add(Me.chkBold)
        Me.gpText.Controls.Add(Me.txtText)
        Me.gpText.Controls.Add(Me.txtRot)
        Me.gpText.Controls.Add(Me.Label2)
        Me.gpText.Controls.Add(Me.cmbFont)
        Me.gpText.Controls.Add(Me.Label7)
        Me.gpText.Controls.Add(Me.txtSize)
        Me.gpText.Controls.Add(Me.Label4)
        Me.gpText.Controls.Add(Me.Label3)
        Me.gpText.Location = New System.Drawing.Point(1, 70)
        Me.gpText.Name = "gpText"
        Me.gpText.Size = New System.Drawing.Size(261, 243)
        Me.gpText.TabIndex = 104
        Me.gpText.TabStop = False
        Me.gpText.Tag = "_1040_703"
        Me.gpText.Text = "Texteigenschaften"
        Me.gpText.Visible = False
        '
        'optSingleLine
        '
        Me.optSingleLine.AutoSize = True
        Me.optSingleLine.Location = New System.Drawing.Point(81, 43)
        Me.optSingleLine.Name = "optSingleLine"
        Me.optSingleLine.Size = New System.Drawing.Size(77, 17)
        Me.optSingleLine.TabIndex = 122
        Me.optSingleLine.Text = "Single Line"
        Me.optSingleLine.UseVisualStyleBackColor = True
        '
        'optStandard
        '
        Me.optStandard.AutoSize = True
        Me.optStandard.Checked = True
        Me.optStandard.Location = New System.Drawing.Point(7, 43)
        Me.optStandard.Name = "optStandard"
        Me.optStandard.Size = New System.Drawing.Size(68, 17)
        Me.optStandard.TabIndex = 121
        Me.optStandard.TabStop = True
        Me.optStandard.Text = "Standard"
        Me.optStandard.UseVisualStyleBackColor = True
        '
        'chkRight
        '
        Me.chkRight.AutoSize = True
        Me.chkRight.Location = New System.Drawing.Point(190, 66)
        Me.chkRight.Name = "chkRight"
        Me.chkRight.Size = New System.Drawing.Size(60, 17)
        Me.chkRight.TabIndex = 120
        Me.chkRight.Tag = "_1040_707"
        Me.chkRight.Text = "Rechts"
        Me.chkRight.UseVisualStyleBackColor = True
        '
        'chkCenter
        '
        Me.chkCenter.AutoSize = True
        Me.chkCenter.Location = New System.Drawing.Point(118, 66)
        Me.chkCenter.Name = "chkCenter"
        Me.chkCenter.Size = New System.Drawing.Size(65, 17)
        Me.chkCenter.TabIndex = 119
        Me.chkCenter.Tag = "_1040_706"
        Me.chkCenter.Text = "Zentriert"
        Me.chkCenter.UseVisualStyleBackColor = True
        '
        'chkItalic
        '
        Me.chkItalic.AutoSize = True
        Me.chkItalic.Location = New System.Drawing.Point(57, 66)
        Me.chkItalic.Name = "chkItalic"
        Me.chkItalic.Size = New System.Drawing.Size(55, 17)
        Me.chkItalic.TabIndex = 118
        Me.chkItalic.Tag = "_1040_705"
        Me.chkItalic.Text = "Kursiv"
        Me.chkItalic.UseVisualStyleBackColor = True
        '
        'chkBold
        '
        Me.chkBold.AutoSize = True
        Me.chkBold.Location = New System.Drawing.Point(7, 66)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(44, 17)
        Me.chkBold.TabIndex = 117
        Me.chkBold.Tag = "_1040_704"
        Me.chkBold.Text = "Fett"
        Me.chkBold.UseVisualStyleBackColor = True
        '
        'txtText
        '
        Me.txtText.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtText.Location = New System.Drawing.Point(57, 142)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(198, 95)
        Me.txtText.TabIndex = 116
        Me.txtText.Text = "Hallo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Welt"
        Me.txtText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtText.WordWrap = False
        '
        'txtRot
        '
        Me.txtRot.Location = New System.Drawing.Point(131, 116)
        Me.txtRot.Name = "txtRot"
        Me.txtRot.Size = New System.Drawing.Size(124, 20)
        Me.txtRot.TabIndex = 115
        Me.txtRot.Text = "0"
        Me.txtRot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Tag = "_1040_709"
        Me.Label2.Text = "Rotation:"
        '
        'cmbFont
        '
        Me.cmbFont.FormattingEnabled = True
        Me.cmbFont.Location = New System.Drawing.Point(72, 16)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(183, 21)
        Me.cmbFont.TabIndex = 113
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Location = New System.Drawing.Point(2, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 111
        Me.Label7.Tag = "_1040_710"
        Me.Label7.Text = "Text:"
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(131, 91)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.Size = New System.Drawing.Size(124, 20)
        Me.txtSize.TabIndex = 106
        Me.txtSize.Text = "100"
        Me.txtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 13)
        Me.Label4.TabIndex = 105
        Me.Label4.Tag = "_1040_708"
        Me.Label4.Text = "Textgröße:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 104
        Me.Label3.Tag = "_1040_711"
        Me.Label3.Text = "Schriftart:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 13)
        Me.Label5.TabIndex = 105
        Me.Label5.Tag = "_1040_702"
        Me.Label5.Text = "Tiefe:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(132, 47)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(124, 20)
        Me.TextBox1.TabIndex = 107
        Me.TextBox1.Text = "0"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Drawing_Properties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.gpText)
        Me.Controls.Add(Me.cmdColor)
        Me.Controls.Add(Me.chkConnect)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Drawing_Properties"
        Me.Size = New System.Drawing.Size(265, 350)
        Me.gpText.ResumeLayout(False)
        Me.gpText.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkConnect As Windows.Forms.CheckBox
    Friend WithEvents Timer1 As Windows.Forms.Timer
    Friend WithEvents SaveMorbidelli As Windows.Forms.SaveFileDialog
    Friend WithEvents cmdOk As Windows.Forms.Button
    Friend WithEvents cmdCancel As Windows.Forms.Button
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents cmdColor As Windows.Forms.Button
    Friend WithEvents ColorDialog1 As Windows.Forms.ColorDialog
    Friend WithEvents gpText As Windows.Forms.GroupBox
    Friend WithEvents cmbFont As Windows.Forms.ComboBox
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents txtSize As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtText As Windows.Forms.TextBox
    Friend WithEvents txtRot As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents chkItalic As Windows.Forms.CheckBox
    Friend WithEvents chkBold As Windows.Forms.CheckBox
    Friend WithEvents chkCenter As Windows.Forms.CheckBox
    Friend WithEvents chkRight As Windows.Forms.CheckBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents optSingleLine As Windows.Forms.RadioButton
    Friend WithEvents optStandard As Windows.Forms.RadioButton
End Class
