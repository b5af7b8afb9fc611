' Runs up to four selected batch jobs over input files, either one file the user picked or every
' file in two folders whose extension fits that folder's filter, and can repeat this on a timer.
' cmdOk_Click sends each file through Utils.ReadGeoFile, then CallBatch once per combo box in
' order, then BackupFile, which renames the file when chkRename is set. Folder, filter and job
' choices sit in fields kept in step with the text boxes. They are restored by LoadSetting in the
' constructor and written to the current user's registry by SaveSettings when the form closes.
' TimerRepeat calls cmdOk_Click again, and that method switches the timer off for the run and back
' on afterwards.
Imports System.IO
Imports CAMView.Batches

Public Class SuperBatch

    ''' <summary>
    ''' Path used in single-file mode. It is filled by the file dialog in cmdFileOpen_Click and read
    ''' with OriFilter.
    ''' </summary>
    Private OriFile As String = ""
    Private TmpFile As String = ""
    ''' <summary>
    ''' Folder the single-file dialog opens in. It follows the last picked file.
    ''' </summary>
    Private DefaultSource As String = ""

    Private BatchJobs() As String

    ''' <summary>
    ''' Filter1/Filter2 and FileDir1/FileDir2 are the folder-mode settings for the two import
    ''' folders. They are kept equal to the text boxes by the double-click and TextChanged handlers,
    ''' and cmdOk_Click reads these fields, not the boxes.
    ''' </summary>
    Private Filters As New List(Of String)
    Private FileType As String = ""
    Private FileDir1 As String = ""
    Private FileDir2 As String = ""
    Private Filter1 As String = ""
    Private Filter2 As String = ""
    Private OriFilter As String

    ''' <summary>
    ''' Extension patterns for the folder being scanned. They are rebuilt from the filter name
    ''' before each folder's scan and shared by both scans.
    ''' </summary>
    Dim Suffixes() As String


    Public Sub New()

        InitializeComponent()

        ' When licence 160 is missing, the constructor stops here. The combos stay empty, no
        ' settings are loaded and no translation runs.
        If Not Licence.Licences(160) Then
            Exit Sub
        End If


        ' Entry index equals the CallBatch case, so index 0 ("Kein") runs nothing and 1 to 4 pick
        ' Batch_Calbera1 to Batch_Calbera4.
        ReDim BatchJobs(4)
        BatchJobs(0) = "Kein"
        BatchJobs(1) = "BatchCalbera_1"
        BatchJobs(2) = "BatchCalbera_2"
        BatchJobs(3) = "BatchCalbera_3"
        BatchJobs(4) = "BatchCalbera_4"

        cmbBatch1.Items.AddRange(BatchJobs)
        cmbBatch2.Items.AddRange(BatchJobs)
        cmbBatch3.Items.AddRange(BatchJobs)
        cmbBatch4.Items.AddRange(BatchJobs)

        cmbBatch1.SelectedIndex = 0
        cmbBatch2.SelectedIndex = 0
        cmbBatch3.SelectedIndex = 0
        cmbBatch4.SelectedIndex = 0

        group0.Enabled = True
        group1.Enabled = True
        group2.Enabled = True
        group3.Enabled = True
        group4.Enabled = True

        ' Must come after the combos are filled. Otherwise the stored SelectedIndex values would
        ' point past an empty item list.
        LoadSetting()

        group0.Visible = True
        group1.Visible = True
        group2.Visible = True
        group3.Visible = True
        group4.Visible = True

        ' LoadSetting only set the fields, so the boxes are filled from them here. This also fires
        ' the TextChanged handlers, which write the same values back.
        txtDir1.Text = FileDir1
        txtDir2.Text = FileDir2

        txtFilter1.Text = Filter1
        txtFilter2.Text = Filter2

        lblInfo.Text = ""
        ProgState.Value = 0

        Translation.Translate_Childform(Me)

    End Sub

    Private Sub cmdFileOpen_Click(sender As Object, e As EventArgs, Optional SetDir As Boolean = False) Handles cmdFileOpen.Click

        On Error GoTo L0

        ' The dialog's return value is the filter name later passed to ReadGeoFile, and the chosen
        ' path comes back in OriFile.
        OriFilter = Utils.FileOpen(False, False, OriFile, DefaultSource)

        ' The next dialog then starts in the folder of this file.
        DefaultSource = Path.GetDirectoryName(OriFile)

Exit_Sub:
        Exit Sub

