<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NC_FRS
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtVorschubZ = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SaveNC_FRS = New System.Windows.Forms.SaveFileDialog()
        Me.txtZustellungZ = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPlatteX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPlatteZ = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlatteY = New System.Windows.Forms.TextBox()
        Me.TextToolAng = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkSplit = New System.Windows.Forms.CheckBox()
        Me.txtSplit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtVorschubZp = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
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
        'txtVorschubZ
        '
        Me.txtVorschubZ.Location = New System.Drawing.Point(132, 53)
        Me.txtVorschubZ.Name = "txtVorschubZ"
        Me.txtVorschubZ.Size = New System.Drawing.Size(115, 20)
        Me.txtVorschubZ.TabIndex = 57
        Me.txtVorschubZ.Text = "30"
        Me.txtVorschubZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Tag = "_1080_229"
        Me.Label3.Text = "Vorschub Z (mm/min):"
        '
        'SaveNC_FRS
        '
        Me.SaveNC_FRS.DefaultExt = "xxl"
        Me.SaveNC_FRS.Title = "Ausgabe NC_FRS-Datei"
        '
        'txtZustellungZ
        '
        Me.txtZustellungZ.Location = New System.Drawing.Point(132, 78)
        Me.txtZustellungZ.Name = "txtZustellungZ"
        Me.txtZustellungZ.Size = New System.Drawing.Size(115, 20)
        Me.txtZustellungZ.TabIndex = 59
        Me.txtZustellungZ.Text = "1000"
        Me.txtZustellungZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Tag = "_1080_230"
        Me.Label4.Text = "Zustellung Max (mm)"
        '
        'txtPlatteX
        '
        Me.txtPlatteX.Location = New System.Drawing.Point(132, 103)
        Me.txtPlatteX.Name = "txtPlatteX"
        Me.txtPlatteX.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteX.TabIndex = 61
        Me.txtPlatteX.Text = "1000"
        Me.txtPlatteX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Tag = "_1080_202"
        Me.Label5.Text = "Platte X (mm):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Tag = "_1080_203"
        Me.Label6.Text = "Platte Y (mm):"
        '
        'txtPlatteZ
        '
        Me.txtPlatteZ.Location = New System.Drawing.Point(132, 153)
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
        Me.Label7.Location = New System.Drawing.Point(3, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 64
        Me.Label7.Tag = "_1080_204"
        Me.Label7.Text = "Platte Z (mm):"
        '
        'txtPlatteY
        '
        Me.txtPlatteY.Location = New System.Drawing.Point(132, 128)
        Me.txtPlatteY.Name = "txtPlatteY"
        Me.txtPlatteY.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteY.TabIndex = 63
        Me.txtPlatteY.Text = "1000"
        Me.txtPlatteY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Location = New System.Drawing.Point(3, 217)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 13)
        Me.Label9.TabIndex = 76
        Me.Label9.Tag = "_1080_231"
        Me.Label9.Text = "Achtung, alle Maße in 0.1 mm!"
        '
        'txtVorschubZp
        '
        Me.txtVorschubZp.Location = New System.Drawing.Point(132, 32)
        Me.txtVorschubZp.Name = "txtVorschubZp"
        Me.txtVorschubZp.Size = New System.Drawing.Size(115, 20)
        Me.txtVorschubZp.TabIndex = 78
        Me.txtVorschubZp.Text = "120"
        Me.txtVorschubZp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 77
        Me.Label1.Tag = "_1080_228"
        Me.Label1.Text = "Vorschum X/Y (mm/min)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(132, 32)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(115, 20)
        Me.TextBox1.TabIndex = 78
        Me.TextBox1.Text = "120"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NC_FRS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtVorschubZp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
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
        Me.Controls.Add(Me.txtZustellungZ)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVorschubZ)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "NC_FRS"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtVorschubZ As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SaveNC_FRS As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtZustellungZ As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRapidZ As System.Windows.Forms.TextBox
    Friend WithEvents txtPlatteZ As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteY As System.Windows.Forms.TextBox
    Friend WithEvents TextToolAng As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents txtSplit As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtVorschubZp As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
