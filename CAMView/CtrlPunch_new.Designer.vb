<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtrlPunch_new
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
        Me.txtBorderRight = New System.Windows.Forms.TextBox()
        Me.txtBorderLeft = New System.Windows.Forms.TextBox()
        Me.txtVal8 = New System.Windows.Forms.TextBox()
        Me.txtVal7 = New System.Windows.Forms.TextBox()
        Me.txtBorderTop = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBorderBottom = New System.Windows.Forms.TextBox()
        Me.txtMaxBreite = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRasterY = New System.Windows.Forms.TextBox()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVal99 = New System.Windows.Forms.TextBox()
        Me.txtVal6 = New System.Windows.Forms.TextBox()
        Me.txtVal5 = New System.Windows.Forms.TextBox()
        Me.txtVal4 = New System.Windows.Forms.TextBox()
        Me.txtVal3 = New System.Windows.Forms.TextBox()
        Me.TxtVal2 = New System.Windows.Forms.TextBox()
        Me.txtVal1 = New System.Windows.Forms.TextBox()
        Me.txtRaster = New System.Windows.Forms.TextBox()
        Me.cmbForm = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtBorderRight
        '
        Me.txtBorderRight.Location = New System.Drawing.Point(175, 232)
        Me.txtBorderRight.Name = "txtBorderRight"
        Me.txtBorderRight.Size = New System.Drawing.Size(72, 20)
        Me.txtBorderRight.TabIndex = 54
        Me.txtBorderRight.Text = "0"
        Me.txtBorderRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBorderLeft
        '
        Me.txtBorderLeft.Location = New System.Drawing.Point(3, 232)
        Me.txtBorderLeft.Name = "txtBorderLeft"
        Me.txtBorderLeft.Size = New System.Drawing.Size(72, 20)
        Me.txtBorderLeft.TabIndex = 53
        Me.txtBorderLeft.Text = "0"
        Me.txtBorderLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal8
        '
        Me.txtVal8.Enabled = False
        Me.txtVal8.Location = New System.Drawing.Point(195, 128)
        Me.txtVal8.Name = "txtVal8"
        Me.txtVal8.Size = New System.Drawing.Size(52, 20)
        Me.txtVal8.TabIndex = 49
        Me.txtVal8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal7
        '
        Me.txtVal7.Enabled = False
        Me.txtVal7.Location = New System.Drawing.Point(134, 128)
        Me.txtVal7.Name = "txtVal7"
        Me.txtVal7.Size = New System.Drawing.Size(52, 20)
        Me.txtVal7.TabIndex = 48
        Me.txtVal7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBorderTop
        '
        Me.txtBorderTop.Location = New System.Drawing.Point(92, 213)
        Me.txtBorderTop.Name = "txtBorderTop"
        Me.txtBorderTop.Size = New System.Drawing.Size(72, 20)
        Me.txtBorderTop.TabIndex = 52
        Me.txtBorderTop.Text = "0"
        Me.txtBorderTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 62
        Me.Label6.Tag = "_1030_308"
        Me.Label6.Text = "Rand:"
        '
        'txtBorderBottom
        '
        Me.txtBorderBottom.Location = New System.Drawing.Point(92, 253)
        Me.txtBorderBottom.Name = "txtBorderBottom"
        Me.txtBorderBottom.Size = New System.Drawing.Size(72, 20)
        Me.txtBorderBottom.TabIndex = 55
        Me.txtBorderBottom.Text = "0"
        Me.txtBorderBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMaxBreite
        '
        Me.txtMaxBreite.Enabled = False
        Me.txtMaxBreite.Location = New System.Drawing.Point(161, 157)
        Me.txtMaxBreite.Name = "txtMaxBreite"
        Me.txtMaxBreite.Size = New System.Drawing.Size(86, 20)
        Me.txtMaxBreite.TabIndex = 50
        Me.txtMaxBreite.Text = "9"
        Me.txtMaxBreite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Tag = "_1030_306"
        Me.Label5.Text = "Max. Durchmesser :"
        '
        'txtRasterY
        '
        Me.txtRasterY.Location = New System.Drawing.Point(192, 4)
        Me.txtRasterY.Name = "txtRasterY"
        Me.txtRasterY.Size = New System.Drawing.Size(55, 20)
        Me.txtRasterY.TabIndex = 39
        Me.txtRasterY.Text = "10"
        Me.txtRasterY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(132, 285)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(115, 28)
        Me.cmdPreview.TabIndex = 57
        Me.cmdPreview.Tag = "_2000_103"
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 186)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Tag = "_1030_307"
        Me.Label4.Text = "Min. Durchmesser (Weißwert):"
        '
        'txtVal99
        '
        Me.txtVal99.Location = New System.Drawing.Point(161, 183)
        Me.txtVal99.Name = "txtVal99"
        Me.txtVal99.Size = New System.Drawing.Size(86, 20)
        Me.txtVal99.TabIndex = 51
        Me.txtVal99.Text = "0.2"
        Me.txtVal99.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal6
        '
        Me.txtVal6.Enabled = False
        Me.txtVal6.Location = New System.Drawing.Point(66, 128)
        Me.txtVal6.Name = "txtVal6"
        Me.txtVal6.Size = New System.Drawing.Size(54, 20)
        Me.txtVal6.TabIndex = 47
        Me.txtVal6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal5
        '
        Me.txtVal5.Enabled = False
        Me.txtVal5.Location = New System.Drawing.Point(3, 128)
        Me.txtVal5.Name = "txtVal5"
        Me.txtVal5.Size = New System.Drawing.Size(52, 20)
        Me.txtVal5.TabIndex = 46
        Me.txtVal5.Text = "1"
        Me.txtVal5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal4
        '
        Me.txtVal4.Enabled = False
        Me.txtVal4.Location = New System.Drawing.Point(195, 103)
        Me.txtVal4.Name = "txtVal4"
        Me.txtVal4.Size = New System.Drawing.Size(52, 20)
        Me.txtVal4.TabIndex = 45
        Me.txtVal4.Text = "3"
        Me.txtVal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal3
        '
        Me.txtVal3.Enabled = False
        Me.txtVal3.Location = New System.Drawing.Point(134, 103)
        Me.txtVal3.Name = "txtVal3"
        Me.txtVal3.Size = New System.Drawing.Size(52, 20)
        Me.txtVal3.TabIndex = 44
        Me.txtVal3.Text = "5"
        Me.txtVal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtVal2
        '
        Me.TxtVal2.Enabled = False
        Me.TxtVal2.Location = New System.Drawing.Point(66, 103)
        Me.TxtVal2.Name = "TxtVal2"
        Me.TxtVal2.Size = New System.Drawing.Size(52, 20)
        Me.TxtVal2.TabIndex = 43
        Me.TxtVal2.Text = "7"
        Me.TxtVal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVal1
        '
        Me.txtVal1.Enabled = False
        Me.txtVal1.Location = New System.Drawing.Point(3, 103)
        Me.txtVal1.Name = "txtVal1"
        Me.txtVal1.Size = New System.Drawing.Size(52, 20)
        Me.txtVal1.TabIndex = 42
        Me.txtVal1.Text = "9"
        Me.txtVal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRaster
        '
        Me.txtRaster.Location = New System.Drawing.Point(126, 4)
        Me.txtRaster.Name = "txtRaster"
        Me.txtRaster.Size = New System.Drawing.Size(55, 20)
        Me.txtRaster.TabIndex = 38
        Me.txtRaster.Text = "10"
        Me.txtRaster.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbForm
        '
        Me.cmbForm.FormattingEnabled = True
        Me.cmbForm.Location = New System.Drawing.Point(104, 30)
        Me.cmbForm.Name = "cmbForm"
        Me.cmbForm.Size = New System.Drawing.Size(143, 21)
        Me.cmbForm.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 63
        Me.Label3.Tag = "_1030_305"
        Me.Label3.Text = "Werkzeugabmessung:"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 60)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(195, 17)
        Me.CheckBox1.TabIndex = 41
        Me.CheckBox1.Tag = "_1030_304"
        Me.CheckBox1.Text = "Werkzeugabmessung automatisch?"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Tag = "_1030_301"
        Me.Label2.Text = "Werkzeugform:"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 319)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 58
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(3, 319)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 59
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Tag = "_1030_300"
        Me.Label1.Text = "Rastergröße X/Y (mm):"
        '
        'CtrlPunch_new
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtBorderRight)
        Me.Controls.Add(Me.txtBorderLeft)
        Me.Controls.Add(Me.txtVal8)
        Me.Controls.Add(Me.txtVal7)
        Me.Controls.Add(Me.txtBorderTop)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBorderBottom)
        Me.Controls.Add(Me.txtMaxBreite)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtRasterY)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVal99)
        Me.Controls.Add(Me.txtVal6)
        Me.Controls.Add(Me.txtVal5)
        Me.Controls.Add(Me.txtVal4)
        Me.Controls.Add(Me.txtVal3)
        Me.Controls.Add(Me.TxtVal2)
        Me.Controls.Add(Me.txtVal1)
        Me.Controls.Add(Me.txtRaster)
        Me.Controls.Add(Me.cmbForm)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "CtrlPunch_new"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBorderRight As System.Windows.Forms.TextBox
    Friend WithEvents txtBorderLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtVal8 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal7 As System.Windows.Forms.TextBox
    Friend WithEvents txtBorderTop As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBorderBottom As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxBreite As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRasterY As System.Windows.Forms.TextBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtVal99 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal6 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal5 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal4 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtVal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRaster As System.Windows.Forms.TextBox
    Friend WithEvents cmbForm As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
