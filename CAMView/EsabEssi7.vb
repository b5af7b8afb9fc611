''' <summary>
''' Imports an ESSI numeric CNC program into CNFileContours. ReadEsabEssi loads registry settings,
''' then GetContoursFromFile reads the file line by line. mySplit breaks each line at its plus and
''' minus signs. A line whose first field is a code number switches tool, kerf, torch or block
''' state, or adds machine commands. A line that starts with a sign is a move, line or arc taken
''' from the running position. Module fields such as Thickness are shared with
''' FindContourCutContorus and AddHeightcontrolCommands, so those two passes must run after parsing,
''' before the view is refreshed and zoomed.
''' </summary>
Module EsabEssi7
    'ESSI 

    Dim LastPos As New PointF(0.0F, 0.0F)
    Dim ToolNumber As Integer = 0
    Dim WidthFactor As Single = 1.0F
    Dim FixedWidth As Single = 0.0F
    ''' <summary>
    ''' Filled in GetContoursFromFile from the current culture's formatting of 0.5.
    ''' </summary>
    Dim DecSeparator As Char
    ''' <summary>
    ''' Plate thickness from code 129, in drawing units. Parsing sets it and both post-passes use
    ''' it.
    ''' </summary>
    Dim Thickness As Single = 0
    ''' <summary>
    ''' Added to every torch distance taken from code 37. Read from the registry.
    ''' </summary>
    Dim MinTorchDist As Integer = 0

    ''' <summary>
    ''' Suffix of the registry key read by LoadSetting.
    ''' </summary>
    Dim MyImportType As String = "7"
    ''' <summary>
    ''' Thickness limit above which FindContourCutContorus converts no circles.
    ''' </summary>
    Dim MaxCCThickness As Single = 20
    Dim CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When True, codes 8 and 54 clear H_HShift at contour end.
    ''' </summary>
    Dim ResetCCAfterContour As Boolean = True
    Dim DeleteRapidsInHeadpositioning = False
    ''' <summary>
    ''' File units per drawing unit, e.g. "+1000" becomes 10.
    ''' </summary>
    Dim CoordDivider As Single = 100.0F

    Dim ActCtr As Integer

    Public Sub ReadEsabEssi(ByVal Filename As String)
        Dim myimage As Image = Nothing

        Try
            ' Reset so a thickness from an earlier file cannot reach the post-passes when this
            ' file has no code 129.
            Thickness = 0

            ' With Licences(97) False the sub leaves at once, so nothing is read and ZoomBest is
            ' not reached either.
            If Licence.Licences(97) = False Then Exit Sub

            InitDecSep()

            ' Settings must load before parsing, because they set MinTorchDist, MaxCCThickness,
            ' ResetCCAfterContour and the starting coordinate mode used by GetContoursFromFile.
            LoadSetting()

            ' A missing file is skipped without a message, and the view is still zoomed below.
            If System.IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)

                ' Both passes depend on Thickness read during parsing. The circle pass runs first,
                ' and the Cut3 tool it assigns is not in the height-control tool list, so
                ' converted holes get no height-control change.
                FindContourCutContorus()

                AddHeightcontrolCommands()

                OriFilename = Filename

                RefreshDrawings(myimage, True, True)
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

        ' Outside the Try, so it also runs after an error or when the file does not exist.
        ZoomBest()
    End Sub

    'ESSI 
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim Line As String
        Dim DXFStream As System.IO.StreamReader = Nothing

        Try
            ' All contour collections are emptied so the view shows only this file. This reader
            ' builds contours only in CNFileContours.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            ' Shrinks an existing IniFileContours array to a single slot. A Nothing array stays
            ' Nothing.
            If Not Vars.IniFileContours Is Nothing Then ReDim Vars.IniFileContours(0)

            DXFStream = New System.IO.StreamReader(Filename)
            Dim PunchStart As String = "3"
            Dim PunchEnd As String = "#"
            ' True between code 3 and the next code 4. During that time, lines with unknown codes
            ' are stored as comments in the open contour.
            Dim CutContourFlag As Boolean = False
            ' True after code 224 until code 4, 7, 9, 53, 110 or 206. During that time, lines with
            ' unknown codes become text elements.
            Dim NewContourFlag As Boolean = False
            Dim ElementInst As Integer = 0
            Dim Names(0) As String
            ' True while a contour is open to receive elements. Coordinate lines and Stop_Cut are
            ' added only while it is set; otherwise moves only update the position.
            Dim LaserStart As Boolean = False
            Dim PunchActive As Integer = 0
            ' -1 until the first contour is added. Every use below is guarded by LaserStart or
            ' comes after adding a contour.
            Dim ContCtr As Integer = -1
            ' Running tool position in drawing units. Every added command is stamped with it.
            Dim CurrentPosition As New System.Drawing.PointF(0.0F, 0.0F)
            ' Position before the current move, used as the start of the line or arc.
            Dim NewPoint As New PointF(0.0F, 0.0F)
            ' Arc centre: the start point plus the offsets in fields 3 and 4.
            Dim NegimgPoint As New PointF(0.0F, 0.0F)
            Dim Tool As ToolsType = ToolsType.NoTool
            ' Kerf persists across contours. Codes 29, 30 and 38 set it, and codes 7, 9 and 53
            ' copy it into each new contour.
            Dim Kerf As KerfType = KerfType.NoKerf
            ' Copied into each new contour. Code 32 sets it to 0, and code 31 adds the character
            ' count of its field minus one.
            Dim NbTorches As Integer = 1
            Dim DistTorches As Single = 0.0F
            Dim LaserEnd As Boolean = False
            Dim H_HShift As Boolean = False
            Dim CurrentPlasmaRegelung As Boolean = True
            Dim WurzelpunktSetzen As Boolean = False
            ' Default 10 scaled by Ini_FontScale percent, e.g. a scale of 150 gives 15. Code 225
            ' replaces it.
            Dim FontSize As Single = 10 * (Ini_FontScale / 100.0)
            Dim curAlpha As Single = 0.0F
            ' Auflage and StartPunkt are saved by code 32 and restored by code 37 when rapids are
            ' deleted, so coordinates continue from where head positioning began.
            Dim Auflage As New PointF(0.0F, 0.0F)
            Dim StartPunkt As New PointF(0.0F, 0.0F)
            ' Copied into contours opened by code 5. Code 32 sets it to 1 so those contours can be
            ' removed at code 37; codes 29, 30, 37, 38, 39, 140 and most code 31 records clear it.
            Dim DelFlag As Integer = 0
            Dim TorchNeedsPositioning As Boolean = False

            ' Converting 0.5 to a string uses the current culture, so the character at position 2
            ' is that culture's decimal separator, e.g. "." from "0.5" or "," from "0,5".
            DecSeparator = Mid(0.5, 2, 1)

            ' Read ahead so the loop test can see the first line.
            Line = Trim(DXFStream.ReadLine)

            ' ReadLine returns Nothing at end of stream, and Trim turns that into an empty string.
            ' Blank lines inside the file are therefore skipped while data remains, and the loop
            ' ends at end of stream.
            Do While Line <> "" OrElse Not DXFStream.EndOfStream
                ' Upper-casing makes codes case-insensitive, and text from a code 224 block is
                ' stored in capitals.
                Line = Trim(UCase(Line))
                If Line <> "" Then

                    ' e.g. "37+1+5000" gives {"37","+1","+5000"}, and "+1000-2000" gives
                    ' {"","+1000","-2000"}.
                    Names = mySplit(Line)

                    ' A non-empty first field is a code number. An empty one means the line began
                    ' with a sign and is a coordinate record, handled in the Else branch.
                    If Names(0) <> "" Then
                        Select Case Names(0)
                            ' Opens a brown contour only if none is open, then adds a Machine_Stop
                            ' at the current position. That contour takes the last tool set.
                            Case "0"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    LaserStart = True

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(ContCtr).ToolType = Tool

                            ' Starts a comment block in a new aqua contour with no tool.
                            Case "3"
                                CutContourFlag = True
                                NewContourFlag = False

                                ContCtr = CNFileContours.addContour(Color.Aqua, Nothing)

                                Tool = ToolsType.NoTool
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                LaserStart = True

                            ' Ends a comment or text block without a Stop_Cut. Otherwise it closes
                            ' an open contour with Stop_Cut and refreshes its torch count and
                            ' distance.
                            Case "4"
                                If CutContourFlag Then
                                    CutContourFlag = False
                                Else
                                    If NewContourFlag Then
                                        NewContourFlag = False
                                    Else
                                        If LaserStart Then
                                            CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)

                                            CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                            CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                        End If
                                    End If
                                End If
                                LaserStart = False

                            ' Opens a pink contour with no tool and no kerf. It carries the
                            ' current DelFlag, so moves after code 32 can be removed at code 37.
                            Case "5"
                                ContCtr = CNFileContours.addContour(Color.Pink, Nothing)

                                LaserStart = True

                                Tool = ToolsType.NoTool
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                CNFileContours.Contours(ContCtr).DelFlag = DelFlag

                            Case "6"
                                LaserStart = False

                            ' Opens an orange Cut1 contour with the current kerf and torch data
                            ' and starts cutting at the current position. It also ends any comment
                            ' or text block.
                            Case "7"
                                ContCtr = CNFileContours.addContour(Color.Orange, Nothing)

                                LaserStart = True

                                Tool = ToolsType.Cut1
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).Kerf = Kerf
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches

                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)

                                NewContourFlag = False
                                CutContourFlag = False

                            Case "8"
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                End If

                                LaserStart = False

                                If ResetCCAfterContour Then H_HShift = False
                            ' Same as code 7, but with Mark2 and goldenrod colour.
                            Case "9"
                                ContCtr = CNFileContours.addContour(Color.Goldenrod, Nothing)

                                LaserStart = True

                                Tool = ToolsType.Mark2
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).Kerf = Kerf
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)
                                NewContourFlag = False
                                CutContourFlag = False

                            Case "10"
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                End If

                                LaserStart = False

                            ' Sets left kerf for later contours and, if one is open, for that
                            ' contour as well.
                            Case "29"
                                Kerf = KerfType.KerfLeft
                                DelFlag = 0
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).Kerf = Kerf
                                Else

                                End If

                            Case "30"
                                Kerf = KerfType.KerfRight
                                DelFlag = 0
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).Kerf = Kerf
                                Else

                                End If

                            ' e.g. "31+12" has a second field of three characters, so NbTorches
                            ' grows by 2.
                            Case "31"
                                If Names.Length = 2 Then
                                    NbTorches += CInt(Names(1).Length - 1)
                                End If
                                ' A three-field record changes nothing more. Other lengths end
                                ' head positioning by clearing DelFlag, after optionally resetting
                                ' flags through ModDelFlag.
                                If Names.Length = 3 Then

                                Else
                                    If DeleteRapidsInHeadpositioning Then CNFileContours.ModDelFlag(1, 0)
                                    DelFlag = 0
                                End If
                                ' Lets the next code 37 set a new torch distance.
                                TorchNeedsPositioning = False
                            ' Starts head positioning: closes the open contour, zeroes the torch
                            ' data, saves the current and previous positions, and marks later code
                            ' 5 contours with DelFlag 1.
                            Case "32"
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                End If

                                LaserStart = False
                                NbTorches = 0
                                DistTorches = 0.0F
                                Auflage.X = CurrentPosition.X
                                Auflage.Y = CurrentPosition.Y
                                StartPunkt.X = NewPoint.X
                                StartPunkt.Y = NewPoint.Y
                                DelFlag = 1

                            ' Only the first code 37 after a code 31 sets the distance. e.g.
                            ' "37+1+5000" with MinTorchDist 2 gives 5000/100 + 2 = 52; the field's
                            ' sign is dropped.
                            Case "37"
                                DelFlag = 0
                                If TorchNeedsPositioning = False Then
                                    If Names.Length = 3 Then
                                        If IsNumeric(Names(2)) Then
                                            DistTorches = Math.Abs(CSng(Names(2))) / 100.0F + MinTorchDist
                                            TorchNeedsPositioning = True
                                        End If
                                    End If
                                End If

                                ' Removes the contours marked with DelFlag 1 and rewinds both
                                ' positions to those saved at code 32, so later relative moves
                                ' start from there.
                                If DeleteRapidsInHeadpositioning Then
                                    CNFileContours.DeleteMarkedContours(1)

                                    CurrentPosition.X = Auflage.X
                                    CurrentPosition.Y = Auflage.Y
                                    NewPoint.X = StartPunkt.X
                                    NewPoint.Y = StartPunkt.Y
                                End If

                            Case "38"
                                Kerf = KerfType.NoKerf
                                DelFlag = 0
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).Kerf = Kerf
                                Else

                                End If
                            ' Adds a Switch_Speed command whose text is the raw field, e.g.
                            ' "+2500". Outside a contour a new brown one is made but LaserStart
                            ' stays False, so each such command gets its own contour.
                            Case "39"
                                DelFlag = 0
                                If Names.Length > 1 Then
                                    If LaserStart = False Then
                                        ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                        CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                        CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                    End If
                                    If IsNumeric(Names(1)) Then CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Switch_Speed, "", -1) : CNFileContours.Contours(ContCtr).LastElement.Text = Names(1)
                                End If

                            Case "41"
                                If Names.Length > 1 Then
                                    If LaserStart = False Then
                                        ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                        CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                        CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                    End If
                                    ' Wait time is the field divided by 10, e.g. "41+25" stores
                                    ' 2.5, formatted in the current culture.
                                    If IsNumeric(Names(1)) Then CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Waittime, "", -1) : CNFileContours.Contours(ContCtr).LastElement.Text = (CSng(Names(1)) / 10).ToString
                                End If

                            ' Codes 45, 47, 76 and 77 add Heightcontrol_On, and codes 46 and 48
                            ' add Heightcontrol_Off, each in a new brown contour when none is
                            ' open.
                            Case "45"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_On, "", -1)

                            Case "46"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_Off, "", -1)

                            Case "47"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_On, "", -1)
                            Case "48"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_Off, "", -1)
                            ' Like code 7 but with Cut2. FindContourCutContorus later examines
                            ' these contours for small full circles.
                            Case "53"
                                ContCtr = CNFileContours.addContour(Color.DarkBlue, Nothing)
                                LaserStart = True
                                Tool = ToolsType.Cut2
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).Kerf = Kerf
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)
                                NewContourFlag = False
                                CutContourFlag = False
                            Case "54"
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                End If

                                LaserStart = False

                                If ResetCCAfterContour Then H_HShift = False
                            ' These codes are accepted and dropped, so inside a comment or text
                            ' block they are not stored as comments or text.
                            Case "58", "59", "74"
                            Case "76"
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_On, "", -1)
                            Case "77"
                                'heightcontrolsensitivity
                                If LaserStart = False Then
                                    ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                    CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                    CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Heightcontrol_On, "", -1)

                            ' The mode lasts until the next 81 or 82 in this file.
                            Case "81"
                                CoordsAbsolute = True
                            Case "82"
                                CoordsAbsolute = False
                            Case "84"
                                WurzelpunktSetzen = False
                            Case "85"
                                ' While set, coordinate fields are scaled by 25.4 before the
                                ' division by CoordDivider.
                                WurzelpunktSetzen = True

                            ' Opens a LimeGreen Mark1 contour. No kerf is assigned.
                            Case "110"
                                ContCtr = CNFileContours.addContour(Color.LimeGreen, Nothing)
                                LaserStart = True
                                Tool = ToolsType.Mark1
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)
                                NewContourFlag = False
                                CutContourFlag = False

                            Case "111"
                                If LaserStart Then
                                    CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                End If

                                LaserStart = False


                            ' Thickness is given in hundredths, e.g. "129+1000" gives 10.
                            Case "129"
                                If Names.Length > 1 Then
                                    If IsNumeric(Names(1)) Then Thickness = CSng(Names(1)) / 100.0!
                                End If

                            ' Same handling as code 39.
                            Case "140"
                                DelFlag = 0
                                If Names.Length > 1 Then
                                    If LaserStart = False Then
                                        ContCtr = CNFileContours.addContour(Color.Brown, Nothing)

                                        CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                        CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                    End If
                                    If IsNumeric(Names(1)) Then CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Switch_Speed, "", -1) : CNFileContours.Contours(ContCtr).LastElement.Text = Names(1)
                                End If

                            ' Opens a DarkGray Mark3 contour. Unlike codes 7 and 110, it leaves
                            ' the comment and text flags unchanged.
                            Case "205"
                                ContCtr = CNFileContours.addContour(Color.DarkGray, Nothing)
                                LaserStart = True
                                Tool = ToolsType.Mark3
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)

                            ' Closes the contour and resets both the text angle and the text block
                            ' flag.
                            Case "206"
                                If LaserStart Then CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Stop_Cut, "", -1)
                                LaserStart = False

                                curAlpha = 0.0F
                                NewContourFlag = False
                            ' Starts a black text contour. Following lines with unknown codes
                            ' become text at the current position until code 4 or 206.
                            Case "224"
                                ContCtr = CNFileContours.addContour(Color.Black, Nothing)
                                LaserStart = True
                                Tool = ToolsType.Text1
                                CNFileContours.Contours(ContCtr).ToolType = Tool
                                CNFileContours.Contours(ContCtr).NbTorches = NbTorches
                                CNFileContours.Contours(ContCtr).DistTorches = DistTorches
                                NewContourFlag = True
                                CNFileContours.Contours(ContCtr).addCommand(CurrentPosition, CommandsType.Start_Cut, "", -1)

                            Case "225"
                                If Names.Length = 2 Then
                                    ' e.g. "225+20" with Ini_FontScale 50 gives 10.
                                    If IsNumeric(Names(1)) Then FontSize = CSng(Names(1)) * (Ini_FontScale / 100.0)
                                End If

                            Case "226"
                                'input text, angle, text content
                                If Names.Length = 2 Then
                                    ' The angle is given in hundredths, e.g. "226+4500" gives 45.
                                    If IsNumeric(Names(1)) Then curAlpha = CSng(Names(1)) / 100
                                End If

                            Case Else
                                ' Inside a text block, consecutive unknown lines are joined into
                                ' one text element separated by CRLF. Inside a comment block, each
                                ' line becomes a comment. Elsewhere the line is ignored.
                                If LaserStart And NewContourFlag Then
                                    If CNFileContours.Contours(ContCtr).ElementCount > 0 Then
                                        If CNFileContours.Contours(ContCtr).LastElement.Type = ElementType.Text Then
                                            With CNFileContours.Contours(ContCtr).LastElement
                                                .Text = .Text & vbCrLf & Trim(Line)
                                            End With
                                        Else
                                            CNFileContours.Contours(ContCtr).addText(CurrentPosition, CurrentPosition, Trim(Line), FontSize, curAlpha, False, 0, 0, 0)
                                        End If
                                    Else
                                        CNFileContours.Contours(ContCtr).addText(CurrentPosition, CurrentPosition, Trim(Line), FontSize, curAlpha, False, 0, 0, 0)
                                    End If
                                Else
                                    If LaserStart And CutContourFlag Then
                                        If CNFileContours.Contours(ContCtr).ElementCount > 0 Then
                                            CNFileContours.Contours(ContCtr).addComment(Trim(Line))
                                        Else
                                            CNFileContours.Contours(ContCtr).addComment(Trim(Line))
                                        End If
                                    End If
                                End If
                        End Select
                    Else
                        'New version "into Contour" code elements
                        If WurzelpunktSetzen Then
                            ' Only fields 1 to 4 are scaled, covering the end point and centre
                            ' offset but never the direction field. CInt rounds first, so "+10"
                            ' becomes 254.
                            For I As Integer = 1 To Names.Length - 1
                                Names(I) = (CInt(Names(I)) * 25.4).ToString 'in raus bei in auf mm geandert
                                If I >= 4 Then Exit For
                            Next
                        End If

                        ' The old position becomes the start point before the new one is computed.
                        NewPoint.X = CurrentPosition.X
                        NewPoint.Y = CurrentPosition.Y

                        ' Y is negated in both modes, so the file's Y axis runs opposite to the
                        ' drawing's. e.g. "+1000-2000" sets the position to (10, 20) in absolute
                        ' mode, or moves it by (10, 20) in relative mode.
                        If Names.Length >= 3 Then
                            If CoordsAbsolute Then
                                CurrentPosition.X = CSng(Names(1)) / CoordDivider
                                CurrentPosition.Y = -CSng(Names(2)) / CoordDivider
                            Else
                                CurrentPosition.X = NewPoint.X + CSng(Names(1)) / CoordDivider
                                CurrentPosition.Y = NewPoint.Y - CSng(Names(2)) / CoordDivider
                            End If
                        End If

                        ' Three fields make a straight line and six make an arc. Other lengths
                        ' still move the position but add no element, and with no open contour the
                        ' move is only tracked.
                        If Names.Length = 3 Then
                            If LaserStart Then
                                CNFileContours.Contours(ContCtr).addLine(NewPoint, CurrentPosition, False, 0, 0, 0)
                            End If
                        ElseIf Names.Length = 6 Then
                            If LaserStart Then
                                ' Centre offsets are always relative to the start point, even in
                                ' absolute mode.
                                NegimgPoint.X = NewPoint.X + CSng(Names(3)) / CoordDivider
                                NegimgPoint.Y = NewPoint.Y - CSng(Names(4)) / CoordDivider

                                Dim Radius As Single = CalcDist(NewPoint.X, NewPoint.Y, NegimgPoint.X, NegimgPoint.Y)
                                ' A direction field of "+", normalised to "+0" by mySplit, gives a
                                ' negative radius. The sign carries the arc direction into the
                                ' element.
                                If Names(5) = "+" Or Names(5) = "+0" Then
                                    Radius = Radius * -1
                                End If
                                ' An end point within 0.1 of the start makes a full circle, e.g.
                                ' start (0, 0) and end (0.05, 0).
                                If IsEqualPoint(NewPoint, CurrentPosition, 0.1F) Then
                                    CNFileContours.Contours(ContCtr).addCircle(NegimgPoint, Radius, CurrentPosition, False, 0, 0)
                                Else
                                    'It's not a full circle
                                    CNFileContours.Contours(ContCtr).AddArc3PtNC(NewPoint, CurrentPosition, NegimgPoint, Radius, False, 0, 0, 0, False)
                                End If
                            End If

                        End If
                    End If
                End If
                Line = Trim(DXFStream.ReadLine)
            Loop
            DXFStream.Close()
            DXFStream.Dispose()
        Catch ex As Exception
            ' A parse error stops reading, but contours added up to that line are kept.
            If DXFStream IsNot Nothing Then DXFStream.Close()
            ErrorReporting()
        End Try
    End Sub
    ''' <summary>
    ''' Splits a record at each sign, keeping the sign with the value it starts. Text before the
    ''' first sign stays in field 0, which is empty when the line begins with a sign.
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()
        Dim Values(0) As String
        Dim StringCtr, ValueCtr, Position As Integer

        On Error GoTo Errorhandler
        Values(0) = ""
        ValueCtr = 0
        For Position = 1 To Len(Var)
            If (Mid(Var, Position, 1) = "+") Or (Mid(Var, Position, 1) = "-") Then
                ValueCtr = ValueCtr + 1
                ReDim Preserve Values(ValueCtr)
                Values(ValueCtr) = ""
            End If
            Values(ValueCtr) = Values(ValueCtr) & Mid(Var, Position, 1)
        Next Position

        For StringCtr = 0 To Values.Length - 1
            Values(StringCtr) = Trim(Values(StringCtr))
        Next
        ' A lone sign means zero, e.g. the trailing "+" of an arc record becomes "+0". Field 0 is
        ' never changed.
        For StringCtr = 1 To Values.Length - 1
            If Values(StringCtr) = "+" Then
                Values(StringCtr) = "+0"
            Else
                If Values(StringCtr) = "-" Then Values(StringCtr) = "-0"
            End If
        Next
        mySplit = Values
        Exit Function

