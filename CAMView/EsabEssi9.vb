''' <summary>
''' Reads a cutting program, in which each line holds either a numeric command code or a signed
''' coordinate move, into CNFileContours as colored contours. Each contour carries commands, lines,
''' arcs, circles and text. ReadEsabEssi loads this format's registry settings and then parses the
''' file with GetContoursFromFile. It then runs three passes in a fixed order: drill contours (Cut2)
''' holding a full circle no larger than the thickness become Cut3, remaining Cut2 contours with a
''' small surface become Cut4, and cutting contours without height control get height-control
''' switching added. Module fields carry the settings and the material thickness from the parser
''' into these passes.
''' </summary>
Module EsabEssi9

#Region "Variables"


    ''' <summary>
    ''' Set per read from the current culture's text for 0.5, so "0,5" gives ',' and "0.5" gives
    ''' '.'.
    ''' </summary>
    Private DecSeparator As Char
    Private ActCtr As Integer
    Private LastPos As New PointF
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1.0
    Private FixedWidth As Single = 0.0
    ''' <summary>
    ''' Material thickness from code 129, already divided by ThicknessDivider; stays 0 when the file
    ''' has no code 129.
    ''' </summary>
    Private Thickness As Single = 0.0
    ''' <summary>
    ''' Added to every torch distance parsed from code 37, after that value is divided by 10.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    ''' <summary>
    ''' Appended to "\ESAB_ESSI" to form the registry subkey that LoadSetting reads.
    ''' </summary>
    Private MyImportType As String = "9"
    ''' <summary>
    ''' Full-circle drill conversion runs only when Thickness is at or below this value.
    ''' </summary>
    Private MaxCCThickness As Single = 25
    ''' <summary>
    ''' Factor in the Cut4 surface limit Thickness * MaxSemiThickness * π.
    ''' </summary>
    Private MaxSemiThickness As Single = 3
    ''' <summary>
    ''' Chooses whether move coordinates replace the current point or are added to it; codes 81 and
    ''' 82 switch it mid-file.
    ''' </summary>
    Private CoordsAbsolute As Boolean = False
    ''' <summary>
    ''' When True, codes 8 and 54 also clear the parser's KorrekturImNegativ flag.
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True
    ''' <summary>
    ''' Declared without a type, so it is an Object; when True, code 31 marks contours and code 37
    ''' deletes them and restores the saved head position.
    ''' </summary>
    Private DeleteRapidsInHeadpositioning = False
    ''' <summary>
    ''' Coordinate tokens are divided by this, so "+1234" gives 123.4 with 10 and 12.34 with 100.
    ''' </summary>
    Private CoordDivider As Single = 10
    ''' <summary>
    ''' Divides the code 129 value, so "129+150" gives 15 with 10 and 1.5 with 100.
    ''' </summary>
    Private ThicknessDivider As Single = 10
    ''' <summary>
    ''' Lower bound of the start-cut tolerance in AddHeightcontrolCommands.
    ''' </summary>
    Private NoHeightcontrolMinLength As Single = 10
    Private SortDrillsComplete As Boolean = False
    Private SortDrillsPartial As Boolean = False
    Private DrillIndex As Integer = -1
    Private DrillTools As New List(Of ToolsType)
    Private TextTools As New List(Of ToolsType)
    Private CutTools As New List(Of ToolsType)
    Private MarkTools As New List(Of ToolsType)

#End Region

