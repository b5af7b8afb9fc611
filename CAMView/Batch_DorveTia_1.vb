' Batch-converts CSV files into the folder in DefaultDest, one file at a time, through
' DorveTia_CSV.ReadCSVFile. cmdOk_Click collects the files either from up to two folders, using
' wildcard patterns chosen from a stored filter name, or from the single file picked with
' cmdFileOpen. Each file goes through CallBatch and then BackupFile, which can rename it. Folders,
' filters and options are kept in the form fields and in the registry: the constructor reads them
' through LoadSetting before it fills the text boxes, and FormClosing writes them back. When
' repeat is checked, TimerRepeat runs the whole cmdOk_Click pass again at each tick.
Imports System.Xml
Imports System.IO

Public Class Batch_DorveTia_1

    ''' <summary>
    ''' Single file picked through cmdFileOpen; it is processed only when chkAllFiles is unchecked.
    ''' </summary>
    Dim OriFile As String = ""
    Dim TmpFile As String = ""
    ''' <summary>
    ''' Starting folder for the single-file dialog; after each pick it becomes the folder of the
    ''' picked file.
    ''' </summary>
    Dim DefaultSource As String = ""
    ''' <summary>
    ''' Five entries, and only the first is not empty; the same array fills all four batch combo
    ''' boxes.
    ''' </summary>
    Dim BatchJobs() As String
    Dim Filters As New List(Of String)
    Dim FileType As String = ""
    Dim FileDir1 As String = ""
    Dim FileDir2 As String = ""
    ''' <summary>
    ''' Filter names returned by Utils.FileOpen; cmdOk_Click compares them with fixed names to
    ''' choose the wildcard patterns for each folder.
    ''' </summary>
    Dim Filter1 As String = ""
    Dim Filter2 As String = ""
    Dim OriFilter As String
    ''' <summary>
    ''' Wildcard patterns for the folder being scanned, made by splitting a ';'-separated list; the
    ''' two folder passes share this field.
    ''' </summary>
    Dim Suffixes() As String
    ''' <summary>
    ''' Output folder passed to ReadCSVFile; it is set from the DestDir menu and stored in the
    ''' registry.
    ''' </summary>
    Dim DefaultDest As String = ""

    Public Sub New()

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Licence.Licences(149) = False Then
        Else
            ReDim BatchJobs(0 To 4)
            BatchJobs(0) = "BatchDorveTia_1"
            BatchJobs(1) = ""
            BatchJobs(2) = ""
            BatchJobs(3) = ""
            BatchJobs(4) = ""

            cmbBatch1.Items.AddRange(BatchJobs)
            cmbBatch2.Items.AddRange(BatchJobs)
            cmbBatch3.Items.AddRange(BatchJobs)
            cmbBatch4.Items.AddRange(BatchJobs)

            cmbBatch1.SelectedIndex = 0
            cmbBatch2.SelectedIndex = 0
            cmbBatch3.SelectedIndex = 0
            cmbBatch4.SelectedIndex = 0

            ' Of the five groups, only group4 is enabled and shown.
            group0.Enabled = False
            group1.Enabled = False
            group2.Enabled = False
            group3.Enabled = False
            group4.Enabled = True

            ' Must run before the text boxes are filled, because it sets FileDir1, FileDir2,
            ' Filter1 and Filter2. It may also start the repeat timer.
            LoadSetting()

            group0.Visible = False
            group1.Visible = False
            group2.Visible = False
            group3.Visible = False
            group4.Visible = True
            ' Setting these texts raises TextChanged, which writes the same value back into
            ' FileDir1 and FileDir2.
            txtDir1.Text = FileDir1
            txtDir2.Text = FileDir2
            txtFilter1.Text = Filter1
            txtFilter2.Text = Filter2
            lblInfo.Text = ""
            ProgState.Value = 0

            Call Translate_Childform(Me)

        End If

    End Sub

    ''' <summary>
    ''' The line after the dialog derives DefaultSource from OriFile as it stands once
    ''' Utils.FileOpen returns.
    ''' </summary>
    Private Sub cmdFileOpen_Click(sender As Object, e As EventArgs, Optional SetDir As Boolean = False) Handles cmdFileOpen.Click
        On Error GoTo FileError

        OriFilter = Utils.FileOpen(False, False, OriFile, DefaultSource)

        DefaultSource = System.IO.Path.GetDirectoryName(OriFile)

        Exit Sub
FileError:
        ErrorReporting()
        ' Resume Next goes on with the statement after the one that failed, so the handler ends
        ' the sub without a second error.
        Resume Next
    End Sub

    ''' <summary>
    ''' One full conversion pass, started by the button or by each TimerRepeat tick.
    ''' </summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        On Error GoTo CallError

        ' The timer is stopped for the length of the run and restarted at the end only if repeat
        ' was checked, so the next interval counts from the end of this pass.
        Dim TimerOn As Boolean = chkRepeat.Checked
        ' lAkt counts files handled and lGes counts files found so far. lGes grows when folder 2
        ' is listed, so with 3 files in folder 1 and 2 in folder 2 the label shows "1 from 3" up
        ' to "3 from 3", then "4 from 5".
        Dim lAkt As Integer = 0
        Dim lGes As Integer = 0

        Disable_Timers()
        cmdOk.Enabled = False
        cmdFileOpen.Enabled = False

        Dim BatchFiles As New List(Of String)

        If chkAllFiles.Checked Then
            'Files at Path 1
            If txtDir1.Text <> "" Then
                BatchFiles.Clear()

                ' Each filter name maps to fixed patterns; for example "esabessi_4" gives the
                ' three patterns *.ESI, *.MPG and *.LOS, and each is searched in turn.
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
                ElseIf Filter1 = "microstep-din" Then
                    Suffixes = Split("*.CNC", ";")
                ElseIf Filter1 = "messer-din" Then
                    Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")
                ElseIf Filter1 = "dorvetia-csv" Then
                    Suffixes = Split("*.csv", ";")
                End If

                ' GetFiles searches only the top folder. On Windows a pattern with a three-letter
                ' extension also matches longer extensions that start with those letters, but not
                ' the ".done_" names BackupFile creates.
                For Each Suff As String In Suffixes
                    If Directory.Exists(FileDir1) Then BatchFiles.AddRange(Directory.GetFiles(FileDir1, Suff).ToList)
                Next

                lGes += BatchFiles.Count
                ProgState.Value = 10

                For Each Filename As String In BatchFiles
                    lAkt += 1
                    lblMultifile.Text = "Convert File " & lAkt.ToString & " from " & lGes.ToString
                    lblMultifile.Refresh()
                    ' The file is checked again because it can disappear between listing and
                    ' processing.
                    If File.Exists(Filename) Then
                        ProgState.Value = 25
                        ' CallBatch does not use the index. Every file goes through
                        ' DorveTia_CSV.ReadCSVFile.
                        CallBatch(cmbBatch1.SelectedIndex, Filename)
                        BackupFile(Filename)
                    End If
                Next
            End If

            'Files at Path 2
            If txtDir2.Text <> "" Then
                ' The second folder repeats the same steps as the first, using Filter2 and
                ' FileDir2.
                ProgState.Value = 50
                BatchFiles.Clear()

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
                ElseIf Filter2 = "microstep-din" Then
                    Suffixes = Split("*.CNC", ";")
                ElseIf Filter2 = "messer-din" Then
                    Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")
                ElseIf Filter2 = "dorvetia-csv" Then
                    Suffixes = Split("*.csv", ";")
                End If

                For Each Suff As String In Suffixes
                    If Directory.Exists(FileDir2) Then BatchFiles.AddRange(Directory.GetFiles(FileDir2, Suff).ToList)
                Next

                lGes += BatchFiles.Count

                For Each Filename As String In BatchFiles
                    lAkt += 1
                    lblMultifile.Text = "Convert File " & lAkt.ToString & " from " & lGes.ToString
                    lblMultifile.Refresh()
                    If File.Exists(Filename) Then
                        ProgState.Value = 50
                        CallBatch(cmbBatch1.SelectedIndex, Filename)
                        BackupFile(Filename)
                    End If
                Next
            End If
            ProgState.Value = 90

        Else
            ' Single-file mode: the buttons are re-enabled here, because the usual reset at the
            ' end of the sub is skipped.
            If OriFile = "" Then
                MsgBox("No File selected!")
                cmdOk.Enabled = True
                cmdFileOpen.Enabled = True
                Exit Sub
            End If

            If File.Exists(OriFile) Then
                ProgState.Value = 50
                CallBatch(cmbBatch1.SelectedIndex, OriFile)
                BackupFile(OriFile)
            End If
        End If
        ' Restores the idle state; the timer resumes only if repeat was on when the pass started.
        ProgState.Value = 0
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
        If TimerOn Then Enable_Timers()

        lblInfo.Text = ""
        lblInfo.Refresh()
        lblMultifile.Text = ""
        lblMultifile.Refresh()

        Exit Sub
