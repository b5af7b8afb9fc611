<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PPC_General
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
        Me.txtRotSpeed = New System.Windows.Forms.TextBox
        Me.lblRotSpeed = New System.Windows.Forms.Label
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblToolnumber = New System.Windows.Forms.Label
        Me.Module_SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.txtPlate_X = New System.Windows.Forms.TextBox
        Me.lblPlate_X = New System.Windows.Forms.Label
        Me.lblPlate_Y = New System.Windows.Forms.Label
        Me.txtPlate_Z = New System.Windows.Forms.TextBox
        Me.lblPlate_Z = New System.Windows.Forms.Label
        Me.txtPlate_Y = New System.Windows.Forms.TextBox
        Me.txtToolnumber = New System.Windows.Forms.TextBox
        Me.txtTool_Angle = New System.Windows.Forms.TextBox
        Me.lblTool_Angle = New System.Windows.Forms.Label
        Me.chkFile_Split = New System.Windows.Forms.CheckBox
        Me.txtFile_Split = New System.Windows.Forms.TextBox
        Me.txtThick_Succerplate = New System.Windows.Forms.TextBox
        Me.lblThick_Succerplate = New System.Windows.Forms.Label
        Me.txtOrigin_Y = New System.Windows.Forms.TextBox
        Me.lblOrigin_Y = New System.Windows.Forms.Label
        Me.txtOrigin_X = New System.Windows.Forms.TextBox
        Me.lblOrigin_X = New System.Windows.Forms.Label
        Me.txtThick_Mountingplate = New System.Windows.Forms.TextBox
        Me.lblThick_Mountingplate = New System.Windows.Forms.Label
        Me.txtFeed_XY = New System.Windows.Forms.TextBox
        Me.lblFeed_XY = New System.Windows.Forms.Label
        Me.txtRetract = New System.Windows.Forms.TextBox
        Me.lblRetract = New System.Windows.Forms.Label
        Me.lblRapidmoveheight = New System.Windows.Forms.Label
        Me.txtRapidmoveheight = New System.Windows.Forms.TextBox
        Me.TxtScaling = New System.Windows.Forms.TextBox
        Me.lblScaling = New System.Windows.Forms.Label
        Me.cmdDirection_Z = New System.Windows.Forms.Button
        Me.lblDirection_Z = New System.Windows.Forms.Label
        Me.Radio_NoWrite_ZVal = New System.Windows.Forms.RadioButton
        Me.Radio_YesWrite_ZVal = New System.Windows.Forms.RadioButton
        Me.lblWrite_ZVal = New System.Windows.Forms.Label
        Me.txtEnd_Cut = New System.Windows.Forms.TextBox
        Me.lblEnd_Cut = New System.Windows.Forms.Label
        Me.txtStart_Cut = New System.Windows.Forms.TextBox
        Me.lblStart_Cut = New System.Windows.Forms.Label
        Me.txtEnd_Rapid = New System.Windows.Forms.TextBox
        Me.lblEnd_Rapid = New System.Windows.Forms.Label
        Me.txtStart_Rapid = New System.Windows.Forms.TextBox
        Me.lblStart_Rapid = New System.Windows.Forms.Label
        Me.txtLeadinlength = New System.Windows.Forms.TextBox
        Me.lblLeadinlength = New System.Windows.Forms.Label
        Me.txtQuantity = New System.Windows.Forms.TextBox
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.txtOffset_BY = New System.Windows.Forms.TextBox
        Me.lblOffset_BY = New System.Windows.Forms.Label
        Me.txtOffset_BX = New System.Windows.Forms.TextBox
        Me.lblOffset_BX = New System.Windows.Forms.Label
        Me.txtMillstepdepth = New System.Windows.Forms.TextBox
        Me.lblMillstepdepth = New System.Windows.Forms.Label
        Me.txtFeed_Z = New System.Windows.Forms.TextBox
        Me.lblFeed_Z = New System.Windows.Forms.Label
        Me.chkCoolLine = New System.Windows.Forms.CheckBox
        Me.txtProgramNumber = New System.Windows.Forms.TextBox
        Me.lblProgramNumber = New System.Windows.Forms.Label
        Me.txtTechnoTable = New System.Windows.Forms.TextBox
        Me.lblTechnoTable = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtRotSpeed
        '
        Me.txtRotSpeed.Location = New System.Drawing.Point(132, 28)
        Me.txtRotSpeed.Name = "txtRotSpeed"
        Me.txtRotSpeed.Size = New System.Drawing.Size(115, 20)
        Me.txtRotSpeed.TabIndex = 55
        Me.txtRotSpeed.Text = "12000"
        Me.txtRotSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRotSpeed
        '
        Me.lblRotSpeed.AutoSize = True
        Me.lblRotSpeed.Location = New System.Drawing.Point(3, 30)
        Me.lblRotSpeed.Name = "lblRotSpeed"
        Me.lblRotSpeed.Size = New System.Drawing.Size(90, 13)
        Me.lblRotSpeed.TabIndex = 54
        Me.lblRotSpeed.Tag = "_1080_208"
        Me.lblRotSpeed.Text = "Drehzahl (U/min):"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(132, 813)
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
        Me.cmdCancel.Location = New System.Drawing.Point(3, 813)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(115, 28)
        Me.cmdCancel.TabIndex = 52
        Me.cmdCancel.Tag = "_2000_101"
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblToolnumber
        '
        Me.lblToolnumber.AutoSize = True
        Me.lblToolnumber.Location = New System.Drawing.Point(3, 5)
        Me.lblToolnumber.Name = "lblToolnumber"
        Me.lblToolnumber.Size = New System.Drawing.Size(96, 13)
        Me.lblToolnumber.TabIndex = 48
        Me.lblToolnumber.Tag = "_1080_201"
        Me.lblToolnumber.Text = "Werkzeugnummer:"
        '
        'Module_SaveDialog
        '
        Me.Module_SaveDialog.DefaultExt = "xxl"
        Me.Module_SaveDialog.Title = "Ausgabe Morbidelli-Datei"
        '
        'txtPlate_X
        '
        Me.txtPlate_X.Location = New System.Drawing.Point(132, 177)
        Me.txtPlate_X.Name = "txtPlate_X"
        Me.txtPlate_X.Size = New System.Drawing.Size(115, 20)
        Me.txtPlate_X.TabIndex = 61
        Me.txtPlate_X.Text = "1000"
        Me.txtPlate_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPlate_X
        '
        Me.lblPlate_X.AutoSize = True
        Me.lblPlate_X.Location = New System.Drawing.Point(3, 179)
        Me.lblPlate_X.Name = "lblPlate_X"
        Me.lblPlate_X.Size = New System.Drawing.Size(72, 13)
        Me.lblPlate_X.TabIndex = 60
        Me.lblPlate_X.Tag = "_1080_202"
        Me.lblPlate_X.Text = "Platte X (mm):"
        '
        'lblPlate_Y
        '
        Me.lblPlate_Y.AutoSize = True
        Me.lblPlate_Y.Location = New System.Drawing.Point(3, 204)
        Me.lblPlate_Y.Name = "lblPlate_Y"
        Me.lblPlate_Y.Size = New System.Drawing.Size(72, 13)
        Me.lblPlate_Y.TabIndex = 62
        Me.lblPlate_Y.Tag = "_1080_203"
        Me.lblPlate_Y.Text = "Platte Y (mm):"
        '
        'txtPlate_Z
        '
        Me.txtPlate_Z.Location = New System.Drawing.Point(132, 227)
        Me.txtPlate_Z.Name = "txtPlate_Z"
        Me.txtPlate_Z.Size = New System.Drawing.Size(115, 20)
        Me.txtPlate_Z.TabIndex = 65
        Me.txtPlate_Z.Text = "19"
        Me.txtPlate_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPlate_Z
        '
        Me.lblPlate_Z.AutoSize = True
        Me.lblPlate_Z.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPlate_Z.Location = New System.Drawing.Point(3, 229)
        Me.lblPlate_Z.Name = "lblPlate_Z"
        Me.lblPlate_Z.Size = New System.Drawing.Size(72, 13)
        Me.lblPlate_Z.TabIndex = 64
        Me.lblPlate_Z.Tag = "_1080_204"
        Me.lblPlate_Z.Text = "Platte Z (mm):"
        '
        'txtPlate_Y
        '
        Me.txtPlate_Y.Location = New System.Drawing.Point(132, 202)
        Me.txtPlate_Y.Name = "txtPlate_Y"
        Me.txtPlate_Y.Size = New System.Drawing.Size(115, 20)
        Me.txtPlate_Y.TabIndex = 63
        Me.txtPlate_Y.Text = "1000"
        Me.txtPlate_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtToolnumber
        '
        Me.txtToolnumber.Location = New System.Drawing.Point(132, 3)
        Me.txtToolnumber.Name = "txtToolnumber"
        Me.txtToolnumber.Size = New System.Drawing.Size(115, 20)
        Me.txtToolnumber.TabIndex = 49
        Me.txtToolnumber.Text = "1"
        Me.txtToolnumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTool_Angle
        '
        Me.txtTool_Angle.Location = New System.Drawing.Point(132, 253)
        Me.txtTool_Angle.Name = "txtTool_Angle"
        Me.txtTool_Angle.Size = New System.Drawing.Size(115, 20)
        Me.txtTool_Angle.TabIndex = 73
        Me.txtTool_Angle.Text = "60"
        Me.txtTool_Angle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTool_Angle
        '
        Me.lblTool_Angle.AutoSize = True
        Me.lblTool_Angle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTool_Angle.Location = New System.Drawing.Point(3, 255)
        Me.lblTool_Angle.Name = "lblTool_Angle"
        Me.lblTool_Angle.Size = New System.Drawing.Size(78, 13)
        Me.lblTool_Angle.TabIndex = 72
        Me.lblTool_Angle.Tag = "_1080_206"
        Me.lblTool_Angle.Text = "Fräser(Winkel):"
        '
        'chkFile_Split
        '
        Me.chkFile_Split.AutoSize = True
        Me.chkFile_Split.Location = New System.Drawing.Point(6, 282)
        Me.chkFile_Split.Name = "chkFile_Split"
        Me.chkFile_Split.Size = New System.Drawing.Size(149, 17)
        Me.chkFile_Split.TabIndex = 74
        Me.chkFile_Split.Tag = "_1080_207"
        Me.chkFile_Split.Text = "Dateisplit (Anz. Elemente):"
        Me.chkFile_Split.UseVisualStyleBackColor = True
        '
        'txtFile_Split
        '
        Me.txtFile_Split.Location = New System.Drawing.Point(161, 279)
        Me.txtFile_Split.Name = "txtFile_Split"
        Me.txtFile_Split.Size = New System.Drawing.Size(86, 20)
        Me.txtFile_Split.TabIndex = 75
        Me.txtFile_Split.Text = "50000"
        Me.txtFile_Split.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtThick_Succerplate
        '
        Me.txtThick_Succerplate.Location = New System.Drawing.Point(132, 102)
        Me.txtThick_Succerplate.Name = "txtThick_Succerplate"
        Me.txtThick_Succerplate.Size = New System.Drawing.Size(115, 20)
        Me.txtThick_Succerplate.TabIndex = 81
        Me.txtThick_Succerplate.Text = "0"
        Me.txtThick_Succerplate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThick_Succerplate
        '
        Me.lblThick_Succerplate.AutoSize = True
        Me.lblThick_Succerplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThick_Succerplate.Location = New System.Drawing.Point(3, 104)
        Me.lblThick_Succerplate.Name = "lblThick_Succerplate"
        Me.lblThick_Succerplate.Size = New System.Drawing.Size(126, 13)
        Me.lblThick_Succerplate.TabIndex = 80
        Me.lblThick_Succerplate.Tag = "_1080_211"
        Me.lblThick_Succerplate.Text = "Dicke Saugerplatte (mm):"
        '
        'txtOrigin_Y
        '
        Me.txtOrigin_Y.Location = New System.Drawing.Point(132, 77)
        Me.txtOrigin_Y.Name = "txtOrigin_Y"
        Me.txtOrigin_Y.Size = New System.Drawing.Size(115, 20)
        Me.txtOrigin_Y.TabIndex = 79
        Me.txtOrigin_Y.Text = "0"
        Me.txtOrigin_Y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOrigin_Y
        '
        Me.lblOrigin_Y.AutoSize = True
        Me.lblOrigin_Y.Location = New System.Drawing.Point(3, 79)
        Me.lblOrigin_Y.Name = "lblOrigin_Y"
        Me.lblOrigin_Y.Size = New System.Drawing.Size(90, 13)
        Me.lblOrigin_Y.TabIndex = 78
        Me.lblOrigin_Y.Tag = "_1080_210"
        Me.lblOrigin_Y.Text = "Nullpunkt Y (mm):"
        '
        'txtOrigin_X
        '
        Me.txtOrigin_X.Location = New System.Drawing.Point(132, 52)
        Me.txtOrigin_X.Name = "txtOrigin_X"
        Me.txtOrigin_X.Size = New System.Drawing.Size(115, 20)
        Me.txtOrigin_X.TabIndex = 77
        Me.txtOrigin_X.Text = "0"
        Me.txtOrigin_X.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOrigin_X
        '
        Me.lblOrigin_X.AutoSize = True
        Me.lblOrigin_X.Location = New System.Drawing.Point(3, 54)
        Me.lblOrigin_X.Name = "lblOrigin_X"
        Me.lblOrigin_X.Size = New System.Drawing.Size(90, 13)
        Me.lblOrigin_X.TabIndex = 76
        Me.lblOrigin_X.Tag = "_1080_209"
        Me.lblOrigin_X.Text = "Nullpunkt X (mm):"
        '
        'txtThick_Mountingplate
        '
        Me.txtThick_Mountingplate.Location = New System.Drawing.Point(132, 128)
        Me.txtThick_Mountingplate.Name = "txtThick_Mountingplate"
        Me.txtThick_Mountingplate.Size = New System.Drawing.Size(115, 20)
        Me.txtThick_Mountingplate.TabIndex = 83
        Me.txtThick_Mountingplate.Text = "0"
        Me.txtThick_Mountingplate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThick_Mountingplate
        '
        Me.lblThick_Mountingplate.AutoSize = True
        Me.lblThick_Mountingplate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblThick_Mountingplate.Location = New System.Drawing.Point(3, 130)
        Me.lblThick_Mountingplate.Name = "lblThick_Mountingplate"
        Me.lblThick_Mountingplate.Size = New System.Drawing.Size(110, 13)
        Me.lblThick_Mountingplate.TabIndex = 82
        Me.lblThick_Mountingplate.Tag = "_1080_212"
        Me.lblThick_Mountingplate.Text = "Dicke Unterbau (mm):"
        '
        'txtFeed_XY
        '
        Me.txtFeed_XY.Location = New System.Drawing.Point(132, 154)
        Me.txtFeed_XY.Name = "txtFeed_XY"
        Me.txtFeed_XY.Size = New System.Drawing.Size(115, 20)
        Me.txtFeed_XY.TabIndex = 85
        Me.txtFeed_XY.Text = "0"
        Me.txtFeed_XY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFeed_XY
        '
        Me.lblFeed_XY.AutoSize = True
        Me.lblFeed_XY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFeed_XY.Location = New System.Drawing.Point(3, 156)
        Me.lblFeed_XY.Name = "lblFeed_XY"
        Me.lblFeed_XY.Size = New System.Drawing.Size(101, 13)
        Me.lblFeed_XY.TabIndex = 84
        Me.lblFeed_XY.Tag = "_1080_213"
        Me.lblFeed_XY.Text = "Vorschub (mm/min):"
        '
        'txtRetract
        '
        Me.txtRetract.Location = New System.Drawing.Point(132, 300)
        Me.txtRetract.Name = "txtRetract"
        Me.txtRetract.Size = New System.Drawing.Size(115, 20)
        Me.txtRetract.TabIndex = 87
        Me.txtRetract.Text = "1"
        Me.txtRetract.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRetract
        '
        Me.lblRetract.AutoSize = True
        Me.lblRetract.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRetract.Location = New System.Drawing.Point(3, 302)
        Me.lblRetract.Name = "lblRetract"
        Me.lblRetract.Size = New System.Drawing.Size(78, 13)
        Me.lblRetract.TabIndex = 86
        Me.lblRetract.Tag = "_1080_205"
        Me.lblRetract.Text = "Freifahren (0-4)"
        '
        'lblRapidmoveheight
        '
        Me.lblRapidmoveheight.AutoSize = True
        Me.lblRapidmoveheight.Location = New System.Drawing.Point(3, 325)
        Me.lblRapidmoveheight.Name = "lblRapidmoveheight"
        Me.lblRapidmoveheight.Size = New System.Drawing.Size(75, 13)
        Me.lblRapidmoveheight.TabIndex = 89
        Me.lblRapidmoveheight.Tag = "_1080_215"
        Me.lblRapidmoveheight.Text = "Überfahrhöhe:"
        Me.lblRapidmoveheight.Visible = False
        '
        'txtRapidmoveheight
        '
        Me.txtRapidmoveheight.Location = New System.Drawing.Point(132, 322)
        Me.txtRapidmoveheight.Name = "txtRapidmoveheight"
        Me.txtRapidmoveheight.Size = New System.Drawing.Size(115, 20)
        Me.txtRapidmoveheight.TabIndex = 88
        Me.txtRapidmoveheight.Text = "20"
        Me.txtRapidmoveheight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRapidmoveheight.Visible = False
        '
        'TxtScaling
        '
        Me.TxtScaling.Location = New System.Drawing.Point(132, 472)
        Me.TxtScaling.Name = "TxtScaling"
        Me.TxtScaling.Size = New System.Drawing.Size(115, 20)
        Me.TxtScaling.TabIndex = 104
        Me.TxtScaling.Text = "1"
        Me.TxtScaling.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtScaling.Visible = False
        '
        'lblScaling
        '
        Me.lblScaling.AutoSize = True
        Me.lblScaling.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScaling.Location = New System.Drawing.Point(3, 474)
        Me.lblScaling.Name = "lblScaling"
        Me.lblScaling.Size = New System.Drawing.Size(60, 13)
        Me.lblScaling.TabIndex = 103
        Me.lblScaling.Tag = "_1080_223"
        Me.lblScaling.Text = "Skalierung:"
        Me.lblScaling.Visible = False
        '
        'cmdDirection_Z
        '
        Me.cmdDirection_Z.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdDirection_Z.Location = New System.Drawing.Point(129, 498)
        Me.cmdDirection_Z.Name = "cmdDirection_Z"
        Me.cmdDirection_Z.Size = New System.Drawing.Size(50, 50)
        Me.cmdDirection_Z.TabIndex = 102
        Me.cmdDirection_Z.UseVisualStyleBackColor = True
        Me.cmdDirection_Z.Visible = False
        '
        'lblDirection_Z
        '
        Me.lblDirection_Z.AutoSize = True
        Me.lblDirection_Z.Location = New System.Drawing.Point(95, 517)
        Me.lblDirection_Z.Name = "lblDirection_Z"
        Me.lblDirection_Z.Size = New System.Drawing.Size(20, 13)
        Me.lblDirection_Z.TabIndex = 101
        Me.lblDirection_Z.Text = "Z+"
        Me.lblDirection_Z.Visible = False
        '
        'Radio_NoWrite_ZVal
        '
        Me.Radio_NoWrite_ZVal.AutoSize = True
        Me.Radio_NoWrite_ZVal.Checked = True
        Me.Radio_NoWrite_ZVal.Location = New System.Drawing.Point(190, 451)
        Me.Radio_NoWrite_ZVal.Name = "Radio_NoWrite_ZVal"
        Me.Radio_NoWrite_ZVal.Size = New System.Drawing.Size(47, 17)
        Me.Radio_NoWrite_ZVal.TabIndex = 100
        Me.Radio_NoWrite_ZVal.TabStop = True
        Me.Radio_NoWrite_ZVal.Tag = "_1080_222"
        Me.Radio_NoWrite_ZVal.Text = "Nein"
        Me.Radio_NoWrite_ZVal.UseVisualStyleBackColor = True
        '
        'Radio_YesWrite_ZVal
        '
        Me.Radio_YesWrite_ZVal.AutoSize = True
        Me.Radio_YesWrite_ZVal.Location = New System.Drawing.Point(132, 449)
        Me.Radio_YesWrite_ZVal.Name = "Radio_YesWrite_ZVal"
        Me.Radio_YesWrite_ZVal.Size = New System.Drawing.Size(36, 17)
        Me.Radio_YesWrite_ZVal.TabIndex = 99
        Me.Radio_YesWrite_ZVal.Tag = "_1080_221"
        Me.Radio_YesWrite_ZVal.Text = "Ja"
        Me.Radio_YesWrite_ZVal.UseVisualStyleBackColor = True
        '
        'lblWrite_ZVal
        '
        Me.lblWrite_ZVal.AutoSize = True
        Me.lblWrite_ZVal.Location = New System.Drawing.Point(3, 451)
        Me.lblWrite_ZVal.Name = "lblWrite_ZVal"
        Me.lblWrite_ZVal.Size = New System.Drawing.Size(94, 13)
        Me.lblWrite_ZVal.TabIndex = 98
        Me.lblWrite_ZVal.Tag = "_1080_220"
        Me.lblWrite_ZVal.Text = "Ausgabe Z-Werte:"
        '
        'txtEnd_Cut
        '
        Me.txtEnd_Cut.Location = New System.Drawing.Point(132, 423)
        Me.txtEnd_Cut.Name = "txtEnd_Cut"
        Me.txtEnd_Cut.Size = New System.Drawing.Size(115, 20)
        Me.txtEnd_Cut.TabIndex = 97
        Me.txtEnd_Cut.Text = "M08"
        Me.txtEnd_Cut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEnd_Cut
        '
        Me.lblEnd_Cut.AutoSize = True
        Me.lblEnd_Cut.Location = New System.Drawing.Point(3, 426)
        Me.lblEnd_Cut.Name = "lblEnd_Cut"
        Me.lblEnd_Cut.Size = New System.Drawing.Size(69, 13)
        Me.lblEnd_Cut.TabIndex = 96
        Me.lblEnd_Cut.Tag = "_1080_219"
        Me.lblEnd_Cut.Text = "Ende Kontur:"
        '
        'txtStart_Cut
        '
        Me.txtStart_Cut.Location = New System.Drawing.Point(132, 397)
        Me.txtStart_Cut.Name = "txtStart_Cut"
        Me.txtStart_Cut.Size = New System.Drawing.Size(115, 20)
        Me.txtStart_Cut.TabIndex = 95
        Me.txtStart_Cut.Text = "M07"
        Me.txtStart_Cut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStart_Cut
        '
        Me.lblStart_Cut.AutoSize = True
        Me.lblStart_Cut.Location = New System.Drawing.Point(3, 400)
        Me.lblStart_Cut.Name = "lblStart_Cut"
        Me.lblStart_Cut.Size = New System.Drawing.Size(66, 13)
        Me.lblStart_Cut.TabIndex = 94
        Me.lblStart_Cut.Tag = "_1080_218"
        Me.lblStart_Cut.Text = "Start Kontur:"
        '
        'txtEnd_Rapid
        '
        Me.txtEnd_Rapid.Location = New System.Drawing.Point(132, 371)
        Me.txtEnd_Rapid.Name = "txtEnd_Rapid"
        Me.txtEnd_Rapid.Size = New System.Drawing.Size(115, 20)
        Me.txtEnd_Rapid.TabIndex = 93
        Me.txtEnd_Rapid.Text = "M04"
        Me.txtEnd_Rapid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblEnd_Rapid
        '
        Me.lblEnd_Rapid.AutoSize = True
        Me.lblEnd_Rapid.Location = New System.Drawing.Point(3, 374)
        Me.lblEnd_Rapid.Name = "lblEnd_Rapid"
        Me.lblEnd_Rapid.Size = New System.Drawing.Size(73, 13)
        Me.lblEnd_Rapid.TabIndex = 92
        Me.lblEnd_Rapid.Tag = "_1080_217"
        Me.lblEnd_Rapid.Text = "Ende Eilgang:"
        '
        'txtStart_Rapid
        '
        Me.txtStart_Rapid.Location = New System.Drawing.Point(132, 345)
        Me.txtStart_Rapid.Name = "txtStart_Rapid"
        Me.txtStart_Rapid.Size = New System.Drawing.Size(115, 20)
        Me.txtStart_Rapid.TabIndex = 91
        Me.txtStart_Rapid.Text = "M03"
        Me.txtStart_Rapid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStart_Rapid
        '
        Me.lblStart_Rapid.AutoSize = True
        Me.lblStart_Rapid.Location = New System.Drawing.Point(3, 348)
        Me.lblStart_Rapid.Name = "lblStart_Rapid"
        Me.lblStart_Rapid.Size = New System.Drawing.Size(70, 13)
        Me.lblStart_Rapid.TabIndex = 90
        Me.lblStart_Rapid.Tag = "_1080_216"
        Me.lblStart_Rapid.Text = "Start Eilgang:"
        '
        'txtLeadinlength
        '
        Me.txtLeadinlength.Location = New System.Drawing.Point(132, 556)
        Me.txtLeadinlength.Name = "txtLeadinlength"
        Me.txtLeadinlength.Size = New System.Drawing.Size(115, 20)
        Me.txtLeadinlength.TabIndex = 106
        Me.txtLeadinlength.Text = "1"
        Me.txtLeadinlength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLeadinlength
        '
        Me.lblLeadinlength.AutoSize = True
        Me.lblLeadinlength.Location = New System.Drawing.Point(3, 558)
        Me.lblLeadinlength.Name = "lblLeadinlength"
        Me.lblLeadinlength.Size = New System.Drawing.Size(105, 13)
        Me.lblLeadinlength.TabIndex = 105
        Me.lblLeadinlength.Tag = "_1080_224"
        Me.lblLeadinlength.Text = "Anschnittlänge (mm):"
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(132, 631)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(115, 20)
        Me.txtQuantity.TabIndex = 112
        Me.txtQuantity.Text = "100"
        Me.txtQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoSize = True
        Me.lblQuantity.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQuantity.Location = New System.Drawing.Point(3, 633)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(73, 13)
        Me.lblQuantity.TabIndex = 111
        Me.lblQuantity.Tag = "_1080_227"
        Me.lblQuantity.Text = "Anzahl (Stck):"
        '
        'txtOffset_BY
        '
        Me.txtOffset_BY.Location = New System.Drawing.Point(132, 606)
        Me.txtOffset_BY.Name = "txtOffset_BY"
        Me.txtOffset_BY.Size = New System.Drawing.Size(115, 20)
        Me.txtOffset_BY.TabIndex = 110
        Me.txtOffset_BY.Text = "450"
        Me.txtOffset_BY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOffset_BY
        '
        Me.lblOffset_BY.AutoSize = True
        Me.lblOffset_BY.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOffset_BY.Location = New System.Drawing.Point(3, 608)
        Me.lblOffset_BY.Name = "lblOffset_BY"
        Me.lblOffset_BY.Size = New System.Drawing.Size(84, 13)
        Me.lblOffset_BY.TabIndex = 109
        Me.lblOffset_BY.Tag = "_1080_226"
        Me.lblOffset_BY.Text = "Versatz BY (mm)"
        '
        'txtOffset_BX
        '
        Me.txtOffset_BX.Location = New System.Drawing.Point(132, 581)
        Me.txtOffset_BX.Name = "txtOffset_BX"
        Me.txtOffset_BX.Size = New System.Drawing.Size(115, 20)
        Me.txtOffset_BX.TabIndex = 108
        Me.txtOffset_BX.Text = "0"
        Me.txtOffset_BX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOffset_BX
        '
        Me.lblOffset_BX.AutoSize = True
        Me.lblOffset_BX.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOffset_BX.Location = New System.Drawing.Point(3, 583)
        Me.lblOffset_BX.Name = "lblOffset_BX"
        Me.lblOffset_BX.Size = New System.Drawing.Size(87, 13)
        Me.lblOffset_BX.TabIndex = 107
        Me.lblOffset_BX.Tag = "_1080_225"
        Me.lblOffset_BX.Text = "Versatz BX (mm):"
        '
        'txtMillstepdepth
        '
        Me.txtMillstepdepth.Location = New System.Drawing.Point(132, 681)
        Me.txtMillstepdepth.Name = "txtMillstepdepth"
        Me.txtMillstepdepth.Size = New System.Drawing.Size(115, 20)
        Me.txtMillstepdepth.TabIndex = 116
        Me.txtMillstepdepth.Text = "1000"
        Me.txtMillstepdepth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMillstepdepth
        '
        Me.lblMillstepdepth.AutoSize = True
        Me.lblMillstepdepth.Location = New System.Drawing.Point(3, 683)
        Me.lblMillstepdepth.Name = "lblMillstepdepth"
        Me.lblMillstepdepth.Size = New System.Drawing.Size(104, 13)
        Me.lblMillstepdepth.TabIndex = 115
        Me.lblMillstepdepth.Tag = "_1080_230"
        Me.lblMillstepdepth.Text = "Zustellung Max (mm)"
        '
        'txtFeed_Z
        '
        Me.txtFeed_Z.Location = New System.Drawing.Point(132, 656)
        Me.txtFeed_Z.Name = "txtFeed_Z"
        Me.txtFeed_Z.Size = New System.Drawing.Size(115, 20)
        Me.txtFeed_Z.TabIndex = 114
        Me.txtFeed_Z.Text = "30"
        Me.txtFeed_Z.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFeed_Z
        '
        Me.lblFeed_Z.AutoSize = True
        Me.lblFeed_Z.Location = New System.Drawing.Point(3, 658)
        Me.lblFeed_Z.Name = "lblFeed_Z"
        Me.lblFeed_Z.Size = New System.Drawing.Size(111, 13)
        Me.lblFeed_Z.TabIndex = 113
        Me.lblFeed_Z.Tag = "_1080_229"
        Me.lblFeed_Z.Text = "Vorschub Z (mm/min):"
        '
        'chkCoolLine
        '
        Me.chkCoolLine.AutoSize = True
        Me.chkCoolLine.Location = New System.Drawing.Point(6, 707)
        Me.chkCoolLine.Name = "chkCoolLine"
        Me.chkCoolLine.Size = New System.Drawing.Size(67, 17)
        Me.chkCoolLine.TabIndex = 117
        Me.chkCoolLine.Tag = "_1080_233"
        Me.chkCoolLine.Text = "CoolLine"
        Me.chkCoolLine.UseVisualStyleBackColor = True
        '
        'txtProgramNumber
        '
        Me.txtProgramNumber.Location = New System.Drawing.Point(132, 729)
        Me.txtProgramNumber.Name = "txtProgramNumber"
        Me.txtProgramNumber.Size = New System.Drawing.Size(115, 20)
        Me.txtProgramNumber.TabIndex = 119
        Me.txtProgramNumber.Text = "1000"
        Me.txtProgramNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblProgramNumber
        '
        Me.lblProgramNumber.AutoSize = True
        Me.lblProgramNumber.Location = New System.Drawing.Point(3, 732)
        Me.lblProgramNumber.Name = "lblProgramNumber"
        Me.lblProgramNumber.Size = New System.Drawing.Size(91, 13)
        Me.lblProgramNumber.TabIndex = 118
        Me.lblProgramNumber.Tag = "_1080_234"
        Me.lblProgramNumber.Text = "Programmnummer"
        '
        'txtTechnoTable
        '
        Me.txtTechnoTable.Location = New System.Drawing.Point(132, 755)
        Me.txtTechnoTable.Name = "txtTechnoTable"
        Me.txtTechnoTable.Size = New System.Drawing.Size(115, 20)
        Me.txtTechnoTable.TabIndex = 121
        Me.txtTechnoTable.Text = "SS020MD0-N2H0-10-2"
        Me.txtTechnoTable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTechnoTable
        '
        Me.lblTechnoTable.AutoSize = True
        Me.lblTechnoTable.Location = New System.Drawing.Point(3, 758)
        Me.lblTechnoTable.Name = "lblTechnoTable"
        Me.lblTechnoTable.Size = New System.Drawing.Size(77, 13)
        Me.lblTechnoTable.TabIndex = 120
        Me.lblTechnoTable.Tag = "_1080_235"
        Me.lblTechnoTable.Text = "Schneidtabelle"
        '
        'PPC_General
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtTechnoTable)
        Me.Controls.Add(Me.lblTechnoTable)
        Me.Controls.Add(Me.txtProgramNumber)
        Me.Controls.Add(Me.lblProgramNumber)
        Me.Controls.Add(Me.chkCoolLine)
        Me.Controls.Add(Me.txtMillstepdepth)
        Me.Controls.Add(Me.lblMillstepdepth)
        Me.Controls.Add(Me.txtFeed_Z)
        Me.Controls.Add(Me.lblFeed_Z)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.txtOffset_BY)
        Me.Controls.Add(Me.lblOffset_BY)
        Me.Controls.Add(Me.txtOffset_BX)
        Me.Controls.Add(Me.lblOffset_BX)
        Me.Controls.Add(Me.txtLeadinlength)
        Me.Controls.Add(Me.lblLeadinlength)
        Me.Controls.Add(Me.TxtScaling)
        Me.Controls.Add(Me.lblScaling)
        Me.Controls.Add(Me.cmdDirection_Z)
        Me.Controls.Add(Me.lblDirection_Z)
        Me.Controls.Add(Me.Radio_NoWrite_ZVal)
        Me.Controls.Add(Me.Radio_YesWrite_ZVal)
        Me.Controls.Add(Me.lblWrite_ZVal)
        Me.Controls.Add(Me.txtEnd_Cut)
        Me.Controls.Add(Me.lblEnd_Cut)
        Me.Controls.Add(Me.txtStart_Cut)
        Me.Controls.Add(Me.lblStart_Cut)
        Me.Controls.Add(Me.txtEnd_Rapid)
        Me.Controls.Add(Me.lblEnd_Rapid)
        Me.Controls.Add(Me.txtStart_Rapid)
        Me.Controls.Add(Me.lblStart_Rapid)
        Me.Controls.Add(Me.lblRapidmoveheight)
        Me.Controls.Add(Me.txtRapidmoveheight)
        Me.Controls.Add(Me.txtRetract)
        Me.Controls.Add(Me.lblRetract)
        Me.Controls.Add(Me.txtFeed_XY)
        Me.Controls.Add(Me.lblFeed_XY)
        Me.Controls.Add(Me.txtThick_Mountingplate)
        Me.Controls.Add(Me.lblThick_Mountingplate)
        Me.Controls.Add(Me.txtThick_Succerplate)
        Me.Controls.Add(Me.lblThick_Succerplate)
        Me.Controls.Add(Me.txtOrigin_Y)
        Me.Controls.Add(Me.lblOrigin_Y)
        Me.Controls.Add(Me.txtOrigin_X)
        Me.Controls.Add(Me.lblOrigin_X)
        Me.Controls.Add(Me.txtFile_Split)
        Me.Controls.Add(Me.chkFile_Split)
        Me.Controls.Add(Me.txtTool_Angle)
        Me.Controls.Add(Me.lblTool_Angle)
        Me.Controls.Add(Me.txtPlate_Z)
        Me.Controls.Add(Me.lblPlate_Z)
        Me.Controls.Add(Me.txtPlate_Y)
        Me.Controls.Add(Me.lblPlate_Y)
        Me.Controls.Add(Me.txtPlate_X)
        Me.Controls.Add(Me.lblPlate_X)
        Me.Controls.Add(Me.txtRotSpeed)
        Me.Controls.Add(Me.lblRotSpeed)
        Me.Controls.Add(Me.txtToolnumber)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblToolnumber)
        Me.Name = "PPC_General"
        Me.Size = New System.Drawing.Size(250, 845)
        Me.Tag = "_1080_209"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtRotSpeed As System.Windows.Forms.TextBox
    Friend WithEvents lblRotSpeed As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblToolnumber As System.Windows.Forms.Label
    Friend WithEvents Module_SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtPlate_X As System.Windows.Forms.TextBox
    Friend WithEvents lblPlate_X As System.Windows.Forms.Label
    Friend WithEvents lblPlate_Y As System.Windows.Forms.Label
    Friend WithEvents txtPlate_Z As System.Windows.Forms.TextBox
    Friend WithEvents lblPlate_Z As System.Windows.Forms.Label
    Friend WithEvents txtPlate_Y As System.Windows.Forms.TextBox
    Friend WithEvents txtToolnumber As System.Windows.Forms.TextBox
    Friend WithEvents txtTool_Angle As System.Windows.Forms.TextBox
    Friend WithEvents lblTool_Angle As System.Windows.Forms.Label
    Friend WithEvents chkFile_Split As System.Windows.Forms.CheckBox
    Friend WithEvents txtFile_Split As System.Windows.Forms.TextBox
    Friend WithEvents txtThick_Succerplate As System.Windows.Forms.TextBox
    Friend WithEvents lblThick_Succerplate As System.Windows.Forms.Label
    Friend WithEvents txtOrigin_Y As System.Windows.Forms.TextBox
    Friend WithEvents lblOrigin_Y As System.Windows.Forms.Label
    Friend WithEvents txtOrigin_X As System.Windows.Forms.TextBox
    Friend WithEvents lblOrigin_X As System.Windows.Forms.Label
    Friend WithEvents txtThick_Mountingplate As System.Windows.Forms.TextBox
    Friend WithEvents lblThick_Mountingplate As System.Windows.Forms.Label
    Friend WithEvents txtFeed_XY As System.Windows.Forms.TextBox
    Friend WithEvents lblFeed_XY As System.Windows.Forms.Label
    Friend WithEvents txtRetract As System.Windows.Forms.TextBox
    Friend WithEvents lblRetract As System.Windows.Forms.Label
    Friend WithEvents lblRapidmoveheight As System.Windows.Forms.Label
    Friend WithEvents txtRapidmoveheight As System.Windows.Forms.TextBox
    Friend WithEvents TxtScaling As System.Windows.Forms.TextBox
    Friend WithEvents lblScaling As System.Windows.Forms.Label
    Friend WithEvents cmdDirection_Z As System.Windows.Forms.Button
    Friend WithEvents lblDirection_Z As System.Windows.Forms.Label
    Friend WithEvents Radio_NoWrite_ZVal As System.Windows.Forms.RadioButton
    Friend WithEvents Radio_YesWrite_ZVal As System.Windows.Forms.RadioButton
    Friend WithEvents lblWrite_ZVal As System.Windows.Forms.Label
    Friend WithEvents txtEnd_Cut As System.Windows.Forms.TextBox
    Friend WithEvents lblEnd_Cut As System.Windows.Forms.Label
    Friend WithEvents txtStart_Cut As System.Windows.Forms.TextBox
    Friend WithEvents lblStart_Cut As System.Windows.Forms.Label
    Friend WithEvents txtEnd_Rapid As System.Windows.Forms.TextBox
    Friend WithEvents lblEnd_Rapid As System.Windows.Forms.Label
    Friend WithEvents txtStart_Rapid As System.Windows.Forms.TextBox
    Friend WithEvents lblStart_Rapid As System.Windows.Forms.Label
    Friend WithEvents txtLeadinlength As System.Windows.Forms.TextBox
    Friend WithEvents lblLeadinlength As System.Windows.Forms.Label
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents txtOffset_BY As System.Windows.Forms.TextBox
    Friend WithEvents lblOffset_BY As System.Windows.Forms.Label
    Friend WithEvents txtOffset_BX As System.Windows.Forms.TextBox
    Friend WithEvents lblOffset_BX As System.Windows.Forms.Label
    Friend WithEvents txtMillstepdepth As System.Windows.Forms.TextBox
    Friend WithEvents lblMillstepdepth As System.Windows.Forms.Label
    Friend WithEvents txtFeed_Z As System.Windows.Forms.TextBox
    Friend WithEvents lblFeed_Z As System.Windows.Forms.Label
    Friend WithEvents chkCoolLine As System.Windows.Forms.CheckBox
    Friend WithEvents txtProgramNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblProgramNumber As System.Windows.Forms.Label
    Friend WithEvents txtTechnoTable As System.Windows.Forms.TextBox
    Friend WithEvents lblTechnoTable As System.Windows.Forms.Label

End Class