#Region "Main Functions"

    ''' <summary>Reads an ESAB (ESSI) 9 file</summary>
    ''' <param name="Filename">Filename</param>
    Public Sub ReadEsabEssi(ByVal Filename As String)

        Try
            ' Cleared first so a failed or unlicensed read never leaves the previous file's
            ' thickness for the passes.
            Thickness = 0

            ' Return inside the Try leaves the sub at once, so ZoomBest is skipped without a
            ' licence.
            If Not (Licence.Licences(125)) Then Return

            InitDecSep()
            ' Must run before parsing, because the parser depends on CoordsAbsolute, CoordDivider
            ' and ThicknessDivider.
            LoadSetting(-1)

            ' With a missing file nothing is parsed or changed, but ZoomBest still runs after the
            ' Try.
            If System.IO.File.Exists(Filename) Then

                GetContoursFromFile(Filename)

                ' Runs before FindMidToolCutContours, so contours turned into Cut3 here are no
                ' longer Cut2 and escape the surface check there.
                FindContourCutContours()

                FindMidToolCutContours()

                ' Runs last, so it sees the Cut4 tool types set by the previous pass; Cut3 is not
                ' in its tool list.
                AddHeightcontrolCommands()

                OriFilename = Filename

                RefreshDrawings(Nothing, True, True)

            End If

        Catch ex As Exception
            ' Any exception skips the remaining steps, but the contours built so far stay in
            ' CNFileContours.
            ErrorReporting()
        End Try
        ' Runs after a successful read, after a caught error and after a missing file, but not
        ' after the licence return.
        ZoomBest()

    End Sub

    ''' <summary>
    ''' Works as a state machine: lineNb indexes the contour receiving commands, CutStarted says
    ''' whether moves are drawn into it, and pt1 and ptStart hold the current and previous points.
    ''' </summary>
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim objreader As System.IO.StreamReader = Nothing
        Try
            ' Every contour collection is emptied, so nothing from an earlier import survives into
            ' this one.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()
            ' Replaced by a fresh one-element array only when an array already exists.
            If IniFileContours Is Nothing = False Then IniFileContours = New theContours(0) {}
            objreader = New System.IO.StreamReader(Filename)
            Dim ToolSpeedPattern As String = "3"
            Dim ToolSpeedCommentChar As String = "#"
            Dim CutResumed As Boolean = False
            Dim CutCommentOpen As Boolean = False
            Dim HasData As Integer = 0
            Dim strarr As String()
            ReDim strarr(0)
            Dim CutStarted As Boolean = False
            Dim zaehler As Integer = 0
            Dim lineNb As Integer = -1
            Dim pt1 As New PointF(0, 0)
            Dim ptStart As New PointF(0, 0)
            Dim ptCenter As New PointF(0, 0)
            Dim aTool As ToolsType = ToolsType.NoTool
            Dim atKerf As KerfType = KerfType.NoKerf
            Dim lNumberOfTorches As Integer = 1
            Dim dist As Single = 0.0
            Dim ActColor As Color
            Dim IsHeadposition As Boolean = False
            Dim KorrekturImNegativ As Boolean = False
            Dim RapidsDeleted As Boolean = True
            Dim Milling As Boolean = False
            Dim FonSize As Single = (10 * (Ini_FontScale / 100))
            Dim TextAngle As Single = 0.0
            Dim ActStartpoint As New PointF(0, 0)
            Dim ActEndpoint As New PointF(0, 0)
            Dim Readflag As Integer = 0
            ' Overwrites the value InitDecSeparator set, again from the culture's text for 0.5.
            DecSeparator = CChar(Mid(CStr(0.5), 2, 1))

            ' Trim turns the Nothing returned at end of stream into an empty string.
            Dim line As String = Trim(objreader.ReadLine)
            ' Blank lines mid-file keep the loop going; it stops only at an empty line with the
            ' stream exhausted, so a final non-empty line is still handled.
            While line <> "" OrElse objreader.EndOfStream = False

                ' Upper-casing applies to all input, so comment and text lines are stored in upper
                ' case.
                line = Trim(UCase(line))

                If line <> "" Then

                    ' Splits before each sign, e.g. "+100-200" gives "", "+100", "-200" and
                    ' "37+1+1500" gives "37", "+1", "+1500".
                    strarr = mySplit(line)
                    ' A non-empty first token is a command code; an empty one means the line
                    ' started with a sign and is a move.
                    If strarr(0) <> "" Then

                        Select Case strarr(0)
                            Case "0" 'Programmstop
                                ' A stop outside any open contour gets its own contour so the
                                ' command has a place to live.
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CutStarted = True
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(lineNb).ToolType = aTool

                            Case "3" 'Kommentar starten
                                ' Opens a comment block: until code 4, plain text lines are stored
                                ' as comments in this Aqua contour.
                                CutResumed = True
                                CutCommentOpen = False
                                lineNb = CNFileContours.addContour(Color.Aqua, ActColor)
                                aTool = ToolsType.NoTool
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CutStarted = True

                            Case "4" 'Kommentar beenden
                                ' Code 4 closes whichever of three things is open, checked in
                                ' order: a comment block, a text block from 224, or a cut, which
                                ' gets Stop_Cut.
                                If CutResumed Then
                                    CutResumed = False
                                Else
                                    If CutCommentOpen Then
                                        CutCommentOpen = False
                                    Else
                                        If CutStarted Then
                                            CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                            CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                            CNFileContours.Contours(lineNb).DistTorches = dist
                                        End If
                                    End If
                                End If
                                ' Always cleared, so later moves are not drawn until a new contour
                                ' opens.
                                CutStarted = False

                            Case "5" 'Nose change
                                lineNb = CNFileContours.addContour(Color.Pink, ActColor)
                                CutStarted = True
                                aTool = ToolsType.NoTool
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                ' A nose change after code 32 carries Readflag 1; codes 29, 30,
                                ' 31, 37, 38, 39 and 140 put it back to 0.
                                CNFileContours.Contours(lineNb).DelFlag = Readflag

                            Case "6" 'Syncronize
                                ' Later moves update the position but are not added to any
                                ' contour.
                                CutStarted = False

                            Case "7" 'Start cut
                                ' A new Cut1 contour takes the current kerf, torch count and torch
                                ' distance, and Start_Cut is placed at the current point.
                                lineNb = CNFileContours.addContour(Color.Orange, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Cut1
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).Kerf = atKerf
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)
                                CutCommentOpen = False : CutResumed = False

                            Case "8" 'Stop cut
                                If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                CutStarted = False
                                ' KorrekturImNegativ is reset only here and at code 54.
                                If ResetCCAfterContour Then KorrekturImNegativ = False

                            Case "9" 'time definded contour
                                lineNb = CNFileContours.addContour(Color.Goldenrod, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Mark2
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).Kerf = atKerf
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)
                                CutCommentOpen = False : CutResumed = False

                            Case "10" 'end of time definded contour
                                If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                CutStarted = False

                            Case "29" 'Kerfkorrektur links
                                ' The kerf is remembered in atKerf for contours opened later and
                                ' also applied to the open contour.
                                atKerf = KerfType.KerfLeft
                                Readflag = 0
                                If CutStarted Then CNFileContours.Contours(lineNb).Kerf = atKerf

                            Case "30" 'Kerfkorrektur rechts
                                atKerf = KerfType.KerfRight
                                Readflag = 0
                                If CutStarted Then CNFileContours.Contours(lineNb).Kerf = atKerf

                            Case "31" 'HP start
                                ' One extra token adds its length minus the sign, so "31+3" adds 1
                                ' torch and "31+12" adds 2.
                                If strarr.Length = 2 Then lNumberOfTorches = lNumberOfTorches + (strarr(1).Length - 1)
                                If strarr.Length = 3 Then
                                    'wurde schon gezeichnet --> Startpunkt für Toolposition
                                Else
                                    ' Flag 1 is handed to ModDelFlag so code 37 can later remove
                                    ' those contours through DeleteMarkedContours(1).
                                    If DeleteRapidsInHeadpositioning Then CNFileContours.ModDelFlag(1, 0)
                                    Readflag = 0
                                End If

                            Case "32" 'HP END
                                If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                CutStarted = False
                                ' The torch count and distance are zeroed, so contours opened
                                ' before the next 31 or 37 record 0 for both.
                                lNumberOfTorches = 0
                                dist = 0
                                ' Saves the current point and the previous point so code 37 can
                                ' restore the head position after deleting marked contours.
                                ActStartpoint.X = pt1.X
                                ActStartpoint.Y = pt1.Y
                                ActEndpoint.X = ptStart.X
                                ActEndpoint.Y = ptStart.Y
                                Readflag = 1

                            Case "37" 'Torch distance
                                Readflag = 0
                                If strarr.Length = 3 Then
                                    If IsNumeric(strarr(2)) Then
                                        ' Only the second value counts: "37+1+1500" gives 1500 /
                                        ' 10 + MinTorchDist = 150 + MinTorchDist.
                                        dist = (System.Math.Abs(CSng(strarr(2))) / 10) + MinTorchDist
                                    End If
                                End If
                                If DeleteRapidsInHeadpositioning Then
                                    CNFileContours.DeleteMarkedContours(1)
                                    ' After the deletion the moves made during head positioning
                                    ' are undone by restoring pt1 and ptStart saved at code 32.
                                    pt1.X = ActStartpoint.X
                                    pt1.Y = ActStartpoint.Y
                                    ptStart.X = ActEndpoint.X
                                    ptStart.Y = ActEndpoint.Y
                                End If

                            Case "38" 'Kerfkorrektur aus
                                atKerf = KerfType.NoKerf
                                Readflag = 0
                                If CutStarted Then CNFileContours.Contours(lineNb).Kerf = atKerf

                            Case "39" 'speed for cut
                                Readflag = 0
                                If strarr.Length > 1 Then
                                    ' Without an open cut a Brown contour holds the command, but
                                    ' CutStarted stays False, so later moves are not drawn into
                                    ' it.
                                    If Not CutStarted Then
                                        lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                        CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                        CNFileContours.Contours(lineNb).DistTorches = dist
                                    End If
                                    If IsNumeric(strarr(1)) Then
                                        CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Switch_Speed, "", -1)
                                        ' The text keeps the token's sign, e.g. "+2500".
                                        CNFileContours.Contours(lineNb).LastElement.Text = strarr(1)
                                    End If
                                End If

                            Case "41" 'Pause
                                If strarr.Length > 1 Then
                                    If Not CutStarted Then
                                        lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                        CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                        CNFileContours.Contours(lineNb).DistTorches = dist
                                    End If
                                    If IsNumeric(strarr(1)) Then
                                        CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Waittime, "", -1)
                                        ' The value is divided by 10, e.g. "41+25" gives 2.5,
                                        ' written in the current culture's format.
                                        CNFileContours.Contours(lineNb).LastElement.Text = (CSng(strarr(1)) / 10).ToString
                                    End If
                                End If

                            Case "45" 'Heightcontrol on
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                ' Codes 45, 47, 76 and 77 all add Heightcontrol_On the same way;
                                ' 46 and 48 add Heightcontrol_Off.
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_On, "", -1)

                            Case "46" 'Heightcontrol off
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_Off, "", -1)

                            Case "47" 'Heightcontrol on
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_On, "", -1)

                            Case "48" 'Heightcontrol off
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_Off, "", -1)

                            Case "53" 'Start cut for drill
                                ' Contours opened with code 53 are Cut2, the only type the two
                                ' drill passes start from.
                                lineNb = CNFileContours.addContour(Color.DarkBlue, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Cut2
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).Kerf = atKerf
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)
                                CutCommentOpen = False : CutResumed = False

                            Case "54" 'Stop cut Drill
                                If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                CutStarted = False
                                If ResetCCAfterContour Then KorrekturImNegativ = False

                            ' Listed with no action so these codes do not fall into Case Else and
                            ' become text or comments.
                            Case "58", "59", "74"

                            Case "76" 'Heightcontrol on
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_On, "", -1)

                            Case "77" 'Heightcontrol on
                                If Not CutStarted Then
                                    lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                    CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                    CNFileContours.Contours(lineNb).DistTorches = dist
                                End If
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Heightcontrol_On, "", -1)

                            Case "81" 'Coordinates absolute
                                CoordsAbsolute = True

                            Case "82" 'Coordinates relative
                                CoordsAbsolute = False

                            Case "84" 'Inch
                                ' With Milling set by code 85, move tokens are multiplied by 25.4
                                ' before use.
                                Milling = False

                            Case "85" 'Millimeter
                                Milling = True

                            Case "110" 'shape
                                lineNb = CNFileContours.addContour(Color.LimeGreen, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Mark1
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)
                                CutCommentOpen = False : CutResumed = False

                            Case "111" 'end of shape
                                If CutStarted Then
                                    ' If nothing followed Start_Cut, the shape is a single point:
                                    ' Start_Cut is replaced by Do_PlasmaPiercing and no Stop_Cut
                                    ' is added.
                                    If CNFileContours.Contours(lineNb).LastElement.Type = ElementType.Command Then
                                        If CNFileContours.Contours(lineNb).LastElement.CommandType = CommandsType.Start_Cut Then
                                            CNFileContours.Contours(lineNb).delLastElement(1)
                                            CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Do_PlasmaPiercing, "", -1)
                                            CutStarted = False
                                        End If
                                    End If
                                    If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                End If
                                CutStarted = False

                            Case "129" 'Real Material Thickness
                                If strarr.Length > 1 Then
                                    If IsNumeric(strarr(1)) Then
                                        ' Thickness feeds all three post-parse passes.
                                        Thickness = CSng(strarr(1)) / ThicknessDivider
                                    End If
                                End If

                            Case "140" 'speed for marking
                                Readflag = 0
                                If strarr.Length > 1 Then
                                    If Not CutStarted Then
                                        lineNb = CNFileContours.addContour(Color.Brown, ActColor)
                                        CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                        CNFileContours.Contours(lineNb).DistTorches = dist
                                    End If
                                    If IsNumeric(strarr(1)) Then
                                        CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Switch_Speed, "", -1)
                                        CNFileContours.Contours(lineNb).LastElement.Text = strarr(1)
                                    End If
                                End If

                            Case "205" 'Time shape
                                lineNb = CNFileContours.addContour(Color.DarkGray, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Mark3
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)

                            Case "206" 'end of Time shape
                                If CutStarted Then CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Stop_Cut, "", -1)
                                CutStarted = False
                                ' Ending a time shape also resets the slant from code 226 to 0 and
                                ' closes any text block.
                                TextAngle = 0.0
                                CutCommentOpen = False

                            Case "224" 'start text
                                lineNb = CNFileContours.addContour(Color.Black, ActColor)
                                CutStarted = True
                                aTool = ToolsType.Text1
                                CNFileContours.Contours(lineNb).ToolType = aTool
                                CNFileContours.Contours(lineNb).NbTorches = lNumberOfTorches
                                CNFileContours.Contours(lineNb).DistTorches = dist
                                ' Opens a text block: plain lines that follow become text elements
                                ' until code 4 or 206.
                                CutCommentOpen = True
                                CNFileContours.Contours(lineNb).addCommand(pt1, CommandsType.Start_Cut, "", -1)

                            Case "225" 'fontsize
                                If strarr.Length = 2 Then
                                    If IsNumeric(strarr(1)) Then
                                        ' Scaled by Ini_FontScale percent, so "225+20" with scale
                                        ' 50 gives 10.
                                        FonSize = CSng(strarr(1)) * (Ini_FontScale / 100)
                                    End If
                                End If

                            Case "226" 'Slant text
                                If strarr.Length = 2 Then
                                    If IsNumeric(strarr(1)) Then
                                        ' Divided by 100, so "226+4500" gives 45.
                                        TextAngle = CSng(strarr(1)) / 100
                                    End If
                                End If

                            Case Else 'Comment
                                ' Codes not listed above also land here and, inside an open text
                                ' or comment block, are stored as text.
                                If CutStarted And CutCommentOpen Then
                                    If CNFileContours.Contours(lineNb).ElementCount > 0 Then
                                        If CNFileContours.Contours(lineNb).LastElement.Type = ElementType.Text Then
                                            ' Consecutive text lines are joined into one element
                                            ' with CRLF; a text line following another element
                                            ' starts a new one at the current point.
                                            CNFileContours.Contours(lineNb).LastElement.Text &= vbCrLf & Trim(line)
                                        Else
                                            CNFileContours.Contours(lineNb).addText(pt1, pt1, Trim(line), FonSize, TextAngle, False, 0.0, 0.0, 0.0)
                                        End If
                                    Else
                                        CNFileContours.Contours(lineNb).addText(pt1, pt1, Trim(line), FonSize, TextAngle, False, 0.0, 0.0, 0.0)
                                    End If
                                ElseIf CutStarted And CutResumed Then
                                    If CNFileContours.Contours(lineNb).ElementCount > 0 Then
                                        CNFileContours.Contours(lineNb).addComment(Trim(line))
                                    Else
                                        CNFileContours.Contours(lineNb).addComment(Trim(line))
                                    End If
                                End If

                        End Select

                    Else
                        If Milling = True Then
                            ' Tokens 1 to 4 are scaled and token 5, the arc direction, is not;
                            ' e.g. "+10" becomes "254". CInt rounds each token first.
                            For ctr = 1 To strarr.Length - 1
                                strarr(ctr) = (CInt(strarr(ctr)) * 25.4).ToString
                                If ctr >= 4 Then Exit For
                            Next
                        End If

                        ' The previous point is kept as the start of the line or arc built below.
                        ptStart.X = pt1.X
                        ptStart.Y = pt1.Y
                        If strarr.Length >= 3 Then
                            If CoordsAbsolute Then
                                pt1.X = CSng(strarr(1)) / CoordDivider
                                ' Y is negated in both modes, so "+100-200" with divider 10 moves
                                ' to (10, 20) absolute, or by (+10, +20) relative.
                                pt1.Y = -CSng(strarr(2)) / CoordDivider
                            Else
                                pt1.X = ptStart.X + (CSng(strarr(1)) / CoordDivider)
                                pt1.Y = ptStart.Y - (CSng(strarr(2)) / CoordDivider)
                            End If
                        End If
                        ' Three tokens form a straight move and six form an arc; any other count
                        ' moves the point without drawing.
                        If strarr.Length = 3 Then
                            If CutStarted Then CNFileContours.Contours(lineNb).addLine(ptStart, pt1, False, 0.0, 0.0, 0.0)
                        ElseIf strarr.Length = 6 Then
                            If CutStarted Then
                                ' The arc centre is always relative to the start point, even when
                                ' coordinates are absolute.
                                ptCenter.X = ptStart.X + (CSng(strarr(3)) / CoordDivider)
                                ptCenter.Y = ptStart.Y - (CSng(strarr(4)) / CoordDivider)
                                Dim arcRadius As Single = CalcDist(ptStart.X, ptStart.Y, ptCenter.X, ptCenter.Y)
                                ' mySplit has already turned a lone "+" into "+0"; that direction
                                ' stores the radius as negative.
                                If strarr(5) = "+" Or strarr(5) = "+0" Then arcRadius *= -1
                                ' Start and end within 0.1 of each other form a full circle
                                ' instead of an arc.
                                If IsEqualPoint(ptStart, pt1, 0.1) Then
                                    CNFileContours.Contours(lineNb).addCircle(ptCenter, arcRadius, pt1, False, 0.0, 0.0)
                                Else
                                    CNFileContours.Contours(lineNb).AddArc3PtNC(ptStart, pt1, ptCenter, arcRadius, False, 0.0, 0.0, 0.0, False)
                                End If
                            End If
                        End If

                    End If
                End If
                line = Trim(objreader.ReadLine)

            End While

            objreader.Close()
            objreader.Dispose()
        Catch ex As Exception
            ' On failure the reader is closed and the contours parsed so far are kept.
            If objreader IsNot Nothing Then objreader.Close()
            ErrorReporting()
        End Try
    End Sub

    Private Function mySplit(ByVal Var As String) As String()
        ' Element 0 gathers the characters before the first sign, i.e. the command code or "" for
        ' a move.
        Dim strarr(0) As String
        On Error GoTo L0
        strarr(0) = ""
        Dim strCtr As Integer = 0 'Zähler
        Dim ctr As Short 'Zähler
        For ctr = 1 To Len(Var)
            ' Each sign opens a new token that keeps the sign as its first character.
            If Mid(Var, ctr, 1) = "+" Or Mid(Var, ctr, 1) = "-" Then
                strCtr += 1
                ReDim Preserve strarr(strCtr)
                strarr(strCtr) = ""
            End If
            strarr(strCtr) &= Mid(Var, ctr, 1)
        Next
        For ctr = 0 To strarr.Length - 1
            strarr(ctr) = Trim(strarr(ctr))
        Next
        For ctr = 1 To strarr.Length - 1
            ' A sign with no digits becomes a signed zero, so CSng and CInt can read it and the
            ' arc-direction test sees "+0".
            If strarr(ctr) = "+" Then strarr(ctr) = "+0"
            If strarr(ctr) = "-" Then strarr(ctr) = "-0"
        Next

        ' Returning here keeps normal flow out of the error handler below.
        Return strarr