CallError:
        ' Any failure in the pass is reported, and execution resumes at the next statement, so
        ' later files are still attempted.
        ErrorReporting()
        Resume Next
        ErrorReporting()


        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True

    End Sub

    ''' <summary>
    ''' The label shows the file name without its extension while ReadCSVFile works on the file.
    ''' </summary>
    Private Sub CallBatch(BatchJob As Integer, Filename As String)
        On Error GoTo BatchError

        lblInfo.Text = "Processing CSV-File: " & System.IO.Path.GetFileNameWithoutExtension(Filename)
        lblInfo.Refresh()

        ' The file path and the current DefaultDest are the only inputs handed over.
        DorveTia_CSV.ReadCSVFile(Filename, DefaultDest)

        lblInfo.Text = ""
        lblInfo.Refresh()
        Exit Sub

BatchError:
        ErrorReporting()
        Resume Next


    End Sub

    ''' <summary>
    ''' CreateSubKey opens the key or creates it. The Boolean values are stored as the strings
    ''' "True" or "False", which CBool reads back in LoadSetting.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Dim Key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\Batch_DorveTia_2")
            Key.SetValue("DefaultDest", DefaultDest)
            Key.SetValue("RepInterval", txtRepInterval.Text)
            Key.SetValue("AutoRepeat", chkRepeat.Checked)
            Key.SetValue("AllFiles", chkAllFiles.Checked)
            Key.SetValue("RenameFiles", chkRename.Checked)
            Key.SetValue("Filter1", Filter1)
            Key.SetValue("Filter2", Filter2)
            Key.SetValue("FileDir1", FileDir1)
            Key.SetValue("FileDir2", FileDir2)
            Key.Flush()
            Key.Close()
            Key.Dispose()
        Catch ex As Exception
            ErrorReporting()
            Exit Sub
        End Try

    End Sub

    Private Sub LoadSetting()
        Dim Key As Microsoft.Win32.RegistryKey
        Try
            ' If the key is missing, the method exits and the designer defaults remain.
            Key = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\Batch_DorveTia_2")
            If Key Is Nothing Then
                Exit Sub
            End If

            DefaultSource = CStr(Key.GetValue("DefaultSource", ""))
            DefaultDest = CStr(Key.GetValue("DefaultDest", ""))
            ' The interval is stored in seconds, and 300 is used when no value has been stored.
            txtRepInterval.Text = CStr(Key.GetValue("RepInterval", 300))
            ' When a value is missing, each checkbox keeps its current state. Setting chkRepeat
            ' raises CheckedChanged, which reads txtRepInterval, and that box was already loaded
            ' on the line above.
            chkRepeat.Checked = CBool(Key.GetValue("AutoRepeat", chkRepeat.Checked))
            chkAllFiles.Checked = CBool(Key.GetValue("AllFiles", chkAllFiles.Checked))
            chkRename.Checked = CBool(Key.GetValue("RenameFiles", chkRename.Checked))
            Filter1 = CStr(Key.GetValue("Filter1", ""))
            Filter2 = CStr(Key.GetValue("Filter2", ""))
            FileDir1 = CStr(Key.GetValue("FileDir1", ""))
            FileDir2 = CStr(Key.GetValue("FileDir2", ""))

            Key.Close()
            Key.Dispose()

            ' This starts or stops the timer directly, even when CheckedChanged did not fire
            ' because the state did not change.
            If chkRepeat.Checked Then Enable_Timers() Else Disable_Timers()
            Key.Close()
            Key.Dispose()
        Catch ex As Exception
            ErrorReporting()
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Stops the repeat timer before the form closes; FormClosing then saves the settings.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Disable_Timers()
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
        Me.Close()
    End Sub

    Private Sub Disable_Timers()
        TimerRepeat.Enabled = False
        ' The Continuous style with value 0 marks idle, and Enable_Timers switches to Marquee to
        ' show a waiting repeat.
        ProgState.Style = ProgressBarStyle.Continuous
        ProgState.Value = 0
    End Sub

    Private Sub Enable_Timers()
        On Error GoTo Fehler
        ' Interval is in milliseconds, so the seconds in txtRepInterval are multiplied by 1000
        ' (300 gives 300000). Timer.Interval must be at least 1, so a result of 0 makes this
        ' setter throw; the error is reported and the timer is left as it was.
        TimerRepeat.Interval = getIVal(txtRepInterval.Text, 0) * 1000
        TimerRepeat.Enabled = True
        ProgState.Style = ProgressBarStyle.Marquee
        ProgState.Value = 5
        Exit Sub
