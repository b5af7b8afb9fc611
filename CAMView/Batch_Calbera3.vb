' A dialog that converts one geometry file with one named machine configuration. The user picks a
' source file, which is read with Utils.ReadGeoFile; the output step then finds the entry in
' PPC_Configuration whose ConfigName matches MyPPC_Config and calls its LaunchMachine.
' CallBatchExt enters that output step directly with Blindmode True. The configuration name and
' the default source and destination folders live under the current user's Batch_Erl3 registry
' key, loaded at construction and saved on closing. Most handlers report errors and then Resume
' Next, so a failed statement is skipped rather than ending the handler.
Imports System.IO
Imports System.Xml
Public Class Batch_Calbera3

    ''' <summary>
    ''' Path chosen through cmdFileOpen; cmdOk refuses to run while it is empty.
    ''' </summary>
    Private OriFile As String = ""
    ''' <summary>
    ''' Value returned by Utils.FileOpen, passed unchanged to Utils.ReadGeoFile.
    ''' </summary>
    Private FileType As String = ""
    Private TmpFile As String = ""
    ''' <summary>
    ''' Compared case-insensitively with ConfigName in CreateOutput; LoadSetting overwrites this
    ''' default, using "Batch.xml" when the key exists but the value does not.
    ''' </summary>
    Private MyPPC_Config As String = "Batch3"
    Private DefaultSource As String = ""
    Private DefaultDest As String = ""

    ''' <summary>
    ''' Without licence 147 the constructor stops after InitializeComponent, so settings are not
    ''' loaded and the form is not translated.
    ''' </summary>
    Sub New()
        InitializeComponent()
        If Licence.Licences(147) = False Then
            Exit Sub
        Else

            ' All seven option groups start disabled and unchecked, before LoadSetting runs.
            group0.Enabled = False
            chk0.Checked = False
            group1.Enabled = False
            chk1.Checked = False
            group2.Enabled = False
            chk2.Checked = False

            group3.Enabled = False
            chk3.Checked = False
            group4.Enabled = False
            chk4.Checked = False
            group5.Enabled = False
            chk5.Checked = False
            group6.Enabled = False
            chk6.Checked = False

            LoadSetting()

            'NO ComboBox on this HMI!
            If group0.Enabled = False Then chk0.Checked = False
            If group1.Enabled = False Then chk1.Checked = False
            If group2.Enabled = False Then chk2.Checked = False

            If group3.Enabled = False Then chk3.Checked = False
            If group4.Enabled = False Then chk4.Checked = False
            If group5.Enabled = False Then chk5.Checked = False
            If group6.Enabled = False Then chk6.Checked = False

            ' The groups are then hidden, so none of these options can be changed on this form.
            group0.Visible = False
            group1.Visible = False
            group2.Visible = False
            group3.Visible = False
            group4.Visible = False
            group5.Visible = False
            group6.Visible = False

            lblInfo.Text = ""
            ProgState.Value = 0

            chk0.Checked = False
            chk1.Checked = False

            'Languages
            Translation.Translate_Childform(Me)
        End If
    End Sub

    Private Sub cmdFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles cmdFileOpen.Click
        On Error GoTo L0
        ' DefaultSource is the starting folder; the label then shows the file name of OriFile.
        FileType = Utils.FileOpen(False, False, OriFile, DefaultSource)
        lblInfo.Text = "File: " & System.IO.Path.GetFileName(OriFile)
        lblInfo.Refresh()
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo L0
        If OriFile = "" Then
            MsgBox("No File selected!")
            Exit Sub
        End If
        ' The selected file is copied to TmpFile, which ConvertFile reads.
        TmpFile = OriFile
        ConvertFile()

        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, an error here exits, so a failed read never reaches CreateOutput.
    ''' </summary>
    Private Sub ConvertFile()
        On Error GoTo L0
        ' Progress moves 30, 40, then 60, 65 and 100 inside CreateOutput.
        ProgState.Value = 30
        lblInfo.Text = "Import File"
        lblInfo.Refresh()
        ProgState.Value = 40
        Utils.ReadGeoFile(TmpFile, FileType)
        CreateOutput()
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Blindmode is handed on to LaunchMachine; only CallBatchExt passes True.
    ''' </summary>
    Private Sub CreateOutput(Optional Blindmode As Boolean = False)
        On Error GoTo L0
        lblInfo.Text = "Creating Output"
        lblInfo.Refresh()
        ProgState.Value = 60

        'Get Settings and Modify the Output
        If DefaultDest <> "" Then
            'Filename exists without Path. Add FilePath
            OriFilename = Path.Combine(DefaultDest, Path.GetFileName(OriFilename))
        End If

        ' Before this loop a non-empty DefaultDest replaces the folder of OriFilename, e.g.
        ' C:\in\part.dxf with DefaultDest D:\out becomes D:\out\part.dxf. Only the first entry
        ' whose name matches is launched, e.g. "Batch3" matches "BATCH3"; entries with no name are
        ' skipped, and if none match nothing is launched yet the label still reports success.
        For i = 0 To PPC_Configuration.Count - 1
            If PPC_Configuration(i).ConfigName IsNot Nothing Then
                If PPC_Configuration(i).ConfigName.ToLower = MyPPC_Config.ToLower Then
                    ProgState.Value = 65
                    PPC_Configuration(i).LaunchMachine(Blindmode)
                    Exit For
                End If
            End If
        Next

        lblInfo.Text = "Convertion finished"
        lblInfo.Refresh()
        ProgState.Value = 100
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets OriFilename from the caller and runs only the output step; no file is read here.
    ''' </summary>
    Public Sub CallBatchExt(Filename As String)
        On Error GoTo L0
        'Filename specifies OriFilename!
        OriFilename = Filename
        CreateOutput(Blindmode:=True)

        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' The folder is chosen by picking any file in it, and only its directory is kept; cancelling
    ''' or an empty name leaves DefaultSource unchanged.
    ''' </summary>
    Private Sub SourceDirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SourceDirToolStripMenuItem.Click
        On Error GoTo L0
        FileOpen.Filter = "any|*.*"
        If DefaultSource <> "" Then
            FileOpen.InitialDirectory = DefaultSource
        End If
        Dim rst = FileOpen.ShowDialog()
        If rst = System.Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        DefaultSource = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Same pattern as the source folder, storing the directory in DefaultDest.
    ''' </summary>
    Private Sub DestDirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DestDirToolStripMenuItem.Click
        On Error GoTo L0
        FileOpen.Filter = "any|*.*"
        If DefaultDest <> "" Then
            FileOpen.InitialDirectory = DefaultDest
        End If
        Dim rst = FileOpen.ShowDialog()
        If rst = System.Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        DefaultDest = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Lists XML files in the Machineconfiguration folder beside the executable; MyPPC_Config
    ''' becomes the file's MachineName attribute, which must equal a ConfigName for CreateOutput to
    ''' launch anything.
    ''' </summary>
    Private Sub MachineConfigurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MachineConfigurationToolStripMenuItem.Click
        On Error GoTo L0
        FileOpen.Filter = "xml|*.xml"
        FileOpen.InitialDirectory = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Machineconfiguration\")
        Dim rst = FileOpen.ShowDialog()
        If rst = System.Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then
                Exit Sub
            End If
            MyPPC_Config = GetSettingName(FileOpen.FileName)
        End If

        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the three batch values to Batch_Erl3 and the shared font scale to the Settings key.
    ''' </summary>
    Private Sub SaveSettings()
        Try

            'Save Machine-Selection
            Dim regKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Batch_Erl3")
            regKey.SetValue("PPC_Config", MyPPC_Config)
            regKey.SetValue("DefaultSource", DefaultSource)
            regKey.SetValue("DefaultDest", DefaultDest)
            regKey.Flush()
            regKey.Close()
            regKey.Dispose()

            'Language etc.
            regKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")
            If regKey Is Nothing Then
                Exit Sub
            End If
            regKey.SetValue("Ini_FontScale", Ini_FontScale)
            regKey.Flush()
            regKey.Close()
            regKey.Dispose()

        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' If Batch_Erl3 is missing the method returns before the Settings key, so Ini_FontScale keeps
    ''' its current value.
    ''' </summary>
    Private Sub LoadSetting()
        Try
            Dim regKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Batch_Erl3")
            If regKey Is Nothing Then
                Exit Sub
            End If
            MyPPC_Config = regKey.GetValue("PPC_Config", "Batch.xml")
            DefaultSource = regKey.GetValue("DefaultSource", "")
            DefaultDest = regKey.GetValue("DefaultDest", "")
            regKey.Close()
            regKey.Dispose()

            regKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")
            If regKey Is Nothing Then
                Exit Sub
            End If
            ' Falls back to 100 when the value is absent.
            Ini_FontScale = regKey.GetValue("Ini_FontScale", 100)
            regKey.Close()
            regKey.Dispose()

        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves settings and resets the display; if the main CAMView form is hidden and the close did
    ''' not come from Application.Exit, the whole program is ended.
    ''' </summary>
    Private Sub Batch_Erl2_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo L0

        SaveSettings()
        lblInfo.Text = ""
        ProgState.Value = 0
        If My.Forms.CAMView.Visible = False And e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
        Exit Sub
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the MachineName attribute of Machine/MachineConfiguration. If Load fails, Resume Next
    ''' runs GetText on the empty document, which returns "NoConfigurationName".
    ''' </summary>
    Private Function GetSettingName(afile As String) As String
        On Error GoTo L0

        Dim Config_XML As New System.Xml.XmlDocument
        Config_XML.Load(afile)
        GetSettingName = GetText(Config_XML, "", "MachineName", "NoConfigurationName")
        Exit Function
L0:
        Reporting.ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' A non-empty Area is added as a child path, e.g. "Tool" gives
    ''' Machine/MachineConfiguration/Tool; an empty Area reads the MachineConfiguration element
    ''' itself. A missing node or attribute returns Defaultvalue.
    ''' </summary>
    Private Function GetText(ByRef aXml As XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String
        If Area <> "" Then Area = "/" & Area
        Try
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) IsNot Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

        Return Defaultvalue
    End Function

    ''' <summary>
    ''' Cancelling returns an empty string, which is not numeric, so the scale is unchanged; CInt
    ''' rounds, so "90.6" becomes 91. The value reaches the registry when the form closes.
    ''' </summary>
    Private Sub FontScaleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FontScaleToolStripMenuItem.Click
        On Error GoTo L0
        Dim anumber = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString)
        If IsNumeric(anumber) Then
            Ini_FontScale = CInt(anumber)
        End If

        Exit Sub
L0:
        Reporting.ErrorReporting()
    End Sub
End Class
