' Runs the demo-shapes CSV conversion either on one chosen file or on every matching file in up to
' two source folders, optionally repeating on a timer. cmdOk_Click collects the files, hands each
' to CallBatch, which passes it with DefaultDest to DemoShapes_CSV.ReadCSVFile, and then to
' BackupFile, which can rename it. LoadSetting fills the folder, filter and option fields from the
' current user's registry key in the constructor, and SaveSettings writes them back when the form
' closes. TimerRepeat_Tick simply reruns cmdOk_Click, which stops the timer while it works and
' restarts it afterwards.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Public Class Batch_ShapeDemo
    ''' <summary>
    ''' Full path of the single file processed when "all files" is off; an empty value makes
    ''' cmdOk_Click refuse to run.
    ''' </summary>
    Private OriFile As String = ""
    Private TmpFile As String = ""
    ''' <summary>
    ''' Folder the single-file open dialog starts in; it follows the last chosen file and is saved
    ''' to the registry.
    ''' </summary>
    Private DefaultSource As String = ""
    Private BatchJobs() As String
    Private Filters As New List(Of String)()
    Private FileType As String = ""
    Private FileDir1 As String = ""
    Private FileDir2 As String = ""
    ''' <summary>
    ''' Filter keys chosen with the folder dialogs; cmdOk_Click maps each key to a list of wildcard
    ''' patterns.
    ''' </summary>
    Private Filter1 As String = ""
    Private Filter2 As String = ""
    Private OriFilter As String
    ''' <summary>
    ''' Shared by both folder scans: a key matching no Case leaves the patterns of the previous scan
    ''' in place.
    ''' </summary>
    Private Suffixes() As String
    ''' <summary>
    ''' Destination folder handed to the CSV reader for every file; set through the
    ''' destination-folder menu and the registry.
    ''' </summary>
    Private DefaultDest As String = ""


    Public Sub New()
        InitializeComponent()

        ' When the licence check fails the constructor stops here, so the combo boxes stay empty
        ' and no settings are loaded.
        If Licence.Licences(150) = False Then
            Exit Sub
        End If

        ' Add any initialization after the InitializeComponent() call.
        ReDim BatchJobs(4)
        ' Only the first of the five entries has a name, and every combo box selects it below.
        BatchJobs(0) = "BatchShapeDemo"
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

        ' Only group4 is enabled and shown; the other groups stay inactive.
        group0.Enabled = False
        group1.Enabled = False
        group2.Enabled = False
        group3.Enabled = False
        group4.Enabled = True

        ' Loaded before the text boxes are filled so they show the stored folders and filters.
        LoadSetting()

        group0.Visible = False
        group1.Visible = False
        group2.Visible = False
        group3.Visible = False
        group4.Visible = True

        txtDir1.Text = FileDir1
        txtDir2.Text = FileDir2
        txtFilter1.Text = Filter1
        txtFilter2.Text = Filter2

        lblInfo.Text = ""
        ProgState.Value = 0

        Translate_Childform(Me)

    End Sub

    Private Sub cmdFileOpen_Click(sender As Object, e As EventArgs, Optional SetDir As Boolean = False) Handles cmdFileOpen.Click
        On Error GoTo Fehler

        ' OriFile is read as the chosen path right after this call, and its folder becomes the
        ' next starting folder.
        OriFilter = Utils.FileOpen(False, False, OriFile, DefaultSource)
        DefaultSource = IO.Path.GetDirectoryName(OriFile)

        Exit Sub
        ' ----------
