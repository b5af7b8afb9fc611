' A form that reads one chosen geometry file and rewrites height-control settings on the contours
' held in Vars.CNFileContours. It then hands the result to the machine configuration whose name
' matches MyPPC_Config. A run goes cmdFileOpen, which sets OriFile and FileType, then cmdOk,
' ConvertFile, ReadGeoFile and CreateOutput. CallBatchExt skips the file dialog and ReadGeoFile
' and runs CreateOutput in blind mode on whatever contours are already loaded. The constructor
' loads paths, the mode selection and the integer distance parameters from the registry, and they
' are saved back when the form closes.
Imports System.IO

Public Class Batch_Calbera4
    ''' <summary>
    ''' Empty means no file has been picked yet, and cmdOk refuses to run in that case. FileType
    ''' comes from the same Utils.FileOpen call and is passed to ReadGeoFile.
    ''' </summary>
    Dim OriFile As String = ""
    Dim FileType As String = ""
    Dim TmpFile As String = ""
    ''' <summary>
    ''' Matched case-insensitively against PPC_Configuration ConfigName. "Batch4" stays only if the
    ''' registry key is absent. If the key exists but has no PPC_Config value, LoadSetting sets
    ''' "Batch.xml" instead.
    ''' </summary>
    Dim MyPPC_Config As String = "Batch4"
    Dim DefaultSource As String = ""
    Dim DefaultDest As String = ""
#Region "HÖhensteuerungs-Parameter"
    ''' <summary>
    ''' These are whole numbers and stay 0 when no registry key exists. The Validating handlers and
    ''' CheckMinimumElementLength keep MinimumElementLength above 3 * MeasureDist + CornerDist.
    ''' </summary>
    Dim MeasureDist As Integer
    Dim CornerDist As Integer
    Dim Dist2Points As Integer
    Dim MinimumElementLength As Integer
#End Region

    Public Sub New()
        InitializeComponent()
        ' Without licence 148 the combo stays empty and no settings load. CreateOutput then reads
        ' an empty selection and falls into Case Else, changing nothing.
        If Not Licence.Licences(148) Then
            Exit Sub
        End If
        ' CreateOutput picks the mode from the text before the first space, so each item must keep
        ' its leading digit.
        cmbHCont.Items.Add("0 - Unverändert (aus NC-Programm)")
        cmbHCont.Items.Add("1 - Immer aktiv")
        cmbHCont.Items.Add("2 - Automatisch (aus Parametern)")
        cmbHCont.Items.Add("3 - Nur am Anschnitt (aus Parametern)")

        txtDescription.Text = "Die Parameter müssen aufeinander abgestimmt sein, da sie sich gegenseitig beeinflussen." & vbNewLine
        txtDescription.Text &= "An Elementen nach Ecken werden nur Messpunkte eingebracht, wenn die Elementlänge mindestend das 3-Fache der Messstrecke + Abstand von einer Ecke überschreitet." & vbNewLine
        txtDescription.Text &= "Alle Parameter werden in Integer (ganzzahlen) konvertiert. Streckendefinitionen von Bruchteilen von Millimetern können nicht vorgenommen werden."


        ' This must run after the combo items are added, because it restores SelectedIndex. An
        ' index set on an empty list throws, and that error only lands in ErrorReporting.
        LoadSetting()
        lblInfo.Text = ""
        ProgState.Value = 0

        Dim obj As Object = Me
        Call Translate_Childform(obj)
    End Sub
    Private Sub cmdFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileOpen.Click
        ' With Resume Next, an error is reported and execution carries on at the statement after
        ' the one that failed.
        On Error GoTo ErrorHandler
        FileType = Utils.FileOpen(False, False, OriFile, DefaultSource)
        lblInfo.Text = "File: " & Path.GetFileName(OriFile)
        lblInfo.Refresh()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler
        If OriFile = "" Then
            MsgBox("No File selected!")
            Exit Sub
        End If

        ' ConvertFile reads TmpFile, not OriFile, so this copy must come first.
        TmpFile = OriFile
        ConvertFile()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next

        ErrorReporting()
    End Sub
    Private Sub ConvertFile()
        On Error GoTo ErrorHandler

        ProgState.Value = 30
        lblInfo.Text = "Import File"
        lblInfo.Refresh()

        'Normale Datei Aufbereiten
        ProgState.Value = 40
        ReadGeoFile(TmpFile, FileType)
        CreateOutput()

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub CreateOutput(Optional ByVal Blindmode As Boolean = False)
        On Error GoTo ErrorHandler
        Dim i As Integer

        lblInfo.Text = "Preparing Heightcontrol-Settings"
        lblInfo.Refresh()
        ProgState.Value = 50

        Dim Tl As New List(Of ToolsType)
        Tl.Add(ToolsType.Cut1)
        ' If turns an unselected combo into "". For example, "2 - Automatisch (aus Parametern)"
        ' splits to "2", while an empty or unknown key hits Case Else.
        Select Case CStr(If(cmbHCont.SelectedItem, "")).Split(" ")(0).Trim
            Case "0" 'Nicht hinzufügen
            Case "1" 'Immer Höhensteuerung aktiv
                ' Modes 1, 2 and 3 all start with RemoveHeightControl. Only 2 and 3 go on to the
                ' parameter-driven Set calls, each with a tool list holding only Cut1.
                RemoveHeightControl(Vars.CNFileContours, Nothing, -1)
            Case "2" 'HÖhensteuerung automatisch einbauen
                RemoveHeightControl(Vars.CNFileContours, Nothing, -1)
                SetHeightcontrolActiveOnStartCut(Vars.CNFileContours, MeasureDist, Tl, -1)
                ' Takes the largest set of parameters: MeasureDist, CornerDist and
                ' MinimumElementLength, together with the fixed 60.
                SetHeightcontrolAfterCorners(Vars.CNFileContours, 60, MeasureDist, CornerDist, MinimumElementLength, Tl, -1)
                SetHeightcontrolAfterDistance(Vars.CNFileContours, Dist2Points, MeasureDist, MinimumElementLength, Tl, -1)
            Case "3"
                RemoveHeightControl(Vars.CNFileContours, Nothing, -1)
                SetHeightcontrolActiveOnStartCut(Vars.CNFileContours, MeasureDist, Tl, -1)
                'nur Am anschnitt aus Parametern
            Case Else
        End Select

        lblInfo.Text = "Creating Output"
        lblInfo.Refresh()
        ProgState.Value = 60

        'Output Erzeugen
        'Pfad berücksichtigen
        If DefaultDest <> "" Then
            ' Only the directory is swapped and the file name is kept, so "in\part.nc" with
            ' DefaultDest "out" becomes "out\part.nc".
            Vars.OriFilename = Path.Combine(DefaultDest, Path.GetFileName(Vars.OriFilename))
        End If

        ' Only the first matching configuration is launched. If none matches, nothing is launched,
        ' yet the form still reports finished and shows 100.
        For i = 0 To PPC_Configuration.Count - 1
            If PPC_Configuration(i).ConfigName IsNot Nothing Then
                If PPC_Configuration(i).ConfigName.ToLower = MyPPC_Config.ToLower Then
                    ProgState.Value = 65
                    PPC_Configuration(i).LaunchMachine(Blindmode)
                    Exit For
                End If
            End If
        Next i

        lblInfo.Text = "Convertion finished"
        lblInfo.Refresh()
        ProgState.Value = 100
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Entry for external callers. It uses the current combo selection and parameters and passes
    ''' Blindmode True through to LaunchMachine.
    ''' </summary>
    Public Sub CallBatchExt(ByVal Filename As String)
        On Error GoTo ErrorHandler
        'Convert Extern
        Vars.OriFilename = Filename
        CreateOutput(True)
        Exit Sub
ErrorHandler:

        ErrorReporting()
        Resume Next
    End Sub
    Private Sub SourceDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SourceDirToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Dim OK As DialogResult

        ' The user picks any file inside the wanted folder, and only that file's directory is
        ' kept.
        FileOpen.Filter = "any|*.*"
        If DefaultSource <> "" Then FileOpen.InitialDirectory = DefaultSource
        OK = FileOpen.ShowDialog()
        If OK = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
        Else
            Exit Sub
        End If

        ' This directory becomes the start folder for the next Utils.FileOpen call.
        DefaultSource = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub DestDirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DestDirToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Dim OK As DialogResult

        FileOpen.Filter = "any|*.*"
        If DefaultDest <> "" Then FileOpen.InitialDirectory = DefaultDest
        OK = FileOpen.ShowDialog()
        If OK = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
        Else
            Exit Sub
        End If

        ' CreateOutput uses this folder to redirect Vars.OriFilename.
        DefaultDest = Path.GetDirectoryName(FileOpen.FileName)
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub MachineConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachineConfigurationToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Dim OK As DialogResult

        FileOpen.Filter = "xml|*.xml"
        ' The dialog opens in the Machineconfiguration folder beside the executable.
        FileOpen.InitialDirectory = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "Machineconfiguration\")
        OK = FileOpen.ShowDialog()
        If OK = Windows.Forms.DialogResult.OK Then
            If FileOpen.FileName = "" Then Exit Sub
            ' Stores the file's MachineName attribute, not its path. A file without that attribute
            ' yields "NoConfigurationName", which CreateOutput matches only if a configuration
            ' carries that name.
            MyPPC_Config = GetSettingName(FileOpen.FileName)
        Else
            Exit Sub
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings()
        Try

            Dim regKey As Microsoft.Win32.RegistryKey
            ' This key name must match the one LoadSetting opens, or the settings will not
            ' round-trip.
            regKey = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\Batch_Erl4")
            regKey.SetValue("PPC_Config", MyPPC_Config)
            regKey.SetValue("DefaultSource", DefaultSource)
            regKey.SetValue("DefaultDest", DefaultDest)

            regKey.SetValue("MinimumElementLength", MinimumElementLength)
            regKey.SetValue("CornerDist", CornerDist)
            regKey.SetValue("MeasureDist", MeasureDist)
            regKey.SetValue("Dist2Points", Dist2Points)
            ' Stores -1 when nothing is selected, and restoring -1 later clears the selection.
            regKey.SetValue("SelectionHCont", cmbHCont.SelectedIndex)

            regKey.Flush()
            regKey.Close()
            regKey.Dispose()

            ' Font scale goes to the shared Settings key, not the batch key.
            regKey = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\Settings")
            If regKey Is Nothing Then Exit Sub
            regKey.SetValue("Ini_FontScale", Vars.Ini_FontScale)

            regKey.Flush()
            regKey.Close()
            regKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try


    End Sub
    Private Sub LoadSetting()
        Try
            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\Batch_Erl4")
            If regKey Is Nothing Then Exit Sub

            ' The second argument of each GetValue call is the fallback used when the value is
            ' missing under an existing key.
            MyPPC_Config = CStr(regKey.GetValue("PPC_Config", "Batch.xml"))
            DefaultSource = CStr(regKey.GetValue("DefaultSource", ""))
            DefaultDest = CStr(regKey.GetValue("DefaultDest", ""))

            MinimumElementLength = CInt(regKey.GetValue("MinimumElementLength", 50))
            CornerDist = CInt(regKey.GetValue("CornerDist", 10))
            MeasureDist = CInt(regKey.GetValue("MeasureDist", 10))
            Dist2Points = CInt(regKey.GetValue("Dist2Points", 500))

            cmbHCont.SelectedIndex = CInt(regKey.GetValue("SelectionHCont", 0))

            ' The text boxes are filled from the fields so both start in step.
            ' CheckMinimumElementLength is not called here, so stored values are not checked until
            ' a box validates.
            txtCornerDist.Text = CornerDist.ToString
            txtMeasureDist.Text = MeasureDist.ToString
            txtDist2Points.Text = Dist2Points.ToString
            txtMinimumElementLength.Text = MinimumElementLength.ToString

            Me.Refresh()

            regKey.Close()
            regKey.Dispose()

            regKey = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\Settings")
            If regKey Is Nothing Then Exit Sub
            Vars.Ini_FontScale = CInt(regKey.GetValue("Ini_FontScale", 100))

            regKey.Close()
            regKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub Batch_Erl4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo ErrorHandler
        SaveSettings()

        lblInfo.Text = ""
        ProgState.Value = 0
        ' Leaves the application running when the main CAMView form is visible or an
        ' Application.Exit call is already closing it. Otherwise this form ran alone and ends the
        ' application.
        If My.Forms.CAMView.Visible Or e.CloseReason = CloseReason.ApplicationExitCall Then
            'ist die Normale Camview. Ansonsten schließen
        Else
            Application.Exit()
        End If

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Function GetSettingName(ByVal afile As String) As String
        On Error GoTo ErrorHandler
        Dim xDoc As New Xml.XmlDocument
        xDoc.Load(afile)

        ' An empty Area reads the attribute straight from the Machine/MachineConfiguration node.
        Return GetText(xDoc, "", "MachineName", "NoConfigurationName")
        Exit Function
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Builds the path "Machine/MachineConfiguration/Area", or the same path without the last
    ''' segment when Area is empty. It returns the Ident attribute's value, or Defaultvalue when the
    ''' node or attribute is missing or an exception was reported.
    ''' </summary>
    Private Function GetText(ByRef aXml As Xml.XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String
        If Area <> "" Then Area = "/" & Area
        Try
            If Not aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) Is Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return Defaultvalue
    End Function


    Private Sub FontScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontScaleToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Dim Ergebnis As String

        ' Cancel returns "", which is not numeric and leaves the scale unchanged. A value like
        ' "110.6" passes IsNumeric and CInt rounds it to 111.
        Ergebnis = InputBox("Bitte Skalierung in % eintragen." & vbNewLine & "Please enter Font-Scale in %", "FontScale", Vars.Ini_FontScale.ToString)
        If IsNumeric(Ergebnis) Then
            Vars.Ini_FontScale = CInt(Ergebnis)
        End If
        Exit Sub