L0:
        ErrorReporting()
        ' After a report, execution resumes at the statement after the failing one.
        Resume Next
    End Function

    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)

        ' Does nothing when Drawform's GetText is empty; font, style, size, format, angle and
        ' depth come from Drawform, and only Text and Position come from the arguments.
        If My.Forms.CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, My.Forms.CAMView.Drawform.GetFontFamily, My.Forms.CAMView.Drawform.GetFontStyle,
                My.Forms.CAMView.Drawform.GetFontSize, Position,
                My.Forms.CAMView.Drawform.GetStringFormat, False, My.Forms.CAMView.Drawform.GetTextAngle, My.Forms.CAMView.Drawform.DrawDepth, 0.0F)
        End If

    End Sub

    Private Function GetFontFamily() As FontFamily

        ' Returns the font family of the CAMView form.
        Return My.Forms.CAMView.Font.FontFamily

    End Function

#End Region

    Private Sub FindMidToolCutContours()
        'Marks small drill contours as Cut4 contours
        '--------------------------------------------------------------------------------

        On Error GoTo L0

        ' Surface limit, e.g. Thickness 10 and MaxSemiThickness 3 give about 94.25; with Thickness
        ' 0 only contours with surface 0 or less qualify.
        Dim MinSurface As Double = Thickness * MaxSemiThickness * Math.PI
        Dim ctr As Integer
        Dim lastElement As aElement

        For ctr = 0 To CNFileContours.ContoursCount - 1
            If CNFileContours.Contours(ctr).ToolType = ToolsType.Cut2 Then
                ' Uses the contour's surface, not its radius, so any shape counts as long as it is
                ' small enough.
                If GetContourSurface(CNFileContours.Contours.Item(ctr)) <= MinSurface Then
                    CNFileContours.Contours(ctr).ContourColor = Color.BlueViolet
                    CNFileContours.Contours(ctr).ToolType = ToolsType.Cut4
                    lastElement = New aElement
                End If
            End If
        Next

        Exit Sub