Fehler:
        ErrorReporting()
        ' Resume Next reports the error and carries on with the statement after the failing one.
        Resume Next
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        On Error GoTo Fehler
        ' Captured before Disable_Timers so the timer is restarted at the end only if repeat was
        ' on when the run began.
        Dim LastRepeat As Boolean = chkRepeat.Checked
        Dim LenCounter As Integer = 0
        Dim FileNames As List(Of String)
        Dim akt As Integer

        ' Stopping the timer first keeps a timed run from firing again while a long batch is still
        ' going.
        Disable_Timers()

        cmdOk.Enabled = False
        cmdFileOpen.Enabled = False

        FileNames = New List(Of String)()


        If chkAllFiles.Checked Then 'Batchprocessing of whole source-directory
            If Not txtDir1.Text = "" Then
                FileNames.Clear()

                ' Split on ";" gives one pattern per extension, so "*.ESI;*.MPG;*.LOS" searches
                ' the folder three times.
                Select Case Filter1
                    Case Is = "esabessi_1"
                        Suffixes = Split("*.MPG", ";")
                    Case Is = "esabessi_2"
                        Suffixes = Split("*.MPG", ";")
                    Case Is = "esabessi_3"
                        Suffixes = Split("*.ESI", ";")
                    Case Is = "esabessi_4"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS", ";")
                    Case Is = "esabessi_5"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "esabessi_6"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "esabessi_7"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "microstep-din"
                        Suffixes = Split("*.CNC", ";")
                    Case Is = "messer-din"
                        Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")
                    Case Is = "dorvetia-csv"
                        Suffixes = Split("*.csv", ";")
                    Case Is = "demoshapes-csv"
                        Suffixes = Split("*.csv", ";")

                End Select

                For Each phrase In Suffixes
                    ' GetFiles searches only the top folder; a missing folder adds no names and
                    ' the loop below runs zero times.
                    If System.IO.Directory.Exists(FileDir1) Then FileNames.AddRange(IO.Directory.GetFiles(FileDir1, phrase).ToList)
                Next

                ' LenCounter adds up both folders: with 3 files in the first and 4 in the second,
                ' the label reads "1 from 3" to "3 from 3", then "4 from 7" to "7 from 7".
                LenCounter += FileNames.Count
                ProgState.Value = 10

                For Each filename In FileNames
                    akt += 1
                    lblMultifile.Text = "Convert File " + akt.ToString + " from " + LenCounter.ToString
                    lblMultifile.Refresh()
                    ' Skips names that have disappeared or been renamed since the folder was
                    ' listed.
                    If File.Exists(filename) Then
                        ProgState.Value = 25
                        CallBatch(cmbBatch1.SelectedIndex, filename)
                        ' With renaming off, the file stays in place and matches again on the next
                        ' timed run.
                        BackupFile(filename)
                    End If
                Next
            End If
            ' The second folder is scanned even when the first was empty, and the counters
            ' continue from the first folder.
            If Not txtDir2.Text = "" Then
                ProgState.Value = 50
                FileNames.Clear()

                Select Case Filter2
                    Case Is = "esabessi_1"
                        Suffixes = Split("*.MPG", ";")
                    Case Is = "esabessi_2"
                        Suffixes = Split("*.MPG", ";")
                    Case Is = "esabessi_3"
                        Suffixes = Split("*.ESI", ";")
                    Case Is = "esabessi_4"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS", ";")
                    Case Is = "esabessi_5"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "esabessi_6"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "esabessi_7"
                        Suffixes = Split("*.ESI;*.MPG;*.LOS;*.DAT", ";")
                    Case Is = "microstep-din"
                        Suffixes = Split("*.CNC", ";")
                    Case Is = "messer-din"
                        Suffixes = Split("*.txt;*.din;*.cnc;*.prg", ";")
                    Case Is = "dorvetia-csv"
                        Suffixes = Split("*.csv", ";")
                    Case Is = "demoshapes-csv"
                        Suffixes = Split("*.csv", ";")
                End Select

                For Each phrase In Suffixes
                    If System.IO.Directory.Exists(FileDir2) Then FileNames.AddRange(IO.Directory.GetFiles(FileDir2, phrase).ToList)
                Next

                LenCounter += FileNames.Count
                For Each filename In FileNames
                    akt += 1
                    lblMultifile.Text = "Convert File " + akt.ToString + " from " + LenCounter.ToString
                    lblMultifile.Refresh()
                    If File.Exists(filename) Then
                        ProgState.Value = 50
                        CallBatch(cmbBatch1.SelectedIndex, filename)
                        BackupFile(filename)
                    End If
                Next
            End If
            ProgState.Value = 90
        Else
            ' Without a chosen file, the buttons are re-enabled and the timer is left stopped,
            ' since Enable_Timers is not reached.
            If OriFile = "" Then
                MsgBox("No File selected!")
                cmdOk.Enabled = True
                cmdFileOpen.Enabled = True
                Exit Sub
            Else

                If File.Exists(OriFile) Then
                    ProgState.Value = 50
                    CallBatch(cmbBatch1.SelectedIndex, OriFile)
                    BackupFile(OriFile)
                End If
            End If
        End If

        ProgState.Value = 0
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True

        ' Enable_Timers resets the interval, so the next run is one full interval after this one
        ' ends.
        If LastRepeat Then Enable_Timers()

        lblInfo.Text = ""
        lblInfo.Refresh()

        lblMultifile.Text = ""
        lblMultifile.Refresh()

        Exit Sub
        ' ----------
