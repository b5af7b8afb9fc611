' Takes one input file, rewrites every line whose trimmed text starts with "0." to "6." into a
' copy in the temp folder, has EsabEssi1 read that copy, and then launches the machine
' configuration whose name matches MyPPC_Config. The user picks a file with cmdFileOpen, which
' sets OriFile and FileType. cmdOk then runs the line rewrite, ConvertFile and CreateOutput in
' that order. LoadSetting in the constructor and SaveSettings on closing keep the folders, the
' configuration name and the checkbox states in the registry between sessions. CallBatchExt skips
' the rewrite and the import and goes straight to CreateOutput in blind mode.
Imports System.IO
Imports System.Xml


Public Class Batch_Calbera1
    ''' <summary>
    ''' Path chosen in the open dialog; while it is empty cmdOk refuses to run.
    ''' </summary>
    Dim OriFile As String = ""
    ''' <summary>
    ''' Lower-case display name of the chosen filter entry, which selects the reader in ConvertFile.
    ''' </summary>
    Dim FileType As String = ""
    ''' <summary>
    ''' The temp copy keeps the input's file name, so two inputs with the same name share one temp
    ''' path.
    ''' </summary>
    Dim TmpFile As String = ""
    ''' <summary>
    ''' Compared without regard to case against each ConfigName in CreateOutput; LoadSetting or the
    ''' machine configuration menu can replace it.
    ''' </summary>
    Dim MyPPC_Config As String = "Batch"

    ''' <summary>
    ''' An empty value leaves the open dialog's start folder unset and leaves OutputFilename
    ''' unredirected in CreateOutput.
    ''' </summary>
    Dim DefaultSource As String = ""
    Dim DefaultDest As String = ""

    Public Sub New()
        InitializeComponent()

        ' When Licences(145) is False the constructor stops here, so settings are never loaded and
        ' the designer defaults stay.
        If Licences(145) = False Then
            Exit Sub
        End If

        ' These states serve as the fallback values in LoadSetting, so without saved values 0 and
        ' 1 start off and 2 to 6 start on.
        group0.Enabled = True : chk0.Checked = False
        group1.Enabled = True : chk1.Checked = False
        group2.Enabled = True : chk2.Checked = True
        group3.Enabled = True : chk3.Checked = True
        group4.Enabled = True : chk4.Checked = True
        group5.Enabled = True : chk5.Checked = True
        group6.Enabled = True : chk6.Checked = True

        LoadSetting()
        ' Clears the checkbox of any group that is disabled at this point, so that group's
        ' replacement text cannot apply.
        If (Not group0.Enabled) Then chk0.Checked = False
        If (Not group1.Enabled) Then chk1.Checked = False
        If (Not group2.Enabled) Then chk2.Checked = False
        If (Not group3.Enabled) Then chk3.Checked = False
        If (Not group4.Enabled) Then chk4.Checked = False
        If (Not group5.Enabled) Then chk5.Checked = False
        If (Not group6.Enabled) Then chk6.Checked = False
        lblInfo.Text = ""
        ProgState.Value = 0

        ' Overrides whatever was loaded, so lines "0." and "1." are stripped rather than replaced
        ' unless the user ticks them in each session.
        chk0.Checked = False
        chk1.Checked = False


        Translate_Childform(Me)

    End Sub

    Private Sub cmdFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileOpen.Click
        On Error GoTo errhand
        FileOpen.FileName = ""
        FileOpen.Filter = ""


        ' The filter gets one entry per licensed format, and here the only format is the one under
        ' Licences(88).
        Dim NewFilter As String = ""
        If Licences(88) = True Then
            If NewFilter <> "" Then NewFilter &= "|"
            NewFilter &= "EsabEssi_1|*.MPG"
        End If


        ' With no licensed format the form disposes itself rather than show an empty dialog.
        If NewFilter = "" Then
            MsgBox("Keine Import-Lizenz vorhanden. Die Operation wird abgebrochen!", 48, "Batch-Job")
            Me.Dispose()
            Exit Sub
        End If

        FileOpen.InitialDirectory = DefaultSource
        FileOpen.Filter = NewFilter
        Dim ret = FileOpen.ShowDialog
        If ret = Windows.Forms.DialogResult.OK Then
            CursorTypes.SetCursor(EnumCursorTypes.Busy)

            If FileOpen.FileName = "" Then Exit Sub

            ' Filter entries alternate display name and pattern, and FilterIndex counts from 1, so
            ' index*2-2 picks the display name; with "EsabEssi_1|*.MPG" and FilterIndex 1, element
            ' 0 is "EsabEssi_1", which lowers to "esabessi_1".
            Select Case LCase(Split(FileOpen.Filter, "|")(FileOpen.FilterIndex * 2 - 2))

                '----------------------------------
                'Import
                '----------------------------------

                Case "esabessi_1"
                    lblInfo.Text = "Open File ..."
                    ProgState.Value = 5

                    OriFile = FileOpen.FileName
                    FileType = "esabessi_1"

            End Select

        End If
        ' Reached after OK or Cancel alike, so after a cancel the label shows the previously
        ' chosen file.
        CursorTypes.SetCursor(EnumCursorTypes.Standard)


        lblInfo.Text = "File: " & Path.GetFileName(OriFile)
        lblInfo.Refresh()

        Exit Sub