L0:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub FindContourCutContours()
        'Converts drill contours with a small full circle into circle contours
        '----------------------------------------------------------------------
        On Error GoTo L0

        Dim ctr As Integer
        Dim lastElement As aElement

        For ctr = 0 To CNFileContours.ContoursCount - 1
            ' Checked per contour, but Thickness does not change inside the loop, so the result is
            ' the same for every contour.
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(ctr).ToolType = ToolsType.Cut2 Or
                   CNFileContours.Contours(ctr).ToolType = ToolsType.Cut4 Then
                    lastElement = New aElement
                    ' ContainsFullCircle fills lastElement with the circle found, giving its
                    ' centre and signed radius.
                    If ContainsFullCircle(CNFileContours.Contours.Item(ctr), lastElement) Then
                        ' The direction sign from parsing is dropped, so a radius of -5 compares
                        ' as 5.
                        lastElement.Radius = Math.Abs(lastElement.Radius)
                        ' Because the radius must be nonzero and no larger than Thickness, nothing
                        ' is converted when Thickness is 0.
                        If lastElement.Radius <> 0.0 Then
                            If lastElement.Radius <= Thickness Then
                                ' The elements are removed through delLastElement with the element
                                ' count, then a single circle at the same centre and radius is
                                ' added.
                                CNFileContours.Contours(ctr).delLastElement(CNFileContours.Contours(ctr).ElementCount)
                                CNFileContours.Contours(ctr).addCircle(lastElement.Centerpoint, lastElement.Radius, False, 0.0, 0.0)
                                CNFileContours.Contours(ctr).ToolType = ToolsType.Cut3
                                CNFileContours.Contours(ctr).ContourColor = Color.LightBlue
                            End If
                        End If
                        lastElement = Nothing
                    End If
                End If
            End If
        Next

        Exit Sub

