' Exports the shared drawing contours (CNFileContours) as a .din program of G-, M- and P-code
' lines, using settings held on this form and kept in the registry. cmdOk_Click is run by the
' user, or by Batch after it copies a value array into the controls; it picks the target file and
' calls CreateCN_File. CreateCN_File builds TorchConfig from the head lists, backs up and filters
' the contours, writes header, body and trailer, then restores the contours. WriteTheContours
' walks every element and hands off to small writers. These share modal fields such as actTool,
' actKerf, actHcont, actToolOn, actPos and actSpeed, and each writes a line only when its state
' changes.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Text
Imports System.Math
Public Class CalberaCut

    ''Variables for File/StreamWriter

    Dim DecSeparator As Char
    Dim DepthLaserEngrave As Single
    ''' <summary>
    ''' Decimal separator of the running culture, taken from the formatted number in the
    ''' constructor.
    ''' </summary>
    Dim RealDecSeparator As Char


    ''' <summary>
    ''' Export counters, reset to zero in cmdOk_Click and raised by CreateCN_File and
    ''' WriteTheContours as contours and elements are written.
    ''' </summary>
    Dim TotContCount As Integer
    Dim TotElmtCount As Integer
    Dim MaxElmtCount As Integer

    ''' <summary>
    ''' Full path of the current export; Split_File derives numbered sibling names from it.
    ''' </summary>
    Dim Outfile As String
    ''' <summary>
    ''' Part counter for Split_File; cmdOk_Click resets it to 0 before each export, so the first
    ''' derived name ends in "_1".
    ''' </summary>
    Dim OutfilePartNr As Integer

    Dim DepthFaktor As Single
    ''Variables configuration/action
    Dim actTool As ToolsType
    ''' <summary>
    ''' Tool last handled by InitTechnoForToolconfig, tracked separately from actTool.
    ''' </summary>
    Dim actToolB As ToolsType
    ''' <summary>
    ''' Kerf state last written by WriteKerf; WriteToolsConfiguration resets it to NoKerf after a
    ''' carriage update so the next kerf request is written again.
    ''' </summary>
    Dim actKerf As KerfType
    ''' <summary>
    ''' Head count and head distance last written by WriteToolsConfiguration; they are also copied
    ''' onto temporary contours built from Bezier, curve and text geometry so those contours keep
    ''' the active head setup.
    ''' </summary>
    Dim actNbTorches As Integer
    Dim actTorchDist As Single
    ''' <summary>
    ''' Per-head table filled by InitHeadConfig from the comma lists and read by the suppression
    ''' checks and by WriteToolsConfiguration.
    ''' </summary>
    Dim TorchConfig As Vars.TorchListClass
    ''' <summary>
    ''' Minimum head distances and the head-number lists they apply to; -1 means no minimum, and
    ''' then no distance line is written for unused heads.
    ''' </summary>
    Dim MinTorchDist1 As Integer
    Dim MinTorchDist2 As Integer
    Dim ToolList1 As String
    Dim ToolList2 As String
    ''' <summary>
    ''' Comma list of the heads chosen in the last configuration, for example "2,3,";
    ''' WriteToolsConfiguration compares against it to detect a change.
    ''' </summary>
    Dim actUsedTorches As String

    Dim actContourCut As Boolean
    ''' <summary>
    ''' Height control state last written. It is declared without a type and compared by WriteHCont
    ''' with the requested Boolean.
    ''' </summary>
    Dim actHcont
    ''' <summary>
    ''' Machine position after the last written move; WriteRapidMovement skips moves to points
    ''' within 0.1 of it.
    ''' </summary>
    Dim actPos As PointF
    ''' <summary>
    ''' True between the first cutting element of a tool contour and the SwitchToolOff at its end;
    ''' it gates the start-of-contour sequence and how Switch_Speed commands are applied.
    ''' </summary>
    Dim ContourStarted As Boolean
    ''' <summary>
    ''' Tool on/off state. SwitchToolOn returns early while it is set, SwitchToolOff acts only while
    ''' it is set, and WriteHCont drops "off" requests while it is clear.
    ''' </summary>
    Dim actToolOn As Boolean
    Dim ActTechno As Integer
    Dim actFilename As String


    ''' <summary>
    ''' Set when a tool is switched off or an exact hole is finished. SwitchTechno then re-emits the
    ''' update lines even though the tool did not change, and clears the flag after every call.
    ''' </summary>
    Dim ReinitContourCut As Boolean
    ''' <summary>
    ''' Speed requested by the last Switch_Speed command. It is held until SwitchToolOn writes it if
    ''' no contour is running, and forced to 100 at each tool start when chkResetSpeed is checked.
    ''' </summary>
    Dim actSpeed As Single

    ''' <summary>
    ''' Index of the contour whose technology was written last, or -1 after CreateCN_File. It is
    ''' compared with indices of whichever contour collection WriteTheContours is walking, including
    ''' temporary ones in recursive calls.
    ''' </summary>
    Dim actTechnoContour

    ''' <summary>
    ''' Z direction sign, 1 from the constructor and flipped by cmdZDir_Click; GetZ multiplies by
    ''' it.
    ''' </summary>
    Dim myZ_Axis_Direction As Integer

    Dim fonts As Drawing.Text.InstalledFontCollection
    Dim ActFontFamily As FontFamily
    ''' <summary>
    ''' Font family name loaded from the registry or from Batch; InitFonts preselects it in cmbFont.
    ''' </summary>
    Dim OriginalFontFamilyName As String

    ''' <summary>
    ''' When False in manual head mode, each head change writes an M00 stop; WriteToolsConfiguration
    ''' sets it to False after every configuration it writes.
    ''' </summary>
    Dim InitialToolChange As Boolean


    ''' <summary>
    ''' When True, cmdOk_Click skips the save dialog whenever a directory and name can be taken from
    ''' OriFilename.
    ''' </summary>
    Dim RunBlind As Boolean

    ''' <summary>
    ''' Offset added, scaled by the X and Y axis directions, to the rapid move before multi-line
    ''' needle text.
    ''' </summary>
    Dim OffsetNeedleText_X As Single
    Dim OffsetNeedleText_Y As Single

    ''' <summary>
    ''' Value written after "P1201=" for text and drill technologies. InitHeadConfig sets it only
    ''' while it is empty, so the first non-empty head list in the order oxy, plasma, arc marker,
    ''' text, drill decides it.
    ''' </summary>
    Dim TextTechno As String

    Dim SplitLongTexts As Double

    ''' <summary>
    ''' Set for the rest of the export by a UseHeightControlAsProgrammed command. Afterwards
    ''' contours no longer force height control on at their start; LastProgrammedHCont, the state
    ''' from the last height control command, is written once after each contour start instead.
    ''' </summary>
    Dim UseHeightControlAsProgrammed As Boolean
    Dim LastProgrammedHCont As Boolean
    ''' <summary>
    ''' True after "M514" was written and until EndPart, so WriteNewPart writes at most one
    ''' start-of-part line per part.
    ''' </summary>
    Dim PartStarted As Boolean

    ''' <summary>
    ''' Copy of CNFileContours taken before suppressed contours are removed; RestorCNFileContours
    ''' puts it back after the file is written.
    ''' </summary>
    Dim BackupCNFileContours As theContours

    ''' <summary>
    ''' Tool groups filled by InitToolsArrays; PrepareCNFileContours uses them to decide which
    ''' head-list validity checkbox applies to a contour.
    ''' </summary>
    Dim OxyTools As Generic.List(Of ToolsType)
    Dim PlasmaTools As Generic.List(Of ToolsType)
    Dim MarkTools As Generic.List(Of ToolsType)
    Dim TextTools As Generic.List(Of ToolsType)
    Dim DrillTools As Generic.List(Of ToolsType)
    Dim OtherTools As Generic.List(Of ToolsType)


    ''' <summary>
    ''' Untyped accessor for the Z direction sign; the setter stores the value without checking it.
    ''' </summary>
    Property Z_Axis()
        Get
            Return myZ_Axis_Direction

        End Get
        Set(ByVal value)
            myZ_Axis_Direction = value


        End Set
    End Property


    Public Sub New()
        ' Any failing step is reported and execution resumes with the next statement, so the form
        ' still opens with whatever steps succeeded.
        On Error GoTo ErrorHandle
        InitializeComponent()
        ' Coordinates always use a point as the decimal separator; RealDecSeparator is the culture's.
        DecSeparator = "."c
        ' Mid takes the second character of the culture's text for 0.5, for example "0,5" gives
        ' ','.
        RealDecSeparator = Mid(CSng(0.5).ToString, 2, 1)
        myZ_Axis_Direction = 1
        TorchConfig = New Vars.TorchListClass
        BackupCNFileContours = New theContours(Color.Black, ContoursType.tmpContour, False)
        OxyTools = New Generic.List(Of ToolsType)
        PlasmaTools = New Generic.List(Of ToolsType)
        MarkTools = New Generic.List(Of ToolsType)
        TextTools = New Generic.List(Of ToolsType)
        DrillTools = New Generic.List(Of ToolsType)
        OtherTools = New Generic.List(Of ToolsType)
        ' The tool groups must exist before any contour is classified by PrepareCNFileContours.
        InitToolsArrays()
        fonts = New Drawing.Text.InstalledFontCollection
        ' Settings are loaded before InitFonts, which selects the font name that LoadSetting read.
        LoadSetting()
        InitFonts()
        SetAxisDirection()
        Translate_Childform(Me)
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads positions 26 to 46 of Values into the form controls; each position is applied only
    ''' when the array reaches it, so a shorter array leaves the registry values from LoadSetting in
    ''' place. Flags go through getIVal with the default shown, for example a missing or invalid
    ''' value at 30 gives 1 and leaves chkIJIncremental checked.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String, Optional ByVal BlindMode As Boolean = False)

        Try
            Call LoadSetting()
        Catch ex As Exception
            ErrorReporting()
        End Try

        ' Stored before cmdOk_Click runs so the dialog can be skipped in blind mode.
        RunBlind = BlindMode

        Try
            If UBound(Values) >= 26 Then txtOxy.Text = Values(26)
            If UBound(Values) >= 27 Then txtPlasma.Text = Values(27)
            If UBound(Values) >= 28 Then txtArcMarker.Text = Values(28)
            If UBound(Values) >= 29 Then chkMultitorchAuto.Checked = getIVal(Values(29), 0)
            If UBound(Values) >= 30 Then chkIJIncremental.Checked = getIVal(Values(30), 1)
            If UBound(Values) >= 31 Then chkTextToMark.Checked = getIVal(Values(31), 1)
            If UBound(Values) >= 32 Then OriginalFontFamilyName = Values(32)
            If UBound(Values) >= 33 Then chkResetSpeed.Checked = getIVal(Values(33), 0)
            If UBound(Values) >= 34 Then txtMinDist1.Text = Values(34)
            If UBound(Values) >= 35 Then txtTorchMinDist1.Text = Values(35)
            If UBound(Values) >= 36 Then txtMinDist2.Text = Values(36)
            If UBound(Values) >= 37 Then txtTorchMindist2.Text = Values(37)
            If UBound(Values) >= 38 Then chk_MarkTool8.Checked = getIVal(Values(38), 0)
            If UBound(Values) >= 39 Then txtText.Text = Values(39)
            If UBound(Values) >= 40 Then chk_PiercePoint.Checked = getIVal(Values(40), 0)
            If UBound(Values) >= 41 Then txtDrill.Text = Values(41)
            If UBound(Values) >= 42 Then chkValid_Oxy.Checked = getIVal(Values(42), 0)
            If UBound(Values) >= 43 Then chkValid_Plasma.Checked = getIVal(Values(43), 0)
            If UBound(Values) >= 44 Then chkValid_Mark.Checked = getIVal(Values(44), 0)
            If UBound(Values) >= 45 Then chkValid_Text.Checked = getIVal(Values(45), 0)
            If UBound(Values) >= 46 Then chkValid_Drill.Checked = getIVal(Values(46), 0)

            ' The Validated handlers do not fire when Batch sets the text, so the distances are
            ' parsed here. Invalid text becomes -1 and the box is rewritten, for example "12abc"
            ' shows "-1" unless getIVal reads a number from it.
            MinTorchDist2 = getIVal(txtMinDist2.Text, -1)
            txtMinDist2.Text = MinTorchDist2.ToString()
            ToolList2 = txtTorchMindist2.Text
            MinTorchDist1 = getIVal(txtMinDist1.Text, -1)
            txtMinDist1.Text = MinTorchDist1.ToString()
            ToolList1 = txtTorchMinDist1.Text

            ' Rerun so a font name passed in position 32 is selected before export.
            Call InitFonts()

            ' Runs the normal export path with no sender; cmdOk_Click also saves settings and
            ' disposes the form.
            Call cmdOk_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The form is disposed rather than hidden; VisibleChanged also routes here when the form
        ' becomes invisible.
        Me.Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        On Error GoTo ErrorHandle

        ' Without licence 110 a message box is shown and the form is disposed with nothing
        ' written.
        If Not Licence.Licences(110) Then
            MsgBox("Keine Lizenz!", MsgBoxStyle.OkOnly)
            Me.Dispose()
            Exit Sub
        End If

        ' Counters are per export, so they start at zero each time.
        TotElmtCount = 0
        TotContCount = 0

        SaveCalberaCut.Filter = "Din-Datei|*.din"
        SaveCalberaCut.FileName = ""
        ' The previous export or input file supplies the dialog's folder and a name without
        ' extension.
        If OriFilename <> "" Then
            SaveCalberaCut.InitialDirectory = Path.GetDirectoryName(OriFilename)
            SaveCalberaCut.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If
        Dim result As DialogResult
        ' The dialog is skipped only in blind mode with both parts known, and ".din" is appended:
        ' "…\plate.dxf" becomes "…\plate.din" in the same folder.
        If RunBlind = True And SaveCalberaCut.InitialDirectory <> "" And SaveCalberaCut.FileName <> "" Then
            result = Windows.Forms.DialogResult.OK
            SaveCalberaCut.FileName = Path.Combine(SaveCalberaCut.InitialDirectory, SaveCalberaCut.FileName & ".din")
        Else
            result = SaveCalberaCut.ShowDialog
        End If

        ' Any other result, such as Cancel, writes no file but still saves the settings below.
        If result = Windows.Forms.DialogResult.OK Or result = Windows.Forms.DialogResult.Yes Then
            Outfile = SaveCalberaCut.FileName
            OutfilePartNr = 0
            CreateCN_File(SaveCalberaCut.FileName)
            ' The written file becomes the default folder and name for the next export.
            OriFilename = SaveCalberaCut.FileName
        End If

        Call SaveSettings()
        Me.Dispose()
        Exit Sub
ErrorHandle:

        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Returns a sibling path of Outfile with the next part number added before the extension: with
    ''' Outfile "…\plate.din" and OutfilePartNr 0 the result is "…\plate_1.din" and the counter
    ''' becomes 1.
    ''' </summary>
    Private Function Split_File() As String
        Dim retStr As String

        retStr = Path.GetFileNameWithoutExtension(Outfile)

        Try
            OutfilePartNr += 1

            Dim PartNr As String = OutfilePartNr.ToString

            retStr = retStr & "_" & PartNr

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return Path.GetDirectoryName(Outfile) & "\" & retStr & Path.GetExtension(Outfile)

    End Function

    ''' <summary>
    ''' Fills TorchConfig from the comma lists of head numbers, one list per tool role. Every entry
    ''' that getIVal reads as a positive number is added through AddEntry, whose returned index is
    ''' flagged with the role. It is marked suppressed when that role's validity checkbox is
    ''' cleared. Blank, zero, negative or non-numeric entries are skipped. For example txtOxy "2, 3"
    ''' adds heads 2 and 3 as oxy heads.
    ''' </summary>
    Private Sub InitHeadConfig()
        On Error GoTo ErrorHandle

        Dim anz As Integer
        For Each changeT As String In txtOxy.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).Oxy = True
                TorchConfig.TorchList(anz).Supressed = Not chkValid_Oxy.Checked
                ' The first role with a valid head sets TextTechno; later roles leave it.
                If TextTechno = "" Then TextTechno = "P1322"
            End If
        Next
        For Each changeT As String In txtPlasma.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).Plasma = True
                TorchConfig.TorchList(anz).Supressed = Not chkValid_Plasma.Checked
                If TextTechno = "" Then TextTechno = "P1321"
            End If
        Next
        For Each changeT As String In txtArcMarker.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).ArcMarker = True
                TorchConfig.TorchList(anz).Supressed = Not chkValid_Mark.Checked
                If TextTechno = "" Then TextTechno = "P1321"
            End If
        Next
        For Each changeT As String In txtText.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).TextTool = True
                TorchConfig.TorchList(anz).Supressed = Not chkValid_Text.Checked
                If TextTechno = "" Then TextTechno = "1"
            End If
        Next
        For Each changeT As String In txtDrill.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).DrillTool = True
                TorchConfig.TorchList(anz).Supressed = Not chkValid_Drill.Checked
                If TextTechno = "" Then TextTechno = "P1324"
            End If
        Next


        ' The minimum-distance lists run after the role lists, so heads named in both get their
        ' distance applied to the same table entry index that AddEntry returns.
        For Each changeT As String In txtTorchMinDist1.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).MinDistance = MinTorchDist1
            End If
        Next
        For Each changeT As String In txtTorchMindist2.Text.Split(",")
            If getIVal(changeT.Trim, -1) > 0 Then
                anz = TorchConfig.AddEntry(changeT.Trim)
                TorchConfig.TorchList(anz).MinDistance = MinTorchDist2
            End If
        Next
        ' WriteToolsConfiguration builds the head bitmask and distance lines by table position, so
        ' the table must be ordered by tool number first.
        TorchConfig.SortByToolNum(True)
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Replaces the filtered contours with a copy of the backup and redraws, so the drawing looks
    ''' as before the export; nothing happens when no backup exists.
    ''' </summary>
    Private Sub RestorCNFileContours()
        On Error GoTo ErrorHandle

        If BackupCNFileContours IsNot Nothing Then
            CNFileContours.Clear()
            CNFileContours = BackupCNFileContours.GetCopy
            Call RefreshDrawings(Nothing, True, True)
        End If

        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Assigns each tool type to one group: Cut1 is oxy, Cut2 to Cut4 plasma, Mark1 to Mark5
    ''' marking, Text1 to Text5 text, Drill1 to Drill5 drilling and Other1 to Other5 other. Types in
    ''' no group, such as Cut5 to Cut9, are never suppressed by PrepareCNFileContours.
    ''' </summary>
    Private Sub InitToolsArrays()
        OxyTools.Clear()
        OxyTools.Add(ToolsType.Cut1)

        PlasmaTools.Clear()
        PlasmaTools.Add(ToolsType.Cut2)
        PlasmaTools.Add(ToolsType.Cut3)
        PlasmaTools.Add(ToolsType.Cut4)

        MarkTools.Clear()
        MarkTools.Add(ToolsType.Mark1)
        MarkTools.Add(ToolsType.Mark2)
        MarkTools.Add(ToolsType.Mark3)
        MarkTools.Add(ToolsType.Mark4)
        MarkTools.Add(ToolsType.Mark5)

        TextTools.Clear()
        TextTools.Add(ToolsType.Text1)
        TextTools.Add(ToolsType.Text2)
        TextTools.Add(ToolsType.Text3)
        TextTools.Add(ToolsType.Text4)
        TextTools.Add(ToolsType.Text5)

        DrillTools.Clear()
        DrillTools.Add(ToolsType.Drill1)
        DrillTools.Add(ToolsType.Drill2)
        DrillTools.Add(ToolsType.Drill3)
        DrillTools.Add(ToolsType.Drill4)
        DrillTools.Add(ToolsType.Drill5)

        OtherTools.Clear()
        OtherTools.Add(ToolsType.Other1)
        OtherTools.Add(ToolsType.Other2)
        OtherTools.Add(ToolsType.Other3)
        OtherTools.Add(ToolsType.Other4)
        OtherTools.Add(ToolsType.Other5)

    End Sub

    ''' <summary>
    ''' Backs up CNFileContours, then marks for deletion every non-empty contour whose tool group is
    ''' suppressed in TorchConfig. Contours of the Other group are always removed and empty contours
    ''' are always kept. The backup is taken before any change so RestorCNFileContours can undo the
    ''' filtering.
    ''' </summary>
    Private Sub PrepareCNFileContours()
        On Error GoTo ErrorHandle
        Dim Supressed As Boolean = False
        BackupCNFileContours.Clear()
        BackupCNFileContours = CNFileContours.GetCopy
        For i As Integer = 0 To CNFileContours.ContoursCount - 1
            ' DelFlag is reset for every contour so flags left over from earlier operations cannot
            ' delete contours here.
            CNFileContours.Contours(i).DelFlag = 0
            If CNFileContours.Contours(i).ElementCount > 0 Then

                If OxyTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = TorchConfig.CheckOxySupressed
                ElseIf PlasmaTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = TorchConfig.CheckPlasmaSupressed
                ElseIf MarkTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = TorchConfig.CheckArcMarkerSupressed
                ElseIf TextTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = TorchConfig.CheckTextToolSupressed
                ElseIf DrillTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = TorchConfig.CheckDrillToolSupressed
                ElseIf OtherTools.Contains(CNFileContours.Contours(i).ToolType) Then
                    Supressed = True
                Else
                    Supressed = False
                End If
            Else
                Supressed = False
            End If
            If Supressed Then
                CNFileContours.Contours(i).DelFlag = 1
            End If

        Next
        ' Deletion happens after the loop, so indices stay valid while the flags are set.
        CNFileContours.DeleteMarkedContours(1)
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''Creates a CN File
    Private Sub CreateCN_File(ByVal Filename As String)
        ' InitHeadConfig has to run before PrepareCNFileContours, whose suppression checks read
        ' the TorchConfig it builds; a blank file name returns before anything is changed.
        On Error GoTo ErrorHandle

        If Trim(Filename) = "" Then Exit Sub
        Call InitHeadConfig()
        Call PrepareCNFileContours()
        Dim actDepthWithoutFaktor As Double = 0.0

        ' Opens the file for overwrite with the system default encoding.
        Dim Output As New StreamWriter(Filename, False, Encoding.Default)
        actFilename = Filename
        Call WriteHeader(Output)
        TotContCount += CNFileContours.ContoursCount
        ' No contour index matches -1, so the first tool contour always gets its technology block.
        actTechnoContour = -1
        ' Sets IsOutside on the contours; WriteTheContours reads it to place start-of-part
        ' markers.
        CNFileContours.CheckInsideOutside()
        Call WriteTheContours(CNFileContours, Output, , , True)


        ' Trailer line after all contours; the writer is closed before the contours are restored.
        Output.WriteLine("G99  (END OF PROGRAM)")
        Output.Close()

        Call RestorCNFileContours()
        Output = Nothing
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the program number, file name, generator and time stamp as comments, switches to
    ''' absolute coordinates, and forces height control on regardless of actHcont.
    ''' </summary>
    Private Sub WriteHeader(ByRef Output As StreamWriter)
        On Error GoTo ErrorHandle
        Output.WriteLine("%1 " & GetComment("Programnumber"))
        Output.WriteLine(GetComment("Programname   =   " & Path.GetFileName(actFilename)))
        Output.WriteLine(GetComment("Generated with LX_CamView"))
        Output.WriteLine(GetComment(Format(DateTime.Now, "dd.MM.yyyy hh:mm:ss")))
        Output.WriteLine("G90 " & GetComment("Absolute Coordinates"))
        Call WriteHCont(True, Output, True)
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Looks ahead from StartCont for the kerf of the next cut, so a rapid move can set
    ''' compensation before the tool starts. Contours with NoTool are skipped. The first contour
    ''' with a geometric element, or with a piercing command, returns its Kerf; a contour holding
    ''' only other commands or comments is passed over. With no such contour the result is NoKerf.
    ''' </summary>
    Private Function GetNextKerfValue(ByRef Contours As theContours, ByVal StartCont As Integer) As KerfType

        On Error GoTo ErrorHandle
        Dim i As Integer
        Dim n As Integer

        For i = StartCont To Contours.ContoursCount - 1
            If Contours.Contours(i).ToolType = ToolsType.NoTool Then Continue For

            For n = 0 To Contours.Contours(i).ElementCount - 1
                If Contours.Contours(i).Elements(n).Type <> ElementType.Command And
                   Contours.Contours(i).Elements(n).Type <> ElementType.Comment And
                   Contours.Contours(i).Elements(n).Type <> ElementType.RapidMovement Then
                    Return Contours.Contours(i).Kerf
                End If
                If Contours.Contours(i).Elements(n).Type = ElementType.Command Then
                    If Contours.Contours(i).Elements(n).CommandType = CommandsType.Do_Piercing Or
                       Contours.Contours(i).Elements(n).CommandType = CommandsType.Do_PlasmaPiercing Then
                        Return Contours.Contours(i).Kerf
                    End If
                End If
            Next
        Next

        GetNextKerfValue = KerfType.NoKerf

        Exit Function
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Function


    ''' <summary>
    ''' Finds the first contour from StartCont that will use a tool and reports its head count, head
    ''' distance and tool type, with Found set to its index; returns True on a hit. Comments and
    ''' rapid moves are ignored; commands count only when they are piercing commands; any other
    ''' element counts. On a miss the outputs are -1, -1 and NoTool, while Found keeps whatever
    ''' value the caller passed in.
    ''' </summary>
    Private Function GetNextToolConfiguration(ByRef Contours As theContours, ByVal StartCont As Integer, ByRef NbTorches As Integer, ByRef DistTorches As Single, ByRef ToolType As ToolsType, ByRef Found As Integer) As Boolean

        On Error GoTo ErrorHandle
        Dim i As Integer
        Dim n As Integer
        NbTorches = -1
        DistTorches = -1
        ToolType = ToolsType.NoTool

        For i = StartCont To Contours.ContoursCount - 1
            If Contours.Contours(i).ToolType = ToolsType.NoTool Then Continue For

            For n = 0 To Contours.Contours(i).ElementCount - 1
                If Contours.Contours(i).Elements(n).Type <> ElementType.Comment And
                   Contours.Contours(i).Elements(n).Type <> ElementType.RapidMovement Then
                    If Contours.Contours(i).Elements(n).Type = ElementType.Command Then
                        If Contours.Contours(i).Elements(n).CommandType = CommandsType.Do_Piercing Then
                            'Pierce-Command found
                            NbTorches = Contours.Contours(i).NbTorches
                            DistTorches = Contours.Contours(i).DistTorches
                            ToolType = Contours.Contours(i).ToolType
                            If Contours.Contours(i).Elements(n).Type = ElementType.Text And chkTextToMark.Checked Then
                                ToolType = ToolsType.Mark1
                            End If

                            Found = i
                            Return True
                        ElseIf Contours.Contours(i).Elements(n).CommandType = CommandsType.Do_PlasmaPiercing Then
                            'Pierce-Command found
                            NbTorches = Contours.Contours(i).NbTorches
                            DistTorches = Contours.Contours(i).DistTorches
                            ToolType = Contours.Contours(i).ToolType
                            Found = i
                            Return True
                        End If
                    Else
                        NbTorches = Contours.Contours(i).NbTorches
                        DistTorches = Contours.Contours(i).DistTorches
                        ToolType = Contours.Contours(i).ToolType
                        ' Text elements are written as marking when chkTextToMark is checked, so
                        ' their contour is reported as Mark1 to choose arc-marker heads.
                        If Contours.Contours(i).Elements(n).Type = ElementType.Text And chkTextToMark.Checked Then
                            ToolType = ToolsType.Mark1
                        End If
                        Found = i
                        Return True
                    End If
                End If
            Next
        Next


        GetNextToolConfiguration = False

        Exit Function
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Chooses the heads for a tool type and, when the chosen set, count or distance differs from
    ''' the last one written, writes the head setup. Manual mode writes a G253 operator message and,
    ''' unless InitialToolChange is set, an M00 stop. Auto mode writes a head bitmask and per-head
    ''' distance parameters, then the carriage update sequence.
    ''' </summary>
    Private Sub WriteToolsConfiguration(ByRef Output As StreamWriter, ByRef NbTorches As Integer, ByRef DistTorches As Single, ByRef ToolType As ToolsType)

        On Error GoTo ErrorHandle
        Dim retval As String = ""
        Dim NoTorchTR As Boolean
        Dim i As Integer
        Dim t As String
        Dim name As String
        Dim actNb As Integer = NbTorches
        Dim tlist As Generic.List(Of Integer)

        ' Each tool type maps to the head indices of one role in TorchConfig; Mark2 and types not
        ' listed get no list.
        If ToolType = ToolsType.Cut1 Then
            tlist = TorchConfig.FindOxyTools()
        ElseIf ToolType = ToolsType.Cut2 Then
            tlist = TorchConfig.FindPlasmaTools()
        ElseIf ToolType = ToolsType.Cut3 Then
            tlist = TorchConfig.FindPlasmaTools()
        ElseIf ToolType = ToolsType.Cut4 Then
            tlist = TorchConfig.FindPlasmaTools()
        ElseIf ToolType = ToolsType.Mark1 Then
            tlist = TorchConfig.FindArcMarkingTools()
        ElseIf ToolType = ToolsType.Mark2 Then
            tlist = Nothing
        ElseIf ToolType = ToolsType.Text2 Then
            tlist = TorchConfig.FindTextTools()
        ElseIf ToolType = ToolsType.Text1 Then
            tlist = TorchConfig.FindTextTools()
        ElseIf ToolType = ToolsType.Text5 Then
            tlist = TorchConfig.FindTextTools()
        ElseIf ToolType = ToolsType.Drill1 Then
            tlist = TorchConfig.FindDrillTools()
        ElseIf ToolType = ToolsType.Drill2 Then
            tlist = TorchConfig.FindDrillTools()
        ElseIf ToolType = ToolsType.Drill3 Then
            tlist = TorchConfig.FindDrillTools()
        ElseIf ToolType = ToolsType.Drill4 Then
            tlist = TorchConfig.FindDrillTools()
        ElseIf ToolType = ToolsType.Drill5 Then
            tlist = TorchConfig.FindDrillTools()
        Else
            tlist = Nothing
        End If

        ' The request is capped at the heads available: 3 torches requested with 2 plasma heads
        ' gives actNb 2.
        If actNb > tlist.Count Then actNb = tlist.Count

        ' All heads are cleared first; the first actNb heads of the list are then marked used with
        ' the requested distance.
        TorchConfig.DeselectAll()
        Dim retStr As String = ""
        For i = 1 To actNb
            retStr = retStr & TorchConfig.TorchList(tlist.Item(i - 1)).ToolNumber & ","

            TorchConfig.TorchList(tlist.Item(i - 1)).HeadUsed = True
            TorchConfig.TorchList(tlist.Item(i - 1)).ActDistance = DistTorches
        Next


        ' Distance, count and head list are all compared, so a change in any one of them rewrites
        ' the configuration.
        If retStr <> actUsedTorches Or actNb <> actNbTorches Or DistTorches <> actTorchDist Then
            actUsedTorches = retStr
            actNbTorches = actNb
            actTorchDist = DistTorches
            If Not chkMultitorchAuto.Checked Then
                t = "G253 (Anzahl Brenner: "
                t = t & Format(actNb, "#####0")
                t = t & "       Aktiv:"
                For i = 1 To TorchConfig.TorchList.Count
                    If TorchConfig.TorchList(i - 1).HeadUsed Then
                        t = t & Format(CInt(TorchConfig.TorchList(i - 1).ToolNumber), "######0") & ","
                    End If
                Next
                t = t & "   Abstand:"
                t = t & Format(DistTorches, "#######0") & "   Weiter mit START)"
                Output.WriteLine(t)
            End If
            name = ""

            ' Builds a binary string with table entry 0 as the rightmost digit: three heads with
            ' entries 0 and 2 used give "101".
            For i = 1 To TorchConfig.TorchList.Count
                If TorchConfig.TorchList(i - 1).HeadUsed Then
                    name = "1" & name
                Else
                    name = "0" & name
                End If
            Next

            If chkMultitorchAuto.Checked Then
                ' The binary string is read as base 2, so "101" is written as X5.
                t = "G21 E2810 X" & Format(Convert.ToInt16(name, 2), "########0")
                t = t & GetComment("Head selection")
                Output.WriteLine(t)
            End If
            NoTorchTR = False
            If Not chkMultitorchAuto.Checked Then
                If Not InitialToolChange Then
                    Output.WriteLine("M00" & GetComment("Head selection Manually, Program stopped"))
                End If
            Else
                If actNb > 0 Then

                    Dim lastactiveTorch As Integer = 0
                    ' Entry 0 gets no distance line; each later entry's parameter number is 3098
                    ' plus its tool number, for example tool 3 gives P3101.
                    For i = 0 To TorchConfig.TorchList.Count - 1
                        If i > 0 Then
                            retval = ""
                            t = ""
                            If TorchConfig.TorchList(i).HeadUsed Then
                                ' A used head whose predecessor is also used gets its working
                                ' distance; a distance below its minimum is raised to the minimum
                                ' and logged, for example 150 with minimum 200 is written as 200
                                ' with the original value noted in the comment.
                                If TorchConfig.TorchList(i).ActDistance > 0 And TorchConfig.TorchList(i - 1).HeadUsed Then
                                    t = "P"
                                    t = t & Format(3098 + getIVal(TorchConfig.TorchList(i).ToolNumber, 0), "#######0")
                                    If TorchConfig.TorchList(i).ActDistance < TorchConfig.TorchList(i).MinDistance Then
                                        LogOutput(" Head-Distance" & TorchConfig.TorchList(i).ActDistance.ToString & " was smaller than Min-Distance: " & TorchConfig.TorchList(i).MinDistance.ToString & " --- Torchdistance corrected to Min-Distance")
                                        retval = " corrected by Code  Oridistance " & TorchConfig.TorchList(i).ActDistance.ToString
                                        TorchConfig.TorchList(i).ActDistance = TorchConfig.TorchList(i).MinDistance
                                    End If

                                    t = t & "=" & Format(TorchConfig.TorchList(i).ActDistance, "#######0")

                                    t = t & GetComment("Distance between Heads" & retval)
                                    NoTorchTR = True
                                Else
                                    ' A used head after an unused one, and any unused head, gets
                                    ' its minimum distance when that is 0 or more; with -1 no line
                                    ' is written.
                                    If TorchConfig.TorchList(i).MinDistance >= 0 Then
                                        t = "P"
                                        t = t & Format(3098 + getIVal(TorchConfig.TorchList(i).ToolNumber, 0), "#######0")
                                        t = t & "=" & Format(TorchConfig.TorchList(i).MinDistance, "#######0")
                                        t = t & GetComment("Minimum distance between unused Heads")
                                        NoTorchTR = True
                                    Else
                                        NoTorchTR = True
                                    End If
                                End If

                            Else
                                If TorchConfig.TorchList(i).MinDistance >= 0 Then
                                    t = "P"
                                    t = t & Format(3098 + getIVal(TorchConfig.TorchList(i).ToolNumber, 0), "#######0")
                                    t = t & "=" & Format(TorchConfig.TorchList(i).MinDistance, "#######0")
                                    t = t & GetComment("Minimum distance between unused Heads")
                                    NoTorchTR = True
                                End If


                            End If
                            If t <> "" Then Output.WriteLine(t)

                        Else
                            If TorchConfig.TorchList(i).HeadUsed Then NoTorchTR = True
                        End If
                    Next

                    ' Set when any head was used or given a distance. The carriage update sequence
                    ' then follows, and actKerf is cleared so the next WriteKerf writes its line
                    ' again after the update.
                    If NoTorchTR Then
                        t = "G22 L9800"
                        t = t & GetComment("Update data")
                        Output.WriteLine(t)
                        t = "P3171=0"
                        t = t & GetComment("clamp type 0=normal,1=sym")
                        Output.WriteLine(t)
                        t = "G22 L9600"
                        t = t & GetComment("Subroutine Motor driven carriage")
                        Output.WriteLine(t)
                        actKerf = KerfType.NoKerf
                    End If
                End If

            End If
            InitialToolChange = False
        End If
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes every contour from StartContour on and returns 0; it calls itself for temporary
    ''' contours built from Bezier, curve and text geometry, sharing all modal fields with the outer
    ''' call. Per contour it checks the head setup, places start-of-part markers, then writes each
    ''' element by type, and finally switches the tool off if the contour started it. Rapid contours
    ''' (NoTool) look ahead to the next tool contour so technology and kerf are set before the next
    ''' start.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours,
                                 ByRef Output As StreamWriter,
                                 Optional ByVal StartContour As Integer = 0,
                                 Optional ByVal LaserDepth As Single = -1,
                                 Optional ByVal WriteLeadin As Boolean = True)

        On Error GoTo ErrorHandle
        Dim actCont As Integer
        Dim ActStartElmnt As Integer
        If Contours.ContoursCount = 0 Then Return 0

        Dim TorchDist As Single
        Dim Nbtorches As Integer
        TotContCount += Contours.ContoursCount

        Dim IsNewPart As Boolean = True
        Dim LastContourWasKerfLeft As Boolean = False
        Dim ActNextToolFound As Integer
        Dim actToolType As ToolsType
        ' The first setup is taken from contour 0 regardless of StartContour, so the heads are
        ' configured before any output.
        If GetNextToolConfiguration(Contours, 0, Nbtorches, TorchDist, actToolType, ActNextToolFound) Then
            WriteToolsConfiguration(Output, Nbtorches, TorchDist, actToolType)
        End If
        For actCont = StartContour To Contours.ContoursCount - 1

            If Contours.Contours(actCont).ElementCount > 0 Then
                TotElmtCount += Contours.Contours(actCont).ElementCount
                If Contours.Contours(actCont).ToolType = ToolsType.NoTool Then
                Else
                End If
            End If

            ' Checked for every contour; WriteToolsConfiguration writes nothing when the setup is
            ' unchanged.
            If GetNextToolConfiguration(Contours, actCont, Nbtorches, TorchDist, actToolType, ActNextToolFound) Then
                WriteToolsConfiguration(Output, Nbtorches, TorchDist, actToolType)
            End If

            ' Before the first marker, a marker is written only at a contour whose IsOutside is
            ' defined; afterwards a contour following an outside contour gets one. WriteNewPart
            ' ignores markers while a part is open.
            If IsNewPart Then
                If Contours.Contours(actCont).IsOutside <> OutsideType.NotDefined Then

                    WriteCommand(CommandsType.NewPartMarker, Output, , , Contours.Contours(actCont).ToolType)
                    IsNewPart = False
                End If
            Else
                If Contours.Contours(actCont - 1).IsOutside = OutsideType.Outside Then
                    WriteCommand(CommandsType.NewPartMarker, Output, , , Contours.Contours(actCont).ToolType)
                End If
            End If

            ContourStarted = False

            For ActStartElmnt = 0 To Contours.Contours(actCont).ElementCount - 1
                Select Case Contours.Contours(actCont).Elements(ActStartElmnt).Type

                    Case ElementType.Circle
                        ' A Cut3 circle at the start of a contour is written as one exact-hole
                        ' cycle at its centre instead of an arc; a Cut3 circle inside a running
                        ' contour falls through to the arc output below.
                        If Contours.Contours(actCont).ToolType = ToolsType.Cut3 And Not ContourStarted Then

                            If actCont <> actTechnoContour Then
                                Call SwitchTechno(Contours.Contours(actCont).ToolType, Output, Contours.Contours(actCont))
                                actTechnoContour = actCont
                            End If
                            Call WriteHCont(True, Output)

                            Call WriteKerf(KerfType.KerfLeft, Output, , Contours.Contours(actCont).ToolType)
                            ' This rapid variant writes a modified Y parameter line, unlike
                            ' WriteRapidMovement.
                            Call WriteRapidMovementSpecial(Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint, Output)
                            Output.WriteLine("M14  " & GetComment("(Start Cut_hole)"))
                            actToolOn = True
                            ' Forced so the "off" line is written; WriteHCont only accepts it
                            ' because actToolOn was set just above.
                            Call WriteHCont(False, Output, True)

                            Output.WriteLine("G22 L9850  (Exact Hole Command)")

                            Output.WriteLine("M15  (Stop Cut_hole)")
                            actToolOn = False
                            Call WriteHCont(True, Output)
                            Call WriteKerf(KerfType.NoKerf, Output)
                            actPos = Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint
                            ' The next SwitchTechno for the same tool writes the diameter and
                            ' update lines again for the following hole.
                            ReinitContourCut = True

                        Else
                            'Rapid-Movement
                            If Contours.Contours(actCont).ToolType = ToolsType.NoTool Then
                                Call WriteHCont(True, Output)
                                If GetNextToolConfiguration(Contours, actCont, Nbtorches, TorchDist, actToolType, ActNextToolFound) Then
                                    WriteToolsConfiguration(Output, Nbtorches, TorchDist, actToolType)

                                End If
                                If ActNextToolFound >= 0 Then
                                    If actTechnoContour <> ActNextToolFound Then
                                        Call SwitchTechno(actToolType, Output, Contours.Contours(ActNextToolFound))
                                        actTechnoContour = ActNextToolFound

                                    End If
                                End If


                                Call WriteKerf(GetNextKerfValue(Contours, actCont), Output, ,
                                               Contours.Contours(actCont).ToolType)
                                Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint, Output)
                            Else
                                ' The first element of a tool contour writes technology, height
                                ' control (unless programmed height control is in use), kerf, the
                                ' rapid move to its start and the tool start, in that order.
                                If Not ContourStarted Then


                                    If actCont <> actTechnoContour Then
                                        Call SwitchTechno(Contours.Contours(actCont).ToolType, Output, Contours.Contours(actCont))
                                        actTechnoContour = actCont
                                    End If
                                    If Not UseHeightControlAsProgrammed Then Call WriteHCont(True, Output)
                                    Call WriteKerf(Contours.Contours(actCont).Kerf, Output, ,
                                                    Contours.Contours(actCont).ToolType)

                                    Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint, Output)
                                    Call SwitchToolOn(Contours.Contours(actCont).ToolType, Output)
                                    ContourStarted = True
                                    LastContourWasKerfLeft = True
                                End If

                                ' Under programmed height control, the state from the last height
                                ' control command is written once after each contour start;
                                ' LastContourWasKerfLeft marks that this is still pending.
                                If UseHeightControlAsProgrammed Then
                                    If LastContourWasKerfLeft Then
                                        Call WriteHCont(LastProgrammedHCont, Output)
                                        LastContourWasKerfLeft = False
                                    End If
                                End If
                                ' A negative Radius marks a counter-clockwise arc: radius -5 gives
                                ' G03, radius 5 gives G02.
                                If Contours.Contours(actCont).Elements(ActStartElmnt).Radius < 0 Then
                                    Output.Write("G03 X")
                                Else
                                    Output.Write("G02 X")
                                End If
                                Output.Write(GetX(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.X))
                                Output.Write(" Y")
                                Output.Write(GetY(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.Y))
                                Output.Write(" I")
                                Output.Write(GetI(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint,
                                                  Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint))
                                Output.Write(" J")
                                Output.Write(GetJ(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint,
                                                  Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint))
                                Output.WriteLine()

                            End If
                            ' Updated for rapid and cut circles alike, so the next rapid move is
                            ' measured from the circle's end.
                            actPos = Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint

                        End If

                    ' Arcs follow the same rapid and start-of-contour paths as circles, with
                    ' height control written before the technology block.
                    Case ElementType.Arc
                        If Contours.Contours(actCont).ToolType = ToolsType.NoTool Then
                            Call WriteHCont(True, Output)
                            If GetNextToolConfiguration(Contours, actCont, Nbtorches, TorchDist, actToolType, ActNextToolFound) Then
                                WriteToolsConfiguration(Output, Nbtorches, TorchDist, actToolType)
                            End If
                            If ActNextToolFound >= 0 Then
                                If actTechnoContour <> ActNextToolFound Then
                                    Call SwitchTechno(actToolType, Output, Contours.Contours(ActNextToolFound))
                                    actTechnoContour = ActNextToolFound
                                End If
                            End If

                            Call WriteKerf(GetNextKerfValue(Contours, actCont), Output, , Contours.Contours(actCont).ToolType)
                            Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint, Output)
                        Else
                            If Not ContourStarted Then
                                If Not UseHeightControlAsProgrammed Then Call WriteHCont(True, Output)


                                If actCont <> actTechnoContour Then
                                    Call SwitchTechno(Contours.Contours(actCont).ToolType, Output, Contours.Contours(actCont))
                                    actTechnoContour = actCont
                                End If
                                Call WriteKerf(Contours.Contours(actCont).Kerf, Output, ,
                                    Contours.Contours(actCont).ToolType)
                                Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint, Output)
                                Call SwitchToolOn(Contours.Contours(actCont).ToolType, Output)
                                ContourStarted = True
                                LastContourWasKerfLeft = True
                            End If
                            If UseHeightControlAsProgrammed Then
                                If LastContourWasKerfLeft Then
                                    Call WriteHCont(LastProgrammedHCont, Output)
                                    LastContourWasKerfLeft = False
                                End If
                            End If

                            If Contours.Contours(actCont).Elements(ActStartElmnt).Radius < 0 Then
                                Output.Write("G03 X")
                            Else
                                Output.Write("G02 X")
                            End If
                            Output.Write(GetX(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.X))
                            Output.Write(" Y")
                            Output.Write(GetY(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.Y))
                            Output.Write(" I")
                            Output.Write(GetI(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint,
                                              Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint))
                            Output.Write(" J")
                            Output.Write(GetJ(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint,
                                              Contours.Contours(actCont).Elements(ActStartElmnt).Centerpoint))
                            Output.WriteLine()
                            actPos = Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint
                        End If

                    ' The Bezier is approximated by arcs with tolerance 0.1 into a one-contour
                    ' temporary collection, which takes the active head count, distance and
                    ' actTool and is written recursively without lead-in.
                    Case ElementType.Bezier
                        Dim theConts As New theContours(Color.Black, ContoursType.tmpContour, False)
                        theConts.Clear()
                        theConts.addContour(Nothing, Nothing)
                        Call ConvertBezierToArcs(Contours.Contours(actCont).Elements(ActStartElmnt).Curvepoints, theConts.Contours(0),
                                                 Contours.Contours(actCont).Elements(ActStartElmnt).Depth, Contours.Contours(actCont).Elements(ActStartElmnt).LineWidth, 0.1F)

                        theConts.Contours(0).NbTorches = actNbTorches
                        theConts.Contours(0).DistTorches = actTorchDist
                        theConts.Contours(0).ToolType = actTool

                        Call WriteTheContours(theConts, Output, , , False)

                    ' Curves are approximated by arcs with tolerance 0.2 and written the same way
                    ' as Beziers.
                    Case ElementType.Curve
                        Dim theConts As New theContours(Color.Black, ContoursType.tmpContour, False)
                        theConts.Clear()
                        theConts.addContour(Nothing, Nothing)
                        Call ConvertCurveToArcs(Contours.Contours(actCont).Elements(ActStartElmnt), theConts.Contours(0), 0.2F)

                        theConts.Contours(0).NbTorches = actNbTorches
                        theConts.Contours(0).DistTorches = actTorchDist
                        theConts.Contours(0).ToolType = actTool

                        Call WriteTheContours(theConts, Output, , , False)

                    Case ElementType.Line
                        'Rapid-Movement
                        If Contours.Contours(actCont).ToolType = ToolsType.NoTool Then
                            Call WriteHCont(True, Output)
                            If GetNextToolConfiguration(Contours, actCont, Nbtorches, TorchDist, actToolType, ActNextToolFound) Then
                                WriteToolsConfiguration(Output, Nbtorches, TorchDist, actToolType)
                            End If
                            If ActNextToolFound >= 0 Then
                                If actTechnoContour <> ActNextToolFound Then
                                    Call SwitchTechno(actToolType, Output, Contours.Contours(ActNextToolFound))
                                    actTechnoContour = ActNextToolFound
                                End If
                            End If

                            ' Kerf is written with the looked-ahead tool type, so a following Cut4
                            ' contour gets its own G41/G42 register.
                            Call WriteKerf(GetNextKerfValue(Contours, actCont), Output, , actToolType)
                            Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint, Output)
                        Else
                            If Not ContourStarted Then
                                If Not UseHeightControlAsProgrammed Then Call WriteHCont(True, Output)
                                If actCont <> actTechnoContour Then
                                    Call SwitchTechno(Contours.Contours(actCont).ToolType, Output, Contours.Contours(actCont))
                                    actTechnoContour = actCont
                                End If
                                Call WriteKerf(Contours.Contours(actCont).Kerf, Output, ,
                                    Contours.Contours(actCont).ToolType)
                                Call WriteRapidMovement(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint, Output)
                                Call SwitchToolOn(Contours.Contours(actCont).ToolType, Output)
                                ContourStarted = True
                                LastContourWasKerfLeft = True
                            End If
                            If UseHeightControlAsProgrammed Then
                                If LastContourWasKerfLeft Then
                                    Call WriteHCont(LastProgrammedHCont, Output)
                                    LastContourWasKerfLeft = False
                                End If
                            End If

                            ' Text5 lines are written as a row of spots by
                            ' ConvertInkjetToPiercing; only the first two elements of the contour
                            ' (index 0 or 1) also get a spot at their start point.
                            If Contours.Contours(actCont).ToolType = ToolsType.Text5 Then
                                Call ConvertInkjetToPiercing(Output, Contours.Contours(actCont).Elements(ActStartElmnt), ActStartElmnt <= 1)

                            Else
                                Output.Write("G01 X")
                                Output.Write(GetX(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.X))
                                Output.Write(" Y")
                                Output.Write(GetY(Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint.Y))
                                Output.WriteLine()
                            End If

                        End If

                        actPos = Contours.Contours(actCont).Elements(ActStartElmnt).Endpoint

                    Case ElementType.Comment
                        Output.WriteLine(GetComment(Contours.Contours(actCont).Elements(ActStartElmnt).Text))

                    Case ElementType.Command
                        Call WriteCommand(Contours.Contours(actCont).Elements(ActStartElmnt).CommandType, Output, Contours.Contours(actCont).Elements(ActStartElmnt).Text, , Contours.Contours(actCont).ToolType)

                    Case ElementType.Text

                        If Trim(Contours.Contours(actCont).Elements(ActStartElmnt).Text) <> "" Then
                            ' With chkTextToMark checked the text is turned into marked outlines;
                            ' otherwise it is sent as text lines, split on CRLF when it has more
                            ' than one line. Blank text writes nothing.
                            If chkTextToMark.Checked Then
                                Call ConvertTextToMarking(Output, Contours.Contours(actCont).Elements(ActStartElmnt))

                            Else
                                If InStr(Contours.Contours(actCont).Elements(ActStartElmnt).Text, vbCrLf) > 0 Then
                                    Dim rp As PointF
                                    Dim actTextList As New List(Of String)
                                    ' Multi-line text starts at its start point shifted by the
                                    ' needle offsets scaled by the axis directions: offset X 5
                                    ' with direction -1 moves 5 units toward smaller X.
                                    rp = New PointF(Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint.X + OffsetNeedleText_X * X_Axis_Direction,
                                          Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint.Y + OffsetNeedleText_Y * Y_Axis_Direction)

                                    Call WriteRapidMovement(rp, Output)

                                    actTextList.AddRange(Split(Contours.Contours(actCont).Elements(ActStartElmnt).Text, vbCrLf))
                                    Call WriteMultiLineText(Output, Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint, actTextList, Contours.Contours(actCont).Elements(ActStartElmnt).Startang)

                                Else

                                    Call WriteSingleLineText(Output, Contours.Contours(actCont).Elements(ActStartElmnt).Startpoint, Contours.Contours(actCont).Elements(ActStartElmnt).Text, Contours.Contours(actCont).Elements(ActStartElmnt).Startang)

                                End If
                            End If
                        End If
                    Case ElementType.Rectangle
                        ' Rectangles produce only a comment line in the program and no movement.
                        Output.WriteLine(GetComment("Rectangle-Function not defined"))

                End Select
            Next

            ' Closed with actTool, the tool whose technology is active, which for recursive
            ' temporary contours is the tool they were given.
            If ContourStarted And actTool <> ToolsType.NoTool Then
                SwitchToolOff(actTool, Output)
                ContourStarted = False
            End If

        Next

        WriteTheContours = 0

        Exit Function

