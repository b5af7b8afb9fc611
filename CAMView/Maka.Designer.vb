<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Maka
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SaveMaka = New System.Windows.Forms.SaveFileDialog()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtZRapidHeight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextToolAng = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSpindle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTool = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'SaveMaka
        '
        Me.SaveMaka.DefaultExt = "din"
        Me.SaveMaka.Title = "Ausgabe Maka-Programm"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 266)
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
        Me.cmdCancel.Location = New System.Drawing.Point(3, 266)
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
        Me.txtZRapidHeight.Location = New System.Drawing.Point(132, 84)
        Me.txtZRapidHeight.Name = "txtZRapidHeight"
        Me.txtZRapidHeight.Size = New System.Drawing.Size(115, 20)
        Me.txtZRapidHeight.TabIndex = 79
        Me.txtZRapidHeight.Text = "20"
        Me.txtZRapidHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 80
        Me.Label7.Tag = "_1080_215"
        Me.Label7.Text = "Überfahrhöhe:"
        '
        'TextToolAng
        '
        Me.TextToolAng.Location = New System.Drawing.Point(132, 142)
        Me.TextToolAng.Name = "TextToolAng"
        Me.TextToolAng.Size = New System.Drawing.Size(115, 20)
        Me.TextToolAng.TabIndex = 86
        Me.TextToolAng.Text = "60"
        Me.TextToolAng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Location = New System.Drawing.Point(3, 149)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 85
        Me.Label11.Tag = "_1080_206"
        Me.Label11.Text = "Fräser(Winkel):"
        '
        'txtSpindle
        '
        Me.txtSpindle.Location = New System.Drawing.Point(132, 58)
        Me.txtSpindle.Name = "txtSpindle"
        Me.txtSpindle.Size = New System.Drawing.Size(115, 20)
        Me.txtSpindle.TabIndex = 84
        Me.txtSpindle.Text = "12000"
        Me.txtSpindle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Tag = "_1080_208"
        Me.Label2.Text = "Drehzahl (U/min):"
        '
        'txtTool
        '
        Me.txtTool.Location = New System.Drawing.Point(132, 33)
        Me.txtTool.Name = "txtTool"
        Me.txtTool.Size = New System.Drawing.Size(115, 20)
        Me.txtTool.TabIndex = 82
        Me.txtTool.Text = "115"
        Me.txtTool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 81
        Me.Label3.Tag = "_1080_201"
        Me.Label3.Text = "Werkzeugnummer:"
        '
        'Maka
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TextToolAng)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSpindle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTool)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtZRapidHeight)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Maka"
        Me.Size = New System.Drawing.Size(250, 300)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveMaka As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtZRapidHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextToolAng As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSpindle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTool As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