Fehler:
        ErrorReporting()
        Resume Next
        ErrorReporting()
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True

    End Sub
    Private Sub CallBatch(ByVal BatchJob As Integer, ByVal Filename As String)
        On Error GoTo Fehler

        ' Only the file name without folder or extension is shown while the reader runs.
        lblInfo.Text = "Processing CSV-File: " & IO.Path.GetFileNameWithoutExtension(Filename)
        lblInfo.Refresh()

        DemoShapes_CSV.ReadCSVFile(Filename, DefaultDest)

        lblInfo.Text = ""
        lblInfo.Refresh()

        Exit Sub
        ' ------------
Fehler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub SaveSettings()
        Dim cp_reg As RegistryKey
        Try
            ' CreateSubKey opens the key under the current user or creates it, so the first save
            ' works without earlier setup.
            cp_reg = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Batch_ShapesDemo")
            cp_reg.SetValue("DefaultSource", DefaultSource)
            cp_reg.SetValue("DefaultDest", DefaultDest)
            cp_reg.SetValue("RepInterval", txtRepInterval.Text)
            ' Check box states are saved as their text form, such as "True", and converted back to
            ' Boolean by LoadSetting.
            cp_reg.SetValue("AutoRepeat", chkRepeat.Checked)
            cp_reg.SetValue("AllFiles", chkAllFiles.Checked)
            cp_reg.SetValue("RenameFiles", chkRename.Checked)
            cp_reg.SetValue("Filter1", Filter1)
            cp_reg.SetValue("Filter2", Filter2)
            cp_reg.SetValue("FileDir1", FileDir1)
            cp_reg.SetValue("FileDir2", FileDir2)
            cp_reg.Flush()
            cp_reg.Close()
            cp_reg.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Private Sub LoadSetting()
        Dim reg As RegistryKey
        Try
            'Load Settings from Registry
            reg = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Batch_ShapesDemo")
            ' With no stored key the fields keep their empty defaults and the timer state is not
            ' touched.
            If reg Is Nothing Then Exit Sub
            DefaultSource = reg.GetValue("DefaultSource", "")
            DefaultDest = reg.GetValue("DefaultDest", "")
            ' Read before AutoRepeat because setting chkRepeat.Checked raises
            ' chkRepeat_CheckedChanged, which starts the timer from this box; the default is 300
            ' seconds.
            txtRepInterval.Text = reg.GetValue("RepInterval", 300)
            chkRepeat.Checked = reg.GetValue("AutoRepeat", chkRepeat.Checked)
            chkAllFiles.Checked = reg.GetValue("AllFiles", chkAllFiles.Checked)
            chkRename.Checked = reg.GetValue("RenameFiles", chkRename.Checked)
            Filter1 = reg.GetValue("Filter1", "")
            Filter2 = reg.GetValue("Filter2", "")
            FileDir1 = reg.GetValue("FileDir1", "")
            FileDir2 = reg.GetValue("FileDir2", "")
            reg.Close()
            reg.Dispose()

            ' Repeats the timer choice for the case where the stored value equals the designer
            ' default and no CheckedChanged event fires.
            If chkRepeat.Checked Then
                Enable_Timers()
            Else
                Disable_Timers()
            End If

            reg.Close()
            reg.Dispose()


        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Stops the timer so no tick reruns the batch after the form is gone; Close then saves
        ' settings in FormClosing.
        Disable_Timers()
        cmdOk.Enabled = True
        cmdFileOpen.Enabled = True
        Me.Close()
    End Sub
    Private Sub Disable_Timers()
        TimerRepeat.Enabled = False
        ' The bar goes back to a plain bar at zero, ending the marquee shown while repeat mode
        ' waits.
        ProgState.Style = ProgressBarStyle.Continuous
        ProgState.Value = 0
    End Sub
    Private Sub Enable_Timers()
        On Error GoTo Fehler
        ' The textbox holds seconds and the timer takes milliseconds, so 300 becomes 300000.
        ' Timer.Interval rejects values below 1: an empty, zero or non-numeric box is reported
        ' and leaves the timer as it was.
        TimerRepeat.Interval = getIVal(txtRepInterval.Text, 0) * 1000
        TimerRepeat.Enabled = True
        ' The marquee style shows that repeat mode is active between runs.
        ProgState.Style = ProgressBarStyle.Marquee
        ProgState.Value = 5

        Exit Sub
