<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dxf3D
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
        Me.Savedxf3D = New System.Windows.Forms.SaveFileDialog()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPlatteX = New System.Windows.Forms.TextBox()
        Me.txtPlatteY = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTool = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlatteZ = New System.Windows.Forms.TextBox()
        Me.TextToolAng = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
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
        'Savedxf3D
        '
        Me.Savedxf3D.DefaultExt = "xxl"
        Me.Savedxf3D.Title = "Ausgabe Morbidelli-Datei"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Tag = "_1080_202"
        Me.Label5.Text = "Platte X (mm):"
        '
        'txtPlatteX
        '
        Me.txtPlatteX.Location = New System.Drawing.Point(132, 26)
        Me.txtPlatteX.Name = "txtPlatteX"
        Me.txtPlatteX.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteX.TabIndex = 61
        Me.txtPlatteX.Text = "1000"
        Me.txtPlatteX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPlatteY
        '
        Me.txtPlatteY.Location = New System.Drawing.Point(132, 51)
        Me.txtPlatteY.Name = "txtPlatteY"
        Me.txtPlatteY.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteY.TabIndex = 63
        Me.txtPlatteY.Text = "1000"
        Me.txtPlatteY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Tag = "_1080_203"
        Me.Label6.Text = "Platte Y (mm):"
        '
        'txtTool
        '
        Me.txtTool.Location = New System.Drawing.Point(132, 3)
        Me.txtTool.Name = "txtTool"
        Me.txtTool.Size = New System.Drawing.Size(115, 20)
        Me.txtTool.TabIndex = 49
        Me.txtTool.Text = "115"
        Me.txtTool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTool.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Tag = "_1080_201"
        Me.Label1.Text = "Werkzeugnummer:"
        Me.Label1.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Location = New System.Drawing.Point(3, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 74
        Me.Label7.Tag = "_1080_204"
        Me.Label7.Text = "Platte Z (mm):"
        Me.Label7.Visible = False
        '
        'txtPlatteZ
        '
        Me.txtPlatteZ.Location = New System.Drawing.Point(132, 76)
        Me.txtPlatteZ.Name = "txtPlatteZ"
        Me.txtPlatteZ.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteZ.TabIndex = 75
        Me.txtPlatteZ.Text = "19"
        Me.txtPlatteZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPlatteZ.Visible = False
        '
        'TextToolAng
        '
        Me.TextToolAng.Location = New System.Drawing.Point(132, 103)
        Me.TextToolAng.Name = "TextToolAng"
        Me.TextToolAng.Size = New System.Drawing.Size(115, 20)
        Me.TextToolAng.TabIndex = 73
        Me.TextToolAng.Text = "60"
        Me.TextToolAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextToolAng.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Location = New System.Drawing.Point(3, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Tag = "_1080_206"
        Me.Label11.Text = "Fräser(Winkel):"
        Me.Label11.Visible = False
        '
        'Dxf3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtPlatteZ)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextToolAng)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPlatteY)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPlatteX)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtTool)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Dxf3D"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Savedxf3D As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteX As System.Windows.Forms.TextBox
    Friend WithEvents txtPlatteY As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTool As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteZ As System.Windows.Forms.TextBox
    Friend WithEvents TextToolAng As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label

End Class