' After reporting, Resume Next carries on with the statement after the failing one, so a partly
' built array can be returned.
Errorhandler:
        ErrorReporting()

        Resume Next
    End Function
    ''' <summary>
    ''' Adds Text at Position through DrawingFunctions, using the font family, style, size, format,
    ''' angle and depth currently set on the draw form. It does so only while that form holds
    ''' non-empty text.
    ''' </summary>
    Private Sub AddText(ByVal Position As System.Drawing.PointF, ByVal Angle As Single, ByVal Text As String)
        If My.Forms.CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, My.Forms.CAMView.Drawform.GetFontFamily, My.Forms.CAMView.Drawform.GetFontStyle, My.Forms.CAMView.Drawform.GetFontSize, Position, My.Forms.CAMView.Drawform.GetStringFormat, False, My.Forms.CAMView.Drawform.GetTextAngle, My.Forms.CAMView.Drawform.DrawDepth, 0)
        End If
    End Sub
    ''' <summary>
    ''' Returns the main CAMView form's font family.
    ''' </summary>
    Private Function GetFontFamily() As System.Drawing.FontFamily
        Return My.Forms.CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' Converts Cut2 contours holding a full circle of radius up to Thickness into a single Cut3
    ''' circle, and only when Thickness is at most MaxCCThickness. e.g. at Thickness 10, radius 8
    ''' converts but radius 12 stays Cut2.
    ''' </summary>
    Private Sub FindContourCutContorus()
        Dim ContCtr As Integer
        Dim Circledata As aElement

        On Error GoTo Errorhandler
        For ContCtr = 0 To CNFileContours.ContoursCount - 1
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(ContCtr).ToolType = ToolsType.Cut2 Then
                    Circledata = New aElement
                    If ContainsFullCircle(CNFileContours.Contours(ContCtr), Circledata) Then
                        ' The arc direction is kept in the radius sign, so the magnitude is taken
                        ' before comparing.
                        Circledata.Radius = Math.Abs(Circledata.Radius)

                        If Circledata.Radius <> 0 Then
                            If Circledata.Radius <= Thickness Then
                                ' The element is dropped through delLastElement and replaced by a
                                ' plain circle at the same centre, with the colour changed to mark
                                ' it.
                                CNFileContours.Contours(ContCtr).delLastElement(CNFileContours.Contours(ContCtr).ElementCount)
                                CNFileContours.Contours(ContCtr).addCircle(Circledata.Centerpoint, Circledata.Radius, False, 0, 0)
                                CNFileContours.Contours(ContCtr).ToolType = ToolsType.Cut3
                                CNFileContours.Contours(ContCtr).ContourColor = Color.LightBlue
                            End If
                        End If
                        Circledata = Nothing
                    End If
                End If
            End If
        Next

        Exit Sub

Errorhandler:
        ErrorReporting()

        ' Errors are reported and the loop goes on with the next statement.
        Resume Next
    End Sub

    ''' <summary>
    ''' Lower bound for KleinsteLaenge in AddHeightcontrolCommands.
    ''' </summary>
    Dim NoHeightcontrolMinLength As Single = 10.0F
    ''' <summary>
    ''' Works on cutting contours that carry no height-control command of their own. KleinsteLaenge
    ''' is the larger of NoHeightcontrolMinLength and twice Thickness, e.g. Thickness 3 gives 10 and
    ''' Thickness 8 gives 16.
    ''' </summary>
    Private Sub AddHeightcontrolCommands()
        Dim ContCtr As Integer
        Dim KleinsteLaenge As Single 'kleinste Kreiskurvendurchmesser für die heightcontrol aktiv sein muss
        Dim ShortContourTools As List(Of ToolsType)

        On Error GoTo Errorhandler

        If Thickness * 2 <= NoHeightcontrolMinLength Then
            KleinsteLaenge = NoHeightcontrolMinLength
        Else
            KleinsteLaenge = Thickness * 2
        End If

        ' Cut3, which FindContourCutContorus assigns to small holes, is not in this list.
        ShortContourTools = New List(Of ToolsType)
        ShortContourTools.Add(ToolsType.Cut1)
        ShortContourTools.Add(ToolsType.Cut2)
        ShortContourTools.Add(ToolsType.Cut4)
        ShortContourTools.Add(ToolsType.Cut5)
        ShortContourTools.Add(ToolsType.Cut6)
        ShortContourTools.Add(ToolsType.Cut7)
        ShortContourTools.Add(ToolsType.Cut8)
        ShortContourTools.Add(ToolsType.Cut9)

        For ContCtr = 0 To CNFileContours.ContoursCount - 1
            If ShortContourTools.Contains(CNFileContours.Contours(ContCtr).ToolType) Then
                If CN_Heightcontrol.ContainsHeightControl(CNFileContours.Contours(ContCtr)) Then

                Else
                    ' A contour whose GetContourSurface value is under 1.5 times KleinsteLaenge
                    ' (15 when that is 10) gets height control off from the start cut. Larger ones
                    ' keep it until KleinsteLaenge before the end.
                    If GetContourSurface(CNFileContours.Contours(ContCtr)) < KleinsteLaenge * 1.5 Then
                        CN_Heightcontrol.DeactivateHeightcontrolOnStartCut(CNFileContours.Contours(ContCtr))
                    Else
                        CN_Heightcontrol.DeactivateHeightcontrolBeforeEnd(CNFileContours.Contours(ContCtr), KleinsteLaenge)
                        Dim myimage As Image = Nothing
                        ' The drawing is refreshed after each contour handled this way.
                        RefreshDrawings(myimage, True, True)
                    End If
                End If

            End If
        Next

        Exit Sub

Errorhandler:
        ErrorReporting()

        Resume Next
    End Sub

    ''' <summary>
    ''' Reads the import settings from HKCU under RegFolder, "\ESAB_ESSI" and MyImportType, with a
    ''' default for each absent value.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Dim myRegKey As Microsoft.Win32.RegistryKey

        Try
            myRegKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)

            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            ' When the key is missing, the other module values stay as they were.
            If myRegKey Is Nothing Then
                Exit Sub
            Else


            End If

            ' A value that cannot be converted raises an error caught below. Settings read before
            ' it keep their new values, and later ones keep their old.
            MinTorchDist = CInt(myRegKey.GetValue("MinTorchDist", 0))
            MaxCCThickness = CSng(myRegKey.GetValue("MaxCCThickness", 20))
            CoordsAbsolute = CBool(myRegKey.GetValue("AbsoluteCoordinates", True))
            ResetCCAfterContour = CBool(myRegKey.GetValue("ResetCC", True))


            myRegKey.Close()
            myRegKey.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

End Module