Fehler:
        ErrorReporting()
    End Sub

    Private Sub Superbatch_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo Fehler

        Call SaveSettings()
        lblInfo.Text = ""
        ProgState.Value = 0
        ' When the main CAMView form is hidden, closing this form ends the whole application
        ' instead of leaving a hidden process.
        If My.Forms.CAMView.Visible = False Then
            Application.Exit()
        End If

        Exit Sub
        '----
Fehler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Loads the XML file and returns the MachineName attribute of Machine/MachineConfiguration, or
    ''' "NoConfigurationName" when it is absent.
    ''' </summary>
    Private Function GetSettingName(ByVal afile As String) As String
        On Error GoTo Fehler

        Dim xmldoc As New XmlDocument() ' Zur Steuerung benötigte XmlDocument-Instanz

        xmldoc.Load(afile)

        Dim tmp As String

        tmp = GetText(xmldoc, "", "MachineName", "NoConfigurationName")

        GetSettingName = tmp

        Exit Function
        ' ---------
Fehler:
        ErrorReporting()
        Resume Next
    End Function
    Private Function GetText(ByRef aXml As XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String

        ' Area adds a child path, so "" reads the attribute on MachineConfiguration itself and "X"
        ' reads it on Machine/MachineConfiguration/X.
        If Area <> "" Then Area = "/" & Area
        Try
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) IsNot Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ' Reached when the node or attribute is absent or the lookup threw, so callers always get
        ' a string back.
        Return Defaultvalue
    End Function

    Private Sub FontScaleToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim output As String

        output = InputBox("Bitte Skalierung in % eintragen." & vbNewLine & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString)

        ' IsNumeric filters out a cancelled box, which returns an empty string, and any
        ' non-numeric text.
        If IsNumeric(output) Then
            Ini_FontScale = Convert.ToInt32(output)

        End If

    End Sub

    Private Sub TimerRepeat_Tick(sender As Object, e As EventArgs) Handles TimerRepeat.Tick
        ' Passing Nothing for both arguments is fine because cmdOk_Click never reads them.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Checking or unchecking the box switches the timer on or off at once, outside any running
    ''' batch.
    ''' </summary>
    Private Sub chkRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles chkRepeat.CheckedChanged
        If chkRepeat.Checked Then
            Enable_Timers()
        Else
            Disable_Timers()
        End If
    End Sub
    Private Sub BackupFile(ByVal Filename As String)
        On Error GoTo Fehler
        If chkRename.Checked Then
            lblInfo.Text = "Backup File"
            lblInfo.Refresh()
            If File.Exists(Filename) Then
                Dim datestr As String
                ' The stamp keeps each backup name distinct: "a.csv" becomes
                ' "a.csv.done_yyyy_MM_dd_HH_mm_ss", which no longer matches a "*.csv" pattern.
                datestr = Filename + ".done_" + Format(Now, "yyyy_MM_dd_HH_mm_ss")
                File.Move(Filename, datestr)
            End If
        End If
        Exit Sub
        '-----
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

