''' <summary>
''' Settings dialog for a Messer DIN import that keeps the minimum torch distance, maximum CC
''' thickness, absolute or relative coordinates, and the reset-CC flag under a current-user registry
''' subkey. The subkey name ends with MyImportType, so Init must run before the form is shown: it
''' sets the import type and loads any stored values into the controls. OK writes the controls back
''' to the registry and hides the form, while Cancel only hides it. The form is hidden rather than
''' closed in both cases. The text boxes are re-parsed and rewritten when they validate.
''' </summary>
Public Class ImportSettings_Messer

    Private DecSeparator As Char
    Private MinTorchDist As Integer = 0
    Private MyImportType As String = ""
    Private MaxCCThickness As Single = 20
    Private WithEvent As Boolean = True

    Public Sub New()

        On Error GoTo ErrorHandler
        InitializeComponent()

        Dim MyNum As Single
        MyNum = 0.5
        ' Mid takes the second character of 0.5 as text, which is the current culture's decimal
        ' separator, e.g. "," when the number formats as "0,5".
        DecSeparator = Mid(MyNum.ToString, 2, 1)

        Exit Sub
ErrorHandler:
        ' Resume Next continues with the statement after the one that failed, once the error is
        ' reported.
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub Init(ByVal ImportType As String)
        On Error GoTo ErrorHandler
        Translate_Childform(Me)
        MyImportType = ImportType
        LoadSetting()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Cutout_Properties_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo ErrorHandler

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        On Error GoTo ErrorHandler
        SaveSettings()
        Visible = False

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        On Error GoTo ErrorHandler
        Visible = False

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)

        Try
            Dim rk As Microsoft.Win32.RegistryKey
            ' CreateSubKey opens the key or creates it, so saving also works the first time.
            rk = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\Messer_DIN" & MyImportType)

            ' Values are parsed again from the text boxes rather than taken from the fields, so
            ' the stored numbers match what the boxes show.
            rk.SetValue("MinTorchDist", getIVal(txtMidDist.Text, 0))
            rk.SetValue("MaxCCThickness", getSVal(txtCCThick.Text, 0))

            rk.SetValue("AbsoluteCoordinates", opt_Absolut.Checked)
            rk.SetValue("ResetCC", chkResetCC.Checked)

            rk.Flush()
            rk.Close()
            rk.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)

        Try

            Dim rk As Microsoft.Win32.RegistryKey
            rk = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\Messer_DIN" & MyImportType)
            ' With no stored key, the controls keep their designer values.
            If rk Is Nothing Then Exit Sub

            ' A missing value reads as 0, not the field's initial 20.
            MinTorchDist = rk.GetValue("MinTorchDist", 0)
            MaxCCThickness = rk.GetValue("MaxCCThickness", 0)

            opt_Absolut.Checked = rk.GetValue("AbsoluteCoordinates", True)
            chkResetCC.Checked = rk.GetValue("ResetCC", True)

            txtMidDist.Text = MinTorchDist.ToString
            txtCCThick.Text = MaxCCThickness.ToString

            rk.Close()
            rk.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtMidDist_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMidDist.Validating
        On Error GoTo ErrorHandler
        MinTorchDist = getIVal(sender.text, 0)
        sender.text = MinTorchDist.ToString

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub txtCCThick_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCCThick.Validating
        On Error GoTo ErrorHandler
        ' The default passed here is 20, while saving passes 0.
        MaxCCThickness = getSVal(sender.text, 20)
        sender.text = MaxCCThickness.ToString

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub opt_Absolut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_Absolut.CheckedChanged
        ' Setting the other button's Checked raises its CheckedChanged handler, so WithEvent is
        ' cleared first to stop the two handlers triggering each other.
        If WithEvent = True Then
            WithEvent = False
            opt_Relative.Checked = Not opt_Absolut.Checked
            WithEvent = True
        End If
    End Sub

    Private Sub opt_Relative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_Relative.CheckedChanged
        If WithEvent = True Then
            WithEvent = False
            opt_Absolut.Checked = Not opt_Relative.Checked
            WithEvent = True
        End If
    End Sub
End Class
