<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScaleBackground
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

    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtHor = New System.Windows.Forms.TextBox()
        Me.chkProportional = New System.Windows.Forms.CheckBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtVer = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdPreview
        '
        Me.cmdPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPreview.Location = New System.Drawing.Point(132, 234)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(115, 28)
        Me.cmdPreview.TabIndex = 4
        Me.cmdPreview.Tag = "_2000_103"
        Me.cmdPreview.Text = "Vorschau"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'txtHor
        '
        Me.txtHor.Location = New System.Drawing.Point(132, 6)
        Me.txtHor.Name = "txtHor"
        Me.txtHor.Size = New System.Drawing.Size(115, 20)
        Me.txtHor.TabIndex = 1
        Me.txtHor.Text = "10"
        Me.txtHor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkProportional
        '
        Me.chkProportional.AutoSize = True
        Me.chkProportional.Checked = True
        Me.chkProportional.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProportional.Location = New System.Drawing.Point(6, 62)
        Me.chkProportional.Name = "chkProportional"
        Me.chkProportional.Size = New System.Drawing.Size(135, 17)
        Me.chkProportional.TabIndex = 3
        Me.chkProportional.Tag = "_1030_702"
        Me.chkProportional.Text = "Proportional Skalieren?"
        Me.chkProportional.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 269)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(115, 28)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Tag = "_2000_102"
        Me.cmdOk.Text = "Übernehmen"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(3, 269)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Tag = "_1030_700"
        Me.Label1.Text = "Breite (X):"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Tag = "_1030_701"
        Me.Label2.Text = "Höhe (Y):"
        '
        'txtVer
        '
        Me.txtVer.Location = New System.Drawing.Point(132, 34)
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Size = New System.Drawing.Size(115, 20)
        Me.txtVer.TabIndex = 2
        Me.txtVer.Text = "10"
        Me.txtVer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ScaleBackground
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtVer)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.txtHor)
        Me.Controls.Add(Me.chkProportional)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ScaleBackground"
        Me.Size = New System.Drawing.Size(250, 300)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtHor As System.Windows.Forms.TextBox
    Friend WithEvents chkProportional As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVer As System.Windows.Forms.TextBox

End Class