errhand:
        ErrorReporting()
        ' Resume Next continues at the statement after the one that failed.
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo errhand

        If OriFile = "" Then
            MsgBox("No File selected!")
            Exit Sub
        End If


        Dim FileReader As StreamReader = New StreamReader(OriFile)
        TmpFile = Path.Combine(Path.GetTempPath, Path.GetFileName(OriFile))

        Dim FileWriter As StreamWriter

        ' A separate handler covers creating the writer, because FileWriter is still unassigned if
        ' that fails and only the reader needs closing.
        On Error GoTo errhand2
        FileWriter = New StreamWriter(TmpFile)
        On Error GoTo errhand

        Dim line As String


        lblInfo.Text = "Preparing File"
        lblInfo.Refresh()
        ProgState.Value = 10

        ' The first line is read before the loop, and the end of the stream is tested only after
        ' writing, so the last line is always handled; an empty input yields an empty temp file.
        line = Trim$(FileReader.ReadLine())
        Do

            If line.Trim.Length >= 2 Then
                ' Matching uses the first two characters of the trimmed, lower-cased line. For
                ' example, with chk3 off "3. ABC" becomes "ABC", and "1.5" also matches "1." and
                ' becomes "5", while "12.5" matches nothing and is kept.
                Select Case Mid(line.ToLower.Trim, 1, 2)
                    Case "0."
                        If chk0.Checked = True Then
                            ' When the checkbox is on, the box text replaces the whole line
                            ' exactly as typed.
                            line = txt0.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "1."
                        If chk1.Checked = True Then
                            line = txt1.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "2."
                        If chk2.Checked = True Then
                            line = txt2.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "3."
                        If chk3.Checked = True Then
                            line = txt3.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "4."
                        If chk4.Checked = True Then
                            line = txt4.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "5."
                        If chk5.Checked = True Then
                            line = txt5.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case "6."
                        If chk6.Checked = True Then
                            line = txt6.Text
                        Else
                            line = Mid(line.Trim, 3).Trim
                        End If
                    Case Else

                End Select
            End If

            ' Blank results are dropped, so a ticked checkbox with an empty text box removes that
            ' line from the copy.
            If Trim$(line) <> "" Then FileWriter.WriteLine(line)

            If FileReader.EndOfStream Then Exit Do
            line = Trim$(FileReader.ReadLine())

        Loop
        ' The writer is closed before ConvertFile so the reader sees the complete temp file.
        FileWriter.Flush()
        FileWriter.Close()

        FileReader.Close()

        ProgState.Value = 20

        ConvertFile()
        Exit Sub
' On a failure while copying, both streams are closed and the conversion is not started.
errhand:
        ErrorReporting()
        If FileWriter IsNot Nothing Then FileWriter.Close()
        If FileReader IsNot Nothing Then FileReader.Close()
        Exit Sub
