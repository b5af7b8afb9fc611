<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Spec_Origin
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
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grpOrigin = New System.Windows.Forms.GroupBox()
        Me.optFREEPOS = New System.Windows.Forms.RadioButton()
        Me.optMR = New System.Windows.Forms.RadioButton()
        Me.optBR = New System.Windows.Forms.RadioButton()
        Me.optBM = New System.Windows.Forms.RadioButton()
        Me.optMM = New System.Windows.Forms.RadioButton()
        Me.optBL = New System.Windows.Forms.RadioButton()
        Me.optML = New System.Windows.Forms.RadioButton()
        Me.optTR = New System.Windows.Forms.RadioButton()
        Me.optTM = New System.Windows.Forms.RadioButton()
        Me.optTL = New System.Windows.Forms.RadioButton()
        Me.gpAxis = New System.Windows.Forms.GroupBox()
        Me.cmdXDir = New System.Windows.Forms.Button()
        Me.cmdYDir = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpOrigin.SuspendLayout()
        Me.gpAxis.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(139, 319)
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
        Me.cmdCancel.Location = New System.Drawing.Point(10, 319)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 59
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'grpOrigin
        '
        Me.grpOrigin.Controls.Add(Me.optFREEPOS)
        Me.grpOrigin.Controls.Add(Me.optMR)
        Me.grpOrigin.Controls.Add(Me.optBR)
        Me.grpOrigin.Controls.Add(Me.optBM)
        Me.grpOrigin.Controls.Add(Me.optMM)
        Me.grpOrigin.Controls.Add(Me.optBL)
        Me.grpOrigin.Controls.Add(Me.optML)
        Me.grpOrigin.Controls.Add(Me.optTR)
        Me.grpOrigin.Controls.Add(Me.optTM)
        Me.grpOrigin.Controls.Add(Me.optTL)
        Me.grpOrigin.Location = New System.Drawing.Point(10, 3)
        Me.grpOrigin.Name = "grpOrigin"
        Me.grpOrigin.Size = New System.Drawing.Size(240, 211)
        Me.grpOrigin.TabIndex = 78
        Me.grpOrigin.TabStop = False
        Me.grpOrigin.Tag = "_1080_100"
        Me.grpOrigin.Text = "Nullpunkt"
        '
        'optFREEPOS
        '
        Me.optFREEPOS.AutoSize = True
        Me.optFREEPOS.Location = New System.Drawing.Point(40, 180)
        Me.optFREEPOS.Name = "optFREEPOS"
        Me.optFREEPOS.Size = New System.Drawing.Size(139, 17)
        Me.optFREEPOS.TabIndex = 87
        Me.optFREEPOS.Tag = "_1080_101"
        Me.optFREEPOS.Text = "Freie Position (selektion)"
        Me.optFREEPOS.UseVisualStyleBackColor = True
        '
        'optMR
        '
        Me.optMR.AutoSize = True
        Me.optMR.Location = New System.Drawing.Point(160, 90)
        Me.optMR.Name = "optMR"
        Me.optMR.Size = New System.Drawing.Size(14, 13)
        Me.optMR.TabIndex = 86
        Me.optMR.UseVisualStyleBackColor = True
        '
        'optBR
        '
        Me.optBR.AutoSize = True
        Me.optBR.Location = New System.Drawing.Point(160, 140)
        Me.optBR.Name = "optBR"
        Me.optBR.Size = New System.Drawing.Size(14, 13)
        Me.optBR.TabIndex = 85
        Me.optBR.UseVisualStyleBackColor = True
        '
        'optBM
        '
        Me.optBM.AutoSize = True
        Me.optBM.Location = New System.Drawing.Point(100, 140)
        Me.optBM.Name = "optBM"
        Me.optBM.Size = New System.Drawing.Size(14, 13)
        Me.optBM.TabIndex = 84
        Me.optBM.UseVisualStyleBackColor = True
        '
        'optMM
        '
        Me.optMM.AutoSize = True
        Me.optMM.Location = New System.Drawing.Point(100, 90)
        Me.optMM.Name = "optMM"
        Me.optMM.Size = New System.Drawing.Size(14, 13)
        Me.optMM.TabIndex = 83
        Me.optMM.UseVisualStyleBackColor = True
        '
        'optBL
        '
        Me.optBL.AutoSize = True
        Me.optBL.Location = New System.Drawing.Point(40, 140)
        Me.optBL.Name = "optBL"
        Me.optBL.Size = New System.Drawing.Size(14, 13)
        Me.optBL.TabIndex = 82
        Me.optBL.UseVisualStyleBackColor = True
        '
        'optML
        '
        Me.optML.AutoSize = True
        Me.optML.Location = New System.Drawing.Point(40, 90)
        Me.optML.Name = "optML"
        Me.optML.Size = New System.Drawing.Size(14, 13)
        Me.optML.TabIndex = 81
        Me.optML.UseVisualStyleBackColor = True
        '
        'optTR
        '
        Me.optTR.AutoSize = True
        Me.optTR.Location = New System.Drawing.Point(160, 40)
        Me.optTR.Name = "optTR"
        Me.optTR.Size = New System.Drawing.Size(14, 13)
        Me.optTR.TabIndex = 80
        Me.optTR.UseVisualStyleBackColor = True
        '
        'optTM
        '
        Me.optTM.AutoSize = True
        Me.optTM.Location = New System.Drawing.Point(100, 40)
        Me.optTM.Name = "optTM"
        Me.optTM.Size = New System.Drawing.Size(14, 13)
        Me.optTM.TabIndex = 79
        Me.optTM.UseVisualStyleBackColor = True
        '
        'optTL
        '
        Me.optTL.AutoSize = True
        Me.optTL.Location = New System.Drawing.Point(40, 40)
        Me.optTL.Name = "optTL"
        Me.optTL.Size = New System.Drawing.Size(14, 13)
        Me.optTL.TabIndex = 78
        Me.optTL.UseVisualStyleBackColor = True
        '
        'gpAxis
        '
        Me.gpAxis.Controls.Add(Me.cmdXDir)
        Me.gpAxis.Controls.Add(Me.cmdYDir)
        Me.gpAxis.Controls.Add(Me.Label2)
        Me.gpAxis.Controls.Add(Me.Label1)
        Me.gpAxis.Location = New System.Drawing.Point(11, 217)
        Me.gpAxis.Name = "gpAxis"
        Me.gpAxis.Size = New System.Drawing.Size(242, 92)
        Me.gpAxis.TabIndex = 79
        Me.gpAxis.TabStop = False
        Me.gpAxis.Tag = "_1080_102"
        Me.gpAxis.Text = "Achsrichtung"
        '
        'cmdXDir
        '
        Me.cmdXDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdXDir.Location = New System.Drawing.Point(159, 19)
        Me.cmdXDir.Name = "cmdXDir"
        Me.cmdXDir.Size = New System.Drawing.Size(50, 50)
        Me.cmdXDir.TabIndex = 3
        Me.cmdXDir.UseVisualStyleBackColor = True
        '
        'cmdYDir
        '
        Me.cmdYDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdYDir.Location = New System.Drawing.Point(48, 19)
        Me.cmdYDir.Name = "cmdYDir"
        Me.cmdYDir.Size = New System.Drawing.Size(50, 50)
        Me.cmdYDir.TabIndex = 2
        Me.cmdYDir.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(125, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "X+"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Y+"
        '
        'Spec_Origin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gpAxis)
        Me.Controls.Add(Me.grpOrigin)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "Spec_Origin"
        Me.Size = New System.Drawing.Size(265, 350)
        Me.grpOrigin.ResumeLayout(False)
        Me.grpOrigin.PerformLayout()
        Me.gpAxis.ResumeLayout(False)
        Me.gpAxis.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents grpOrigin As System.Windows.Forms.GroupBox
    Friend WithEvents optMR As System.Windows.Forms.RadioButton
    Friend WithEvents optBR As System.Windows.Forms.RadioButton
    Friend WithEvents optBM As System.Windows.Forms.RadioButton
    Friend WithEvents optMM As System.Windows.Forms.RadioButton
    Friend WithEvents optBL As System.Windows.Forms.RadioButton
    Friend WithEvents optML As System.Windows.Forms.RadioButton
    Friend WithEvents optTR As System.Windows.Forms.RadioButton
    Friend WithEvents optTM As System.Windows.Forms.RadioButton
    Friend WithEvents optTL As System.Windows.Forms.RadioButton
    Friend WithEvents gpAxis As System.Windows.Forms.GroupBox
    Friend WithEvents cmdXDir As System.Windows.Forms.Button
    Friend WithEvents cmdYDir As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optFREEPOS As System.Windows.Forms.RadioButton

End Class
