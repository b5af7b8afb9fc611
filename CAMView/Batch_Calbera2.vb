' A batch form that reads a geometry file and then runs the machine configuration whose ConfigName
' matches a stored name. In the interactive path, cmdFileOpen fills OriFile and FileType, cmdOk
' copies OriFile to TmpFile, ConvertFile reads it with Utils.ReadGeoFile, and CreateOutput
' launches the machine. CallBatchExt skips reading and goes straight to CreateOutput in blind
' mode. The configuration name and the source and destination folders are loaded from the current
' user's registry in the constructor and written back on every close. Most handlers use On Error
' with Resume Next, so a failing step is reported and the next line still runs.
Imports Microsoft.Win32

Public Class Batch_Calbera2
   Private OriFile As String = ""
   Private FileType As String = ""
   Private TmpFile As String = ""
   ''' <summary>
   ''' Matched case-insensitively against ConfigName in CreateOutput. If the Batch_Erl2 key is
   ''' missing, this stays "Batch2". If the key exists but has no value, LoadSetting sets it to
   ''' "Batch.xml".
   ''' </summary>
   Private MyPPC_Config As String = "Batch2"
   ''' <summary>
   ''' Folder used as the starting point for the file-open dialogs. It is empty until the user picks
   ''' a folder or the registry supplies one.
   ''' </summary>
   Private DefaultSource As String = ""
   ''' <summary>
   ''' When not empty, the output file name is moved into this folder while its file name is kept.
   ''' </summary>
   Private DefaultDest As String = ""

    Public Sub New()
      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()
      ' If this licence entry is false, construction stops right after InitializeComponent.
      ' Settings are then never loaded and the controls keep their designer state.
      If Licence.Licences(146) = False Then
         Exit Sub

      End If

      '##############################################
      '### Checkboxen zurücksetzen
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

      '#######################################################
      '### Wenn Vorgabe nicht da, aus INI Datei lesen
      LoadSetting()
      '### Falls das angeklickt worden wäre
      If group0.Enabled = False Then chk0.Checked = False
      ' Clears each checkbox again whose group is still disabled after LoadSetting.
      If group1.Enabled = False Then chk1.Checked = False
      If group2.Enabled = False Then chk2.Checked = False
      If group3.Enabled = False Then chk3.Checked = False
      If group4.Enabled = False Then chk4.Checked = False
      If group5.Enabled = False Then chk5.Checked = False
      If group6.Enabled = False Then chk6.Checked = False

      '#######################################################
      '#### Alles unsichtbar schalten
      group0.Visible = False
      ' All option groups are hidden, so only the file, progress and info controls stay visible.
      group1.Visible = False
      group2.Visible = False
      group3.Visible = False
      group4.Visible = False
      group5.Visible = False
      group6.Visible = False

      '#### Infotext löschen
      lblInfo.Text = ""
      ProgState.Value = 0
      chk0.Checked = False
      chk1.Checked = False

      ' Translation runs last so that it sees the final control texts.
      Translation.Translate_Childform(Me)
    End Sub

   Private Sub cmdFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles cmdFileOpen.Click
      On Error GoTo ErrorHandler

      ' FileType comes back from the dialog helper and is later handed to ReadGeoFile. OriFile is
      ' read afterwards both for the label and by cmdOk.
      FileType = Utils.FileOpen(False, False, OriFile, DefaultSource)
      lblInfo.Text = "File: " & IO.Path.GetFileName(OriFile)
      lblInfo.Refresh()
      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()
      Resume Next
   End Sub

   Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
      On Error GoTo ErrorHandler
      ' Without a chosen file there is nothing to read, so conversion is refused.
      If OriFile = "" Then
         MsgBox("No File selected!")
         Exit Sub
      End If
      ' ConvertFile reads TmpFile, never OriFile directly.
      TmpFile = OriFile
      ConvertFile()
      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()
      Resume Next
   End Sub

   Private Sub ConvertFile()
      On Error GoTo ErrorHandler

      ' Progress runs through 30, 40, 60, 65 and then 100 across ConvertFile and CreateOutput.
      ProgState.Value = 30
      lblInfo.Text = "Import File"
      lblInfo.Refresh()

      ProgState.Value = 40

      Utils.ReadGeoFile(TmpFile, FileType)

      ' CreateOutput never reads TmpFile. It works only from Vars.OriFilename.
      CreateOutput()
      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()
      Resume Next
   End Sub

   ''' <summary>
   ''' Blindmode is passed unchanged to LaunchMachine. CallBatchExt passes True, and the interactive
   ''' path uses the default False.
   ''' </summary>
   Private Sub CreateOutput(Optional ByVal Blindmode As Boolean = False)
      On Error GoTo ErrorHandler


      lblInfo.Text = "Creating Output"
      lblInfo.Refresh()

      ProgState.Value = 60

      ' Example: DefaultDest "D:\Out" and Vars.OriFilename "C:\In\part.nc" give "D:\Out\part.nc".
      If DefaultDest <> "" Then
         Vars.OriFilename = IO.Path.Combine(DefaultDest, IO.Path.GetFileName(Vars.OriFilename))
      End If


      ' Only the first matching configuration is launched. If none matches, nothing is launched,
      ' yet the label still reports completion at 100.
      For I As Integer = 0 To PPC_Configuration.Count - 1
         ' Entries without a name are skipped so that ToLower is never called on Nothing.
         If Not PPC_Configuration(I).ConfigName Is Nothing Then
            If PPC_Configuration(I).ConfigName.ToLower = MyPPC_Config.ToLower Then
               ProgState.Value = 65
               PPC_Configuration(I).LaunchMachine(Blindmode)
               Exit For
            End If
         End If
      Next


      lblInfo.Text = "Convertion finished"
      lblInfo.Refresh()
      ProgState.Value = 100
      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Sub


   ''' <summary>
   ''' Entry point for callers outside the form. The given name is used as is, without ReadGeoFile,
   ''' and DefaultDest still redirects it.
   ''' </summary>
   Public Sub CallBatchExt(ByVal Filename As String)
      On Error GoTo ErrorHandler


      Vars.OriFilename = Filename

      CreateOutput(True)

      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Sub

   Private Sub SourceDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceDirToolStripMenuItem.Click
      On Error GoTo ErrorHandler

      ' The user picks any file, and only its folder is kept as the source default.
      FileOpen.Filter = "any|*.*"
      If DefaultSource <> "" Then
         FileOpen.InitialDirectory = DefaultSource
      End If

      Dim Ergeb As DialogResult = FileOpen.ShowDialog

      If Ergeb = Windows.Forms.DialogResult.OK Then
         ' An OK result with an empty name leaves the folder unchanged.
         If FileOpen.FileName = "" Then Exit Sub
         DefaultSource = IO.Path.GetDirectoryName(FileOpen.FileName)
      End If

      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Sub

   Private Sub DestDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestDirToolStripMenuItem.Click
      On Error GoTo ErrorHandler

      ' Same approach as the source menu: the folder of the chosen file becomes the destination
      ' default.
      FileOpen.Filter = "any|*.*"
      If DefaultDest <> "" Then
         FileOpen.InitialDirectory = DefaultDest
      End If

      Dim Ergeb As DialogResult = FileOpen.ShowDialog

      If Ergeb = Windows.Forms.DialogResult.OK Then
         If FileOpen.FileName = "" Then Exit Sub
         DefaultDest = IO.Path.GetDirectoryName(FileOpen.FileName)
      End If

      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Sub

   Private Sub MachineConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachineConfigurationToolStripMenuItem.Click
      On Error GoTo ErrorHandler

      FileOpen.Filter = "xml|*.xml"
      ' Browsing starts in the Machineconfiguration folder next to the executable.
      FileOpen.InitialDirectory = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "Machineconfiguration\")
      Dim Ergeb As DialogResult = FileOpen.ShowDialog

      If Ergeb = Windows.Forms.DialogResult.OK Then
         If FileOpen.FileName = "" Then Exit Sub
         ' The stored name is the MachineName attribute read from the XML, not the file name.
         MyPPC_Config = GetSettingName(FileOpen.FileName)
      End If

      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next

   End Sub

   Private Sub SaveSettings()
      Try

         ' GR ####################################################
         ' ## Registry Benutzersettings schreiben (immer)
         Dim key As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Batch_Erl2")
         ' CreateSubKey opens the key or creates it, so these values are written on every save.
         key.SetValue("PPC_Config", MyPPC_Config)
         key.SetValue("DefaultSource", DefaultSource)
         key.SetValue("DefaultDest", DefaultDest)

         key.Flush()
         key.Close()
         key.Dispose()

         ' GR ####################################################
         ' ## Registry Settings schreiben
         key = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")
         ' Only this second key is checked for Nothing before use.
         If key Is Nothing Then Exit Sub

         ' The font scale is shared in the general Settings key rather than this form's key.
         key.SetValue("Ini_FontScale", Ini_FontScale)

         key.Flush()
         key.Close()
         key.Dispose()
      Catch ex As Exception
         Call Reporting.ErrorReporting()
      End Try

   End Sub

   Private Sub LoadSetting()
      Try
         Dim key As RegistryKey

         ' GR ####################################################
         ' ## Registry BatchErl2 lesen
         key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Batch_Erl2")
         ' A missing Batch_Erl2 key exits before Settings is read, so Ini_FontScale keeps its
         ' current value.
         If key Is Nothing Then Exit Sub
         MyPPC_Config = key.GetValue("PPC_Config", "Batch.xml")
         DefaultSource = key.GetValue("DefaultSource", "")
         DefaultDest = key.GetValue("DefaultDest", "")
         key.Close()
         key.Dispose()


         ' GR ####################################################
         ' ## Registy Settings lesen
         key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")
         If key Is Nothing Then Exit Sub
         ' Defaults to 100 when the value is absent.
         Ini_FontScale = key.GetValue("Ini_FontScale", 100)
         key.Close()
         key.Dispose()

      Catch ex As Exception
         Call Reporting.ErrorReporting()
      End Try
   End Sub

   Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
      Me.Close()
   End Sub

   Private Sub Batch_Erl2_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      On Error GoTo ErrorHandler
      ' Settings are saved on every close, including Cancel.
      SaveSettings()
      lblInfo.Text = ""
      ProgState.Value = 0
      ' If the main form is hidden and the application is not already exiting, closing this form
      ' ends the program.
      If My.Forms.CAMView.Visible = False And e.CloseReason <> CloseReason.ApplicationExitCall Then
         Application.Exit()
      End If

      Exit Sub
ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Sub

   Private Function GetSettingName(ByVal afile As String) As String
      On Error GoTo ErrorHandler
      Dim aXml As New Xml.XmlDocument
      aXml.Load(afile)
      Dim Ergeb As String
      ' An empty area reads the MachineName attribute of Machine/MachineConfiguration itself.
      ' "NoConfigurationName" is returned when the attribute is absent.
      Ergeb = GetText(aXml, "", "MachineName", "NoConfigurationName")
      Return Ergeb