Fehler:
        ErrorReporting()
    End Sub

    ''' <summary>
    ''' Settings are saved on every close. When the main CAMView form is hidden and the close did
    ''' not come from Application.Exit, the whole application is ended.
    ''' </summary>
    Private Sub Superbatch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo L1

        SaveSettings()
        lblInfo.Text = ""
        ProgState.Value = 0
        If Not My.Forms.CAMView.Visible And e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()

        Exit Sub
L1:     ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the MachineName attribute of the Machine/MachineConfiguration element and returns
    ''' "NoConfigurationName" when that attribute is absent.
    ''' </summary>
    Private Function GetSettingName(ByVal afile As String) As String
        On Error GoTo Fehler
        Dim xPP As New XmlDocument
        xPP.Load(afile)

        GetSettingName = GetText(xPP, "", "MachineName", "NoConfigurationName")

        Exit Function

Fehler:
        ErrorReporting()
        Resume Next

    End Function

    Private Function GetText(ByRef aXml As XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String
        Dim ex1 As Exception

        ' An Area of "Head" gives the path "Machine/MachineConfiguration/Head"; an empty Area
        ' keeps the base path.
        If Area <> "" Then Area = "/" & Area

        Try
            ' Only the first node that matches the path is examined.
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) IsNot Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex1
            ErrorReporting()
        End Try
        Return Defaultvalue
    End Function

    Private Sub FontScaleToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim input As String
        input = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Vars.Ini_FontScale.ToString)
        If IsNumeric(input) Then
            Vars.Ini_FontScale = Convert.ToInt32(input)
        End If
    End Sub

    ''' <summary>
    ''' The sender and args are ignored, so passing Nothing runs the same pass as a click.
    ''' </summary>
    Private Sub TimerRepeat_Tick(sender As Object, e As EventArgs) Handles TimerRepeat.Tick
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Private Sub chkRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeat.CheckedChanged
        If chkRepeat.Checked Then Call Enable_Timers() Else Call Disable_Timers()
    End Sub

    ''' <summary>
    ''' Renaming happens only when chkRename is checked. The new name appends ".done_" and a
    ''' timestamp of year, month, day, hour, minute and second, so the extension now starts with
    ''' ".done_" and the file drops out of the *.csv pattern on later passes.
    ''' </summary>
    Private Sub BackupFile(ByVal Filename As String)
        On Error GoTo BackupFileError

        If chkRename.Checked Then
            lblInfo.Text = "Backup File"
            lblInfo.Refresh()
            If System.IO.File.Exists(Filename) Then
                Dim NewName As String = Filename & ".done_" & Format(Now, "yyyy_MM_dd_HH_mm_ss")
                System.IO.File.Move(Filename, NewName)
            End If
        End If
        Exit Sub