ErrorHandler:
        ' There is no Resume, so the handler ends after reporting.
        ErrorReporting()
    End Sub


    Private Sub txtMeasureDist_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMeasureDist.Validating
        On Error GoTo ErrorHandler
        ' The text is run through getIVal and written back, so the box shows the integer actually
        ' stored. The minimum length is then rechecked, since MeasureDist is part of its formula.
        MeasureDist = getIVal(sender.text, -1)
        sender.text = MeasureDist.ToString
        CheckMinimumElementLength()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtDist2Points_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDist2Points.Validating
        On Error GoTo ErrorHandler
        ' No recheck is needed because Dist2Points is not part of the minimum-length formula.
        Dist2Points = getIVal(sender.text, -1)
        sender.text = Dist2Points.ToString
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtCornerDist_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCornerDist.Validating
        On Error GoTo ErrorHandler
        CornerDist = getIVal(sender.text, -1)
        sender.text = CornerDist.ToString
        CheckMinimumElementLength()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtMinimumElementLength_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinimumElementLength.Validating
        On Error GoTo ErrorHandler
        ' The text is not written back here, because CheckMinimumElementLength rewrites the box.
        MinimumElementLength = getIVal(sender.text, -1)
        CheckMinimumElementLength()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Raises MinimumElementLength to one above 3 * MeasureDist + CornerDist when it is not already
    ''' larger. With MeasureDist 10 and CornerDist 10 the bound is 40, so 50 stays and 40 becomes
    ''' 41.
    ''' </summary>
    Private Sub CheckMinimumElementLength()
        On Error GoTo ErrorHandler

        Dim tmp As Integer = MeasureDist * 3 + CornerDist

        If MinimumElementLength <= tmp Then
            MinimumElementLength = tmp + 1
        End If

        txtMinimumElementLength.Text = MinimumElementLength.ToString
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
End Class