L0:
        Call ErrorReporting()
        Resume Next
    End Sub


    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

        On Error GoTo L0

        ' Read once at the start, so the timer is re-enabled after the run only if repeat was on
        ' when the run began.
        Dim isAutoRepeat = chkRepeat.Checked
        Dim FileCounter = 0
        Dim FileCount = 0

        ' Stopping the timer for the run keeps a slow run from being re-entered by the next tick.
        ' Re-enabling it at the end restarts the full interval, so with 300 s the next run starts
        ' 300 s after this one ends.
        Disable_Timers()
        cmdOk.Enabled = False
        cmdFileOpen.Enabled = False

        Dim ImportFiles As New List(Of String)

        If chkAllFiles.Checked Then
            'Import Dir 1
            If txtDir1.Text <> "" Then
                ImportFiles.Clear()
                ' Maps the filter name to the extensions scanned in FileDir1, for example
                ' "esabessi_4" gives *.ESI, *.MPG and *.LOS.
                If Filter1 = "esabessi_1" Then

                    Suffixes = Split("*.MPG", ";")

                ElseIf Filter1 = "esabessi_2" Then

                    Suffixes = Split("*.MPG", ";")

                ElseIf Filter1 = "esabessi_3" Then

                    Suffixes = Split("*.ESI", ";")

                ElseIf Filter1 = "esabessi_4" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS", ";")

                ElseIf Filter1 = "esabessi_5" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter1 = "esabessi_6" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter1 = "esabessi_7" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter1 = "esabessi_8" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter1 = "esabessi_9" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter1 = "microstep-din" Then

                    Suffixes = Split("*.CNC", ";")

                ElseIf Filter1 = "messer-din" Then

                    Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")

                End If

                ' Each pattern adds its own matches, so the list holds the files of every listed
                ' extension, one pattern after another. A missing folder adds nothing.
                For Each Suffix In Suffixes
                    If Directory.Exists(FileDir1) Then
                        ImportFiles.AddRange(Directory.GetFiles(FileDir1, Suffix).ToList)
                    End If
                Next

                ' FileCount grows by each folder's total, so the label counts across both folders.
                ' With 3 files in folder 1 and 2 in folder 2, it shows "1 from 3" to "3 from 3",
                ' then "4 from 5" and "5 from 5".
                FileCount = FileCount + ImportFiles.Count

                For Each FName In ImportFiles
                    FileCounter = FileCounter + 1
                    lblMultifile.Text = "Convert File " & FileCounter.ToString & " from " & FileCount.ToString
                    lblMultifile.Refresh()
                    ' Rechecked because a listed file may have been moved or renamed since the
                    ' scan.
                    If File.Exists(FName) Then

                        ' The file is read first, then the four selected jobs run on it in combo
                        ' order, and only then is it renamed.
                        Utils.ReadGeoFile(FName, Filter1)

                        ProgState.Value = 50
                        CallBatch(cmbBatch1.SelectedIndex, FName)
                        ProgState.Value = 60
                        CallBatch(cmbBatch2.SelectedIndex, FName)
                        ProgState.Value = 70
                        CallBatch(cmbBatch3.SelectedIndex, FName)
                        ProgState.Value = 80
                        CallBatch(cmbBatch4.SelectedIndex, FName)
                        ProgState.Value = 90

                        ' With renaming on, the new ".done_" suffix means the extension patterns
                        ' no longer match the file, so a repeat run skips it. With renaming off,
                        ' every run processes it again.
                        BackupFile(FName)
                    End If
                Next


            End If

            'Import Dir 2

            If txtDir2.Text <> "" Then
                ' The same steps as for folder 1, using Filter2, FileDir2 and txtDir2, and
                ' continuing the shared FileCounter.
                ImportFiles.Clear()
                If Filter2 = "esabessi_1" Then

                    Suffixes = Split("*.MPG", ";")

                ElseIf Filter2 = "esabessi_2" Then

                    Suffixes = Split("*.MPG", ";")

                ElseIf Filter2 = "esabessi_3" Then

                    Suffixes = Split("*.ESI", ";")

                ElseIf Filter2 = "esabessi_4" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS", ";")

                ElseIf Filter2 = "esabessi_5" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter2 = "esabessi_6" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter2 = "esabessi_7" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter2 = "esabessi_8" Or Filter2 = "esabessi_9" Then

                    Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")

                ElseIf Filter2 = "microstep-din" Then

                    Suffixes = Split("*.CNC", ";")

                ElseIf Filter2 = "messer-din" Then

                    Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")

                End If

                For Each Suffix In Suffixes
                    If Directory.Exists(FileDir2) Then
                        ImportFiles.AddRange(Directory.GetFiles(FileDir2, Suffix).ToList)
                    End If
                Next

                FileCount = FileCount + ImportFiles.Count


                For Each FName In ImportFiles
                    FileCounter = FileCounter + 1
                    lblMultifile.Text = "Convert File " & FileCounter.ToString & " from " & FileCount.ToString
                    lblMultifile.Refresh()
                    If File.Exists(FName) Then

                        Utils.ReadGeoFile(FName, Filter2)

                        ProgState.Value = 50
                        CallBatch(cmbBatch1.SelectedIndex, FName)
                        ProgState.Value = 60
                        CallBatch(cmbBatch2.SelectedIndex, FName)
                        ProgState.Value = 70
                        CallBatch(cmbBatch3.SelectedIndex, FName)
                        ProgState.Value = 80
                        CallBatch(cmbBatch4.SelectedIndex, FName)
                        ProgState.Value = 90

                        BackupFile(FName)
                    End If
                Next
            End If
        Else


            ' Single-file mode needs a file chosen with cmdFileOpen. The buttons are enabled again
            ' before returning so the user can pick one.
            If OriFile = "" Then
                MsgBox("No File selected!")
                cmdOk.Enabled = True
                cmdFileOpen.Enabled = True
                Exit Sub
            End If

            If File.Exists(OriFile) Then

                ' OriFilter is the filter name the dialog returned for this file.
                Utils.ReadGeoFile(OriFile, OriFilter)

                ProgState.Value = 50
                CallBatch(cmbBatch1.SelectedIndex, OriFile)
                ProgState.Value = 60
                CallBatch(cmbBatch2.SelectedIndex, OriFile)
                ProgState.Value = 70
                CallBatch(cmbBatch3.SelectedIndex, OriFile)
                ProgState.Value = 80
                CallBatch(cmbBatch4.SelectedIndex, OriFile)
                ProgState.Value = 90

                BackupFile(OriFile)

            End If
        End If

        ' Normal completion restores the buttons, restarts the timer only when repeat was on, and
        ' clears both status labels.
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
        If isAutoRepeat Then
            Enable_Timers()
        End If
        lblInfo.Text = ""
        lblInfo.Refresh()
        lblMultifile.Text = ""
        lblMultifile.Refresh()
        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
        Call ErrorReporting()
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
    End Sub

    Private Sub CallBatch(ByVal BatchJob As Integer, Filename As String)

        On Error GoTo L0

        ' Index 0 and any value not listed fall through with no job. The status label is cleared
        ' afterwards either way.
        Select Case BatchJob
            Case 0
            Case 1
                lblInfo.Text = "Calling Batch_Calbera1"
                lblInfo.Refresh()

                Batch_Calbera1.CallBatchExt(Filename)
            Case 2

                lblInfo.Text = "Calling Batch_Calbera2"
                lblInfo.Refresh()

                Batch_Calbera2.CallBatchExt(Filename)
            Case 3
                lblInfo.Text = "Calling Batch_Calbera3"
                lblInfo.Refresh()
                Batch_Calbera3.CallBatchExt(Filename)
            Case 4
                lblInfo.Text = "Calling Batch_Calbera4"
                lblInfo.Refresh()
                Batch_Calbera4.CallBatchExt(Filename)

        End Select

        lblInfo.Text = ""
        lblInfo.Refresh()

        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings()
        'Registry Settings
        Try

            ' CreateSubKey opens the key or creates it, so saving also works on first use. The
            ' keys written here are the ones LoadSetting reads back.
            Dim key As Microsoft.Win32.RegistryKey = _
                My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\SuperBatch")

            key.SetValue("Batch1", cmbBatch1.SelectedIndex)
            key.SetValue("Batch2", cmbBatch2.SelectedIndex)
            key.SetValue("Batch3", cmbBatch3.SelectedIndex)
            key.SetValue("Batch4", cmbBatch4.SelectedIndex)

            ' The interval is stored as the text typed, and LoadSetting puts it back into the text
            ' box unchanged.
            key.SetValue("RepInterval", txtRepInterval.Text)
            ' Booleans are written through SetValue and read back by implicit conversion in
            ' LoadSetting.
            key.SetValue("AutoRepeat", chkRepeat.Checked)
            key.SetValue("AllFiles", chkAllFiles.Checked)
            key.SetValue("RenameFiles", chkRename.Checked)

            key.SetValue("Filter1", Filter1)
            key.SetValue("Filter2", Filter2)

            key.SetValue("FileDir1", FileDir1)
            key.SetValue("FileDir2", FileDir2)


            key.Flush()
            key.Close()
            key.Dispose()

            ' The font scale goes to the shared Settings key rather than the SuperBatch key.
            key = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")

            If key Is Nothing Then Exit Sub

            key.SetValue("Ini_FontScale", Ini_FontScale)

            key.Flush()
            key.Close()
            key.Dispose()

        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub
    Private Sub LoadSetting()

        'Registry Settings

        Try
            ' OpenSubKey gives Nothing when nothing was saved yet, and then the designer and
            ' constructor defaults stay.
            Dim key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\SuperBatch")

            If key Is Nothing Then Exit Sub

            DefaultSource = key.GetValue("DefaultSource", "")
            ' A stored index outside 0 to 4 makes SelectedIndex throw. The catch reports it, and
            ' the settings after it stay unread.
            cmbBatch1.SelectedIndex = key.GetValue("Batch1", 0)
            cmbBatch2.SelectedIndex = key.GetValue("Batch2", 0)
            cmbBatch3.SelectedIndex = key.GetValue("Batch3", 0)
            cmbBatch4.SelectedIndex = key.GetValue("Batch4", 0)
            ' The default 300 is read as seconds by Enable_Timers.
            txtRepInterval.Text = key.GetValue("RepInterval", 300)
            chkRepeat.Checked = key.GetValue("AutoRepeat", chkRepeat.Checked)
            chkAllFiles.Checked = key.GetValue("AllFiles", chkAllFiles.Checked)
            chkRename.Checked = key.GetValue("RenameFiles", chkRename.Checked)

            Filter1 = key.GetValue("Filter1", "")
            Filter2 = key.GetValue("Filter2", "")

            FileDir1 = key.GetValue("FileDir1", "")
            FileDir2 = key.GetValue("FileDir2", "")

            key.Close()
            key.Dispose()

            key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")

            If key Is Nothing Then Exit Sub

            Ini_FontScale = key.GetValue("Ini_FontScale", 100)

            ' The timer state is set only after the Settings key opened, and it follows the
            ' restored repeat box.
            If chkRepeat.Checked Then
                Enable_Timers()
            Else
                Disable_Timers()
            End If

            key.Close()
            key.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Disable_Timers()
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
        ' Timers are stopped first, so no tick runs while the form closes. The FormClosing handler
        ' then saves the settings.
        Me.Close()

    End Sub

    Private Sub Disable_Timers()
        ' The progress bar goes back to a plain empty bar, which shows that no repeat is waiting.
        TimerRepeat.Enabled = False
        ProgState.Style = ProgressBarStyle.Continuous
        ProgState.Value = 0
    End Sub

    Private Sub Enable_Timers()
        On Error GoTo L0
        ' The field holds seconds and the timer needs milliseconds, so the default of 300 gives
        ' 300000 ms, a run every five minutes. An interval below 1 is reported and leaves the
        ' timer as it was.
        TimerRepeat.Interval = (getIVal(txtRepInterval.Text, 0) * 1000)
        TimerRepeat.Enabled = True
        ' The moving marquee shows that a repeat run is scheduled.
        ProgState.Style = ProgressBarStyle.Marquee
        ProgState.Value = 5
        Exit Sub