L0:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub AddHeightcontrolCommands()

        On Error GoTo L0

        Dim StartcutTolerance As Single
        ' Tolerance is the larger of twice the thickness and NoHeightcontrolMinLength, e.g. 8
        ' gives 16 and 3 gives 10.
        If (Thickness * 2) <= NoHeightcontrolMinLength Then
            StartcutTolerance = NoHeightcontrolMinLength
        Else
            StartcutTolerance = Thickness * 2
        End If
        ' Only cutting tools are listed; Cut3 contours, marks and text are left unchanged.
        Dim tools As New List(Of ToolsType)
        tools.Add(ToolsType.Cut1)
        tools.Add(ToolsType.Cut2)
        tools.Add(ToolsType.Cut4)
        tools.Add(ToolsType.Cut5)
        tools.Add(ToolsType.Cut6)
        tools.Add(ToolsType.Cut7)
        tools.Add(ToolsType.Cut8)
        tools.Add(ToolsType.Cut9)

        Dim ActContour As Integer

        For ActContour = 0 To CNFileContours.ContoursCount - 1
            If tools.Contains(CNFileContours.Contours(ActContour).ToolType) Then

                'Already has a heightcontrol
                If ContainsHeightControl(CNFileContours.Contours(ActContour)) Then Continue For

                ' Contours with surface below 1.5 times the tolerance (24 when the tolerance is
                ' 16) have height control switched off at start cut; larger ones have it switched
                ' off before the end.
                If GetContourSurface(CNFileContours.Contours(ActContour)) < (StartcutTolerance * 1.5) Then
                    DeactivateHeightcontrolOnStartCut(CNFileContours.Contours(ActContour))
                Else
                    DeactivateHeightcontrolBeforeEnd(CNFileContours.Contours(ActContour), StartcutTolerance)
                    ' The drawings are refreshed after each contour changed in this branch.
                    RefreshDrawings(Nothing, True, True)
                End If

            End If
        Next

        Exit Sub

