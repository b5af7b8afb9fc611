' A settings dialog for one import type. Init stores the type, fills the controls from a per-user
' registry key whose name ends in that type, then shows only the controls that type uses.
' Validating handlers turn text box entries into numbers and write the normalized number back.
' Paired option buttons are kept opposite through the shared WithEvent flag. OK writes every
' control back to the same key and hides the form, while Cancel only hides it, so Init must run
' first for both loading and saving to use the right key.
Imports System.Math
Imports Microsoft.Win32

Public Class ImportSettings_Essi
    ''' <summary>
    ''' Holds the culture's decimal separator, which the constructor derives.
    ''' </summary>
    Dim DecSeparator As Char
    Dim MinTorchDist As Integer = 0
    Dim MyImportType As String = ""
    Dim MaxCCThickness As Single = 20

    ''' <summary>
    ''' Re-entrancy guard shared by all option-pair handlers, so that mirroring one button does not
    ''' bounce back through its partner's handler.
    ''' </summary>
    Dim WithEvent As Boolean = True
    Dim NoHeightcontrolMinLength As Single = 0

    Public Sub New()
        MyBase.New()

        ' Any error is reported, and then Resume Next continues with the statement after the one
        ' that failed, so the constructor still finishes.
        On Error GoTo L0
        '
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Allgemeine Definitionen
        Dim TestNo As Single = 0.5
        ' Formats 0.5 with the current culture and takes its second character, so "0.5" yields '.'
        ' and "0,5" yields ','.
        DecSeparator = CType(Mid(TestNo.ToString, 2, 1), Char)

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub


    Public Sub Init(ByVal ImportType As String)
        On Error GoTo L0
        ' MyImportType has to be set before LoadSetting, because the registry key path is built
        ' from it.
        Translate_Childform(Me)
        MyImportType = ImportType
        LoadSetting()
        ' Every type-specific control is hidden first, and the Select below shows only what the
        ' given type needs; the minimum-length box stays hidden for all types but is still loaded
        ' and saved.
        GBThickness.Visible = False
        GBCoord2.Visible = False
        chkSortDrillToolsComplete.Visible = False
        chkSortDrilltoolsSequence.Visible = False

        lbl_MidTool.Visible = False
        txtMediToolDim.Visible = False

        txtNoHeightcontrolMinLength.Visible = False

        ' The type arrives as a string, so "6", "8" and "9" match text and not numbers.
        Select Case ImportType
            Case "6"  'ESSI Thermal-Cut
                lbl_MidTool.Visible = True
                txtMediToolDim.Visible = True
            Case "8"  'ESSI Plasma DXF
                chkSortDrillToolsComplete.Visible = True
                chkSortDrilltoolsSequence.Visible = True
                lbl_MidTool.Visible = True
                txtMediToolDim.Visible = True
            Case "9"
                GBThickness.Visible = True
                GBCoord2.Visible = True
                lbl_MidTool.Visible = True
                txtMediToolDim.Visible = True

            Case Else
                GBThickness.Visible = False
                GBCoord2.Visible = False
                chkSortDrillToolsComplete.Visible = False
                chkSortDrilltoolsSequence.Visible = False

                lbl_MidTool.Visible = False
                txtMediToolDim.Visible = False
        End Select

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub Cutout_Properties_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo L0


        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo L0
        Call SaveSettings()
        Visible = False

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo L0
        Visible = False

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Try
            ' CreateSubKey opens the key or creates it if it is absent, so with type "6" values go
            ' under RegFolder\ESAB_ESSI6; unparsable numeric text is saved as 0.
            Dim key As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\" & "ESAB_ESSI" + MyImportType)
            key.SetValue("MinTorchDist", Utils.getIVal(txtMinDist.Text, 0))
            key.SetValue("MaxCCThickness", Utils.getSVal(txtCCThick.Text, 0))
            key.SetValue("MaxSemiThickness", Utils.getSVal(txtMediToolDim.Text, 0))

            ' Booleans passed to SetValue are stored as the strings "True" or "False", which CBool
            ' in LoadSetting turns back into Boolean values.
            key.SetValue("AbsoluteCoordinates", opt_Absolut.Checked)
            key.SetValue("Coords_100", opt_Coord_100.Checked)
            key.SetValue("Thickness_100", opt_Thick_100.Checked)

            key.SetValue("ResetCC", chkResetCC.Checked)
            key.SetValue("SortDrillToolsComplete", chkSortDrillToolsComplete.Checked)
            key.SetValue("SortDrillToolsPartial", chkSortDrilltoolsSequence.Checked)

            key.SetValue("NoHeightcontrolMinLength", Utils.getSVal(txtNoHeightcontrolMinLength.Text, 0))

            ' Flushes pending writes before the key is closed and disposed.
            key.Flush()
            key.Close()

            key.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Try
            Dim key As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\" & "ESAB_ESSI" + MyImportType)
            ' When the key does not exist yet, nothing is read, and the designer defaults and
            ' field initializers stay in effect.
            If key Is Nothing Then Exit Sub

            MinTorchDist = CInt(key.GetValue("MinTorchDist", 0))
            ' The fallback of 20 matches the field initializer, so an empty key and a fresh form
            ' agree.
            MaxCCThickness = CType(key.GetValue("MaxCCThickness", 20), Single)

            txtMinDist.Text = MinTorchDist.ToString
            txtCCThick.Text = MaxCCThickness.ToString
            ' The Single was saved through SetValue, so it comes back as text and goes straight
            ' into the box, with "3" when the value is missing.
            txtMediToolDim.Text = key.GetValue("MaxSemiThickness", "3")

            opt_Absolut.Checked = CBool(key.GetValue("AbsoluteCoordinates", True))
            ' Each partner button is set explicitly to the opposite state, so the pair stays
            ' consistent whether or not the guarded handlers fire.
            opt_Relative.Checked = Not opt_Absolut.Checked

            opt_Coord_100.Checked = CBool(key.GetValue("Coords_100", True))
            opt_Coord_10.Checked = Not opt_Coord_100.Checked

            opt_Thick_100.Checked = CBool(key.GetValue("Thickness_100", True))
            opt_Thick_10.Checked = Not opt_Thick_100.Checked

            chkResetCC.Checked = CBool(key.GetValue("ResetCC", True))
            chkSortDrillToolsComplete.Checked = CBool(key.GetValue("SortDrillToolsComplete", False))
            chkSortDrilltoolsSequence.Checked = CBool(key.GetValue("SortDrillToolsPartial", False))

            ' A missing value defaults to 10 here, while the field starts at 0 and the validator
            ' falls back to 3.
            NoHeightcontrolMinLength = CType(key.GetValue("NoHeightcontrolMinLength", 10), Single)
            txtNoHeightcontrolMinLength.Text = NoHeightcontrolMinLength.ToString

            key.Close()
            key.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

    Private Sub txtMidDist_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinDist.Validating
        On Error GoTo L0
        ' sender is late-bound; text that cannot be read as an integer becomes 0, and the box is
        ' rewritten with the parsed value, so "abc" shows as "0".
        MinTorchDist = Utils.getIVal(sender.text, 0)
        sender.text = MinTorchDist.ToString

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtCCThick_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCCThick.Validating
        On Error GoTo L0
        ' An unparsable entry falls back to 20, which is the same default LoadSetting uses.
        MaxCCThickness = Utils.getSVal(sender.text, 20)
        sender.text = MaxCCThickness.ToString

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub opt_Absolut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Absolut.CheckedChanged
        ' The flag is cleared before the partner is changed, so the partner's CheckedChanged sees
        ' False and returns; it is then restored for the next user click.
        If WithEvent Then
            WithEvent = False
            opt_Relative.Checked = Not opt_Absolut.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub opt_Relative_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Relative.CheckedChanged
        If WithEvent Then
            WithEvent = False
            opt_Absolut.Checked = Not opt_Relative.Checked
            WithEvent = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and the next mirror each other in the same guarded way as the absolute and
    ''' relative pair.
    ''' </summary>
    Private Sub opt_Coord_10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If WithEvent Then
            WithEvent = False
            opt_Coord_100.Checked = Not opt_Coord_10.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub opt_Coord_100_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If WithEvent Then
            WithEvent = False
            opt_Coord_10.Checked = Not opt_Coord_100.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub opt_Thick_100_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Thick_100.CheckedChanged
        If WithEvent Then
            WithEvent = False
            opt_Thick_10.Checked = Not opt_Thick_100.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub opt_Thick_10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_Thick_10.CheckedChanged
        If WithEvent Then
            WithEvent = False
            opt_Thick_100.Checked = Not opt_Thick_10.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub txtMediToolDim_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMediToolDim.Validating
        On Error GoTo L0

        ' The entry is parsed as a Single with a fallback of 3, and the normalized text is written
        ' back.
        sender.text = Utils.getSVal(sender.text, 3).ToString

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtNoHeightcontrolMinLength_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNoHeightcontrolMinLength.Validating
        On Error GoTo L0
        ' This uses the same fallback of 3 as the tool-dimension box, although LoadSetting's
        ' default for this value is 10.
        sender.text = Utils.getSVal(sender.text, 3).ToString

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub
End Class