#Region "LoadSaveDoubleClick"
    Private Sub TextBox1_DoubleClick(sender As Object, e As EventArgs) Handles txtDir1.DoubleClick
        Dim tmp As String = ""
        ' The dialog starts in the current folder; its return value becomes the filter key that
        ' selects the search patterns.
        txtFilter1.Text = Utils.FileOpen(False, False, tmp, txtDir1.Text)
        ' The folder changes only when a file was picked; otherwise the old folder stays.
        If Not tmp = "" Then
            txtDir1.Text = Path.GetDirectoryName(tmp)
            Me.Refresh()
        End If
        ' Copied to the fields that cmdOk_Click and SaveSettings use.
        FileDir1 = txtDir1.Text
        Filter1 = txtFilter1.Text
    End Sub
    Private Sub txtDir2_DoubleClick(sender As Object, e As EventArgs) Handles txtDir2.DoubleClick
        Dim tmp As String = ""
        txtFilter2.Text = Utils.FileOpen(False, False, tmp, txtDir2.Text)
        If Not tmp = "" Then
            txtDir2.Text = Path.GetDirectoryName(tmp)
            Me.Refresh()
        End If
        FileDir2 = txtDir2.Text
        Filter2 = txtFilter2.Text
    End Sub

    ''' <summary>
    ''' Keeps FileDir1 in step with typed folder paths, since the scan reads the field and not the
    ''' box.
    ''' </summary>
    Private Sub txtDir1_TextChanged(sender As Object, e As EventArgs) Handles txtDir1.TextChanged
        FileDir1 = txtDir1.Text
    End Sub

    Private Sub txtDir2_TextChanged(sender As Object, e As EventArgs) Handles txtDir2.TextChanged
        FileDir2 = txtDir2.Text
    End Sub
#End Region

    Private Sub FontScaleToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles FontScaleToolStripMenuItem.Click
        On Error GoTo Fehler
        Dim output As String

        output = InputBox("Bitte Skalierung in % eintragen." & vbNewLine & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString)

        If IsNumeric(output) Then
            ' CInt rounds a fractional entry, so "110.6" is stored as 111.
            Ini_FontScale = CInt(output)

        End If
        Exit Sub
Fehler:
        ErrorReporting()
    End Sub

    Private Sub DestDirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DestDirToolStripMenuItem.Click
        On Error GoTo Fehler

        FileOpen.Filter = "any|*.*"
        If DefaultDest <> "" Then FileOpen.InitialDirectory = DefaultDest
        ' Turning off the existence check lets the user type any name in the target folder, since
        ' only its directory is kept.
        FileOpen.CheckFileExists = False
        Dim dlg As DialogResult

        dlg = FileOpen.ShowDialog()

        ' Cancelling or leaving the name empty keeps the previous destination folder.
        If dlg <> DialogResult.OK Then Exit Sub
        If FileOpen.FileName = "" Then Exit Sub

        DefaultDest = Path.GetDirectoryName(FileOpen.FileName)

        Exit Sub
        '---------
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

End Class