L0:
        ErrorReporting()
        Resume Next

    End Sub

#Region "Load- & SaveSetting"

    Private Sub LoadSetting(Optional aFunction As Integer = -1)
        'Loads Settings
        '-------------------------------------------------------------------------
        Try

            Dim MyKey As Microsoft.Win32.RegistryKey
            ' The key is read from the current user's registry under RegFolder, e.g.
            ' "\ESAB_ESSI9".
            MyKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)

            ' A missing key leaves every other field as it was. The registry defaults below differ
            ' from the field initializers: MaxCCThickness 20 against 25, and absolute coordinates
            ' with divider 100 against relative coordinates with divider 10.
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = False
            If MyKey Is Nothing Then Return

            'Get File settings
            MinTorchDist = CInt(MyKey.GetValue("MinTorchDist", 0))
            MaxCCThickness = CSng(MyKey.GetValue("MaxCCThickness", 20))
            CoordsAbsolute = CBool(MyKey.GetValue("AbsoluteCoordinates", True))
            ' Decides whether codes 8 and 54 clear the parser's KorrekturImNegativ flag.
            ResetCCAfterContour = CBool(MyKey.GetValue("ResetCC", True))
            MaxSemiThickness = CSng(MyKey.GetValue("MaxSemiThickness", 3))
            ' Fixed at 10 on every load rather than read from the registry.
            NoHeightcontrolMinLength = 10

            ' A True or missing value gives divider 100; False gives 10.
            If CBool(MyKey.GetValue("Coords_100", True)) Then CoordDivider = 100 Else CoordDivider = 10
            If CBool(MyKey.GetValue("Thickness_100", True)) Then ThicknessDivider = 100 Else ThicknessDivider = 10

            SortDrillsComplete = CBool(MyKey.GetValue("SortDrillToolsComplete", False))
            SortDrillsPartial = CBool(MyKey.GetValue("SortDrillToolsPartial", False))

            ' The key is closed only on this path; a missing key returned earlier with nothing
            ' open.
            MyKey.Close()
            MyKey.Dispose()

        Catch ex As Exception
            ' A failure while reading keeps the values already assigned above.
            ErrorReporting()
        End Try

    End Sub

#End Region

End Module