BackupFileError:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The folder changes only when a file was chosen, while the filter box takes the return value
    ''' of Utils.FileOpen either way. Both fields are then copied from the boxes.
    ''' </summary>
    Private Sub TextBox1_DoubleClick(sender As Object, e As EventArgs) Handles txtDir1.DoubleClick
        Dim aDir As String = ""
        txtFilter1.Text = Utils.FileOpen(False, False, aDir, txtDir1.Text)
        If aDir <> "" Then
            txtDir1.Text = Path.GetDirectoryName(aDir)
            Me.Refresh()
        End If
        FileDir1 = txtDir1.Text
        Filter1 = txtFilter1.Text

    End Sub

    Private Sub txtDir2_DoubleClick(sender As Object, e As EventArgs) Handles txtDir2.DoubleClick
        Dim aDir As String = ""
        txtFilter2.Text = Utils.FileOpen(False, False, aDir, txtDir2.Text)
        If aDir <> "" Then
            txtDir2.Text = Path.GetDirectoryName(aDir)
            Me.Refresh()
        End If
        FileDir2 = txtDir2.Text
        Filter2 = txtFilter2.Text

    End Sub

    ''' <summary>
    ''' Keeps FileDir1 in step with typed edits, since the pass reads the field rather than the box.
    ''' </summary>
    Private Sub txtDir1_TextChanged(sender As Object, e As EventArgs) Handles txtDir1.TextChanged
        FileDir1 = txtDir1.Text
    End Sub

    Private Sub txtDir2_TextChanged(sender As Object, e As EventArgs) Handles txtDir2.TextChanged
        FileDir2 = txtDir2.Text
    End Sub

    Private Sub FontScaleToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles FontScaleToolStripMenuItem.Click
        On Error GoTo L1
        Dim input As String
        input = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Vars.Ini_FontScale.ToString)
        If IsNumeric(input) Then
            ' CInt rounds to the nearest even whole number, so "12.5" is stored as 12; the value
            ' is only saved in Vars.Ini_FontScale.
            Vars.Ini_FontScale = CInt(input)
        End If
        Exit Sub

L1:     ErrorReporting()
    End Sub

    ''' <summary>
    ''' CheckFileExists is turned off, so any name can be typed in the target folder; only the
    ''' folder part is kept, as DefaultDest.
    ''' </summary>
    Private Sub DestDirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DestDirToolStripMenuItem.Click
        On Error GoTo L1
        FileOpen.Filter = "any|*.*"
        If DefaultDest <> "" Then FileOpen.InitialDirectory = DefaultDest
        FileOpen.CheckFileExists = False
        Dim result As DialogResult = FileOpen.ShowDialog
        If result = DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
        Else
            Exit Sub
        End If
        DefaultDest = System.IO.Path.GetDirectoryName(FileOpen.FileName)

        Exit Sub

L1:     ErrorReporting()
        Resume Next

    End Sub

End Class
