<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Reichenbacher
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
        Me.txtSpindle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SaveReichenbacher = New System.Windows.Forms.SaveFileDialog()
        Me.txtPlatteX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPlatteZ = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlatteY = New System.Windows.Forms.TextBox()
        Me.txtTool = New System.Windows.Forms.TextBox()
        Me.TextToolAng = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkSplit = New System.Windows.Forms.CheckBox()
        Me.txtSplit = New System.Windows.Forms.TextBox()
        Me.txtSauger = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOriginY = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOriginX = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUnterb = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtForce = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtSpindle
        '
        Me.txtSpindle.Location = New System.Drawing.Point(132, 28)
        Me.txtSpindle.Name = "txtSpindle"
        Me.txtSpindle.Size = New System.Drawing.Size(115, 20)
        Me.txtSpindle.TabIndex = 55
        Me.txtSpindle.Text = "12000"
        Me.txtSpindle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Tag = "_1080_208"
        Me.Label2.Text = "Drehzahl (U/min):"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 318)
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
        Me.cmdCancel.Location = New System.Drawing.Point(3, 318)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 52
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Tag = "_1080_201"
        Me.Label1.Text = "Werkzeugnummer:"
        '
        'SaveReichenbacher
        '
        Me.SaveReichenbacher.DefaultExt = "mpf"
        Me.SaveReichenbacher.Title = "Ausgabe Reichenbacher-Datei"
        '
        'txtPlatteX
        '
        Me.txtPlatteX.Location = New System.Drawing.Point(132, 177)
        Me.txtPlatteX.Name = "txtPlatteX"
        Me.txtPlatteX.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteX.TabIndex = 61
        Me.txtPlatteX.Text = "1000"
        Me.txtPlatteX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Tag = "_1080_202"
        Me.Label5.Text = "Platte X (mm):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Tag = "_1080_203"
        Me.Label6.Text = "Platte Y (mm):"
        '
        'txtPlatteZ
        '
        Me.txtPlatteZ.Location = New System.Drawing.Point(132, 227)
        Me.txtPlatteZ.Name = "txtPlatteZ"
        Me.txtPlatteZ.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteZ.TabIndex = 65
        Me.txtPlatteZ.Text = "19"
        Me.txtPlatteZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Location = New System.Drawing.Point(3, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Tag = "_1080_204"
        Me.Label7.Text = "Platte Z (mm):"
        '
        'txtPlatteY
        '
        Me.txtPlatteY.Location = New System.Drawing.Point(132, 202)
        Me.txtPlatteY.Name = "txtPlatteY"
        Me.txtPlatteY.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteY.TabIndex = 63
        Me.txtPlatteY.Text = "1000"
        Me.txtPlatteY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTool
        '
        Me.txtTool.Location = New System.Drawing.Point(132, 3)
        Me.txtTool.Name = "txtTool"
        Me.txtTool.Size = New System.Drawing.Size(115, 20)
        Me.txtTool.TabIndex = 49
        Me.txtTool.Text = "1"
        Me.txtTool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextToolAng
        '
        Me.TextToolAng.Location = New System.Drawing.Point(132, 253)
        Me.TextToolAng.Name = "TextToolAng"
        Me.TextToolAng.Size = New System.Drawing.Size(115, 20)
        Me.TextToolAng.TabIndex = 73
        Me.TextToolAng.Text = "60"
        Me.TextToolAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Location = New System.Drawing.Point(3, 255)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Tag = "_1080_206"
        Me.Label11.Text = "Fräser(Winkel):"
        '
        'chkSplit
        '
        Me.chkSplit.AutoSize = True
        Me.chkSplit.Location = New System.Drawing.Point(6, 282)
        Me.chkSplit.Name = "chkSplit"
        Me.chkSplit.Size = New System.Drawing.Size(149, 17)
        Me.chkSplit.TabIndex = 74
        Me.chkSplit.Tag = "_1080_207"
        Me.chkSplit.Text = "Dateisplit (Anz. Elemente):"
        Me.chkSplit.UseVisualStyleBackColor = True
        '
        'txtSplit
        '
        Me.txtSplit.Location = New System.Drawing.Point(161, 279)
        Me.txtSplit.Name = "txtSplit"
        Me.txtSplit.Size = New System.Drawing.Size(86, 20)
        Me.txtSplit.TabIndex = 75
        Me.txtSplit.Text = "50000"
        Me.txtSplit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSauger
        '
        Me.txtSauger.Location = New System.Drawing.Point(132, 102)
        Me.txtSauger.Name = "txtSauger"
        Me.txtSauger.Size = New System.Drawing.Size(115, 20)
        Me.txtSauger.TabIndex = 81
        Me.txtSauger.Text = "0"
        Me.txtSauger.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Location = New System.Drawing.Point(3, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 13)
        Me.Label3.TabIndex = 80
        Me.Label3.Tag = "_1080_211"
        Me.Label3.Text = "Dicke Saugerplatte (mm):"
        '
        'txtOriginY
        '
        Me.txtOriginY.Location = New System.Drawing.Point(132, 77)
        Me.txtOriginY.Name = "txtOriginY"
        Me.txtOriginY.Size = New System.Drawing.Size(115, 20)
        Me.txtOriginY.TabIndex = 79
        Me.txtOriginY.Text = "0"
        Me.txtOriginY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 78
        Me.Label4.Tag = "_1080_210"
        Me.Label4.Text = "Nullpunkt Y (mm):"
        '
        'txtOriginX
        '
        Me.txtOriginX.Location = New System.Drawing.Point(132, 52)
        Me.txtOriginX.Name = "txtOriginX"
        Me.txtOriginX.Size = New System.Drawing.Size(115, 20)
        Me.txtOriginX.TabIndex = 77
        Me.txtOriginX.Text = "0"
        Me.txtOriginX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 76
        Me.Label8.Tag = "_1080_209"
        Me.Label8.Text = "Nullpunkt X (mm):"
        '
        'txtUnterb
        '
        Me.txtUnterb.Location = New System.Drawing.Point(132, 128)
        Me.txtUnterb.Name = "txtUnterb"
        Me.txtUnterb.Size = New System.Drawing.Size(115, 20)
        Me.txtUnterb.TabIndex = 83
        Me.txtUnterb.Text = "0"
        Me.txtUnterb.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Location = New System.Drawing.Point(3, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 13)
        Me.Label9.TabIndex = 82
        Me.Label9.Tag = "_1080_212"
        Me.Label9.Text = "Dicke Unterbau (mm):"
        '
        'txtForce
        '
        Me.txtForce.Location = New System.Drawing.Point(132, 154)
        Me.txtForce.Name = "txtForce"
        Me.txtForce.Size = New System.Drawing.Size(115, 20)
        Me.txtForce.TabIndex = 85
        Me.txtForce.Text = "0"
        Me.txtForce.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Location = New System.Drawing.Point(3, 156)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(101, 13)
        Me.Label10.TabIndex = 84
        Me.Label10.Tag = "_1080_213"
        Me.Label10.Text = "Vorschub (mm/min):"
        '
        'Reichenbacher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtForce)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtUnterb)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtSauger)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOriginY)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtOriginX)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSplit)
        Me.Controls.Add(Me.chkSplit)
        Me.Controls.Add(Me.TextToolAng)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPlatteZ)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPlatteY)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPlatteX)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSpindle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTool)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Reichenbacher"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.Tag = "_1080_209"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSpindle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveReichenbacher As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtPlatteX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteZ As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteY As System.Windows.Forms.TextBox
    Friend WithEvents txtTool As System.Windows.Forms.TextBox
    Friend WithEvents TextToolAng As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents txtSplit As System.Windows.Forms.TextBox
    Friend WithEvents txtSauger As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOriginY As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOriginX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUnterb As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtForce As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

End Class