errhand2:
        ErrorReporting()
        FileReader.Close()
    End Sub

    ''' <summary>
    ''' OriFilename is set here instead of OriFile, and no temp rewrite or import runs before the
    ''' output is launched.
    ''' </summary>
    Public Sub CallBatchExt(ByVal Filename As String)
        On Error GoTo errhand
        OriFilename = Filename
        CreateOutput(True)
        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ConvertFile()
        On Error GoTo errhand

        ProgState.Value = 30
        lblInfo.Text = "Import File"
        lblInfo.Refresh()

        Select Case LCase(FileType)
            Case "esabessi_1"
                lblInfo.Text = "Open File ..."
                ProgState.Value = 40

                ' The reader is given the temp copy, not the original, so the line edits take
                ' effect; any other FileType skips the import but still reaches CreateOutput.
                EsabEssi1.ReadEsabEssi(TmpFile)
        End Select
        CreateOutput()
        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CreateOutput(Optional ByVal Blindmode As Boolean = False)
        Dim i As Integer
        On Error GoTo errhand
        lblInfo.Text = "Creating Output"
        lblInfo.Refresh()

        ProgState.Value = 60
        If DefaultDest <> "" Then
            ' Keeps the file name and swaps the folder; for example, DefaultDest "D:\out" with
            ' "C:\in\part.mpg" gives "D:\out\part.mpg".
            OriFilename = Path.Combine(DefaultDest, Path.GetFileName(OriFilename))
        End If

        ' Only the first configuration with a matching name is launched. Entries without a name
        ' are skipped, and if none matches nothing is launched, yet the label and progress still
        ' report completion.
        For i = 0 To MachineConfiguration.PPC_Configuration.Count - 1
            If MachineConfiguration.PPC_Configuration(i).ConfigName IsNot Nothing Then
                If MachineConfiguration.PPC_Configuration(i).ConfigName.ToLower = MyPPC_Config.ToLower Then
                    ProgState.Value = 65
                    MachineConfiguration.PPC_Configuration(i).LaunchMachine(Blindmode)
                    Exit For
                End If
            End If
        Next

        lblInfo.Text = "Convertion finished"
        lblInfo.Refresh()

        ProgState.Value = 100

        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The user picks any file inside the wanted folder, and its directory becomes the source. The
    ''' shared dialog's filter is overwritten here, and cmdFileOpen sets it again.
    ''' </summary>
    Private Sub SourceDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceDirToolStripMenuItem.Click
        On Error GoTo errhand
        FileOpen.Filter = "any|*.*"

        If DefaultSource <> "" Then FileOpen.InitialDirectory = DefaultSource

        Dim ret = FileOpen.ShowDialog
        If ret = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
        Else
            Exit Sub
        End If

        DefaultSource = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub DestDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestDirToolStripMenuItem.Click
        On Error GoTo errhand
        FileOpen.Filter = "any|*.*"

        If DefaultDest <> "" Then FileOpen.InitialDirectory = DefaultDest

        Dim ret = FileOpen.ShowDialog
        If ret = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
        Else
            Exit Sub
        End If

        DefaultDest = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub MachineConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachineConfigurationToolStripMenuItem.Click
        On Error GoTo errhand

        FileOpen.Filter = "xml|*.xml"
        FileOpen.InitialDirectory = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Machineconfiguration\")

        Dim ret = FileOpen.ShowDialog
        If ret = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub

            ' The configuration is identified by its MachineName attribute, or by
            ' "NoConfigurationName" when that attribute is absent.
            MyPPC_Config = GetSettingName(FileOpen.FileName)
        End If

        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub


    '/// <summary>
    '/// Save the settings to Registry
    '/// </summary>
    Private Sub SaveSettings()
        Try
            Dim Reg As Microsoft.Win32.RegistryKey
            ' CreateSubKey opens the key or creates it if absent.
            Reg = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Batch_Erl1")

            Reg.SetValue("PPC_Config", MyPPC_Config)

            Reg.SetValue("DefaultSource", DefaultSource)
            Reg.SetValue("DefaultDest", DefaultDest)

            ' SetValue stores a Boolean as its string form, which LoadSetting converts back when
            ' assigning to Checked.
            Reg.SetValue("chk0", chk0.Checked)
            Reg.SetValue("chk1", chk1.Checked)
            Reg.SetValue("chk2", chk2.Checked)
            Reg.SetValue("chk3", chk3.Checked)
            Reg.SetValue("chk4", chk4.Checked)
            Reg.SetValue("chk5", chk5.Checked)
            Reg.SetValue("chk6", chk6.Checked)

            Reg.Flush()
            Reg.Close()
            Reg.Dispose()


            Reg = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")
            If (Reg Is Nothing) Then Exit Sub
            Reg.SetValue("Ini_FontScale", Ini_FontScale)
            Reg.Flush()
            Reg.Close()
            Reg.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub LoadSetting()
        Try
            Dim Reg As Microsoft.Win32.RegistryKey
            Reg = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Batch_Erl1")
            ' If the key is missing the constructor defaults stay, and the font scale is not read
            ' either, because the method exits before the second key.
            If (Reg Is Nothing) Then Exit Sub

            ' The fallback here is "Batch.xml", not the field's initial "Batch".
            MyPPC_Config = Reg.GetValue("PPC_Config", "Batch.xml")

            DefaultSource = Reg.GetValue("DefaultSource", "")
            DefaultDest = Reg.GetValue("DefaultDest", "")

            chk0.Checked = Reg.GetValue("chk0", chk0.Checked)
            chk1.Checked = Reg.GetValue("chk1", chk1.Checked)
            chk2.Checked = Reg.GetValue("chk2", chk2.Checked)
            chk3.Checked = Reg.GetValue("chk3", chk3.Checked)
            chk4.Checked = Reg.GetValue("chk4", chk4.Checked)
            chk5.Checked = Reg.GetValue("chk5", chk5.Checked)
            chk6.Checked = Reg.GetValue("chk6", chk6.Checked)


            Reg.Close()
            Reg.Dispose()

            Reg = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")
            If (Reg Is Nothing) Then Exit Sub

            Ini_FontScale = Reg.GetValue("Ini_FontScale", 100)

            Reg.Close()
            Reg.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Batch_Erl1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo errhand
        SaveSettings()

        lblInfo.Text = ""
        ProgState.Value = 0
        ' Closing this form ends the application when the main CAMView form is hidden. Closes
        ' caused by Application.Exit are excluded, so Exit is not called again from within itself.
        If My.Forms.CAMView.Visible = False And e.CloseReason <> CloseReason.ApplicationExitCall Then
            Application.Exit()
        End If

        Exit Sub
