' Reads a line-based CNC program in which each line is either a numeric command code or a run of
' signed coordinate values, and rebuilds it as contours in CNFileContours for display.
' ReadEsabEssi sets the order of work: LoadSetting loads registry options into module fields,
' GetContoursFromFile parses the file, and FindContourCutContorus then reworks Cut3 contours using
' the sheet thickness that parsing stored. Parsing is a state machine in which local flags such as
' ContourType, InText and ContourSpray decide whether a line opens or closes a contour, adds a
' command, or becomes text or a comment. mySplit breaks every line at its plus and minus signs so
' that the command code, or an empty prefix for coordinates, sits in element 0.
Imports System.Math
Imports System.IO
Imports System.Drawing.Drawing2D

Module EsabEssi5
    Dim DecSeparator As Char

    ''' <summary>
    ''' The module-level LastPos and ActCtr are hidden inside GetContoursFromFile by locals of the
    ''' same name, so the parser neither reads nor writes these fields.
    ''' </summary>
    Dim LastPos As PointF = New PointF

    Dim ToolNumber As Integer = 0
    Dim WidthFactor As Single = 1
    Dim ActCtr As Integer

    Dim FixedWidth As Single = 0
    ''' <summary>
    ''' Sheet thickness, set by code 129 and reset to 0 at the start of each parse;
    ''' FindContourCutContorus compares contour radii against it.
    ''' </summary>
    Dim Thickness As Single = 0

    ''' <summary>
    ''' Added to every torch distance read by code 37; loaded from the registry value MinTorchDist.
    ''' </summary>
    Dim MinTorchDist As Integer = 0

    ''' <summary>
    ''' With the value 5, the registry key that LoadSetting opens ends in ESAB_ESSI5.
    ''' </summary>
    Dim MyImportType As String = "5"

    ''' <summary>
    ''' Upper limit on Thickness for FindContourCutContorus: above it no contour is rewritten. It
    ''' defaults to 20 and can be overridden from the registry.
    ''' </summary>
    Dim MaxCCThickness As Single = 20

    ''' <summary>
    ''' While True, coordinate lines neither move ActPos nor add geometry. Codes 6, 29, 30, 31 with
    ''' one argument, 32, 37, 38, 39 and 140 set it to False.
    ''' </summary>
    Private SupressCoordinate As Boolean = False
    ''' <summary>
    ''' Chooses absolute (True) or relative (False) reading of coordinate lines; LoadSetting sets
    ''' it, and codes 81 and 82 switch it while parsing.
    ''' </summary>
    Dim CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When True, codes 8 and 54 also clear the local ContourCut flag after closing a contour.
    ''' </summary>
    Dim ResetCCAfterContour As Boolean = True


    '-------------------------------------------------------------------------------------
    Public Sub ReadEsabEssi(ByVal Filename As String)
        ' The order matters: settings come first so MinTorchDist, CoordsAbsolute and
        ' ResetCCAfterContour apply from the first line, then parsing, then the Cut3 pass, which
        ' needs both the finished contours and the Thickness found while parsing.
        Try
            ' Without licence 92 the sub returns at once from inside Try, so nothing is cleared
            ' and ZoomBest below is not reached either.
            If Licence.Licences(92) = False Then Exit Sub
            InitDecSep()

            LoadSetting(-1)


                ' A missing file skips parsing and leaves the existing contours untouched, but
                ' ZoomBest below still runs.
                If IO.File.Exists(Filename) = True Then
                    GetContoursFromFile(Filename)
                    FindContourCutContorus()
                    OriFilename = Filename
                RefreshDrawings()
                End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        ZoomBest()
    End Sub
    '----------------------------------------------------------------------------------
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim SF As StreamReader = Nothing
        Try
            ' Every contour collection is emptied first, so each import replaces the drawing
            ' rather than adding to it.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            ' When IniFileContours exists it is cut back to a single fresh element.
            If IniFileContours Is Nothing = False Then
                ReDim IniFileContours(0)
            End If

            SF = New StreamReader(Filename)
            ' If no code 129 follows, Thickness stays 0, and FindContourCutContorus then replaces
            ' no contour whose radius is positive.
            Thickness = 0
            Dim Version As String = "3"
            Dim CommentStart As String = "#"
            Dim ContourSpray As Boolean = False
            Dim InText As Boolean = False
            Dim ActCtr As Integer = 0
            Dim SplitStr() As String = New String(0) {}
            Dim ContourType As Boolean = False
            Dim ActChar As Integer = 0

            ' Index of the contour that commands and geometry go to, -1 until the first contour is
            ' created; ContourType tells whether that contour still accepts geometry.
            Dim ContourOpen As Integer = -1
            Dim ContourActColor As Color
            Dim ActPos As PointF = New PointF(0, 0)
            ' These locals hold the start point, end point and arc centre of the current move in
            ' drawing units, that is the file value divided by 10 with Y negated.
            Dim LastPos As PointF = New PointF(0, 0)
            Dim Centerpoint As PointF = New PointF(0, 0)
            Dim ActToolType As ToolsType = ToolsType.NoTool
            Dim ActKerf As KerfType = KerfType.NoKerf
            ' Every new contour copies these torch values; they start at one torch with distance
            ' 0.
            Dim ActNbTorches As Integer = 1
            Dim ActDistTorches As Single = 0
            ' Set by codes 58 and 59 and read only by code 53, where True chooses Cut3 over Cut2.
            Dim ContourHeightcontrol As Boolean = False
            ' Set by code 39 or 140 with the argument 10; like ContourHeightcontrol, it makes code
            ' 53 choose Cut3.
            Dim ContourCut As Boolean = False
            Dim Absolute As Boolean = True
            ' True after code 85, which makes coordinate lines be read as inches; code 84 switches
            ' back.
            Dim InACInit As Boolean = False

            Dim ActText As String

            ' Default font height is 10 scaled by the Ini_FontScale percentage, so a scale of 150
            ' gives 15; code 225 replaces it.
            Dim ActFontSize As Single = 10 * (Ini_FontScale / 100)
            Dim ActTextAngel As Single = 0

            ' Set by code 10 and never cleared afterwards, so from then on any coordinate line
            ' outside an open contour opens a pink NoTool contour for itself.
            Dim NewContour As Boolean = False
            ' Converting 0.5 to a string uses the current culture, so its second character is that
            ' culture's decimal separator, for example ',' where 0.5 prints as 0,5.
            DecSeparator = Mid(0.5, 2, 1)

            ActText = Trim(SF.ReadLine)
            ' At the end of the stream ReadLine returns Nothing, which Trim turns into an empty
            ' string. The loop therefore ends only on an empty line at end of stream, while blank
            ' lines inside the file are skipped by the If below.
            Do Until ActText = "" AndAlso SF.EndOfStream
                ' The whole line is upper-cased, so text and comment lines are stored in capitals.
                ActText = Trim(UCase(ActText))

                If ActText <> "" Then
                    ' For example, 41+25 gives {41, +25} and +1000-500 gives {"", +1000, -500}; an
                    ' empty first element marks a coordinate line.
                    SplitStr = mySplit(ActText)
                    If SplitStr(0) <> "" Then
                        ' Inside a text block every line except 4 and 206 gets a leading space so
                        ' that no Case matches it and Case Else stores it as text; a text line
                        ' reading 53 therefore does not start a cut. Case Else stores ActText, so
                        ' the added space is not kept.
                        If ContourType = True And InText = True Then
                            If SplitStr(0) <> "4" And SplitStr(0) <> "206" Then
                                SplitStr(0) = " " & SplitStr(0)
                            End If
                        End If
                        Select Case SplitStr(0)
                            ' Code 0 always records Machine_Stop at the current position, opening
                            ' a brown contour for it when none is open.
                            Case "0" 'Ende Programm
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    ContourType = True
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Machine_Stop, "")
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType

                            Case "3" 'Start
                                ' Spray mode: until code 4, any unrecognised line becomes a
                                ' comment of this aqua contour.
                                ContourSpray = True
                                InText = False
                                ContourOpen = CNFileContours.addContour(Color.Aqua, Nothing)
                                ActToolType = ToolsType.NoTool
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                ContourType = True

                            Case "4"
                                ' Code 4 ends exactly one mode, checked in this order: spray, then
                                ' text, then an open cut, and only the cut gets a Stop_Cut. In
                                ' every case the contour stops accepting geometry.
                                If ContourSpray = True Then
                                    ContourSpray = False
                                ElseIf InText = True Then
                                    InText = False
                                ElseIf ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                ContourType = False

                            Case "5"
                                ' After code 32 the torch count is 0, so code 5 opens nothing
                                ' until code 37 sets a count again.
                                If ActNbTorches > 0 Then
                                    ContourOpen = CNFileContours.addContour(Color.Pink, Nothing)
                                    ContourType = True
                                    ActToolType = ToolsType.NoTool
                                    CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                    CNFileContours.Contours(ContourOpen).Kerf = KerfType.NoKerf
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If

                            Case "6" 'absolute Coordinaten
                                ' Code 6 closes the current contour without writing a Stop_Cut
                                ' command.
                                SupressCoordinate = False
                                ContourType = False

                            Case "7" 'Cutstart...

                                ' Code 7 opens an orange Cut1 contour that takes the current kerf
                                ' and torch values and begins with Start_Cut at the current
                                ' position.
                                ContourOpen = CNFileContours.addContour(Color.Orange, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.Cut1
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches

                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")

                                InText = False
                                ContourSpray = False

                            Case "8"
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                If ResetCCAfterContour = True Then
                                    ContourCut = False
                                End If

                            Case "9"
                                ' Code 9 opens a Text5 contour in the same way as code 7 but
                                ' leaves text mode off, so the lines that follow are still parsed
                                ' as commands and coordinates.
                                ContourOpen = CNFileContours.addContour(Color.LimeGreen, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.Text5
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches

                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")

                                InText = False
                                ContourSpray = False

                            Case "10"
                                If ContourType = True Then
                                    ' A contour whose only element is its Start_Cut, meaning it
                                    ' has no geometry, gets a Do_Piercing command before its
                                    ' Stop_Cut.
                                    If CNFileContours.Contours(ContourOpen).ElementCount = 1 Then
                                        If CNFileContours.Contours(ContourOpen).Elements.First.Type = ElementType.Command Then
                                            If CNFileContours.Contours(ContourOpen).Elements.First.CommandType = CommandsType.Start_Cut Then
                                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Do_Piercing, "")
                                            End If
                                        End If
                                    End If
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                NewContour = True

                            ' Kerf codes 29, 30 and 38 set the kerf for later contours and also
                            ' for the contour that is open.
                            Case "29" 'Cutoffset left
                                ActKerf = KerfType.KerfLeft
                                SupressCoordinate = False
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                End If

                            Case "30" 'Cutoffset right
                                ActKerf = KerfType.KerfRight
                                SupressCoordinate = False
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                End If


                            Case "31" 'Cutoffset change
                                ' Code 31 turns coordinates back on only when it carries exactly
                                ' one argument.
                                If SplitStr.Length = 2 Then
                                    SupressCoordinate = False
                                End If

                            Case "32"
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                ' Code 32 ends the contour and clears the torch count and distance
                                ' that every later contour copies.
                                ActNbTorches = 0
                                ActDistTorches = 0
                                SupressCoordinate = False

                            Case "37" ' Define reference point
                                SupressCoordinate = False
                                ' Needs exactly two arguments. The torch count is the number of
                                ' characters after the sign in the first argument, and the
                                ' distance is the absolute second value plus MinTorchDist, not
                                ' divided by 10: 37+12-2000 gives 2 torches at 2000 plus
                                ' MinTorchDist.
                                If SplitStr.Length = 3 Then
                                    If IsNumeric(SplitStr(2)) = True Then
                                        ActDistTorches = Abs(CSng(SplitStr(2))) + MinTorchDist
                                        ActNbTorches = SplitStr(1).Length - 1
                                    End If
                                End If

                            Case "38"
                                ActKerf = KerfType.NoKerf
                                SupressCoordinate = False
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                End If

                            Case "39"
                                SupressCoordinate = False
                                If SplitStr.Length > 1 Then
                                    ' With no open contour a brown holder contour is made for the
                                    ' command. ContourType stays False, so each such command
                                    ' outside a contour gets its own holder, and coordinate lines
                                    ' add no geometry to it.
                                    If ContourType = False Then
                                        ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                    End If
                                    If IsNumeric(SplitStr(1)) Then
                                        ' The argument 10 switches to contour-cut mode: ContourCut
                                        ' makes later code 53 contours Cut3, and the current
                                        ' contour is recoloured and set to Cut3. Any other number
                                        ' clears the flag and is recorded as Switch_Speed with the
                                        ' argument text, for example +5.
                                        If Convert.ToInt16(SplitStr(1)) = 10 Then
                                            ContourCut = True
                                            ActToolType = ToolsType.Cut3
                                            CNFileContours.Contours(ContourOpen).ContourColor = Color.LightBlue
                                            CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                        Else
                                            ContourCut = False
                                            CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Switch_Speed, "")

                                            CNFileContours.Contours(ContourOpen).LastElement.Text = SplitStr(1)
                                        End If
                                    End If
                                End If

                            Case "41" 'Zeit in 1/10 sec.
                                If SplitStr.Length > 1 Then
                                    If ContourType = False Then
                                        ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                    End If
                                    If IsNumeric(SplitStr(1)) Then
                                        CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Waittime, "")

                                        ' The argument is in tenths of a second and is stored as
                                        ' text in seconds, so 41+25 gives 2.5.
                                        CNFileContours.Contours(ContourOpen).LastElement.Text = CSng(SplitStr(1)) / 10
                                    End If
                                End If

                            ' Codes 45, 47, 76 and 77 all add Heightcontrol_On, and codes 46 and
                            ' 48 add Heightcontrol_Off, each using a brown holder contour when
                            ' none is open.
                            Case "45" 'Heightcontrol on
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_On, "")

                            Case "46" 'Heightcontrol off
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_Off, "")

                            Case "47"
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_On, "")

                            Case "48"
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_Off, "")

                            Case "53"
                                ContourOpen = CNFileContours.addContour(Color.DarkBlue, Nothing)
                                ContourType = True
                                ' Either flag chooses Cut3 and recolours the contour light blue;
                                ' otherwise it stays dark blue as Cut2.
                                If ContourHeightcontrol = True Or ContourCut = True Then
                                    ActToolType = ToolsType.Cut3
                                    CNFileContours.Contours(ContourOpen).ContourColor = Color.LightBlue
                                Else
                                    ActToolType = ToolsType.Cut2
                                End If
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).Kerf = ActKerf
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")

                                InText = False
                                ContourSpray = False

                            Case "54" 'Stop Cut
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                If ResetCCAfterContour = True Then
                                    ContourCut = False
                                End If

                            Case "58"
                                ContourHeightcontrol = True

                            Case "59"
                                ContourHeightcontrol = False

                            ' Listing 74 keeps it out of Case Else, so inside a spray block it is
                            ' not stored as a comment.
                            Case "74"
                                'Ignore;

                            Case "76" 'Schneidhöhe
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_On, "")

                            Case "77" 'Schweißhöhe
                                If ContourType = False Then
                                    ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                End If
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Heightcontrol_On, "")

                            Case "81"
                                CoordsAbsolute = True

                            Case "82"
                                CoordsAbsolute = False

                            Case "84" 'metric 
                                InACInit = False

                            Case "85"
                                InACInit = True

                            Case "110"
                                ' Code 110 works like code 9, except that it does not copy the
                                ' current kerf to the new contour.
                                ContourOpen = CNFileContours.addContour(Color.LimeGreen, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.Text5
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches


                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")
                                InText = False
                                ContourSpray = False

                            Case "111"
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                ' Unlike codes 8 and 54, code 111 clears ContourCut whatever
                                ' ResetCCAfterContour holds.
                                ContourCut = False


                            Case "129"
                                If SplitStr.Length > 1 Then
                                    ' The thickness is in tenths, so 150 gives 15.
                                    If IsNumeric(SplitStr(1)) Then Thickness = CSng(SplitStr(1)) / 10
                                End If

                            ' Code 140 is handled in the same way as code 39.
                            Case "140" 'Metall mittels Heizung entfernen
                                SupressCoordinate = False
                                If SplitStr.Length > 1 Then
                                    If ContourType = False Then
                                        ContourOpen = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                    End If
                                    If IsNumeric(SplitStr(1)) Then
                                        If Convert.ToInt16(SplitStr(1)) = 10 Then
                                            ContourCut = True
                                            ActToolType = ToolsType.Cut3
                                            CNFileContours.Contours(ContourOpen).ContourColor = Color.LightBlue
                                            CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                        Else
                                            ContourCut = False
                                            CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Switch_Speed, "")

                                            CNFileContours.Contours(ContourOpen).LastElement.Text = SplitStr(1)
                                        End If
                                    End If
                                End If

                            Case "205" 'Start Profil
                                ' Code 205 opens a dark grey Mark3 contour and leaves InText as it
                                ' was.
                                ContourOpen = CNFileContours.addContour(Color.DarkGray, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.Mark3
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")

                            Case "206" 'Ende Profil
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourType = False
                                ' Ending a profile also resets the text angle to 0 and leaves text
                                ' mode.
                                ActTextAngel = 0
                                InText = False

                            Case "224" 'Text
                                ' Code 224 opens a black text contour: Start_Cut goes in first,
                                ' and the lines that follow, up to code 4 or 206, become text at
                                ' ActPos.
                                ContourOpen = CNFileContours.addContour(Color.Black, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.Text5
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                                InText = True

                                CNFileContours.Contours(ContourOpen).addCommand(ActPos, CommandsType.Start_Cut, "")

                            Case "225" 'Font height
                                If SplitStr.Length = 2 Then
                                    ' The height is scaled by the Ini_FontScale percentage, so
                                    ' 225+20 with a scale of 50 gives 10.
                                    If IsNumeric(SplitStr(1)) Then ActFontSize = CSng(SplitStr(1)) * (Ini_FontScale / 100)
                                End If

                            Case "226" 'Angel
                                If SplitStr.Length = 2 Then
                                    ' The angle is given in hundredths, so 226+9000 gives 90.
                                    If IsNumeric(SplitStr(1)) Then ActTextAngel = CSng(SplitStr(1)) / 100
                                End If
                            Case Else
                                ' In text mode, consecutive lines join into one text element
                                ' separated by CRLF. A new text element starts only when the last
                                ' element is not text, for example the contour's leading
                                ' Start_Cut.
                                If ContourType = True And InText = True Then
                                    If CNFileContours.Contours(ContourOpen).ElementCount > 0 Then
                                        If CNFileContours.Contours(ContourOpen).LastElement.Type = ElementType.Text Then
                                            With CNFileContours.Contours(ContourOpen).LastElement
                                                .Text = .Text & vbCrLf & Trim(ActText)
                                            End With
                                        Else
                                            CNFileContours.Contours(ContourOpen).addText(ActPos, ActPos, Trim(ActText), ActFontSize, ActTextAngel, False, 0, 0, 0)
                                        End If
                                    Else
                                        CNFileContours.Contours(ContourOpen).addText(ActPos, ActPos, Trim(ActText), ActFontSize, ActTextAngel, False, 0, 0, 0)
                                    End If
                                ElseIf ContourType = True And ContourSpray = True Then
                                    If CNFileContours.Contours(ContourOpen).ElementCount > 0 Then
                                        CNFileContours.Contours(ContourOpen).addComment(Trim(ActText))
                                    Else

                                        CNFileContours.Contours(ContourOpen).addComment(Trim(ActText))
                                    End If
                                End If
                        End Select

                    Else
                        'no Commands-> Coordinates
                        '-> check if inch
                        If InACInit = True Then
                            For Ctr As Integer = 1 To SplitStr.Length - 1
                                ' Inch values become millimetres before the tenth-unit scaling
                                ' below, so "+10" becomes 254. Only the parts at positions 1 to 4
                                ' are converted.
                                SplitStr(Ctr) = CInt(SplitStr(Ctr)) * 25.4
                                ' Stopping at position 4 leaves position 5, the arc direction
                                ' sign, as the + or - text that the arc code below tests.
                                If Ctr >= 4 Then Exit For
                            Next
                        End If
                        '-> save lastpos
                        LastPos.X = ActPos.X
                        LastPos.Y = ActPos.Y


                        If SupressCoordinate = False Then
                            If ContourType = False And NewContour = True Then
                                ContourOpen = CNFileContours.addContour(Color.Pink, Nothing)
                                ContourType = True
                                ActToolType = ToolsType.NoTool
                                CNFileContours.Contours(ContourOpen).ToolType = ActToolType
                                CNFileContours.Contours(ContourOpen).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(ContourOpen).NbTorches = ActNbTorches
                                CNFileContours.Contours(ContourOpen).DistTorches = ActDistTorches
                            End If

                            ' Values are in tenths and Y is negated: absolute +1000+500 gives
                            ' (100, -50), and relative +1000+500 from (100, -50) gives (200,
                            ' -100). With fewer than two values ActPos stays unchanged.
                            If SplitStr.Length >= 3 Then
                                If CoordsAbsolute = True Then
                                    ActPos.X = CSng(SplitStr(1)) / 10
                                    ActPos.Y = -(CSng(SplitStr(2))) / 10
                                Else
                                    ActPos.X = LastPos.X + CSng(SplitStr(1)) / 10
                                    ActPos.Y = LastPos.Y - CSng(SplitStr(2)) / 10
                                End If
                            End If

                            ' Three parts draw a straight line and six parts draw an arc or
                            ' circle; any other count only moves ActPos. Moves made while no
                            ' contour is open update the position without drawing.
                            If SplitStr.Length = 3 Then
                                If ContourType = True Then
                                    CNFileContours.Contours(ContourOpen).addLine(LastPos, ActPos, False, 0, 0, 0)
                                End If
                            ElseIf SplitStr.Length = 6 Then
                                If ContourType = True Then
                                    ' The centre offset is always taken from the start point, even
                                    ' in absolute mode: from (0, 0), +100-200 puts the centre at
                                    ' (10, 20).
                                    Centerpoint.X = LastPos.X + CSng(SplitStr(3)) / 10
                                    Centerpoint.Y = LastPos.Y - CSng(SplitStr(4)) / 10
                                    'nicht über Kreuzprodukt ermitteln,
                                    'da Vorzeichen im Programm nicht definiert
                                    Dim Radius As Single = CalcDist(LastPos.X, LastPos.Y, Centerpoint.X, Centerpoint.Y)

                                    ' Radius is the distance from start to centre, negated when
                                    ' the direction part is +, so the sign carries the turning
                                    ' direction.
                                    If SplitStr(5) = "+" Or SplitStr(5) = "+0" Then Radius = Radius * -1
                                    ' An end point within 0.1 of the start gives a full circle;
                                    ' otherwise an arc is drawn through start, end and centre.
                                    If IsEqualPoint(LastPos, ActPos, 0.1) = True Then
                                        CNFileContours.Contours(ContourOpen).addCircle(Centerpoint, Radius, ActPos, False, 0, 0)

                                    Else
                                        CNFileContours.Contours(ContourOpen).AddArc3PtNC(LastPos, ActPos, Centerpoint, Radius, False, 0, 0, 0)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ActText = Trim(SF.ReadLine)
            Loop
            SF.Close()
            SF.Dispose()

        Catch ex As Exception
            ' On a failure the reader is closed, and the contours built so far stay in
            ' CNFileContours.
            If SF IsNot Nothing Then SF.Close()
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new piece at every + or -, keeping the sign with the digits after it; element 0
    ''' holds whatever comes before the first sign. After trimming, a bare sign becomes +0 or -0 so
    ''' that it converts as a number: "+100-+" gives {"", +100, -0, +0}.
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()
        Dim ActVal() As String = {""}
        ' On any error the fault is reported and execution resumes with the statement after the
        ' one that failed.
        On Error GoTo EndFunc
        ActVal(0) = ""
        Dim ActPicCtr As Integer = 0
        For ctr As Short = 1 To Len(Var)
            If Mid(Var, ctr, 1) = "+" Or Mid(Var, ctr, 1) = "-" Then
                ActPicCtr += 1
                ReDim Preserve ActVal(0 To ActPicCtr)
                ActVal(ActPicCtr) = ""
            End If
            ActVal(ActPicCtr) += Mid(Var, ctr, 1)
        Next
        ' Trimming comes before the bare-sign test, so a sign followed by spaces, as in "+ ", also
        ' becomes +0.
        For ctr As Short = 0 To ActVal.Length - 1
            ActVal(ctr) = Trim(ActVal(ctr))
        Next
        For ctr As Short = 1 To ActVal.Length - 1
            If ActVal(ctr) = "+" Then ActVal(ctr) = "+0"
            If ActVal(ctr) = "-" Then ActVal(ctr) = "-0"
        Next
        mySplit = ActVal
        Exit Function

EndFunc:
        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Text and position come from the arguments, while font family, style, size, string format,
    ''' angle and depth are read from Drawform; nothing is added while Drawform.GetText returns an
    ''' empty string.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)
        If CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, CAMView.Drawform.GetFontFamily, CAMView.Drawform.GetFontStyle, CAMView.Drawform.GetFontSize, _
                    Position, CAMView.Drawform.GetStringFormat, False, CAMView.Drawform.GetTextAngle, _
                    CAMView.Drawform.DrawDepth, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the font family of CAMView's font.
    ''' </summary>
    Private Function GetFontFamily() As FontFamily
        GetFontFamily = CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' For each Cut3 contour, the element from GetMaxRadiusCenterpointInContour decides the
    ''' outcome. A non-zero radius no larger than Thickness leads to delLastElement being called
    ''' with the element count, and one circle with that centre and radius is then added. With
    ''' Thickness 15, a radius of 12 becomes a circle and a radius of 18 is left as it is.
    ''' </summary>
    Private Sub FindContourCutContorus()
        ' Errors are reported and execution resumes with the next statement, so one failing
        ' contour does not end the pass.
        On Error GoTo L0

        Dim Ctr As Integer
        Dim ActElement As aElement


        For Ctr = 0 To CNFileContours.ContoursCount - 1
            ' The thickness test does not depend on Ctr, so when Thickness is above MaxCCThickness
            ' the loop changes nothing.
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(Ctr).ToolType = ToolsType.Cut3 Then
                    ActElement = GetMaxRadiusCenterpointInContour(CNFileContours.Contours(Ctr))
                    If ActElement.Radius <> 0 Then
                        If ActElement.Radius <= Thickness Then
                            CNFileContours.Contours(Ctr).delLastElement(CNFileContours.Contours(Ctr).ElementCount)
                            CNFileContours.Contours(Ctr).addCircle(ActElement.Centerpoint, ActElement.Radius, False, 0, 0)
                        End If
                    End If
                    ActElement = Nothing
                End If

            End If
        Next


        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Called before each parse; values read here override the field defaults and stay in the
    ''' module until the next call.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Try
            ' Settings are read from the key "ESAB_ESSI" plus MyImportType below RegFolder. When
            ' the key is missing, the other module values stay in force.
            Dim ActKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)

            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            If ActKey Is Nothing Then Exit Sub

            ' GetValue returns its second argument when the value is absent, and its Object result
            ' converts implicitly to the field's type.
            MinTorchDist = ActKey.GetValue("MinTorchDist", 0)

            MaxCCThickness = ActKey.GetValue("MaxCCThickness", 20)

            CoordsAbsolute = ActKey.GetValue("AbsoluteCoordinates", True)
            ResetCCAfterContour = ActKey.GetValue("ResetCC", True)


            ActKey.Close()
            ActKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub


End Module
