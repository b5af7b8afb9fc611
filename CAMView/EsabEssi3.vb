''' <summary>
''' Reads a cutting-machine program made of numeric command codes and signed coordinates, and
''' rebuilds it as contours in CNFileContours. ReadEsabEssi checks the licence and calls LoadSetting
''' to fill the module fields from the registry. It then calls GetContoursFromFile, which walks the
''' file line by line as a state machine, and FindContourCutContorus, which post-processes the
''' finished contours before the view is refreshed. The module fields pass values between these
''' steps: settings go from LoadSetting to the parser, and the thickness read by the parser is used
''' by the contour pass. Because of this, the call order in ReadEsabEssi must be kept.
''' </summary>
Module EsabEssi3
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1
    Private FixedWidth As Single = 0
    Private DecSeparator As Char
    ''' <summary>
    ''' Material thickness in drawing units. It is reset to 0 at the start of each parse and set by
    ''' code 129. FindContourCutContorus compares radii against it.
    ''' </summary>
    Private Thickness As Single = 0
    ''' <summary>
    ''' Added to the torch distance taken from code 37. It is read from the registry and is 0 when
    ''' the value is missing.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    Private MyImportType As String = "3"
    ''' <summary>
    ''' When Thickness is above this value, FindContourCutContorus leaves every contour unchanged.
    ''' </summary>
    Private MaxCCThickness As Single = 20
    ''' <summary>
    ''' Chooses whether a move's end point is absolute or an offset from the previous point. Codes
    ''' 81 and 82 switch it during a parse.
    ''' </summary>
    Private CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When true, codes 8 and 54 clear the cutting-speed flag, so a speed of 10 from code 39 or 140
    ''' only affects contours opened before the next contour end.
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True
    ''' <summary>
    ''' When true, code 37 deletes the contours marked during head positioning and rewinds the
    ''' current position. Code 31 also calls ModDelFlag only when this is set.
    ''' </summary>
    Private DeleteRapidsInHeadpositioning = True
    Private ActCtr As Integer
    Private LastPos As PointF = New PointF(0.0, 0.0)

    ''' <summary>
    ''' Does nothing when licence slot 90 is not set; that exit also skips ZoomBest. Otherwise
    ''' ZoomBest runs after the Try, even when the file is missing or an exception was reported.
    ''' </summary>
    Sub ReadEsabEssi(ByVal Filename As String)
        Try
            If Licence.Licences(90) = False Then Exit Sub

            Call Utils.InitDecSep()
            ' Must run before parsing, because the parser reads CoordsAbsolute, MinTorchDist and
            ' ResetCCAfterContour.
            Call LoadSetting()

            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                ' Runs after the whole file is read, because it needs the final Thickness from
                ' code 129 and the complete Cut3 contours.
                FindContourCutContorus()
                ' Still set when parsing reported an error, because GetContoursFromFile catches
                ' its own exceptions.
                OriFilename = Filename
                Utils.RefreshDrawings(Nothing, True, True)
            End If
        Catch ex As Exception
            Call Reporting.ErrorReporting()
        End Try
        Call FuncHintergrund.ZoomBest()
    End Sub

    ''' <summary>
    ''' Each line is trimmed, upper-cased and split by mySplit. If the first part is empty, the line
    ''' is a move; otherwise the first part is a command code. IsPlasmaCut means ContourIndex names
    ''' an open contour that receives lines, arcs, text and Stop_Cut. Moves read while no contour is
    ''' open only update the position. Tool, kerf, torch count and torch distance are kept in locals
    ''' and copied onto each contour as it is opened.
    ''' </summary>
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim s As IO.StreamReader
        Dim MySeperator As String
        Dim CommentSign As String
        Dim Codeline As String
        Dim ContourIndex As Integer
        Dim PunchTool As ToolsType
        Dim LaserKerf As KerfType
        Dim ContourPlColor As System.Drawing.Color
        Dim IsPlasmaCut As Boolean
        Dim LaserVorschub As Integer
        ' Torch distance copied into DistTorches. This local hides the module field of the same
        ' name.
        Dim FixedWidth As Single
        Dim IsCutterKerf As Boolean
        Dim LasCtr As Integer
        Dim IstFirstLaser As Boolean
        Dim IsCuttingSpeed As Boolean
        Dim IstFirst As Boolean
        Dim IsPunching As Boolean
        Dim PrevPoint As PointF
        Dim LastPoint As PointF
        Dim CircleCenter As PointF
        Dim HeadStartPoint As PointF
        Dim HeadPrevPoint As PointF
        Dim AngleSpeed As Single
        Dim z() As String
        Dim AbsCoords As Boolean
        Dim uu As Integer
        Dim Radius As Single
        ' Set to 1 by code 32. Codes 29, 30, 37, 38, 39, 140, and code 31 unless it has three
        ' parts, set it back to 0. Code 5 stores it as DelFlag, so code 37 can delete the contours
        ' it marks.
        Dim LineProg As Integer

        Try
            ' Emptying every target collection makes a new file replace the previous drawing
            ' rather than add to it.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            If (IniFileContours Is Nothing) = False Then ReDim IniFileContours(0)

            s = New IO.StreamReader(Filename)

            MySeperator = "3"
            CommentSign = "#"
            IstFirst = False
            IsCutterKerf = False
            LasCtr = 0
            ReDim z(0)
            IsPlasmaCut = False
            uu = 0
            ContourIndex = -1
            LastPoint = New PointF(0.0, 0.0)
            PrevPoint = New PointF(0.0, 0.0)
            CircleCenter = New PointF(0.0, 0.0)
            PunchTool = ToolsType.NoTool
            LaserKerf = KerfType.NoKerf
            ' Torch count starts at one. Code 31 adds to it and code 32 sets it to zero.
            LaserVorschub = 1
            FixedWidth = 0.0
            Thickness = 0
            IsPunching = False
            IsCuttingSpeed = False
            IstFirstLaser = True
            AbsCoords = False
            ' Default text height is 10 scaled by the Ini_FontScale percentage: 10 at 100 and 15
            ' at 150. Code 225 replaces it.
            Radius = CSng(10 * (Ini_FontScale / 100))
            AngleSpeed = 0.0
            HeadStartPoint = New PointF(0.0, 0.0)
            HeadPrevPoint = New PointF(0.0, 0.0)
            LineProg = 0

            ' Takes the character after the leading 0 of 0.5 as printed in the current culture, so
            ' it is a comma where 0.5 prints as 0,5.
            DecSeparator = Mid(CStr(0.5), 2, 1)

            Codeline = Trim(s.ReadLine)
            ' A blank line in the middle of the file does not end the loop; it stops only when the
            ' line read is empty and the stream is at its end.
            While Codeline <> "" OrElse s.EndOfStream = False
                Codeline = Trim(UCase(Codeline))

                If Codeline = "" = False Then
                    ' mySplit keeps each sign with the digits after it. So 39+10 gives 39 and +10,
                    ' while +100-50 gives an empty code part followed by the two coordinates.
                    z = mySplit(Codeline)
                    If z(0) = "" = False Then
                        Select Case z(0)
                            ' Machine stop. It opens a contour when none is open, marks it as
                            ' open, and records the stop at the current point with the current
                            ' tool.
                            Case "0" 'Startbefehl
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    IsPlasmaCut = True
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                            ' Opens a comment contour. IstFirst sends the following unrecognised
                            ' lines to addComment until code 4, 7, 9, 53 or 110 clears it.
                            Case "3" 'Kommentar (additiv) Cuttingtime
                                IstFirst = True
                                IsCutterKerf = False
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.Aqua, ContourPlColor)
                                PunchTool = ToolsType.NoTool
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                IsPlasmaCut = True
                            ' Ends whichever block is open. A comment block or a text block is
                            ' simply closed; otherwise an open cut gets Stop_Cut and the current
                            ' torch values. In every branch no contour stays open afterwards.
                            Case "4" 'Werkzeugende
                                If IstFirst = True Then
                                    IstFirst = False
                                ElseIf IsCutterKerf = True Then
                                    IsCutterKerf = False
                                Else
                                    If IsPlasmaCut = True Then
                                        CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                        CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                        CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                    End If
                                End If
                                IsPlasmaCut = False
                            ' Opens a contour with no kerf and no Start_Cut. It stores LineProg as
                            ' DelFlag, so a contour opened between code 32 and code 37 is marked 1
                            ' and can be removed by code 37.
                            Case "5" 'Start Lasern
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.Pink, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.NoTool
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).DelFlag = LineProg
                            Case "6" 'Ende Lasern
                                IsPlasmaCut = False
                            ' Opens a Cut1 contour with the current kerf and torch values, and
                            ' adds Start_Cut at the current point.
                            Case "7" 'Ab hier Plasma
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.Orange, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.Cut1
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                                IsCutterKerf = False
                                IstFirst = False
                            ' Closes the contour. When ResetCCAfterContour is set, the
                            ' cutting-speed flag is also cleared, so the next code 53 gives Cut2
                            ' unless punching is on.
                            Case "8" 'Ende Plasma
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                                If ResetCCAfterContour = True Then IsCuttingSpeed = False
                            ' Same as code 7, but with the Mark2 tool and a different colour.
                            Case "9" 'Start Gravur
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.Goldenrod, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.Mark2
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                                IsCutterKerf = False
                                IstFirst = False
                            Case "10" 'Ende Gravur
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                            ' The kerf side is kept for contours opened later and is also applied
                            ' to the contour that is open now.
                            Case "29" 'Kerf links
                                LaserKerf = KerfType.KerfLeft
                                LineProg = 0
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                            Case "30" 'Kerf rechts
                                LaserKerf = KerfType.KerfRight
                                LineProg = 0
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                            ' With exactly one parameter, the torch count grows by the number of
                            ' characters after the sign, so 31+12 adds 2. A three-part line does
                            ' nothing else. Any other length calls ModDelFlag(1, 0) when
                            ' DeleteRapidsInHeadpositioning is set, and clears LineProg.
                            Case "31" 'Kopfpositionierung Gehrung links
                                If z.Length = 2 Then LaserVorschub += (z(1).Length - 1)
                                If z.Length = 3 Then
                                Else 'Kopfpositionierung Gehrung rechts
                                    If DeleteRapidsInHeadpositioning Then CNFileContours.ModDelFlag(1, 0)
                                    LineProg = 0
                                End If
                            ' Starts head positioning. It closes the contour, zeroes torch count
                            ' and distance, and remembers the current and previous points. It then
                            ' sets LineProg to 1, so code-5 contours opened before code 37 carry
                            ' DelFlag 1.
                            Case "32" 'Kopfpositonierungsende
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                                LaserVorschub = 0
                                FixedWidth = 0
                                HeadStartPoint.X = LastPoint.X
                                HeadStartPoint.Y = LastPoint.Y
                                HeadPrevPoint.X = PrevPoint.X
                                HeadPrevPoint.Y = PrevPoint.Y
                                LineProg = 1
                            ' Ends head positioning. With two parameters, the second sets the
                            ' torch distance: 37+1+300 gives 300/10 + MinTorchDist, which is 30
                            ' when MinTorchDist is 0.
                            Case "37" 'Torch Y-Move, y-Korrigieren, Kopfpositionierung Ende
                                LineProg = 0
                                If z.Length = 3 Then
                                    'Zweiter Parameter eventuell Torch-Y-Move
                                    If IsNumeric(z(2)) Then
                                        FixedWidth = Math.Abs(CSng(z(2))) / 10 + MinTorchDist
                                    End If
                                End If
                                ' Contours marked 1 are deleted, and the position is rewound to
                                ' where code 32 was read. As a result, moves made while
                                ' positioning do not shift later relative coordinates or arc
                                ' starts.
                                If DeleteRapidsInHeadpositioning Then
                                    'Punkte vor StartPos entfernen
                                    CNFileContours.DeleteMarkedContours(1)
                                    LastPoint.X = HeadStartPoint.X
                                    LastPoint.Y = HeadStartPoint.Y
                                    PrevPoint.X = HeadPrevPoint.X
                                    PrevPoint.Y = HeadPrevPoint.Y
                                End If
                            Case "38" 'Kopfpositionierung Kofird
                                LaserKerf = KerfType.NoKerf
                                LineProg = 0
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                            ' A parameter of 10 turns the contour into Cut3, drawn light blue, and
                            ' sets IsCuttingSpeed, so later code-53 contours also become Cut3. Any
                            ' other number is recorded as Switch_Speed carrying that text. If no
                            ' contour is open, one is opened but IsPlasmaCut stays false. Moves
                            ' are then not added to it, and the next such code opens yet another
                            ' contour.
                            Case "39" 'Cuttingtime
                                LineProg = 0
                                If z.Length > 1 Then
                                    If IsPlasmaCut = False Then
                                        ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                        CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                        CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                    End If
                                    If IsNumeric(z(1)) Then
                                        If Convert.ToInt16(z(1)) = 10 Then
                                            IsCuttingSpeed = True
                                            PunchTool = ToolsType.Cut3
                                            CNFileContours.Contours(ContourIndex).ContourColor = System.Drawing.Color.LightBlue
                                            CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                        Else
                                            IsCuttingSpeed = False
                                            CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Switch_Speed, "", -1)
                                            CNFileContours.Contours(ContourIndex).LastElement.Text = z(1)
                                        End If
                                    End If
                                End If
                            ' Wait time is given in tenths: 41+25 is stored as 2.5. A contour is
                            ' opened when none is open, as for code 39.
                            Case "41" 'Waittime
                                If z.Length > 1 Then
                                    If IsPlasmaCut = False Then
                                        ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                        CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                        CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                    End If
                                    If IsNumeric(z(1)) Then
                                        CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Waittime, "", -1)
                                        CNFileContours.Contours(ContourIndex).LastElement.Text = (CSng(z(1)) / 10).ToString
                                    End If
                                End If
                            ' If no contour is open, opens one without marking it open, then adds
                            ' the command at the current point.
                            Case "45" 'Heightcontrol On
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_On, "", -1)
                            Case "46" 'HeightControl Off
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_Off, "", -1)
                            ' Codes 47 and 48 record the same Heightcontrol_On and
                            ' Heightcontrol_Off commands as codes 45 and 46.
                            Case "47" 'Heightcontrol Up
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_On, "", -1)
                            Case "48" 'Heightcontrol down
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_Off, "", -1)
                            ' Gives Cut3, drawn light blue, when punching (code 58) or cutting
                            ' speed (a 10 from code 39 or 140) is active, and Cut2 otherwise. The
                            ' current kerf, the torch values and a Start_Cut are then applied.
                            Case "53" 'Start Laser-Cut, Kerf links rechts
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.DarkBlue, ContourPlColor)
                                IsPlasmaCut = True
                                If IsPunching Or IsCuttingSpeed Then
                                    PunchTool = ToolsType.Cut3
                                    CNFileContours.Contours(ContourIndex).ContourColor = System.Drawing.Color.LightBlue
                                Else
                                    PunchTool = ToolsType.Cut2
                                End If
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).Kerf = LaserKerf
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                                IsCutterKerf = False
                                IstFirst = False
                            Case "54" 'Laserende
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                                If ResetCCAfterContour = True Then IsCuttingSpeed = False
                            ' The punching flag only affects the tool chosen by code 53.
                            Case "58" 'Punching
                                IsPunching = True
                            Case "59" 'Punching off
                                IsPunching = False
                            ' Code 74 is accepted and ignored. Codes 76 and 77 both add
                            ' Heightcontrol_On, opening a contour when none is open.
                            Case "74" 'Laserende
                            Case "76" 'Laserende
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_On, "", -1)
                            Case "77" 'Laserende
                                If IsPlasmaCut = False Then
                                    ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                    CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                    CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                End If
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Heightcontrol_On, "", -1)
                            Case "81" 'Absolut
                                CoordsAbsolute = True
                            Case "82" 'Relative
                                CoordsAbsolute = False
                            ' Despite its name, AbsCoords means inch input here. When it is true,
                            ' move coordinates are scaled by 25.4 before the shared divide by 10.
                            Case "84" 'Koordinatensystem in mm
                                AbsCoords = False
                            Case "85" 'Ab hier Koordinatensystem in Inch
                                AbsCoords = True
                            ' Opens a Mark1 contour and adds Start_Cut at the current point. It
                            ' also leaves text and comment mode.
                            Case "110" 'Start Markieren
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.LimeGreen, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.Mark1
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                                IsCutterKerf = False
                                IstFirst = False
                            ' Unlike codes 8 and 54, this clears the cutting-speed flag whether or
                            ' not ResetCCAfterContour is set.
                            Case "111" 'Ende Markieren
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                                IsCuttingSpeed = False
                            ' Thickness is given in tenths: 129+150 gives 15, which
                            ' FindContourCutContorus later compares with contour radii.
                            Case "129" 'Materialdicke
                                If z.Length > 1 Then
                                    If IsNumeric(z(1)) Then Thickness = CSng(z(1)) / 10
                                End If
                            ' Handled exactly like code 39.
                            Case "140" 'Laserkopfpositionierung auf Maschine
                                LineProg = 0
                                If z.Length > 1 Then
                                    If IsPlasmaCut = False Then
                                        ContourIndex = CNFileContours.addContour(System.Drawing.Color.Brown, ContourPlColor)
                                        CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                        CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                    End If
                                    If IsNumeric(z(1)) Then
                                        If Convert.ToInt16(z(1)) = 10 Then
                                            IsCuttingSpeed = True
                                            PunchTool = ToolsType.Cut3
                                            CNFileContours.Contours(ContourIndex).ContourColor = System.Drawing.Color.LightBlue
                                            CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                        Else
                                            IsCuttingSpeed = False
                                            CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Switch_Speed, "", -1)
                                            CNFileContours.Contours(ContourIndex).LastElement.Text = z(1)
                                        End If
                                    End If
                                End If
                            ' Opens a Mark3 contour with Start_Cut. Unlike codes 7, 9, 53 and 110,
                            ' it leaves the text and comment flags as they are.
                            Case "205" 'Start Plasma-Markieren
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.DarkGray, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.Mark3
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                            ' Also resets the text angle to 0 and leaves text mode.
                            Case "206" 'Ende Markieren
                                If IsPlasmaCut = True Then CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Stop_Cut, "", -1)
                                IsPlasmaCut = False
                                AngleSpeed = 0.0
                                IsCutterKerf = False
                            ' Opens a text contour. IsCutterKerf makes the following unrecognised
                            ' lines into text, using the current Radius as height and AngleSpeed
                            ' as angle.
                            Case "224" 'Text (Kommentar)
                                ContourIndex = CNFileContours.addContour(System.Drawing.Color.Black, ContourPlColor)
                                IsPlasmaCut = True
                                PunchTool = ToolsType.Text1
                                CNFileContours.Contours(ContourIndex).ToolType = PunchTool
                                CNFileContours.Contours(ContourIndex).NbTorches = LaserVorschub
                                CNFileContours.Contours(ContourIndex).DistTorches = FixedWidth
                                IsCutterKerf = True
                                CNFileContours.Contours(ContourIndex).addCommand(LastPoint, CommandsType.Start_Cut, "", -1)
                            ' Sets the text height: 225+50 gives 50 at an Ini_FontScale of 100, or
                            ' 25 at 50. Lines with extra parameters are ignored.
                            Case "225" 'Fontheight (Kommentar)
                                If z.Length = 2 Then
                                    If IsNumeric(z(1)) Then Radius = CSng(z(1)) * (Ini_FontScale / 100)
                                End If
                            ' Sets the text angle in hundredths: 226+9000 gives 90.
                            Case "226" 'FontAngle (Kommentar)
                                If z.Length = 2 Then
                                    If IsNumeric(z(1)) Then AngleSpeed = CSng(z(1)) / 100
                                End If
                            ' Any other line with a non-empty first part is treated as free text.
                            ' Text mode is checked first, and consecutive lines are joined with
                            ' line breaks into the last text element. In comment mode each line
                            ' becomes a comment. With no open contour the line is ignored.
                            Case Else
                                If IsPlasmaCut = True And IsCutterKerf = True Then 'Kommentar
                                    If CNFileContours.Contours(ContourIndex).ElementCount > 0 Then
                                        If CNFileContours.Contours(ContourIndex).LastElement.Type = ElementType.Text Then
                                            CNFileContours.Contours(ContourIndex).LastElement.Text &= vbNewLine & Trim(Codeline)
                                        Else
                                            CNFileContours.Contours(ContourIndex).addText(LastPoint, LastPoint, Trim(Codeline), Radius, AngleSpeed, False, 0, 0, 0)
                                        End If
                                    Else
                                        CNFileContours.Contours(ContourIndex).addText(LastPoint, LastPoint, Trim(Codeline), Radius, AngleSpeed, False, 0, 0, 0)
                                    End If
                                ElseIf IsPlasmaCut = True And IstFirst = True Then 'Kommentar Cuttingtime im vorherigen
                                    If CNFileContours.Contours(ContourIndex).ElementCount > 0 Then
                                        CNFileContours.Contours(ContourIndex).addComment(Trim(Codeline))
                                    Else
                                        CNFileContours.Contours(ContourIndex).addComment(Trim(Codeline))
                                    End If
                                End If
                        End Select
                    Else
                        ' Inch mode scales only parts 1 to 4 by 25.4, before the shared divide by
                        ' 10. Example: "+10+20" becomes 254 and 508, giving the absolute point
                        ' (25.4, -50.8).
                        If AbsCoords = True Then
                            Dim u As Integer
                            For u = 1 To z.Length - 1
                                z(u) = (CInt(z(u)) * 25.4).ToString
                                ' Stopping after part 4 keeps the + or - text of the direction
                                ' flag in part 5, which the arc code compares as a string.
                                If u >= 4 Then Exit For
                            Next
                        End If

                        ' PrevPoint always takes the old position, even for lines too short to
                        ' move, so each line or arc starts where the last move ended.
                        PrevPoint.X = LastPoint.X
                        PrevPoint.Y = LastPoint.Y

                        ' Coordinates are in tenths with Y negated: absolute +100+200 gives (10,
                        ' -20). Relative mode adds the same scaled values to the previous point.
                        ' Lines with 4 or 5 parts move the position but draw nothing.
                        If z.Length >= 3 Then
                            If CoordsAbsolute = True Then
                                LastPoint.X = CSng(z(1)) / 10
                                LastPoint.Y = -CSng(z(2)) / 10
                            Else
                                LastPoint.X = PrevPoint.X + (CSng(z(1)) / 10)
                                LastPoint.Y = PrevPoint.Y - (CSng(z(2)) / 10)
                            End If
                        End If

                        ' A three-part line is a straight move. It is drawn only while a contour
                        ' is open; otherwise it only updates the position.
                        If z.Length = 3 Then
                            If IsPlasmaCut = True Then
                                CNFileContours.Contours(ContourIndex).addLine(PrevPoint, LastPoint, False, 0, 0, 0)
                            End If

                        ElseIf z.Length = 6 Then 'Endpunkt - Center
                            If IsPlasmaCut = True Then
                                ' The centre is always an offset from the start, even in absolute
                                ' mode. Example: from (0,0), +200+0+100+0- gives end (20,0),
                                ' centre (10,0) and radius 10.
                                CircleCenter.X = PrevPoint.X + (CSng(z(3)) / 10)
                                CircleCenter.Y = PrevPoint.Y - (CSng(z(4)) / 10)

                                Dim DoubleRadius As Single = Utils.CalcDist(PrevPoint.X, PrevPoint.Y, CircleCenter.X, CircleCenter.Y)

                                ' The radius sign carries the part-5 direction: + or +0 makes it
                                ' negative, while - or -0 keeps it positive.
                                If z(5) = "+" Or z(5) = "+0" Then
                                    DoubleRadius *= -1
                                End If

                                ' An end point within 0.1 of the start gives a full circle instead
                                ' of a zero-length arc.
                                If GraphCalc.IsEqualPoint(PrevPoint, LastPoint, 0.1) Then
                                    CNFileContours.Contours(ContourIndex).addCircle(CircleCenter, DoubleRadius, LastPoint, False, 0, 0)
                                Else
                                    CNFileContours.Contours(ContourIndex).AddArc3PtNC(PrevPoint, LastPoint, CircleCenter, DoubleRadius, False, 0, 0, 0, False)
                                End If
                            End If
                        End If
                    End If
                End If
                Codeline = Trim(s.ReadLine)
            End While
            s.Close()
            s.Dispose()

        Catch ex As Exception
            ' s is assigned only after the collections are cleared, so an exception before that
            ' point leaves it Nothing.
            If s IsNot Nothing Then s.Close()
            Call Reporting.ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Splits a line before every + or - sign. Part 0 is the text before the first sign (the
    ''' command code, or empty for a move), and each later part keeps its sign. Example: 31+2-5
    ''' gives 31, +2 and -5. On error it reports and resumes at the next statement.
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()
        'trennt die Parameter aus der Befehlszeile
        Dim x As Integer
        Dim Ctr As Integer
        Dim Buchstabe As Short
        Dim Parts() As String
        On Error GoTo ErrHandle
        ReDim Parts(0)
        Parts(0) = ""
        x = 0
        For Buchstabe = 1 To Len(Var)
            If Mid(Var, Buchstabe, 1) = "+" Or Mid(Var, Buchstabe, 1) = "-" Then
                x += 1
                ReDim Preserve Parts(x)
                Parts(x) = ""
            End If
            Parts(x) = Parts(x) & Mid(Var, Buchstabe, 1)
        Next
        ' Trimming makes a sign followed only by spaces count as a lone sign.
        For Ctr = 0 To Parts.Length - 1
            Parts(Ctr) = Trim(Parts(Ctr))
        Next
        ' A lone sign becomes +0 or -0, so the arc flag in +200+0+100+0- ends as -0 and still
        ' converts as a number.
        For Ctr = 1 To Parts.Length - 1
            If Parts(Ctr) = "+" Then Parts(Ctr) = "+0"
            If Parts(Ctr) = "-" Then Parts(Ctr) = "-0"
        Next
        mySplit = Parts
        Exit Function
ErrHandle:
        Call Reporting.ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Adds text only when the drawing form has text entered. Font, size, format, angle and depth
    ''' all come from the form, so of the parameters only Text and Position are used.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)
        If CAMView.Drawform.GetText <> "" Then _
            DrawingFunctions.AddText(Text, CAMView.Drawform.GetFontFamily, CAMView.Drawform.GetFontStyle, _
                                       CAMView.Drawform.GetFontSize, Position, CAMView.Drawform.GetStringFormat, False, _
                                       CAMView.Drawform.GetTextAngle, CAMView.Drawform.DrawDepth, 0)
    End Sub

    Private Function GetFontFamily() As FontFamily
        Return CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' Looks at Cut3 contours only, and only while Thickness is at most MaxCCThickness. When the
    ''' largest radius found in a contour is non-zero and no more than the thickness, delLastElement
    ''' is called with the element count and one circle is added at that centre and radius. Example:
    ''' after 129+150, a largest radius of 6 gives a circle of radius 6, while 20 leaves the contour
    ''' as it is.
    ''' </summary>
    Private Sub FindContourCutContorus()
        'Diese Routine soll anhand des Durchmessers die CCs ermitteln

        Dim ContourIndex As Integer
        Dim tempElement As aElement

        ' An error in one step is reported and the loop continues with the next statement.
        On Error GoTo ErrHandle

        For ContourIndex = 0 To CNFileContours.ContoursCount - 1
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(ContourIndex).ToolType = ToolsType.Cut3 Then
                    tempElement = Utils.GetMaxRadiusCenterpointInContour(CNFileContours.Contours(ContourIndex))
                    If tempElement.Radius <> 0 Then
                        If tempElement.Radius <= Thickness Then
                            CNFileContours.Contours(ContourIndex).delLastElement(CNFileContours.Contours(ContourIndex).ElementCount)
                            CNFileContours.Contours(ContourIndex).addCircle(tempElement.Centerpoint, tempElement.Radius)
                        End If
                    End If
                    tempElement = Nothing
                End If
            End If
        Next
        Exit Sub
ErrHandle:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Reads options from the registry key for this import type under the current user. If the key
    ''' is missing, the values already in the module fields are kept.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Int32 = -1)
        Try
            ' The key name ends in MyImportType, so it is ESAB_ESSI3 under Vars.RegFolder.
            Dim regkey1 As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\ESAB_ESSI" & MyImportType)
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            If regkey1 Is Nothing Then Exit Sub

            ' Each value falls back to the default shown when it is missing. A stored
            ' AbsoluteCoordinates of false overrides the reset above, making relative mode the
            ' starting mode.
            MinTorchDist = CInt(regkey1.GetValue("MinTorchDist", 0))
            MaxCCThickness = CSng(regkey1.GetValue("MaxCCThickness", 20))
            CoordsAbsolute = CBool(regkey1.GetValue("AbsoluteCoordinates", True))
            ResetCCAfterContour = CBool(regkey1.GetValue("ResetCC", True))

            regkey1.Close()
            regkey1.Dispose()
        Catch err As Exception
            Call Reporting.ErrorReporting()
        End Try
    End Sub
End Module