L0:
        Call ErrorReporting()
    End Sub

    Private Sub Superbatch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo L0


        ' Settings are saved on every close path, including Cancel and the window's close box.
        SaveSettings()

        lblInfo.Text = ""
        ProgState.Value = 0

        ' When the CAMView form is hidden and the close did not come from Application.Exit, this
        ' window was the only visible one, so closing it ends the application.
        If Not CAMView.Visible And e.CloseReason <> CloseReason.ApplicationExitCall Then
            Application.Exit()
        End If

Exit_Sub:
        Exit Sub

L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the MachineName attribute of the Machine/MachineConfiguration node in the given XML
    ''' file, or "NoConfigurationName" when it is absent. If Load fails, the error is reported and
    ''' execution resumes, so GetText searches an empty document and the default is returned.
    ''' </summary>
    Private Function GetSettingName(afile As String) As String

        Dim Machine As String

        On Error GoTo L0

        Dim xmlConfig As Xml.XmlDocument
        xmlConfig = New Xml.XmlDocument
        xmlConfig.Load(afile)

        Machine = GetText(xmlConfig, "", "MachineName", "NoConfigurationName")

        Return Machine

Exit_Function:
        Exit Function

L0:
        Call ErrorReporting()
        Resume Next
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the XPath "Machine/MachineConfiguration", adding "/Area" when Area is not empty, and
    ''' returns the named attribute of the first matching node. A missing node or attribute gives
    ''' Defaultvalue, for example Area "" and Ident "MachineName" reads that attribute on
    ''' MachineConfiguration itself.
    ''' </summary>
    Private Function GetText(ByRef aXml As Xml.XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String

        If Area <> "" Then Area = "/" & Area
        Try
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) IsNot Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Return Defaultvalue
    End Function


    Private Sub FontScaleToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim AValue As String
        AValue = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString())

        ' A cancelled InputBox returns an empty string, which is not numeric, so the scale stays
        ' unchanged. A new value is only stored in the registry when the form closes.
        If IsNumeric(AValue) Then
            Ini_FontScale = Convert.ToInt32(AValue)
        End If
    End Sub

    Private Sub TimerRepeat_Tick(sender As Object, e As EventArgs) Handles TimerRepeat.Tick
        ' The tick runs a full pass with null sender and args, and cmdOk_Click does not use
        ' either.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Private Sub chkRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeat.CheckedChanged

        ' Ticking the box starts the timer at once with the current interval, and clearing it
        ' stops the timer.
        If chkRepeat.Checked Then
            Enable_Timers()
        Else
            Disable_Timers()
        End If

    End Sub

    Private Sub BackupFile(Filename As String)
        On Error GoTo L0

        If chkRename.Checked Then
            lblInfo.Text = "Backup File"
            lblInfo.Refresh()
            If File.Exists(Filename) Then
                ' The timestamp pattern yields names such as "part.MPG.done_yyyy_MM_dd_HH_mm_ss"
                ' with the current values filled in. With one-second resolution, the name is
                ' unique unless the same path is renamed twice within a second.
                Dim Now = Format(Microsoft.VisualBasic.DateAndTime.Now, "yyyy_MM_dd_HH_mm_ss")
                Dim NewName = Filename & ".done_" & Now

                File.Move(Filename, NewName)

            End If
        End If


Exit_Sub:
        Exit Sub
L0:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub TextBox1_DoubleClick(sender As Object, e As EventArgs) Handles txtDir1.DoubleClick
        Dim strFile = ""
        ' FileOpen's return becomes the folder's filter name, and the picked path comes back in
        ' strFile. Only the folder of that file is kept.
        txtFilter1.Text = Utils.FileOpen(False, False, strFile, txtDir1.Text)
        ' The folder changes only when a file was picked. The filter box and Filter1 take
        ' FileOpen's return either way.
        If strFile <> "" Then
            txtDir1.Text = Path.GetDirectoryName(strFile)
            Refresh()
        End If
        FileDir1 = txtDir1.Text
        Filter1 = txtFilter1.Text

    End Sub
    Private Sub txtDir2_DoubleClick(sender As Object, e As EventArgs) Handles txtDir2.DoubleClick
        Dim strFile = ""
        ' The same steps as the folder 1 handler, for folder 2.
        txtFilter2.Text = Utils.FileOpen(False, False, strFile, txtDir2.Text)
        If strFile <> "" Then
            txtDir2.Text = Path.GetDirectoryName(strFile)
            Refresh()
        End If
        FileDir2 = txtDir2.Text
        Filter2 = txtFilter2.Text

    End Sub

    Private Sub txtDir1_TextChanged(sender As Object, e As EventArgs) Handles txtDir1.TextChanged
        ' Keeps the field in step when the path is typed instead of picked, because the scan reads
        ' FileDir1.
        FileDir1 = txtDir1.Text
    End Sub
    Private Sub txtDir2_TextChanged(sender As Object, e As EventArgs) Handles txtDir2.TextChanged
        FileDir2 = txtDir2.Text
    End Sub

    Private Sub FontScaleToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles FontScaleToolStripMenuItem.Click
        Dim AValue As String
        AValue = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString())

        ' The menu handler that is wired up. It behaves exactly like
        ' FontScaleToolStripMenuItem_Click above.
        If IsNumeric(AValue) Then
            Ini_FontScale = Convert.ToInt32(AValue)
        End If
    End Sub
End Class
