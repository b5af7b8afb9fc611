' Reads a text program of numbered commands and signed coordinate lines and rebuilds it as
' coloured contours in CNFileContours for display. ReadEsabEssi drives the import: it checks
' licence 88, loads registry settings into module fields, parses the file in GetContoursFromFile,
' reworks Cut3 contours in FindContourCutContorus, then redraws and zooms. mySplit cuts each line
' at every plus or minus sign; an empty first piece marks a coordinate line, and any other first
' piece selects a command. Module fields such as Thickness, CoordsAbsolute, MinTorchDist and
' SupressCoordinate carry state from the settings and the parser into the post-processing, so
' LoadSetting must run before the parse and the parse before FindContourCutContorus.
Imports CAMView.FuncHintergrund

Module EsabEssi1

    ''' <summary>
    ''' Set in GetContoursFromFile from the second character of 0.5 written in the current culture,
    ''' so it holds "." or "," as that culture does.
    ''' </summary>
    Private DecSeparator As Char

    ''' <summary>
    ''' Appended to "ESAB_ESSI" to build the registry key name that LoadSetting opens, giving
    ''' "ESAB_ESSI1" here.
    ''' </summary>
    Private MyImportType As String = "1"

    Dim ActCtr As Integer
    Dim LastPos As PointF = New PointF(0.0!, 0.0!)

    ''' <summary>
    ''' Set by command "129" and reset to 0 at the start of each import.
    ''' </summary>
    Private Thickness As Single = 0.0!
    ''' <summary>
    ''' Added to the torch spacing from command 37 after that value is divided by 10; read from the
    ''' registry value MinTorchDist.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    ''' <summary>
    ''' FindContourCutContorus reworks Cut3 contours only while Thickness is at most this limit;
    ''' read from MaxCCThickness with default 20.
    ''' </summary>
    Private MaxCCThickness As Single = 20.0!
    ''' <summary>
    ''' Reset at the start of each import, so a file that ends inside a "32" block does not suppress
    ''' the coordinates of the next import.
    ''' </summary>
    Private SupressCoordinate As Boolean = False
    ''' <summary>
    ''' True means coordinate lines give positions directly, False means offsets from the previous
    ''' position; LoadSetting sets the starting mode and commands 81 and 82 switch it inside the
    ''' file.
    ''' </summary>
    Private CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When True, commands 8 and 54 clear the cleaning flag at the end of their block; command 111
    ''' clears it in either case.
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True

    '====================================================================================
    Public Sub ReadEsabEssi(ByVal Filename As String)

        Try

            ' Exit Sub inside the Try leaves at once, so without licence 88 nothing is cleared,
            ' loaded or redrawn, and the ZoomBest call after End Try is skipped as well.
            If Not Licence.Licences(88) Then
                Exit Sub
            End If

            '-- initialize Decimal Separator
            Call InitDecSep()

            ' Settings must be loaded before parsing: MinTorchDist feeds command 37 and
            ' CoordsAbsolute decides how the first coordinate lines are read.
            LoadSetting()
            ' A missing file leaves the current contours and drawing as they were.
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                ' Runs only after the whole file is read, because it needs the last Thickness set
                ' by command 129 and every Cut3 contour.
                Call FindContourCutContorus()
                Vars.OriFilename = Filename
                Call RefreshDrawings(Nothing, True, True)
            End If

        Catch ex As Exception
            ' The parser, LoadSetting and the post-processing report their own errors, so this
            ' handler is reached by failures in the other calls of the Try.
            Call ErrorReporting()

        End Try
        ' Runs after a successful import, a missing file or a caught error alike, but not when the
        ' licence check fails.
        Call ZoomBest()

    End Sub

    '====================================================================================
    Private Sub GetContoursFromFile(ByVal Filename As String)
        ' The parse is a state machine: CutOnFlag says whether Actcont indexes an open contour
        ' that geometry and stop commands may go into, TextContourOpen and
        ' CommentContourProgrammStarted decide whether free lines become text elements or
        ' comments, and TorchesCount with TextContourDistance is copied into each new contour.
        Dim COMStr As String
        Dim TmpStr() As String
        Dim Actcont As Integer

        Dim NewPosition As PointF = New PointF(0.0, 0.0)     'actual xy location
        Dim OldPosition As PointF = New PointF(0.0, 0.0)     'last  xy location
        Dim ArcPOS As PointF = New PointF(0.0, 0.0)          'midle of motion for arc

        Dim CurrentKerfType As KerfType
        Dim CurrentToolType As ToolsType

        Dim CutOnFlag As Boolean
        Dim WireCleaningFlag As Boolean
        Dim TextContourOpen As Boolean
        Dim TorchesCount As Integer

        Dim CommentContourProgrammStarted As Boolean

        Dim CommentContourNewLineText As String
        Dim CharToFind As String
        Dim cColor As Color
        Dim DetailNr As Integer

        Dim TextContourTmpSize As Single
        Dim TextContourTmpAngle As Single
        Dim TextContourDistance As Single

        Dim myElement As aElement

        Dim FirstElement As Boolean
        Dim TmpInt As Integer
        Dim RelativeCutter As Boolean
        Dim DefaultMirrorX As Boolean
        Dim mStreamReader As IO.StreamReader = Nothing


        Try

            ' Each import replaces the contour collections, so contours of an earlier file never
            ' mix with the new ones.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            ' Shrinks the array to one element instead of clearing it; an array that is Nothing
            ' stays Nothing.
            If IniFileContours IsNot Nothing Then
                ReDim IniFileContours(0)
            End If

            mStreamReader = New IO.StreamReader(Filename)

            CommentContourNewLineText = "3"                 'text at the beginng to place a carriage return
            CharToFind = "#"
            CommentContourProgrammStarted = False           '
            TextContourOpen = False
            DetailNr = 0
            ReDim TmpStr(0)
            CutOnFlag = False                               'set when the first cut command is received
            ' -1 means no contour yet; every access through Actcont below is either guarded by
            ' CutOnFlag or comes right after addContour, and CutOnFlag only turns True right after
            ' a contour is added, so -1 is never used as an index.
            Actcont = -1
            OldPosition = New PointF(0.0, 0.0)
            ArcPOS = New PointF(0.0, 0.0)
            NewPosition = New PointF(0.0, 0.0)
            CurrentToolType = ToolsType.NoTool              '
            CurrentKerfType = KerfType.NoKerf               '
            ' Starts at one torch; command 32 drops the count to zero and command 31 adds to it.
            TorchesCount = 1                                'Set the Torches Counter
            TextContourDistance = 0.0!                      'Space between two torches
            DefaultMirrorX = False
            WireCleaningFlag = False
            FirstElement = True
            RelativeCutter = False
            SupressCoordinate = False
            Thickness = 0.0!
            ' Default text height is 10 scaled by Ini_FontScale as a percentage, e.g. 10 at 100
            ' and 15 at 150, until command 225 sets one.
            TextContourTmpSize = CSng(10 * (Ini_FontScale / 100))
            TextContourTmpAngle = 0.0!

            ' Mid turns 0.5 into text in the current culture, "0.5" or "0,5", and takes its second
            ' character.
            DecSeparator = Mid(0.5, 2, 1)

            COMStr = Trim(mStreamReader.ReadLine)
            ' At the end ReadLine returns Nothing, which Trim turns into an empty string; the loop
            ' therefore runs on through blank lines inside the file, still handles a last
            ' non-empty line, and stops once a line is empty and the stream is exhausted.
            While COMStr <> "" OrElse Not mStreamReader.EndOfStream

                ' Upper-casing applies to the whole line, so free text stored as text elements or
                ' comments ends up in capitals too.
                COMStr = Trim(UCase(COMStr))

                If COMStr <> "" Then                        ' Bestimmten Befehl erkennen
                    ' E.g. "39 +2500" gives {"39", "+2500"} and "+1000-500" gives {"", "+1000",
                    ' "-500"}; the empty first piece sends the latter to the coordinate branch in
                    ' the Else.
                    TmpStr = mySplit(COMStr)

                    If TmpStr(0) <> "" Then

                        ' Codes are compared as text, so "007" or "7.0" are not code 7 and fall to
                        ' Case Else, where they count only as text inside an open text or comment
                        ' block.
                        Select Case TmpStr(0)

                            ' With no block open a Brown contour is created first, so the stop
                            ' element has a contour to go into; the stop is placed at the last
                            ' position.
                            Case "0"                        'End of program
                                If CutOnFlag = False Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CutOnFlag = True
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType

                            Case "3"                        'Comment string follows

                                ' Opens a comment block in an Aqua contour: free lines up to the
                                ' next code 4 are stored as its comments.
                                CommentContourProgrammStarted = True
                                TextContourOpen = False
                                Actcont = CNFileContours.addContour(Color.Aqua, cColor)
                                CurrentToolType = ToolsType.NoTool
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CutOnFlag = True

                            Case "4"                        'End of a Text string
                                ' Code 4 closes whichever block is open, testing the comment block
                                ' first and then a text block; only when neither is open does it
                                ' end a cut with Stop_Cut.
                                If CommentContourProgrammStarted Then
                                    CommentContourProgrammStarted = False
                                Else
                                    If TextContourOpen Then
                                        TextContourOpen = False
                                    Else
                                        If CutOnFlag Then
                                            CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                            CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                            CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                        End If
                                    End If
                                End If

                                ' Every branch ends the block, so coordinate lines add no geometry
                                ' until a new block opens.
                                CutOnFlag = False

                            Case "5"                        'New cut contour - Shift from the origine to the new position

                                ' After command 32 TorchesCount is 0, and code 5 then opens no
                                ' contour, leaving Actcont and CutOnFlag as they were.
                                If TorchesCount > 0 Then
                                    Actcont = CNFileContours.addContour(Color.Pink, cColor)
                                    CutOnFlag = True
                                    CurrentToolType = ToolsType.NoTool
                                    CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                    CNFileContours.Contours(Actcont).Kerf = KerfType.NoKerf
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If

                            Case "6"                        'End of a Cut Contour - Shift to origine

                                ' Only ends the block; unlike codes 4 and 8 it adds no Stop_Cut
                                ' element.
                                CutOnFlag = False

                            Case "7"                        'Start of cut part

                                ' Opens a Cut1 contour in Orange that takes the kerf side last set
                                ' by 29, 30 or 38 and begins with Start_Cut at the current
                                ' position.
                                Actcont = CNFileContours.addContour(Color.Orange, cColor)
                                CutOnFlag = True
                                CurrentToolType = ToolsType.Cut1
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).Kerf = CurrentKerfType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)
                                TextContourOpen = False
                                CommentContourProgrammStarted = False

                            Case "8"                        'End of cut part, end of contur / part program

                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False
                                ' With ResetCCAfterContour False the cleaning flag carries over
                                ' into the next cleaning block of code 53.
                                If ResetCCAfterContour Then
                                    WireCleaningFlag = False    ' is reset to default value at the end of contour
                                End If

                            Case "9"                        'Mark Body String

                                ' Handled like code 7 but opens a Mark2 contour in Goldenrod.
                                Actcont = CNFileContours.addContour(Color.Goldenrod, cColor)
                                CutOnFlag = True
                                CurrentToolType = ToolsType.Mark2
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).Kerf = CurrentKerfType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)
                                TextContourOpen = False
                                CommentContourProgrammStarted = False

                            Case "10"                       'End Mark Body String

                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False

                            Case "29"                       'Left Kerf
                                CurrentKerfType = KerfType.KerfLeft
                                ' The kerf side is kept for later blocks and, when a block is
                                ' open, also applied to it at once.
                                If CutOnFlag Then CNFileContours.Contours(Actcont).Kerf = CurrentKerfType

                            Case "30"                       'Right Kerf
                                CurrentKerfType = KerfType.KerfRight
                                If CutOnFlag Then CNFileContours.Contours(Actcont).Kerf = CurrentKerfType

                            Case "31"                       'Burn Shape 31/2 - on / off

                                SupressCoordinate = False
                                ' Adds the length of the value piece minus its sign, e.g. "31+12"
                                ' splits into "31" and "+12" and adds 2; after command 32 set the
                                ' count to 0, "31+1" gives one torch. A line with no value or with
                                ' several leaves the count alone.
                                If TmpStr.Length = 2 Then TorchesCount = TorchesCount + (TmpStr(1).Length - 1)

                            Case "32"                       'Stop Dwell and Delay

                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False
                                ' Zero torches stop code 5 from opening contours, and the zero
                                ' distance is copied into contours opened after this.
                                TorchesCount = 0
                                TextContourDistance = 0.0
                                ' Coordinate lines no longer move NewPosition until code 31 clears
                                ' the flag.
                                SupressCoordinate = True

                            Case "37"                       'Preset the burn-shape object
                                If TmpStr.Length = 3 Then
                                    ' Needs exactly three pieces and reads only the third, e.g.
                                    ' "37+1+5000" gives 5000 / 10 + MinTorchDist = 500 +
                                    ' MinTorchDist.
                                    If IsNumeric(TmpStr(2)) Then TextContourDistance = Math.Abs(CSng(TmpStr(2))) / 10 + MinTorchDist
                                End If

                            Case "38"                       'Kerf off
                                CurrentKerfType = KerfType.NoKerf
                                If CutOnFlag Then CNFileContours.Contours(Actcont).Kerf = CurrentKerfType

                            Case "39"                       'Set Cutting Speed
                                If TmpStr.Length > 1 Then
                                    ' The Boolean compared with 0 is True when no block is open;
                                    ' the Brown contour made here leaves CutOnFlag False, so each
                                    ' such command outside a block makes its own contour and
                                    ' coordinate lines still add no geometry to it.
                                    If CutOnFlag = 0 Then
                                        Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                        CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                        CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                    End If
                                    If IsNumeric(TmpStr(1)) Then
                                        CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Switch_Speed, "", -1)
                                        ' The value piece with its sign, e.g. "+2500", becomes the
                                        ' text of the Switch_Speed element.
                                        CNFileContours.Contours(Actcont).LastElement.Text = TmpStr(1)
                                    End If
                                End If

                            Case "41"                       'Dwell
                                If TmpStr.Length > 1 Then
                                    If CutOnFlag = 0 Then
                                        Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                        CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                        CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                    End If
                                    If IsNumeric(TmpStr(1)) Then
                                        CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Waittime, "", -1)
                                        ' E.g. "41+25" stores 25 / 10 written as "2.5" in the
                                        ' current culture.
                                        CNFileContours.Contours(Actcont).LastElement.Text = (CSng(TmpStr(1)) / 10).ToString       '1/10 Second
                                    End If
                                End If

                            ' Codes 45, 47, 76 and 77 add Heightcontrol_On and codes 46 and 48 add
                            ' Heightcontrol_Off, each first opening a Brown contour when no block
                            ' is open, as command 39 does.
                            Case "45"                       'Arc Height Mode
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_On, "", -1)

                            Case "46"                       'Arch Voltage Mode
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_Off, "", -1)

                            Case "47"                       'Dissable INI Height
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_On, "", -1)

                            Case "48"                       'Enable Ini Hight
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_Off, "", -1)

                            Case "53"                       'Start of cleaning part

                                Actcont = CNFileContours.addContour(Color.DarkBlue, cColor)
                                CutOnFlag = True
                                ' Cut3, drawn LightBlue, is chosen when the cleaning flag or
                                ' mirror X is set; Cut3 contours are the only ones
                                ' FindContourCutContorus reworks.
                                If WireCleaningFlag = True Or DefaultMirrorX = True Then
                                    CurrentToolType = ToolsType.Cut3
                                    CNFileContours.Contours(Actcont).ContourColor = Color.LightBlue
                                Else
                                    CurrentToolType = ToolsType.Cut2
                                End If
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).Kerf = CurrentKerfType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)
                                TextContourOpen = False
                                CommentContourProgrammStarted = False

                            Case "54"                       'End of cleaning part

                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False
                                If ResetCCAfterContour Then
                                    WireCleaningFlag = False
                                End If

                            ' Mirror X does not change any coordinate here; it only makes later
                            ' cleaning blocks of code 53 use Cut3.
                            Case "58"                       'Mirror X on
                                DefaultMirrorX = True

                            Case "59"                       'Mirror X off
                                DefaultMirrorX = False

                            ' Accepted with no effect, so the line is not taken as free text.
                            Case "74"                       'Set Axis Attributes

                            Case "76"                       'End Shape Dimension
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_On, "", -1)

                            Case "77"                       'End Dimension
                                If CutOnFlag = 0 Then
                                    Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                    CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                    CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                End If
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Heightcontrol_On, "", -1)

                            Case "81"                       'Absolute Positions
                                CoordsAbsolute = True

                            Case "82"                       'Relative Positions
                                CoordsAbsolute = False

                            ' RelativeCutter True, set by code 85, makes coordinate lines multiply
                            ' their values by 25.4; code 84 turns that off.
                            Case "84"                       'Inches
                                RelativeCutter = False

                            Case "85"                       'metric
                                RelativeCutter = True

                            Case "110"                      'Begin Contour

                                ' Opens a Mark1 contour in LimeGreen; unlike codes 7, 9 and 53 it
                                ' does not copy the current kerf side into the contour.
                                Actcont = CNFileContours.addContour(Color.LimeGreen, cColor)
                                CutOnFlag = True
                                CurrentToolType = ToolsType.Mark1
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)
                                TextContourOpen = False
                                CommentContourProgrammStarted = False

                            Case "111"                      'End Contour Mark
                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False
                                ' Clears the cleaning flag regardless of ResetCCAfterContour.
                                WireCleaningFlag = False

                            '125 to 144 Material Codes

                            Case "129"                      'Width off Contour Kerf
                                If TmpStr.Length > 1 Then
                                    If IsNumeric(TmpStr(1)) Then
                                        ' E.g. "129+80" gives a Thickness of 8, which
                                        ' FindContourCutContorus compares with MaxCCThickness and
                                        ' with the found radius.
                                        Thickness = CSng(TmpStr(1)) / 10    'Change from 1/10 mm to mm
                                    End If
                                End If

                            ' Handled exactly like code 39.
                            Case "140"                      'Set cutting speed
                                If TmpStr.Length > 1 Then
                                    If CutOnFlag = 0 Then
                                        Actcont = CNFileContours.addContour(Color.Brown, cColor)
                                        CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                        CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                    End If
                                    If IsNumeric(TmpStr(1)) Then
                                        CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Switch_Speed, "", -1)
                                        CNFileContours.Contours(Actcont).LastElement.Text = TmpStr(1)
                                    End If
                                End If

                            Case "205"                      'Start of Engraving
                                ' Opens a Mark3 contour in DarkGray; as with code 110 the kerf
                                ' side is not copied.
                                Actcont = CNFileContours.addContour(Color.DarkGray, cColor)
                                CutOnFlag = True
                                CurrentToolType = ToolsType.Mark3
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)

                            Case "206"                      'End of Engraving/Text
                                If CutOnFlag Then CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Stop_Cut, "", -1)
                                CutOnFlag = False
                                ' The text angle goes back to 0, while the height from code 225
                                ' stays for later text.
                                TextContourTmpAngle = 0.0!
                                TextContourOpen = False

                            Case "224"                      'Start of Text
                                Actcont = CNFileContours.addContour(Color.Black, cColor)
                                CutOnFlag = True
                                CurrentToolType = ToolsType.Text1
                                CNFileContours.Contours(Actcont).ToolType = CurrentToolType
                                CNFileContours.Contours(Actcont).NbTorches = TorchesCount
                                CNFileContours.Contours(Actcont).DistTorches = TextContourDistance
                                ' Makes this contour the target of following free lines; codes 4
                                ' and 206 close it, and codes 3, 7, 9, 53 and 110 clear the flag
                                ' too.
                                TextContourOpen = True
                                CNFileContours.Contours(Actcont).addCommand(NewPosition, CommandsType.Start_Cut, "", -1)

                            Case "225"                      'Text Height
                                If TmpStr.Length = 2 Then
                                    If IsNumeric(TmpStr(1)) Then
                                        ' E.g. "225+50" at a font scale of 100 gives height 50;
                                        ' the height holds for every later text, across text
                                        ' blocks, until set again.
                                        TextContourTmpSize = CSng(TmpStr(1)) * (Ini_FontScale / 100)
                                    End If
                                End If

                            Case "226"                      'Text Angle
                                If TmpStr.Length = 2 Then
                                    If IsNumeric(TmpStr(1)) Then
                                        ' The value is divided by 100, e.g. "226+9000" gives an
                                        ' angle of 90.
                                        TextContourTmpAngle = CSng(TmpStr(1)) / 100
                                    End If
                                End If

                            Case Else                       'TEXT
                                ' Free lines only land in a contour while a text block from 224 or
                                ' a comment block from 3 is open; otherwise the line is dropped.
                                If CutOnFlag And TextContourOpen Then
                                    If CNFileContours.Contours(Actcont).ElementCount > 0 Then
                                        ' Consecutive text lines are joined into one text element
                                        ' with CrLf between them, so a label of several lines
                                        ' stays one element.
                                        If CNFileContours.Contours(Actcont).LastElement.Type = ElementType.Text Then
                                            myElement = CNFileContours.Contours(Actcont).LastElement
                                            myElement.Text = myElement.Text & vbCrLf & Trim(COMStr)
                                        Else
                                            ' The text is placed at the current position with the
                                            ' height and angle in force at this line.
                                            CNFileContours.Contours(Actcont).addText(NewPosition, NewPosition, Trim(COMStr), TextContourTmpSize, TextContourTmpAngle, False, 0.0!, 0.0!, 0.0!)
                                        End If
                                    Else
                                        CNFileContours.Contours(Actcont).addText(NewPosition, NewPosition, Trim(COMStr), TextContourTmpSize, TextContourTmpAngle, False, 0.0!, 0.0!, 0.0!)
                                    End If
                                Else
                                    If CutOnFlag And CommentContourProgrammStarted Then
                                        If CNFileContours.Contours(Actcont).ElementCount > 0 Then
                                            CNFileContours.Contours(Actcont).addComment(Trim(COMStr))
                                        Else
                                            CNFileContours.Contours(Actcont).addComment(Trim(COMStr))
                                        End If
                                    End If
                                End If
                        End Select
                    Else
                        ' Values are first rounded to whole numbers by CInt and then scaled, e.g.
                        ' "+100" becomes "2540", before the division by 10 further down.
                        If RelativeCutter Then                              ' in Inches
                            For TmpInt = 1 To TmpStr.Length - 1
                                TmpStr(TmpInt) = (CInt(TmpStr(TmpInt)) * 25.4).ToString
                                ' Only pieces 1 to 4 are scaled; piece 5 of an arc line, the
                                ' direction sign, must stay "+0" or "-0" for the direction test
                                ' below.
                                If TmpInt >= 4 Then
                                    Exit For
                                End If
                            Next
                        End If

                        ' save actual last position
                        OldPosition.X = NewPosition.X
                        ' The previous position is kept even while coordinates are suppressed, so
                        ' after code 31 the next move starts from the last position reached before
                        ' code 32.
                        OldPosition.Y = NewPosition.Y

                        If Not SupressCoordinate Then
                            ' A line with fewer than three pieces moves nothing.
                            If TmpStr.Length >= 3 Then
                                ' Values are in tenths with Y negated, e.g. absolute "+1000-500"
                                ' gives (100, 50); relative from (10, -5), "+200-100" gives (30,
                                ' 5).
                                If CoordsAbsolute Then                      'differenz between absolút and relativ coordinates
                                    NewPosition.X = CSng(TmpStr(1)) / 10
                                    NewPosition.Y = -CSng(TmpStr(2)) / 10
                                Else
                                    NewPosition.X = OldPosition.X + CSng(TmpStr(1)) / 10
                                    NewPosition.Y = OldPosition.Y - CSng(TmpStr(2)) / 10
                                End If
                            End If

                            ' Three pieces give a straight move and six an arc; other counts only
                            ' update the position, and no geometry is added while no block is
                            ' open.
                            If TmpStr.Length = 3 Then                   'Only XY coordinate were found
                                If CutOnFlag Then CNFileContours.Contours(Actcont).addLine(OldPosition, NewPosition, False, 0.0!, 0.0!, 0.0!)
                            ElseIf TmpStr.Length = 6 Then               'Coords for arc
                                If CutOnFlag Then
                                    ' Pieces 3 and 4 give the centre as an offset from the start
                                    ' point, in tenths with Y negated, whether coordinates are
                                    ' absolute or relative.
                                    ArcPOS.X = OldPosition.X + CSng(TmpStr(3)) / 10
                                    ArcPOS.Y = OldPosition.Y - CSng(TmpStr(4)) / 10

                                    ' The radius is the distance from start to centre; the end
                                    ' point does not enter it.
                                    Dim rad As Single = CalcDist(OldPosition.X, OldPosition.Y, ArcPOS.X, ArcPOS.Y)
                                    ' A "+" direction makes the radius negative, which is how the
                                    ' turning direction reaches the arc or circle; mySplit has
                                    ' already turned a bare "+" into "+0".
                                    If TmpStr(5) = "+" Or TmpStr(5) = "+0" Then rad = rad * (-1)

                                    ' When the end lies within 0.1 of the start, start and end
                                    ' give no arc span, so the move becomes a full circle around
                                    ' the centre.
                                    If (IsEqualPoint(OldPosition, NewPosition, 0.1)) Then
                                        CNFileContours.Contours(Actcont).addCircle(ArcPOS, rad, NewPosition, False, 0.0!, 0.0!)
                                    Else
                                        CNFileContours.Contours(Actcont).AddArc3PtNC(OldPosition, NewPosition, ArcPOS, rad, False, 0.0!, 0.0!, 0.0!, False)
                                    End If

                                End If
                            End If

                        End If


                    End If


                End If

                COMStr = Trim(mStreamReader.ReadLine)

            End While

            mStreamReader.Close()
            mStreamReader.Dispose()


        Catch ex As Exception
            ' After an error the contours read so far stay in CNFileContours and the rest of the
            ' file is not read.
            If mStreamReader IsNot Nothing Then mStreamReader.Close()
            Call ErrorReporting()
        End Try


    End Sub

    '====================================================================================
    Private Function mySplit(ByVal Var As String) As String()
        Dim myInt1 As Integer
        Dim myInt2 As Int16


        ' Each line yields at least one piece, so TmpStr(0) always exists; piece 0 holds
        ' everything before the first sign.
        Dim myCommand() As String = New String(0) {}
        ' An error is reported and execution resumes at the following statement.
        On Error GoTo err_

        myCommand(0) = ""
        myInt1 = 0
        For myInt2 = 1 To Len(Var)
            ' Each plus or minus sign starts a new piece and stays as its first character, e.g.
            ' "41+25" gives {"41", "+25"}.
            If (Mid(Var, myInt2, 1) = "+" Or Mid(Var, myInt2, 1) = "-") Then
                myInt1 = myInt1 + 1
                ReDim Preserve myCommand(myInt1)
                myCommand(myInt1) = ""
            End If
            myCommand(myInt1) = myCommand(myInt1) & Mid(Var, myInt2, 1)
        Next

        ' Trimming removes the spaces between a code and its sign, e.g. "39 +25" gives "39" and
        ' "+25".
        For myInt2 = 0 To myCommand.Length - 1
            myCommand(myInt2) = Trim(myCommand(myInt2))
        Next

        ' A bare sign becomes "+0" or "-0", so IsNumeric and CSng accept it and the arc direction
        ' test can match "+0".
        For myInt2 = 1 To myCommand.Length - 1
            If myCommand(myInt2) = "+" Then
                myCommand(myInt2) = "+0"
            ElseIf myCommand(myInt2) = "-" Then
                myCommand(myInt2) = "-0"
            End If
        Next

        mySplit = myCommand
        Exit Function