errhand:
        ErrorReporting()
        Resume Next
    End Sub

    Private Function GetSettingName(ByVal afile As String) As String
        On Error GoTo errhand
        Dim myXml = New XmlDocument
        ' With no resolver, external DTDs and entities are not fetched while loading.
        myXml.XmlResolver = Nothing
        myXml.Load(afile)

        GetSettingName = GetText(myXml, "", "MachineName", "NoConfigurationName")

        Exit Function
errhand:
        ErrorReporting()
        Resume Next
    End Function

    Private Function GetText(ByRef aXml As XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String

        ' A non-empty Area is appended as a child step; for example, "Axis" gives
        ' "Machine/MachineConfiguration/Axis".
        If Not Area = "" Then Area = "/" & Area
        Try
            If Not aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) Is Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) Is Nothing = False Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If

            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ' Returned when the node or attribute is missing, or after a reported exception.
        Return Defaultvalue
    End Function

    Private Sub FontScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontScaleToolStripMenuItem.Click
        On Error GoTo errhand
        Dim ret As String = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString)
        ' Input that is not numeric leaves the scale unchanged; CInt rounds half to even, so
        ' "112.5" gives 112. The value is saved under the Settings key on closing.
        If IsNumeric(ret) Then Ini_FontScale = CInt(ret)
        Exit Sub
errhand:
        ErrorReporting()
    End Sub
End Class