ErrorHandle:

        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Renders the text with the selected font into PreviewContour through AddText, copies each
    ''' rendered contour as a Mark1 contour with the active head setup, and expands Beziers and
    ''' curves into arcs. The result is joined by StickTexts and written recursively with lead-in.
    ''' PreviewContour is cleared and the drawing refreshed afterwards so the preview does not stay
    ''' visible.
    ''' </summary>
    Private Sub ConvertTextToMarking(ByRef Output As StreamWriter, ByRef textElement As aElement)
        On Error GoTo ErrorHandle
        Dim retVal As Integer
        Dim i As Integer
        Dim n As Integer
        Dim txtformat As StringFormat

        Dim act_Contours As New theContours(Color.Black, ContoursType.tmpContour, False)
        Dim tmp_Contours As New theContours(Color.Black, ContoursType.tmpContour, False)

        txtformat = StringFormat.GenericDefault
        txtformat.Alignment = StringAlignment.Near

        PreviewContour.Clear()


        Call AddText(textElement.Text, ActFontFamily, 0, textElement.TextHeight, textElement.Startpoint, txtformat, True, textElement.Startang, 0.0F, 0.0F)

        act_Contours.Clear()

        ' One Mark1 contour is added per rendered contour; straight elements are copied into the
        ' contour returned by addContour.
        For i = 0 To PreviewContour.ContoursCount - 1
            retVal = act_Contours.addContour(Color.Black, Nothing)
            act_Contours.Contours(retVal).ToolType = ToolsType.Mark1
            act_Contours.Contours(retVal).NbTorches = actNbTorches
            act_Contours.Contours(retVal).DistTorches = actTorchDist

            For n = 0 To PreviewContour.Contours(i).ElementCount - 1

                If PreviewContour.Contours(i).Elements(n).Type = ElementType.Bezier Then

                    tmp_Contours.Clear()
                    tmp_Contours.addContour(Nothing, Nothing)
                    Call ConvertBezierToArcs(PreviewContour.Contours(i).Elements(n).Curvepoints, tmp_Contours.Contours(0),
                                                 PreviewContour.Contours(i).Elements(n).Depth, PreviewContour.Contours(i).Elements(n).LineWidth, 0.1F)

                    For t As Integer = 0 To tmp_Contours.Contours(0).ElementCount - 1
                        act_Contours.Contours(i).AddElement(tmp_Contours.Contours(0).Elements(t), -1)
                    Next
                ElseIf PreviewContour.Contours(i).Elements(n).Type = ElementType.Curve Then

                    tmp_Contours.Clear()
                    tmp_Contours.addContour(Nothing, Nothing)
                    Call ConvertCurveToArcs(PreviewContour.Contours(i).Elements(n), tmp_Contours.Contours(0), 0.2F)
                    For t As Integer = 0 To tmp_Contours.Contours(0).ElementCount - 1
                        act_Contours.Contours(i).AddElement(tmp_Contours.Contours(0).Elements(t), -1)
                    Next


                Else
                    act_Contours.Contours(retVal).AddElement(PreviewContour.Contours(i).Elements(n), -1)
                End If
            Next
        Next

        ' Join tolerance scales with text height: a height of 40 gives 2.
        Call StickTexts(act_Contours, textElement.TextHeight / 20)

        Call WriteTheContours(act_Contours, Output, , , True)

        Dim NothingImage As Image = Nothing

        Call RefreshDrawings(NothingImage, True, True)
        PreviewContour.Clear()
        NothingImage = Nothing
        Call RefreshDrawings(NothingImage, True, True)
        act_Contours.Clear()
        tmp_Contours.Clear()

        Exit Sub

ErrorHandle:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Writes an inkjet line as separate spots 20 units apart: an optional spot at the start,
    ''' intermediate spots, and always one at the end. The loop stops once no more than 30 units
    ''' (1.5 spacings) remain, so the last gap is over 10 and at most 30 units. A length of 100
    ''' gives spots at 20, 40, 60 and 80 plus the end; a length of 25 gives only the end spot.
    ''' </summary>
    Private Sub ConvertInkjetToPiercing(ByRef Output As StreamWriter, ByRef InkElement As aElement, Optional ByVal WithStartpoint As Boolean = False)
        On Error GoTo ErrorHandle

        Dim spacing As Single = 20.0
        Dim nextSpacing As Single = 0.0
        Dim retX As Double
        Dim retY As Double

        If WithStartpoint Then
            Call WriteRapidMovement(InkElement.Startpoint, Output)
            Call WritePiercing(Output, True)
        End If

        nextSpacing = 0.0
        Do Until InkElement.Length - nextSpacing <= spacing * 1.5

            nextSpacing += spacing
            ' pluselt gets the running distance with the element's start, end, radius and centre
            ' and returns the spot coordinates in retX and retY.
            pluselt(nextSpacing, True, InkElement.Startpoint.X, InkElement.Startpoint.Y, InkElement.Endpoint.X, InkElement.Endpoint.Y,
                    InkElement.Radius,
                    InkElement.Centerpoint.X, InkElement.Centerpoint.Y, retX, retY)

            Call WriteRapidMovement(New PointF(retX, retY), Output)
            Call WritePiercing(Output, True)

        Loop

        Call WriteRapidMovement(InkElement.Endpoint, Output)
        Call WritePiercing(Output, True)

        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next

    End Sub


    Private Sub CheckNewPart(ByRef Output As StreamWriter, ByVal ContourNumber As Integer)

        Try

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Translates a command element into program lines or state changes. Height control commands
    ''' also record LastProgrammedHCont for programmed height control. Piercing commands write their
    ''' sequence and close the current part. Switch_Speed is written at once inside a running
    ''' contour and otherwise held in actSpeed until SwitchToolOn. The speed text is converted to
    ''' Single implicitly, so non-numeric text raises an error that is reported here.
    ''' </summary>
    Private Sub WriteCommand(ByVal Command As CommandsType,
                             ByRef Output As StreamWriter,
                             Optional ByVal Text As String = "",
                             Optional ByVal IgnoreActState As Boolean = False,
                             Optional ByVal Tool As ToolsType = ToolsType.NoTool)

        Try
            Select Case Command

                Case CommandsType.Heightcontrol_Off
                    Call WriteHCont(False, Output, IgnoreActState)
                    LastProgrammedHCont = False


                Case CommandsType.Heightcontrol_On
                    Call WriteHCont(True, Output, IgnoreActState)
                    LastProgrammedHCont = True


                Case CommandsType.Machine_Stop
                    Output.WriteLine("M00  ( Program stopped)")


                Case CommandsType.Switch_Tool

                Case CommandsType.Stop_Cut
                    EndPart()


                Case CommandsType.Switch_Speed
                    If ContourStarted Then
                        Call WriteSpeed(Output, Text)

                    Else
                        actSpeed = Text
                    End If

                Case CommandsType.Waittime

                    Call WriteWaittime(Output, Text)


                Case CommandsType.NewPartMarker
                    Call WriteNewPart(Output)

                Case CommandsType.Do_Piercing
                    Call WritePiercing(Output)
                    EndPart()

                Case CommandsType.Do_PlasmaPiercing
                    Call WritePlasmaPiercing(Output, Tool)
                    EndPart()


                Case CommandsType.UseHeightControlAsProgrammed
                    ' Stays set for the rest of the export; nothing in this class clears it.
                    UseHeightControlAsProgrammed = True


            End Select
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Writes a kerf line only when the kind differs from actKerf or IgnoreActState is set; Cut4
    ''' uses a different register in its G41/G42 lines than other tools. actKerf is updated even
    ''' when nothing is written.
    ''' </summary>
    Private Sub WriteKerf(ByVal Kerf As KerfType, ByRef Output As StreamWriter,
                          Optional ByVal IgnoreActState As Boolean = False,
                          Optional ByVal ToolType As ToolsType = ToolsType.NoTool)
        Try
            If actKerf <> Kerf Or IgnoreActState Then
                If Kerf = KerfType.NoKerf Then
                    Output.WriteLine("G40 E1  (Kerf off)")

                ElseIf Kerf = KerfType.KerfLeft Then
                    If ToolType = ToolsType.Cut4 Then
                        Output.WriteLine("G41 R=P1508 E0  (Kerf left)")
                    Else
                        Output.WriteLine("G41 R=P1500 E0  (Kerf left)")
                    End If

                ElseIf Kerf = KerfType.KerfRight Then
                    If ToolType = ToolsType.Cut4 Then
                        Output.WriteLine("G42 R=P1508 E0  (Kerf right)")

                    Else
                        Output.WriteLine("G42 R=P1500 E0  (Kerf right)")

                    End If
                End If
            End If
            actKerf = Kerf
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub WriteHCont(ByVal HCont As Boolean, ByRef Output As StreamWriter, Optional ByVal IgnoreActState As Boolean = False)
        ' An "off" request while no tool is on is dropped without changing actHcont, so height
        ' control stays on between contours.
        If Not HCont And Not actToolOn Then Exit Sub
        If HCont <> actHcont Or IgnoreActState Then
            If HCont Then
                Output.WriteLine("M1012  (Heightcontrol on)")
            Else
                Output.WriteLine("M1011  (Heightcontrol off)")

            End If
            actHcont = HCont
        End If

    End Sub

    ''' <summary>
    ''' Writes the start-of-part line once; later calls do nothing until EndPart clears PartStarted.
    ''' </summary>
    Private Sub WriteNewPart(ByRef Output As StreamWriter)
        If PartStarted Then Exit Sub
        Output.WriteLine("M514  (Start Part)")
        PartStarted = True
    End Sub

    ''' <summary>
    ''' Called at each tool stop, piercing command and Stop_Cut command, so the next NewPartMarker
    ''' opens a new part.
    ''' </summary>
    Private Sub EndPart()
        PartStarted = False
    End Sub

    ''' <summary>
    ''' Writes the short technology block for ToolType when it differs from actToolB and records the
    ''' tool. A swap between Cut2 and Cut4 only updates actToolB, because both write the same
    ''' technology number. The value returned is retVal, False only for tool types in Case Else,
    ''' which also leave actToolB unchanged.
    ''' </summary>
    Private Function InitTechnoForToolconfig(ByVal ToolType As ToolsType, ByRef Output As StreamWriter) As Boolean
        Dim retVal As Boolean = True
        InitTechnoForToolconfig = False
        If ToolType <> actToolB Then
            InitTechnoForToolconfig = True
            If (ToolType = ToolsType.Cut2 And actToolB = ToolsType.Cut4) Or
                                    (ToolType = ToolsType.Cut4 And actToolB = ToolsType.Cut2) Then
                InitTechnoForToolconfig = False
                actToolB = ToolType
            End If

        End If
        If ToolType <> actToolB Then
            Select Case ToolType

                Case ToolsType.Cut1
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=2  (Technology switch)")

                Case ToolsType.Cut2
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=1  (Technology switch)")

                Case ToolsType.Cut3
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=21  (Technology switch)")

                Case ToolsType.Cut4
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=1  (Technology switch)")

                Case ToolsType.Mark1
                    Output.WriteLine("(Mark)  (Technology-Selection)")
                    If chk_MarkTool8.Checked Then
                        Output.WriteLine("P1200=8  (Technology switch)")

                    Else
                        Output.WriteLine("P1200=11  (Technology switch)")

                    End If

                Case ToolsType.Mark2
                    Output.WriteLine("(mark)  (Technology-Selection)")
                    Output.WriteLine("P1200=5  (Technology switch)")

                Case ToolsType.Text1
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")

                Case ToolsType.Text2
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")

                Case ToolsType.Text5
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")

                Case ToolsType.Drill1
                    Output.WriteLine("(Drill)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Drill-Technology)")

                Case ToolsType.Drill2
                    Output.WriteLine("(Tapering)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Tapering-Technology)")

                Case ToolsType.Drill3
                    Output.WriteLine("(Countersinking)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Countersinking-Technology)")


                Case Else
                    retVal = False
            End Select

            If retVal Then
                actToolB = ToolType
            End If


        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Writes the full technology block for ToolType when it differs from actTool, followed by the
    ''' update and synchronisation lines, and records the tool. Cut2 and Cut4 write identical
    ''' blocks, so a swap between them only updates actTool. When the tool is unchanged but
    ''' ReinitContourCut is set, a shorter update is written. Tool types in Case Else write nothing,
    ''' return False and leave actTool unchanged, so the next call tries again.
    ''' </summary>
    Private Function SwitchTechno(ByVal ToolType As ToolsType, ByRef Output As StreamWriter, ByRef Contour As aContour) As Boolean
        Dim retVal As Boolean = True
        SwitchTechno = False
        If ToolType <> actTool Then
            SwitchTechno = True
            If (ToolType = ToolsType.Cut2 And actTool = ToolsType.Cut4) Or
                        (ToolType = ToolsType.Cut4 And actTool = ToolsType.Cut2) Then
                SwitchTechno = False
                actTool = ToolType
            End If
        End If
        If SwitchTechno Then
            Select Case ToolType

                Case ToolsType.Cut1
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=2  (Technology switch)")
                    Output.WriteLine("P1201=P1322  (Userselected Oxy-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")

                Case ToolsType.Cut2
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=1  (Technology switch)")
                    Output.WriteLine("P1201=P1321  (Userselected Plasma-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")

                Case ToolsType.Cut3
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=21  (Technology switch)")
                    Output.WriteLine("P1201=P1321  (Userselected ContourCut-Technology)")
                    ' The contour diameter comes from the contour's area: GetContourSurface gives
                    ' the area, CalcRadiusFromSurface turns it into a radius, and the doubled
                    ' value is formatted with three decimals, for example radius 12.5 gives
                    ' "25.000".
                    Output.WriteLine("P1208=" & GetRadius(CalcRadiusFromSurface(GetContourSurface(Contour)) * 2) & "  (Contourdiameter for Contourcut)")

                Case ToolsType.Cut4
                    Output.WriteLine("(Cut)  (Technology-Selection)")
                    Output.WriteLine("P1200=1  (Technology switch)")
                    Output.WriteLine("P1201=P1321  (Userselected Plasma-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")

                Case ToolsType.Mark1
                    Output.WriteLine("(Mark)  (Technology-Selection)")
                    If chk_MarkTool8.Checked Then
                        Output.WriteLine("P1200=8  (Technology switch)")
                        Output.WriteLine("P1201=P1328  (Userselected Marking-Technology)")
                    Else
                        Output.WriteLine("P1200=11  (Technology switch)")
                        Output.WriteLine("P1201=P1321  (Userselected Marking-Technology)")
                    End If
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")


                Case ToolsType.Mark2
                    Output.WriteLine("(mark)  (Technology-Selection)")
                    Output.WriteLine("P1200=5  (Technology switch)")
                    Output.WriteLine("P1201=P1321  (Userselected Marking-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")


                Case ToolsType.Text1
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")


                Case ToolsType.Text2
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")


                Case ToolsType.Text5
                    Output.WriteLine("(Text)  (Technology-Selection)")
                    Output.WriteLine("P1200=8  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Text-Technology)")
                    Output.WriteLine("P1208=0  (Contourdiameter for Contourcut)")


                Case ToolsType.Drill1
                    Output.WriteLine("(Drill)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Drill-Technology)")
                    Output.WriteLine("P1203=1  (Type: Drilling)")
                    Output.WriteLine("P1204=12  (Position in Magazine)")
                    Output.WriteLine("P1206 = 10.0(Drill - Depth)")
                    Output.WriteLine("P3437=10.000  (Material Thickness)")

                Case ToolsType.Drill2
                    Output.WriteLine("(Tapering)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Drill-Technology)")
                    Output.WriteLine("P1203=2  (Type: Drilling)")
                    Output.WriteLine("P1204=12  (Position in Magazine)")
                    Output.WriteLine("P1206 = 10.0(Drill - Depth)")
                    Output.WriteLine("P3437=10.000  (Material Thickness)")


                Case ToolsType.Drill3
                    Output.WriteLine("(Countersinking)  (Technology-Selection)")
                    Output.WriteLine("P1200=4  (Technology switch)")
                    Output.WriteLine("P1201=" & TextTechno & "   (Userselected Drill-Technology)")
                    Output.WriteLine("P1203=3  (Type: Drilling)")
                    Output.WriteLine("P1204=12  (Position in Magazine)")
                    Output.WriteLine("P1206 = 10.0(Drill - Depth)")
                    Output.WriteLine("P3437=10.000  (Material Thickness)")


                Case Else
                    retVal = False
            End Select

            If retVal Then
                actTool = ToolType
                Output.WriteLine("G22 L9800  (Update data)")
                Output.WriteLine("G61  (time synchronisation)")
            End If

        Else
            ' Same tool again after a stop: Cut3 gets the diameter of the new contour, and every
            ' tool gets the update and synchronisation lines.
            If ReinitContourCut Then

                If ToolType = ToolsType.Cut3 Then
                    Output.WriteLine("P1208=" & GetRadius(CalcRadiusFromSurface(GetContourSurface(Contour)) * 2) & "  (Contourdiameter for Contourcut)")

                End If


                Output.WriteLine("G22 L9400  (Update data)")
                Output.WriteLine("G61  (time synchronisation)")

            End If
        End If

        ' Cleared on every call, so a stop triggers at most one reinitialisation.
        ReinitContourCut = False
        Return retVal
    End Function
    ''' <summary>
    ''' Writes the feed line for a speed percentage and adjusts height control. Values of 98 or
    ''' more, or 10 or less, become 100: 5 and 99 both give 100, 50 stays 50. Full speed writes
    ''' F=P1501 with height control on, except Cut4, which writes F=P1502 with height control off.
    ''' Reduced speed always writes F=P1502 with height control off. Nothing is written when the
    ''' speed is unchanged, unless forced.
    ''' </summary>
    Private Sub WriteSpeed(ByRef Output As StreamWriter, ByVal Speed As Single, Optional ByVal ignoreActState As Boolean = False, Optional ByVal ToolType As ToolsType = ToolsType.NoTool)

        Try

            If Speed >= 98 Or Speed <= 10 Then Speed = 100

            If actSpeed <> Speed Or ignoreActState Then
                If Speed >= 100 Then
                    If ToolType = ToolsType.Cut4 Then
                        Output.WriteLine("G01 F=P1502  (Defined Speed)")
                        Call WriteHCont(False, Output)

                    Else
                        Output.WriteLine("G01 F=P1501  (Defined Speed)")
                        Call WriteHCont(True, Output)

                    End If
                Else
                    If ToolType = ToolsType.Cut4 Then
                        Output.WriteLine("G01 F=P1502  (Defined Speed)")
                    Else
                        Output.WriteLine("G01 F=P1502  (Defined Speed)")

                    End If
                    Call WriteHCont(False, Output)
                End If
            End If
            actSpeed = Speed
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Writes a dwell only for positive durations, with a point as separator in every culture: 1.5
    ''' gives "G4 X1.5" and 2 gives "G4 X2.0"; zero or negative writes nothing.
    ''' </summary>
    Private Sub WriteWaittime(ByRef Output As StreamWriter, ByVal Duration As Single)

        Try


            If Duration <= 0 Then Duration = 0

            If Duration > 0 Then
                Output.WriteLine("G4 X" & Format(Duration, "####0.0#").Replace(",", "."))

            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub WritePiercing(ByRef Output As StreamWriter, Optional ByVal AsPoint As Boolean = False)
        Try
            ' The point variant is used when chk_PiercePoint is checked or the caller asks for it,
            ' as ConvertInkjetToPiercing does for each spot.
            If chk_PiercePoint.Checked Or AsPoint Then
                Output.WriteLine("G253 M253 E0 ( ML 20000000.MSK)")
            Else
                Output.WriteLine("G253 M253 E0 ( ML 10000000.MSK)")
            End If
            Output.WriteLine("M44")
            Output.WriteLine("G254 M254")
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Writes a piercing cycle bracketed by tool start and stop: a 0.001 move, a one-unit G4 dwell
    ''' and the move back. SwitchToolOff also closes the part, turns height control on and clears
    ''' kerf; SwitchToolOn writes nothing if the tool is already on.
    ''' </summary>
    Private Sub WritePlasmaPiercing(ByRef Output As StreamWriter, ByRef Tool As ToolsType)
        Try
            Output.WriteLine("(--> Start of Piercing)")
            Call SwitchToolOn(Tool, Output)
            Output.WriteLine("G1 X0.001 I2")

            Output.WriteLine("G4 X1.0")

            Output.WriteLine("G1 X-0.001 I2")
            Call SwitchToolOff(Tool, Output)
            Output.WriteLine("(--> End of Piercing)")
        Catch ex As Exception
            ErrorReporting()
        End Try


    End Sub

    ''Writes a single line Text
    Private Sub WriteSingleLineText(ByRef Output As StreamWriter, ByRef Startpoint As PointF, ByRef Texts As String, ByRef TextAngle As Single)
        ' Writes one text line with its angle as an eight-digit code: an angle of 90 after
        ' GetAng360 gives "ML 00000090.MSK", followed by the text line and the execute lines.
        Dim ang360 As String
        Try
            ang360 = " ML " & CInt(GraphCalc.GetAng360(TextAngle)).ToString("00000000") & ".MSK"
            Output.WriteLine("G253 M253 E0 (" & ang360 & ")")
            Output.WriteLine("G253 M253 E0 ( TD 01)")
            Output.WriteLine("G253 M253 E0 (@" & Texts & ")")
            Output.WriteLine("M44")
            Output.WriteLine("G254 M254")
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub WriteDrill(ByRef Output As StreamWriter, ByRef Startpoint As PointF, ByRef Texts As String, ByRef TextAngle As Single)
        Try
            ' Writes only the execute line; the position and text arguments are not used.
            Output.WriteLine("M42  (Execute Drilling)")
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    Private Sub WriteTapering(ByRef Output As StreamWriter, ByRef Startpoint As PointF, ByRef Texts As String, ByRef TextAngle As Single)
        Try
            Output.WriteLine("M42  (Execute Tapering)")
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    Private Sub WriteCountersinking(ByRef Output As StreamWriter, ByRef Startpoint As PointF, ByRef Texts As String, ByRef TextAngle As Single)
        Try
            Output.WriteLine("M42  (Execute Countersinking)")
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Writes multi-line text as a fixed block of seven lines. Missing lines are added as blank
    ''' lines at the front, so the text fills the bottom: "A","B" become five blank lines with A at
    ''' TD 06 and B at TD 07. A G254 M254 line follows the fourth line. The list is padded in place,
    ''' so the caller's list changes; with more than seven lines the loop stops after writing the
    ''' eighth.
    ''' </summary>
    Private Sub WriteMultiLineText(ByRef Output As StreamWriter, ByRef Startpoint As PointF, ByRef Texts As Generic.List(Of String), ByRef TextAngle As Single)
        Dim pline As String
        Dim i As Integer
        Dim n As Integer

        Try
            pline = "ML 77777777.MSK"
            Output.WriteLine("G253 M253 E0 ( " & pline & ")")
            i = 0
            n = 7 - Texts.Count
            Do While Texts.Count < 7
                Texts.Insert(0, "")
            Loop
            For Each actLine As String In Texts
                i += 1
                Output.WriteLine("G253 M253 E0 ( TD " & i.ToString("00") & ")")
                Output.WriteLine("G253 M253 E0 (@" & actLine & ")")
                If i = 4 Then
                    Output.WriteLine("G254 M254")
                End If
                If i > 7 Then Exit For
            Next

            Output.WriteLine("M44")
            Output.WriteLine("G254 M254")
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Starts the tool once per contour; calls while actToolOn is set write nothing. actToolOn is
    ''' set before the Select, so tool types without a case, such as Text5, count as on without any
    ''' output. Cutting tools start at actSpeed, which chkResetSpeed resets to 100 first; marking
    ''' and text tools always start at 100; Cut3 and drill tools write no speed.
    ''' </summary>
    Private Sub SwitchToolOn(ByVal ToolType As ToolsType, ByRef Output As StreamWriter)
        If actToolOn Then Exit Sub
        If chkResetSpeed.Checked Then
            actSpeed = 100
        End If

        actToolOn = True
        Select Case ToolType

            Case ToolsType.Cut1
                Output.WriteLine("M14" & GetComment("Start Oxycutting"))
                Call WriteSpeed(Output, actSpeed, True, ToolType)

            Case ToolsType.Cut2
                Output.WriteLine("M14" & GetComment("Start Cut"))
                Call WriteSpeed(Output, actSpeed, True, ToolType)

            Case ToolsType.Cut3
                Output.WriteLine("M14" & GetComment("Start Cut_Hole"))

            Case ToolsType.Cut4
                Output.WriteLine("M14" & GetComment("Start Cut_Slow"))
                actToolOn = True
                Call WriteSpeed(Output, actSpeed, True, ToolType)

            Case ToolsType.Mark1
                Output.WriteLine("M14" & GetComment("Start Arcmarker"))
                Call WriteSpeed(Output, 100, True, ToolType)

            Case ToolsType.Mark2
                Output.WriteLine("M14" & GetComment("Start Blasting"))
                Call WriteSpeed(Output, 100, True, ToolType)

            Case ToolsType.Text1
                Output.WriteLine("M14" & GetComment("Start Inkjet"))
                Call WriteSpeed(Output, 100, True, ToolType)

            Case ToolsType.Text2
                Output.WriteLine("M14" & GetComment("Start Needle"))
                Call WriteSpeed(Output, 100, True, ToolType)

            Case ToolsType.Text5

            Case ToolsType.Drill1
                Output.WriteLine("M42" & GetComment("Execute Drilling"))
            Case ToolsType.Drill2
                Output.WriteLine("M42" & GetComment("Execute Tapering"))

            Case ToolsType.Drill3
                Output.WriteLine("M42" & GetComment("Execute Countersinking"))


        End Select

    End Sub

    ''' <summary>
    ''' Always closes the part, but writes the stop only while a tool is on. Cut, drill and mark
    ''' tools set ReinitContourCut so the next contour with the same tool gets its update lines
    ''' again; text tools do not. Afterwards height control is turned on, kerf is cleared if active,
    ''' and the tool is marked off.
    ''' </summary>
    Private Sub SwitchToolOff(ByVal ToolType As ToolsType, ByRef Output As StreamWriter)
        EndPart()
        If actToolOn Then
            Select Case ToolType

                Case ToolsType.Cut1
                    Output.WriteLine("M15" & GetComment("Stop Oxycutting"))
                    ReinitContourCut = True

                Case ToolsType.Cut2
                    Output.WriteLine("M15" & GetComment("Stop Cut"))
                    ReinitContourCut = True

                Case ToolsType.Cut3
                    Output.WriteLine("M15" & GetComment("Stop Cut_Hole"))
                    ReinitContourCut = True

                Case ToolsType.Cut4
                    Output.WriteLine("M15" & GetComment("Stop Cut_Slow"))
                    ReinitContourCut = True

                Case ToolsType.Cut5
                    ReinitContourCut = True

                Case ToolsType.Cut6
                    ReinitContourCut = True

                Case ToolsType.Cut7
                    ReinitContourCut = True

                Case ToolsType.Cut8
                    ReinitContourCut = True

                Case ToolsType.Cut9
                    ReinitContourCut = True

                Case ToolsType.Drill1
                    ReinitContourCut = True
                Case ToolsType.Drill2
                    ReinitContourCut = True
                Case ToolsType.Drill3
                    ReinitContourCut = True
                Case ToolsType.Drill4
                    ReinitContourCut = True
                Case ToolsType.Drill5
                    ReinitContourCut = True

                Case ToolsType.Mark1
                    Output.WriteLine("M15" & GetComment("Stop Arcmarker"))
                    ReinitContourCut = True

                Case ToolsType.Mark2
                    Output.WriteLine("M15" & GetComment("Stop Blasting"))
                    ReinitContourCut = True

                Case ToolsType.Mark3
                    Output.WriteLine("M15" & GetComment("Stop Blasting"))
                    ReinitContourCut = True

                Case ToolsType.Mark4
                    Output.WriteLine("M15" & GetComment("Stop Blasting"))
                    ReinitContourCut = True

                Case ToolsType.Mark5
                    Output.WriteLine("M15" & GetComment("Stop Blasting"))
                    ReinitContourCut = True

                Case ToolsType.Text1
                    Output.WriteLine("M15" & GetComment("Stop Text"))

                Case ToolsType.Text2
                    Output.WriteLine("M15" & GetComment("Stop Text"))

                Case ToolsType.Text3
                    Output.WriteLine("M15" & GetComment("Stop Text"))

                Case ToolsType.Text4
                    Output.WriteLine("M15" & GetComment("Stop Text"))

                Case ToolsType.Text5

            End Select
            Call WriteHCont(True, Output)

            If actKerf <> KerfType.NoKerf Then Call WriteKerf(KerfType.NoKerf, Output, False)
            actToolOn = False
        End If

    End Sub

    Private Sub SaveSettings()
        Try
            ' Settings are stored per user under RegFolder; CreateSubKey opens the key or creates
            ' it. Boolean values are stored as their text, which LoadSetting converts back when
            ' assigning Checked.
            Dim currentUserKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\CalberaCut")
            currentUserKey.SetValue("OxyTorches", txtOxy.Text)
            currentUserKey.SetValue("PlasmaTorches", txtPlasma.Text)
            currentUserKey.SetValue("ArcMarkerTorches", txtArcMarker.Text)
            currentUserKey.SetValue("TextTorches", txtText.Text)
            currentUserKey.SetValue("DrillTorches", txtDrill.Text)

            currentUserKey.SetValue("MinTorchDist", MinTorchDist1)
            currentUserKey.SetValue("ToolList1", ToolList1)
            currentUserKey.SetValue("MinTorchDist2", MinTorchDist2)
            currentUserKey.SetValue("ToolList2", ToolList2)

            currentUserKey.SetValue("MultiTorchAuto", chkMultitorchAuto.Checked)
            currentUserKey.SetValue("IJ_Incremental", chkIJIncremental.Checked)
            currentUserKey.SetValue("TextToMarc", chkTextToMark.Checked)
            currentUserKey.SetValue("ResetSpeed", chkResetSpeed.Checked)
            currentUserKey.SetValue("ActFontFamily", ActFontFamily.Name.ToString)
            currentUserKey.SetValue("MarkTool8", chk_MarkTool8.Checked)
            currentUserKey.SetValue("PiercePoint", chk_PiercePoint.Checked)
            currentUserKey.SetValue("ActFontFamily", ActFontFamily.Name)
            currentUserKey.SetValue("chkValid_Drill", chkValid_Drill.Checked)
            currentUserKey.SetValue("chkValid_Mark", chkValid_Mark.Checked)
            currentUserKey.SetValue("chkValid_Oxy", chkValid_Oxy.Checked)
            currentUserKey.SetValue("chkValid_Plasma", chkValid_Plasma.Checked)
            currentUserKey.SetValue("chkValid_Text", chkValid_Text.Checked)

            currentUserKey.Flush()
            currentUserKey.Close()
            currentUserKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Returns without changes when the key does not exist, so a first run keeps the designer
    ''' defaults. Each missing value falls back to the default given, and both minimum distances
    ''' default to their current field values.
    ''' </summary>
    Private Sub LoadSetting()
        Try
            Dim CurrentUserKey As Microsoft.Win32.RegistryKey
            CurrentUserKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\CalberaCut")
            If CurrentUserKey Is Nothing Then
                Exit Sub
            Else
                txtOxy.Text = CurrentUserKey.GetValue("OxyTorches", "2")
                txtPlasma.Text = CurrentUserKey.GetValue("PlasmaTorches", "1")
                txtArcMarker.Text = CurrentUserKey.GetValue("ArcMarkerTorches", "1")
                txtText.Text = CurrentUserKey.GetValue("TextTorches", 1)
                txtDrill.Text = CurrentUserKey.GetValue("DrillTorches", "")

                MinTorchDist1 = CurrentUserKey.GetValue("MinTorchDist", MinTorchDist1)
                txtMinDist1.Text = MinTorchDist1.ToString

                ToolList1 = CurrentUserKey.GetValue("ToolList1", "2")
                txtTorchMinDist1.Text = ToolList1

                MinTorchDist2 = CurrentUserKey.GetValue("MinTorchDist2", MinTorchDist2)
                txtMinDist2.Text = MinTorchDist2.ToString

                ToolList2 = CurrentUserKey.GetValue("ToolList2", "3")
                txtTorchMindist2.Text = ToolList2

                chkMultitorchAuto.Checked = CurrentUserKey.GetValue("MultiTorchAuto", False)
                chkIJIncremental.Checked = CurrentUserKey.GetValue("IJ_Incremental", True)
                chkTextToMark.Checked = CurrentUserKey.GetValue("TextToMarc", True)
                chkResetSpeed.Checked = CurrentUserKey.GetValue("ResetSpeed", chkResetSpeed.Checked)
                ' Without a stored name the main form's font family text is used; InitFonts
                ' selects it only if it matches an installed family name exactly.
                OriginalFontFamilyName = CurrentUserKey.GetValue("ActFontFamily", My.Forms.CAMView.Font.FontFamily.ToString)
                chk_MarkTool8.Checked = CurrentUserKey.GetValue("MarkTool8", False)
                chk_PiercePoint.Checked = CurrentUserKey.GetValue("PiercePoint", 0)

                chkValid_Drill.Checked = CurrentUserKey.GetValue("chkValid_Drill", True)
                chkValid_Mark.Checked = CurrentUserKey.GetValue("chkValid_Mark", True)
                chkValid_Oxy.Checked = CurrentUserKey.GetValue("chkValid_Oxy", True)
                chkValid_Plasma.Checked = CurrentUserKey.GetValue("chkValid_Plasma", True)
                chkValid_Text.Checked = CurrentUserKey.GetValue("chkValid_Text", True)


                CurrentUserKey.Close()
                CurrentUserKey.Dispose()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub chkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the form disposes it through the cancel path, so a hidden instance is not reused.
    ''' </summary>
    Private Sub CalberaCut_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            If Not Me.Visible Then
                Call cmdCancel_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Converts a drawing X coordinate to machine X rounded to three decimals and formatted with a
    ''' point, for example 12.3456 becomes "12.346" when GetMachinePosition_X leaves it otherwise
    ''' unchanged.
    ''' </summary>
    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "#######0.000")
    End Function

    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "#######0.000")
    End Function

    ''' <summary>
    ''' Always positive, since the sign of a radius marks direction and the diameter parameter needs
    ''' a size.
    ''' </summary>
    Private Function GetRadius(ByVal Radius As Single) As String
        Return GetPositionString(Round(Abs(Radius), 3), DecSeparator, "#######0.000")
    End Function

    Private Function GetI(ByRef Startpoint As PointF, ByRef Centerpoint As PointF) As String
        If chkIJIncremental.Checked Then
            Return GetPositionString(GetRelativeMachinePosition_X(Centerpoint.X - Startpoint.X, 3), DecSeparator, "#######0.000")
        Else
            Return GetPositionString(GetMachinePosition_X(Centerpoint.X, 3), DecSeparator, "#######0.000")

        End If

    End Function

    Private Function GetJ(ByRef Startpoint As PointF, ByRef Centerpoint As PointF) As String
        If chkIJIncremental.Checked Then
            Return GetPositionString(GetRelativeMachinePosition_Y(Centerpoint.Y - Startpoint.Y, 3), DecSeparator, "#######0.000")
        Else
            Return GetPositionString(GetMachinePosition_Y(Centerpoint.Y, 3), DecSeparator, "#######0.000")

        End If

    End Function

    Private Function GetZ(ByVal Pos As Single) As String
        Return GetPositionString(Round(Pos * myZ_Axis_Direction, 3), DecSeparator, "#######0.000")
    End Function

    ''' <summary>
    ''' Strips every leading "(" and trailing ")" and wraps the text in one pair with two leading
    ''' spaces, so "(Start Cut_hole)" and "Start Cut_hole" both give "  (Start Cut_hole)". First and
    ''' Last throw on an empty string, so the error goes to the caller's handler.
    ''' </summary>
    Private Function GetComment(ByVal Comment As String)

        Do While Comment.First = "("
            Comment = Comment.Remove(0, 1)
        Loop

        Do While Comment.Last = ")"
            Comment = Comment.Remove(Comment.Length - 1)
        Loop

        Return "  (" & Comment & ")"
    End Function
    Private Sub cmdZDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each click flips the sign between 1 and -1.
        myZ_Axis_Direction = myZ_Axis_Direction * -1
        Call SetAxisDirection()
    End Sub

    Private Sub SetAxisDirection()
        If myZ_Axis_Direction < 0 Then
        Else
        End If
    End Sub

    ''writes a rapid movement if startpoint not equal to actPos
    Private Sub WriteRapidMovement(ByVal Position As PointF, ByRef Output As StreamWriter)

        ' Moves within 0.1 of actPos are skipped, so repeated starts at the same point write no
        ' extra travel; otherwise the target is written through P2085 and P2086 and becomes
        ' actPos.
        If Not IsEqualPoint(Position, actPos, 0.1) Then
            Output.WriteLine("P2085=" & GetX(Position.X))
            Output.WriteLine("P2086=" & GetY(Position.Y))
            Output.WriteLine("G0 X=P2085 Y=P2086")
            actPos = Position
        End If
    End Sub

    Private Sub WriteRapidMovementSpecial(ByVal Position As PointF, ByRef Output As StreamWriter)
        If Not IsEqualPoint(Position, actPos, 0.1) Then
            Output.WriteLine("P2085=" & GetX(Position.X))
            Output.WriteLine(":P2086=" & GetY(Position.Y) & "-P1500")
            Output.WriteLine("G0 X=P2085 Y=P2086")
            actPos = Position
        End If
    End Sub
    ''' <summary>
    ''' Lists the installed families that offer the regular style (FontStyle 0) and selects the one
    ''' named OriginalFontFamilyName, or the first entry if none matches. Setting SelectedIndex
    ''' raises cmbFont_SelectedIndexChanged, which sets ActFontFamily.
    ''' </summary>
    Private Sub InitFonts()
        On Error GoTo ErrorHandle
        Dim fss As FontStyle = 0
        Dim ActindexFont As Integer
        Dim s As String
        ActindexFont = 0
        s = OriginalFontFamilyName
        cmbFont.Items.Clear()
        For i = 0 To fonts.Families.Count - 1
            If fonts.Families(i).IsStyleAvailable(fss) Then
                cmbFont.Items.Add(fonts.Families(i).Name.ToString)
                If fonts.Families(i).Name.ToString = s Then
                    ActindexFont = cmbFont.Items.Count - 1
                End If
            End If
        Next
        cmbFont.SelectedIndex = ActindexFont
        Exit Sub
ErrorHandle:
        ErrorReporting()

    End Sub

    ''' <summary>
    ''' Maps the selected name back to the installed family; with no selection the main form's font
    ''' family is used, so ActFontFamily is set before text is rendered.
    ''' </summary>
    Private Sub cmbFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFont.SelectedIndexChanged

        On Error GoTo ErrorHandle
        If cmbFont.SelectedIndex >= 0 Then
            For i = 0 To fonts.Families.Count - 1
                If fonts.Families(i).Name.ToString = cmbFont.SelectedItem Then
                    ActFontFamily = fonts.Families(i)
                End If
            Next
        Else
            ActFontFamily = My.Forms.CAMView.Font.FontFamily
        End If
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtMinDist1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDist1.Validated
        On Error GoTo ErrorHandle
        ' Input is normalised on leaving the box: text getIVal cannot read becomes -1, meaning no
        ' minimum.
        MinTorchDist1 = getIVal(sender.text, -1)
        sender.text = MinTorchDist1.ToString
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next

    End Sub
    Private Sub txtMinDist2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDist2.Validated
        On Error GoTo ErrorHandle

        MinTorchDist2 = getIVal(sender.text, -1)
        sender.text = MinTorchDist2.ToString
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub txtTorchMinDist1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTorchMinDist1.Validated
        On Error GoTo ErrorHandle
        ' The list is stored as typed; InitHeadConfig skips entries that are not positive numbers
        ' when it applies the distance.
        ToolList1 = sender.text
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtTorchMindist2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTorchMindist2.Validated
        On Error GoTo ErrorHandle
        ToolList2 = sender.text
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub
End Class
