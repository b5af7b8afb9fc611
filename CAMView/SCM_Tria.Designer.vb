<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SCM_Tria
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
        Me.txtSpindle = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SaveMorbidelli = New System.Windows.Forms.SaveFileDialog
        Me.txtPlatteX = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBY = New System.Windows.Forms.TextBox
        Me.txtBX = New System.Windows.Forms.TextBox
        Me.txtPlatteZ = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPlatteY = New System.Windows.Forms.TextBox
        Me.txtTool = New System.Windows.Forms.TextBox
        Me.TextToolAng = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkSplit = New System.Windows.Forms.CheckBox
        Me.txtSplit = New System.Windows.Forms.TextBox
        Me.cmdZDir = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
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
        'SaveMorbidelli
        '
        Me.SaveMorbidelli.DefaultExt = "xxl"
        Me.SaveMorbidelli.Title = "Ausgabe Morbidelli-Datei"
        '
        'txtPlatteX
        '
        Me.txtPlatteX.Location = New System.Drawing.Point(132, 54)
        Me.txtPlatteX.Name = "txtPlatteX"
        Me.txtPlatteX.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteX.TabIndex = 61
        Me.txtPlatteX.Text = "1000"
        Me.txtPlatteX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Tag = "_1080_202"
        Me.Label5.Text = "Platte X (mm):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Tag = "_1080_203"
        Me.Label6.Text = "Platte Y (mm):"
        '
        'txtBY
        '
        Me.txtBY.Location = New System.Drawing.Point(132, 154)
        Me.txtBY.Name = "txtBY"
        Me.txtBY.Size = New System.Drawing.Size(115, 20)
        Me.txtBY.TabIndex = 69
        Me.txtBY.Text = "450"
        Me.txtBY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBX
        '
        Me.txtBX.Location = New System.Drawing.Point(132, 129)
        Me.txtBX.Name = "txtBX"
        Me.txtBX.Size = New System.Drawing.Size(115, 20)
        Me.txtBX.TabIndex = 67
        Me.txtBX.Text = "0"
        Me.txtBX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPlatteZ
        '
        Me.txtPlatteZ.Location = New System.Drawing.Point(132, 104)
        Me.txtPlatteZ.Name = "txtPlatteZ"
        Me.txtPlatteZ.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteZ.TabIndex = 65
        Me.txtPlatteZ.Text = "19"
        Me.txtPlatteZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Location = New System.Drawing.Point(3, 156)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 68
        Me.Label9.Tag = "_1080_226"
        Me.Label9.Text = "Versatz BY (mm)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Location = New System.Drawing.Point(3, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 66
        Me.Label8.Tag = "_1080_225"
        Me.Label8.Text = "Versatz BX (mm):"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Location = New System.Drawing.Point(3, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Tag = "_1080_204"
        Me.Label7.Text = "Platte Z (mm):"
        '
        'txtPlatteY
        '
        Me.txtPlatteY.Location = New System.Drawing.Point(132, 79)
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
        Me.txtTool.Text = "115"
        Me.txtTool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextToolAng
        '
        Me.TextToolAng.Location = New System.Drawing.Point(132, 180)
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
        Me.Label11.Location = New System.Drawing.Point(3, 182)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Tag = "_1080_206"
        Me.Label11.Text = "Fräser(Winkel):"
        '
        'chkSplit
        '
        Me.chkSplit.AutoSize = True
        Me.chkSplit.Location = New System.Drawing.Point(6, 206)
        Me.chkSplit.Name = "chkSplit"
        Me.chkSplit.Size = New System.Drawing.Size(149, 17)
        Me.chkSplit.TabIndex = 74
        Me.chkSplit.Tag = "_1080_207"
        Me.chkSplit.Text = "Dateisplit (Anz. Elemente):"
        Me.chkSplit.UseVisualStyleBackColor = True
        '
        'txtSplit
        '
        Me.txtSplit.Location = New System.Drawing.Point(161, 203)
        Me.txtSplit.Name = "txtSplit"
        Me.txtSplit.Size = New System.Drawing.Size(86, 20)
        Me.txtSplit.TabIndex = 75
        Me.txtSplit.Text = "50000"
        Me.txtSplit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdZDir
        '
        Me.cmdZDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdZDir.Location = New System.Drawing.Point(132, 229)
        Me.cmdZDir.Name = "cmdZDir"
        Me.cmdZDir.Size = New System.Drawing.Size(50, 50)
        Me.cmdZDir.TabIndex = 84
        Me.cmdZDir.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(98, 248)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 83
        Me.Label3.Text = "Z+"
        '
        'Morbidelli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdZDir)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSplit)
        Me.Controls.Add(Me.chkSplit)
        Me.Controls.Add(Me.TextToolAng)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtBY)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBX)
        Me.Controls.Add(Me.Label8)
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
        Me.Name = "SCM_Tria"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSpindle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SaveMorbidelli As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtPlatteX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBY As System.Windows.Forms.TextBox
    Friend WithEvents txtBX As System.Windows.Forms.TextBox
    Friend WithEvents txtPlatteZ As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteY As System.Windows.Forms.TextBox
    Friend WithEvents txtTool As System.Windows.Forms.TextBox
    Friend WithEvents TextToolAng As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents txtSplit As System.Windows.Forms.TextBox
    Friend WithEvents cmdZDir As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
