<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NC_Hops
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTool = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSpindle = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFeed = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDepth = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPlatteX = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPlatteY = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlatteZ = New System.Windows.Forms.TextBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SaveNC_Hops = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Werkzeug"
        '
        'txtTool
        '
        Me.txtTool.Location = New System.Drawing.Point(132, 5)
        Me.txtTool.Name = "txtTool"
        Me.txtTool.Size = New System.Drawing.Size(115, 20)
        Me.txtTool.TabIndex = 1
        Me.txtTool.Text = "105"
        Me.txtTool.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Drehzahl"
        '
        'txtSpindle
        '
        Me.txtSpindle.Location = New System.Drawing.Point(132, 30)
        Me.txtSpindle.Name = "txtSpindle"
        Me.txtSpindle.Size = New System.Drawing.Size(115, 20)
        Me.txtSpindle.TabIndex = 3
        Me.txtSpindle.Text = "18000"
        Me.txtSpindle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Vorschub"
        '
        'txtFeed
        '
        Me.txtFeed.Location = New System.Drawing.Point(132, 55)
        Me.txtFeed.Name = "txtFeed"
        Me.txtFeed.Size = New System.Drawing.Size(115, 20)
        Me.txtFeed.TabIndex = 5
        Me.txtFeed.Text = "5"
        Me.txtFeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Frästiefe"
        '
        'txtDepth
        '
        Me.txtDepth.Location = New System.Drawing.Point(132, 80)
        Me.txtDepth.Name = "txtDepth"
        Me.txtDepth.Size = New System.Drawing.Size(115, 20)
        Me.txtDepth.TabIndex = 7
        Me.txtDepth.Text = "1"
        Me.txtDepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Platte X"
        '
        'txtPlatteX
        '
        Me.txtPlatteX.Location = New System.Drawing.Point(132, 105)
        Me.txtPlatteX.Name = "txtPlatteX"
        Me.txtPlatteX.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteX.TabIndex = 9
        Me.txtPlatteX.Text = "1000"
        Me.txtPlatteX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Platte Y"
        '
        'txtPlatteY
        '
        Me.txtPlatteY.Location = New System.Drawing.Point(132, 130)
        Me.txtPlatteY.Name = "txtPlatteY"
        Me.txtPlatteY.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteY.TabIndex = 11
        Me.txtPlatteY.Text = "1000"
        Me.txtPlatteY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 158)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Platte Z"
        '
        'txtPlatteZ
        '
        Me.txtPlatteZ.Location = New System.Drawing.Point(132, 155)
        Me.txtPlatteZ.Name = "txtPlatteZ"
        Me.txtPlatteZ.Size = New System.Drawing.Size(115, 20)
        Me.txtPlatteZ.TabIndex = 13
        Me.txtPlatteZ.Text = "19"
        Me.txtPlatteZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(132, 190)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 23)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(3, 190)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 23)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'SaveNC_Hops
        '
        Me.SaveNC_Hops.DefaultExt = "hop"
        Me.SaveNC_Hops.Title = "Ausgabe NC-Hops-Datei"
        '
        'NC_Hops
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtTool)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSpindle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFeed)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDepth)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPlatteX)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPlatteY)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPlatteZ)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "NC_Hops"
        Me.Size = New System.Drawing.Size(250, 350)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTool As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSpindle As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFeed As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteY As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlatteZ As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents SaveNC_Hops As System.Windows.Forms.SaveFileDialog

End Class