ErrorHandler:
      Call Reporting.ErrorReporting()

      Resume Next
   End Function

   Private Function GetText(ByRef aXml As Xml.XmlDocument, ByVal Area As String, ByVal Ident As String, Optional Defaultvalue As String = "") As String
      ' Example: Area "Axis" gives the path "Machine/MachineConfiguration/Axis".
      If Area <> "" Then
         Area = "/" & Area
      End If
      Try

         If Not aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) Is Nothing Then
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) Is Nothing = False Then
               GetText = aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
               Exit Function
            End If
         End If
      Catch ex As Exception
         Call Reporting.ErrorReporting()
      End Try
      ' Reached when the node or the attribute is missing, or after a reported exception.
      GetText = Defaultvalue
   End Function

   Private Sub FontScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontScaleToolStripMenuItem.Click
      On Error GoTo ErrorHandler
      ' The input box is prefilled with the current scale.
      Dim Aresult = InputBox("Bitte Skalierung in % eintragen." & vbCrLf & "Please enter Font-Scale in %", "FontScale", Ini_FontScale.ToString)

      ' Non-numeric input is ignored. A new value reaches the registry only when the form closes.
      If IsNumeric(Aresult) = True Then
         Ini_FontScale = CInt(Aresult)
      End If
      Exit Sub
ErrorHandler:
      ErrorReporting()
   End Sub
End Class