err_:
        Call ErrorReporting()
        Resume Next
    End Function

    '====================================================================================
#Region " Add Text into Drawing "
    ''' <summary>
    ''' Draws Text at Position only when the drawing form has text entered, taking font family,
    ''' style, size, format, angle and depth from that form.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)

        If My.Forms.CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, My.Forms.CAMView.Drawform.GetFontFamily, My.Forms.CAMView.Drawform.GetFontStyle, My.Forms.CAMView.Drawform.GetFontSize, Position, My.Forms.CAMView.Drawform.GetStringFormat, False, My.Forms.CAMView.Drawform.GetTextAngle, My.Forms.CAMView.Drawform.DrawDepth, 0.0!)
        End If
    End Sub

    ''' <summary>
    ''' Returns the font family of the main CAMView form.
    ''' </summary>
    Private Function GetFontFamily() As FontFamily
        Return My.Forms.CAMView.Font.FontFamily
    End Function
#End Region

    '====================================================================================
    Private Sub FindContourCutContorus()
        ' For each Cut3 contour it asks GetMaxRadiusCenterpointInContour for a radius and centre
        ' and, when that radius is non-zero and not above Thickness, calls delLastElement with the
        ' element count and then adds a circle with that centre and radius.
        Dim n As Integer
        Dim PP As aElement

        ' Any error is reported and the loop carries on with the next statement, so one failing
        ' contour does not stop the others.
        On Error GoTo error_ex

        For n = 0 To CNFileContours.ContoursCount - 1                        'go first thru all contourns
            ' Thickness is one value for the whole file, the last one set by code 129; without 129
            ' it stays 0, and then only a negative non-zero radius passes the tests below.
            If Thickness <= MaxCCThickness Then         ' Only if thickness is small enough

                If CNFileContours.Contours(n).ToolType = ToolsType.Cut3 Then
                    PP = GetMaxRadiusCenterpointInContour(CNFileContours.Contours(n))
                    If PP.Radius <> 0.0! Then
                        If PP.Radius <= Thickness Then
                            CNFileContours.Contours(n).delLastElement(CNFileContours.Contours(n).ElementCount)
                            CNFileContours.Contours(n).addCircle(PP.Centerpoint, PP.Radius, False, 0.0!, 0.0!)
                        End If
                    End If
                    PP = Nothing
                End If

            End If
        Next

        Exit Sub

error_ex:
        Call ErrorReporting()
        Resume Next
    End Sub

    '====================================================================================
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)

        Try

            ' OpenSubKey opens the key read-only under the current user and returns Nothing when
            ' it does not exist.
            Dim mKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\" & "ESAB_ESSI" & MyImportType)

            ' A missing key keeps the defaults.
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            ' With the key missing, MinTorchDist, MaxCCThickness and ResetCCAfterContour are not
            ' reset here and keep any value from an earlier load.
            If mKey Is Nothing Then Exit Sub

            MinTorchDist = CInt(mKey.GetValue("MinTorchDist", 0))
            MaxCCThickness = CSng(mKey.GetValue("MaxCCThickness", 20))
            ' A stored AbsoluteCoordinates value decides the mode every file starts in, since this
            ' runs before each parse.
            CoordsAbsolute = CBool(mKey.GetValue("AbsoluteCoordinates", True))
            ResetCCAfterContour = CBool(mKey.GetValue("ResetCC", True))

            ' Close the registry.
            mKey.Close()
            mKey.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

End Module
