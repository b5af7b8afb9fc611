''' <summary>
''' Reads a Messer-style DIN/NC program and rebuilds it as contours in CNFileContours, replacing
''' whatever was loaded before. ReadMesserDinFile checks a licence flag, resets the coordinate mode
''' and loads registry settings, then GetContoursFromFile reads the file line by line: it strips
''' comments, splits each line into one word per letter and dispatches the M, T and G codes.
''' LineElement and ArcElement turn X/Y/I/J words into positions through the shared LastPos, actPos
''' and CoordsAbsolute, appending elements to the contour at index ActCtr, which StartContour opens
''' only when none is open. After parsing, FindContourCutContorus replaces full-circle Cut2 contours
''' with real circles, and the drawing is refreshed and zoomed.
''' </summary>
Module MesserDIN 'Import CNC Messer

    Dim DecSeparator as Char
    ''' <summary>
    ''' End point of the last processed motion and the start of the next line or arc; its Y is
    ''' stored negated, like every Y this module reads.
    ''' </summary>
    Dim LastPos As PointF
    ''' <summary>
    ''' Target of the motion being parsed; M and G4 commands are attached at this position, so they
    ''' land at the end of the last motion.
    ''' </summary>
    Dim actPos As PointF
    ''' <summary>
    ''' Index into CNFileContours of the contour that receives new elements and commands; every
    ''' addContour call in this module overwrites it.
    ''' </summary>
    Dim ActCtr as integer
    ''' <summary>
    ''' True means X/Y words are absolute; False means they are added to LastPos. Set by the caller,
    ''' by the registry setting and by G90/G91.
    ''' </summary>
    Dim CoordsAbsolute As Boolean
    ''' <summary>
    ''' Cleared whenever a contour is opened and set when G41/G42 applies a kerf side to an already
    ''' open contour.
    ''' </summary>
    Dim KerfSwitched As Boolean

    ''' <summary>
    ''' Compared with MaxCCThickness to decide whether full circles are converted in
    ''' FindContourCutContorus.
    ''' </summary>
    Dim Thickness As Single 
    ''' <summary>
    ''' Added to the distance measured by GetHeadDistance to give the torch spacing stored on new
    ''' contours; read from the registry with a default of 0.
    ''' </summary>
    Dim MinTorchDist As Integer
    Dim MyImportType As String = "1" ' ImportSettings_Messer writes key Messer_DIN1
    ''' <summary>
    ''' Upper thickness limit for circle conversion; LoadSetting uses 20 when the key exists but
    ''' lacks this value.
    ''' </summary>
    Dim MaxCCThickness As Single
    Dim SupressCoordinate As Boolean

    ''' <summary>
    ''' Entry point for the import: nothing is read when the licence flag is off, and errors inside
    ''' the import are reported instead of raised.
    ''' </summary>
    Public Sub ReadMesserDinFile(ByVal Filename As String)
        Try
            If Licence.Licences(96) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If
            Call InitDecSep()
            ' Absolute unless the saved setting or the file's own G91 says otherwise.
            CoordsAbsolute = True
            ' When the registry key is missing, the fields keep their current values and
            ' CoordsAbsolute stays True.
            LoadSetting()
            ' A missing file imports nothing and leaves the current contours untouched, but the
            ' zoom below still runs.
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                ' Must follow parsing, since it walks the contours that GetContoursFromFile just
                ' built.
                Call FindContourCutContorus()
                Vars.OriFilename = Filename
                Call RefreshDrawings(Nothing, True, True)
            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        ' Outside the Try, so it runs after a missing file or a reported error as well.
        Call ZoomBest()
    End Sub

    ''' <summary>
    ''' Reads the file and runs each line through the same steps: take out comments, normalise the
    ''' spacing, join a coordinates-only line to the previous motion code, then act on each word in
    ''' order. Contour state (ContourStarted, tool, colour, kerf, torch data) lives in local
    ''' variables and is passed to StartContour.
    ''' </summary>
    Private Sub GetContoursFromFile(ByVal Filename As String) 'CNC-Messer
        Try
            Dim CurrentLine As String
            Dim actColor As Color
            Dim LastxPos As Single
            Dim LastyPos As Single
            Dim KerfSetting As KerfType
            Dim CoordinatesRead As Boolean
            Dim ContourStarted As Boolean
            Dim TextSignActive As Boolean
            Dim ActTool As ToolsType
            Dim actEnd As String
            Dim ActLine As String
            Dim Cmd As Object
            Dim i As Integer
            Dim KammCnt As Integer
            Dim FilesReader As IO.StreamReader
            Dim StartPos As PointF
            Dim Speed As Single
            Dim actvel As String

            ' Clearing all contour lists makes the import replace the current drawing rather than
            ' add to it.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()
            If Not IniFileContours Is Nothing Then ReDim IniFileContours(0) 'Tabellenplätze löschen da die BendData ja überschrieben wird

            ' Datei einlesen und in speicher übertragen
            FilesReader = New IO.StreamReader(Filename, System.Text.Encoding.Default)

            ' Two comment styles are recognised: text after "(" (with ")" removed) and text after
            ' a double quote.
            Dim dCommentstart As String = "("
            Dim dCommentEnd As String = ")"
            Dim dCommentChar As String = """"

            CoordinatesRead = False
            TextSignActive = False
            ContourStarted = False

            KammCnt = 0
            Cmd = ""
            i = 0
            StartPos = New PointF(0, 0)
            ActTool = ToolsType.NoTool
            KerfSetting = KerfType.NoKerf

            Dim NbOfTorches As Integer = 1
            Dim Distofftorches As Single = 0
            Dim BlockMode As Boolean = False
            Dim blnNewLayer As Boolean = False
            Dim CommentMode As Boolean = False

            Dim TextSignFontSize As Single = 10 * (Ini_FontScale / 100)

            Dim CommentMultiLine As Single = 0
            Dim SpitzeGefunden As Boolean = False
            Dim CapturedLine As String = ""
            Dim NewLine As Boolean = True

            ' The tool and colour that M07 starts a cut with; T11 and T21 change them for later
            ' cuts.
            Dim CutColor As Color = Color.DarkBlue
            Dim CutTool As ToolsType = ToolsType.Cut2

            ' Formatting 0.5 as a string in the current culture gives "0.5" or "0,5", so the
            ' second character is the decimal separator.
            DecSeparator = Mid(0.5, 2, 1)
            actColor = Color.DarkBlue
            actTool = ToolsType.Cut2
            DecSeparator = Mid(0.5, 2, 1)
            ContourStarted = False

            CurrentLine = Trim(FilesReader.ReadLine)
            ' A blank line inside the file does not end the loop because EndOfStream is still
            ' False; at the end ReadLine returns Nothing, Trim turns that into "", and the loop
            ' stops.
            While CurrentLine <> "" OrElse Not FilesReader.EndOfStream

                ' Tabs, mehrere Leerzeichen und Zeilenende enlfernen
                ActLine = CurrentLine
                ' Upper-casing lets the code matches below ignore case; ActLine keeps the original
                ' text.
                CurrentLine = UCase(CurrentLine)
                ' A line that begins with "(" is stored as a comment; anything from the first "("
                ' onward is then dropped, so "G01 X10 (EDGE)" keeps only "G01 X10 ".
                If InStr(CurrentLine, dCommentstart) > 0 Then
                    If InStr(CurrentLine, dCommentstart) = 1 Then
                        If Not ContourStarted Then
                            ' ContourStarted is not set here, so each comment line read while no
                            ' contour is open creates its own Aqua contour.
                            ActCtr = CNFileContours.addContour(Color.Aqua)
                            ActTool = ToolsType.NoTool
                        End If
                        CNFileContours.Contours(ActCtr).addcomment(CurrentLine.Replace(dCommentstart, "").Replace(dCommentEnd, ""))
                    End If
                    CurrentLine = Left(CurrentLine, InStr(CurrentLine, dCommentstart) - 1)
                End If

                ' Same handling as above for comments introduced by a double quote.
                If InStr(CurrentLine, dCommentChar) > 0 Then
                    If InStr(CurrentLine, dCommentChar) = 1 Then
                        If Not ContourStarted Then
                            ActCtr = CNFileContours.addContour(Color.Aqua)
                            ActTool = ToolsType.NoTool
                        End If
                        CNFileContours.Contours(ActCtr).addcomment(CurrentLine.Replace(dCommentChar, ""))
                    End If
                    CurrentLine = Left(CurrentLine, InStr(CurrentLine, dCommentChar) - 1)
                End If

                CurrentLine = Trim(CurrentLine)

                If CurrentLine <> "" Then

                    ' First remove spaces after every letter, so "X 10" becomes "X10".
                    For Each actEnd In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray

                        While InStr(UCase(CurrentLine), actEnd + " ") > 0
                            CurrentLine = Replace(CurrentLine, actEnd + " ", actEnd)
                        End While

                    Next

                    ' Then put a space before every letter, so "G01X10Y5" becomes " G01 X10 Y5";
                    ' together with the collapse below, each word ends up separated by exactly one
                    ' space.
                    For Each actEnd In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray

                        If InStr(UCase(CurrentLine), actEnd) > 0 Then CurrentLine = Replace(CurrentLine, actEnd, " " + actEnd)

                    Next

                    'replace all output multispaces by one space
                    While InStr(CurrentLine, "  ") > 0
                        CurrentLine = Replace(CurrentLine, "  ", " ")
                    End While

                    CurrentLine = Trim(CurrentLine)

                    ' Coordinates-only lines reuse the last G0-G3 word: after "G01 X10", a line
                    ' "Y5" becomes "G01 Y5". CapturedLine keeps its value, so this applies to
                    ' every later such line.
                    If CurrentLine.StartsWith("X") Or CurrentLine.StartsWith("Y") Then 'if line starts with X or Y and the command was G0 to G3 before this line was splitted and Y was seperated
                        If CapturedLine <> "" Then CurrentLine = CapturedLine + CurrentLine
                    End If

                    If CurrentLine.Contains(".Y A=") Then
                    ElseIf CurrentLine.Contains("Y A=") Then
                        ' GetHeadDistance also rewrites CurrentLine by reference, so the rest of
                        ' the line is parsed with the A value in place of the Y value.
                        Distofftorches = GetHeadDistance(CurrentLine) + MinTorchDist
                    End If

                    ' Nur wenn Zeile die Kontur Informationen enhält, Flachposition und Distanz bestimmen
                    If CurrentLine <> "" Then
                        ' Words are handled left to right; the motion codes jump i to the end
                        ' because LineElement and ArcElement scan the whole line themselves.
                        Cmd = Split(CurrentLine, " ")
                        For i = 0 To UBound(Cmd)
                            Select Case Cmd(i)
                                ' A program stop opens a contour if none is open so that the
                                ' Machine_Stop command has somewhere to go.
                                Case "M00", "M0"
                                    If Not ContourStarted Then
                                        ActCtr = CNFileContours.addContour(Color.Brown)
                                        ContourStarted = True
                                        CNFileContours.Contours(ActCtr).NbTorches = NbOfTorches
                                        CNFileContours.Contours(ActCtr).DistTorches = Distofftorches
                                        CNFileContours.Contours(ActCtr).ToolType = ActTool
                                        KerfSwitched = False
                                    End If
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Machine_Stop)
                                ' These codes are recognised but add nothing.
                                Case "M03", "M3"
                                Case "M05", "M5"
                                Case "M06", "M6"
                                Case "M07", "M7"
                                    ' Clearing ContourStarted makes StartContour always open a
                                    ' fresh contour with the cut tool. The head count is the
                                    ' number of H words on the line ("M07 H1 H2" gives 2), but a
                                    ' torch distance of 1 or less forces a single head.
                                    SpitzeGefunden = False
                                    ContourStarted = False
                                    actColor = CutColor
                                    ActTool = CutTool
                                    NbOfTorches = GetHeadCount(Cmd)
                                    If Distofftorches <= 1 Then
                                        NbOfTorches = 1
                                    End If

                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut)
                                    ' Applies the kerf side from the most recent G40/G41/G42 to
                                    ' the new contour.
                                    CNFileContours.Contours(ActCtr).Kerf = KerfSetting
                                    ContourStarted = True
                                ' Ends the current contour, so the next element that opens one
                                ' starts a new contour.
                                Case "M08", "M8"
                                    ContourStarted = False
                                Case "M09", "M9"
                                    ' Marking start: the same steps as M07, but with the Mark1
                                    ' tool in LimeGreen.
                                    SpitzeGefunden = False
                                    ContourStarted = False
                                    actColor = Color.LimeGreen
                                    ActTool = ToolsType.Mark1
                                    NbOfTorches = GetHeadCount(Cmd)
                                    If Distofftorches <= 1 Then
                                        NbOfTorches = 1
                                    End If

                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut)
                                    CNFileContours.Contours(ActCtr).Kerf = KerfSetting
                                    ContourStarted = True
                                Case "M10"
                                    ContourStarted = False
                                Case "M11"
                                    ' Text start: the same steps as M07, but with the Text1 tool
                                    ' in Black and no kerf.
                                    SpitzeGefunden = False
                                    ContourStarted = False
                                    actColor = Color.Black
                                    ActTool = ToolsType.Text1
                                    NbOfTorches = GetHeadCount(Cmd)
                                    If Distofftorches <= 1 Then
                                        NbOfTorches = 1
                                    End If

                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut)
                                    CNFileContours.Contours(ActCtr).Kerf = KerfType.NoKerf
                                    ContourStarted = True
                                    TextSignActive = True
                                    CoordinatesRead = False
                                Case "M12"
                                    ContourStarted = False
                                Case "M13"

                                    ' Same as M11 but with the Other1 tool in OrangeRed.
                                    SpitzeGefunden = False
                                    ContourStarted = False
                                    actColor = Color.OrangeRed
                                    ActTool = ToolsType.Other1
                                    NbOfTorches = GetHeadCount(Cmd)
                                    If Distofftorches <= 1 Then
                                        NbOfTorches = 1
                                    End If

                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut)
                                    CNFileContours.Contours(ActCtr).Kerf = KerfType.NoKerf
                                    ContourStarted = True
                                    TextSignActive = True
                                    CoordinatesRead = False

                                Case "M12"
                                    ContourStarted = False
                                Case "M50"
                                    ' Height-control switches go on the open contour, or on a new
                                    ' one in the current colour and tool.
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Heightcontrol_On)
                                Case "M51"
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Heightcontrol_Off)
                                Case "M24", "M71", "M75" 'pause
                                Case "M30"
                                    ContourStarted = False
                                Case "M93"
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    ' M93 always records a speed switch of 100.
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Switch_Speed, 100)
                                Case "M94"
                                    Speed = 0
                                    actvel = ""
                                    ' The speed is taken from the second word after M94 when that
                                    ' word starts with F; "M94 Q F80" gives "80". The command
                                    ' keeps the F text as read, and a missing or non-positive
                                    ' value adds nothing.
                                    If i + 2 <= UBound(Cmd) Then
                                        If Cmd(i + 2).ToString.StartsWith("F") Then
                                            actvel = Cmd(i + 2).ToString.Substring(1)
                                            Speed = getSVal(Cmd(i + 2).ToString.Substring(1), 0)
                                            i += 2
                                        End If
                                    End If
                                    If Speed > 0 Then
                                        If Speed > 100 Then Speed = 100
                                        StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                        CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Switch_Speed, actvel)
                                    End If

                                Case "M102" 'Pause

                                Case "T0"
                                    ' Tool words open a contour only when none is open, so they do
                                    ' not split a contour that is already running.
                                    actColor = Color.DimGray
                                    ActTool = ToolsType.NoTool
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    TextSignActive = False
                                    CoordinatesRead = False
                                Case "T11"
                                    ' T11 changes the tool that later M07 cuts use, as well as the
                                    ' current colour and tool.
                                    CutColor = Color.Orange
                                    CutTool = ToolsType.Cut1
                                    actColor = Color.Orange
                                    ActTool = ToolsType.Cut1
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    TextSignActive = False
                                    CoordinatesRead = False
                                Case "T21"
                                    ' Like T11 but selects Cut2 in DarkBlue, and also records a
                                    ' Start_Cut on the open contour.
                                    CutColor = Color.DarkBlue
                                    CutTool = ToolsType.Cut2
                                    actColor = Color.DarkBlue
                                    ActTool = ToolsType.Cut2
                                    StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut)
                                    TextSignActive = False
                                    CoordinatesRead = False
                                Case "G0", "G00"
                                    ' The first rapid after a cut or marking start opens a new
                                    ' Pink contour with no tool. Further rapids are added to that
                                    ' contour while it stays open. Trace: after M07,
                                    ' SpitzeGefunden is False, so the test is true and a new
                                    ' contour opens.
                                    If Not (SpitzeGefunden And ContourStarted) Then
                                        SpitzeGefunden = True
                                        ContourStarted = False
                                    End If
                                    StartContour(ContourStarted, Color.Pink, NbOfTorches, Distofftorches, ToolsType.NoTool)
                                    ' ContourStarted is always True after StartContour, so the
                                    ' rapid move is added as a line.
                                    LineElement(Cmd, ContourStarted)
                                    CapturedLine = "G00 "
                                    i = UBound(Cmd)
                                Case "G1", "G01"
                                    ' If no contour is open, LineElement only moves the position
                                    ' and adds no element.
                                    LineElement(Cmd, ContourStarted)
                                    CapturedLine = "G01 "
                                    i = UBound(Cmd)
                                Case "G2", "G02"
                                    ArcElement(Cmd, True, ContourStarted)
                                    CapturedLine = "G02 "
                                    i = UBound(Cmd)
                                Case "G3", "G03"
                                    ArcElement(Cmd, False, ContourStarted)
                                    CapturedLine = "G03 "
                                    i = UBound(Cmd)
                                Case "G4", "G04"
                                    ' Dwell: the X word after G4 is the wait time, so "G04 X2.5"
                                    ' records Waittime "2.5"; zero or a missing value adds
                                    ' nothing.
                                    If i < UBound(Cmd) Then
                                        i += 1
                                        If Cmd(i).ToString.Trim.StartsWith("X") Then
                                            actvel = Mid(Cmd(i).ToString.Trim, 2)
                                            Speed = getSVal(actvel, 0)
                                            If Speed > 0 Then
                                                StartContour(ContourStarted, actColor, NbOfTorches, Distofftorches, ActTool)
                                                CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Waittime, actvel)
                                            End If
                                        End If
                                    End If
                                Case "G38", "G39"
                                Case "G40"
                                    ' Only later contours are affected: M07 and M09 read
                                    ' KerfSetting when they open a contour.
                                    KerfSetting = KerfType.NoKerf

                                    If ContourStarted And Not KerfSwitched Then
                                    End If
                                Case "G41"
                                    ' Sets the side for later contours and also for the contour
                                    ' already open.
                                    KerfSetting = KerfType.KerfLeft
                                    If ContourStarted Then
                                        CNFileContours.Contours(ActCtr).Kerf = KerfSetting
                                        KerfSwitched = True
                                    End If

                                Case "G42"
                                    KerfSetting = KerfType.KerfRight
                                    If ContourStarted Then
                                        CNFileContours.Contours(ActCtr).Kerf = KerfSetting
                                        KerfSwitched = True
                                    End If

                                ' Switches coordinate mode for the rest of the file; arc centres
                                ' stay relative either way.
                                Case "G90"
                                    CoordsAbsolute = True
                                Case "G91"
                                    CoordsAbsolute = False

                            End Select

                        Next

                    End If

                End If

                CurrentLine = Trim(FilesReader.ReadLine)

            End While

            FilesReader.Close()
            FilesReader.Dispose()

        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Measures the spacing between two torches from a line holding "Y…" and "Y A=…". It rewrites
    ''' the line by reference so that the A value becomes the line's Y word and the first Y word is
    ''' dropped: "G00 Y100 Y A=300" becomes "G00 Y300 " and returns 200. Errors return 0.
    ''' </summary>
    Private Function GetHeadDistance(ByRef mystr As String) As Single
        Try
            Dim TorchDist As Integer = 0
            Dim YCoord As Single
            Dim ZCoord As Single

            Dim i As Integer
            Dim MyData As Object
            Dim tmpStr As String = ""
            Dim ZCovered As Boolean = False

            ' Both the spaced and unspaced forms of "Y A=" are turned into a Z word, which the
            ' loop below tells apart from the first Y.
            mystr = mystr.Replace("Y A= ", "Z").Replace("Y A=", "Z")

            MyData = Split(mystr, " ")
            For i = 0 To UBound(MyData)
                Select Case Left(MyData(i), 1)
                    Case "Y"
                        YCoord = -getSVal(Mid(MyData(i), 2), 0)
                        ZCovered = True
                    Case "Z"
                        ZCoord = -getSVal(Mid(MyData(i), 2), 0)

                        tmpStr += "Y" + Mid(MyData(i), 2) + " "
                    Case Else
                        tmpStr &= MyData(i) & " "
                End Select
            Next

            ' The distance is only computed when a Y word was found; it is assigned to an Integer,
            ' so fractional distances are rounded.
            If ZCovered Then TorchDist = Math.Abs(YCoord - ZCoord)

            mystr = tmpStr
            Return TorchDist
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

        Return 0
    End Function


    ''' <summary>
    ''' Counts the words that start with H on a command line; zero H words, and any error, still
    ''' give one head.
    ''' </summary>
    Private Function GetHeadCount(ByVal Vars() As Object) As Integer
        Try
            Dim CurCmd As String
            Dim cnt As Integer = 0
            Dim i As Integer

            For i = 0 To UBound(Vars)
                CurCmd = Left(Vars(i), 1)
                If CurCmd = "H" Then cnt += 1
            Next

            If cnt < 1 Then cnt = 1
            Return cnt
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

        Return 1
    End Function

    ''' <summary>
    ''' Computes the end point of a straight move and, when Add is True, appends a line from LastPos
    ''' to it on contour ActCtr. Starting from LastPos lets an axis missing on the line keep its
    ''' previous value: from (5,-3), "G01 X10" gives (10,-3) in absolute mode. LastPos is updated
    ''' even when nothing is added, so positions stay correct across moves made outside a contour.
    ''' </summary>
    Private Sub LineElement(ByVal Vars() As Object, ByVal Add As Boolean)
        Dim actCmd As String

        actPos = LastPos

        Dim i As Integer

        For i = 0 To UBound(Vars)

            actCmd = Left(Vars(i), 1)

            Select Case actCmd

                Case "X"
                    actPos.X = If(CoordsAbsolute, 0, LastPos.X) + getSVal(Mid(Vars(i), 2), 0)
                Case "Y"
                    ' Y is stored negated. J and the torch offsets in GetHeadDistance follow the
                    ' same sign. Relative values (G91 or the registry setting) add to LastPos.
                    actPos.Y = If(CoordsAbsolute, 0, LastPos.Y) - getSVal(Mid(Vars(i), 2), 0)

            End Select

        Next

        If Add Then
            CNFileContours.Contours(ActCtr).addLine(LastPos, actPos)
        End If

        LastPos = actPos
    End Sub


    Private Sub ArcElement(ByVal Vars() As Object, ByVal Cw As Boolean, ByVal Add As Boolean)
        Dim actCmd As String
        Dim i As Integer

        ' Zuerst Koordinaten des Treffpunktes bestimmen actXPos=Messer X koordinate , actYPos die Y Koordinate
        actPos = LastPos

        For i = 0 To UBound(Vars)

            actCmd = Left(Vars(i), 1)

            Select Case actCmd

                Case "X"
                    actPos.X = If(CoordsAbsolute, 0, LastPos.X) + getSVal(Mid(Vars(i), 2), 0)
                Case "Y"
                    actPos.Y = If(CoordsAbsolute, 0, LastPos.Y) - getSVal(Mid(Vars(i), 2), 0)

            End Select

        Next

        ' The radius carries the direction: positive for clockwise and negative for
        ' counter-clockwise, as AddArc3PtNC receives it.
        Dim AradNeu As Single
        Dim iPos As Single = LastPos.X
        Dim jPos As Single = LastPos.Y

        For i = 0 To UBound(Vars)

            actCmd = Left(Vars(i), 1)

            Select Case actCmd

                Case "I"
                    iPos += getSVal(Mid(Vars(i), 2), 0)
                Case "J"
                    jPos -= getSVal(Mid(Vars(i), 2), 0)

            End Select

        Next

        ' Radius aktuallisieren
        AradNeu = Math.Sqrt((actPos.X - iPos) ^ 2 + (actPos.Y - jPos) ^ 2)


        If Cw = False Then AradNeu *= -1
        ' When start and end coincide within 0.001 the move is a full circle, so it is split into
        ' two half arcs through the point opposite the end.
        If GraphCalc.IsEqualPoint(LastPos, actPos, 0.001) Then

            If Add Then
                Dim lastAct As PointF = New PointF(actPos.X, actPos.Y)
                ' The intermediate point is mirrored through the centre: centre X 10 and end X 15
                ' give 5.
                lastAct.X = actPos.X - 2 * (actPos.X - iPos)
                lastAct.Y = actPos.Y - 2 * (actPos.Y - jPos)
                CNFileContours.Contours(ActCtr).AddArc3PtNC(LastPos, lastAct, New PointF(iPos, jPos), AradNeu)
                ' The second half arc below then starts at this opposite point instead of at the
                ' original start.
                LastPos = lastAct
            End If

        End If

        If Add Then
            CNFileContours.Contours(ActCtr).AddArc3PtNC(LastPos, actPos, New PointF(iPos, jPos), AradNeu)
        End If

        LastPos = actPos
    End Sub

    ''' <summary>
    ''' Opens a new contour only when none is open, storing the colour, torch count, torch spacing
    ''' and tool on it. ByRef lets the caller's flag become True. The kerf side is left to the
    ''' caller.
    ''' </summary>
    Private Sub StartContour(ByRef ContourStarted As Boolean, ByVal actColor As Color, ByVal nbTorches As Integer, ByVal TorchDist As Single, ByVal actTool As ToolsType)
        If Not ContourStarted Then
            ActCtr = CNFileContours.addContour(actColor)
            ContourStarted = True
            CNFileContours.Contours(ActCtr).NbTorches = nbTorches
            CNFileContours.Contours(ActCtr).DistTorches = TorchDist
            CNFileContours.Contours(ActCtr).ToolType = actTool
            KerfSwitched = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the import settings under the current user's registry at RegFolder\Messer_DIN plus
    ''' MyImportType. The defaults 0, 20 and True apply only when the key exists but a value is
    ''' missing.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Try
            Dim key As Microsoft.Win32.RegistryKey

            key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder + "\" + "Messer_DIN" + MyImportType)
            ' Überprüfen des Rückgabewerts von "OpenSubKey".
            If key Is Nothing Then
                ' Key noch nicht vorhanden.
                Exit Sub
            Else

                MinTorchDist = key.GetValue("MinTorchDist", 0)
                MaxCCThickness = key.GetValue("MaxCCThickness", 20)
                CoordsAbsolute = key.GetValue("AbsoluteCoordinates", True)

                key.Close()
                key.Dispose()
            End If
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

    End Sub


    ''' <summary>
    ''' For each Cut2 contour that is a full circle, when Thickness is within MaxCCThickness, it
    ''' calls delLastElement with the contour's element count, adds a circle at the centre and
    ''' radius found, and switches the contour to Cut3 in LightBlue. Contours where no non-zero
    ''' radius is found are left unchanged.
    ''' </summary>
    Private Sub FindContourCutContorus() ' Alle Schnitte aus dem INI File als Bohrzyklen übernehmen
        On Error GoTo ErrRtn

        Dim i As Integer
        Dim CenterRad As aElement

        For i = 0 To CNFileContours.ContoursCount - 1
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(i).ToolType = ToolsType.Cut2 Then
                    If IsFullCircle(CNFileContours.Contours(i)) Then
                        CenterRad = GetMaxRadiusCenterpointInContour(CNFileContours.Contours(i))
                        If CenterRad.Radius <> 0 Then
                            CNFileContours.Contours(i).delLastElement(CNFileContours.Contours(i).ElementCount)
                            CNFileContours.Contours(i).addCircle(CenterRad.Centerpoint, CenterRad.Radius)
                            CNFileContours.Contours(i).ToolType = ToolsType.Cut3
                            CNFileContours.Contours(i).ContourColor = Color.LightBlue
                        End If
                        CenterRad = Nothing
                    End If
                End If
            End If
        Next
        Exit Sub
ErrRtn:
        Reporting.ErrorReporting()
        ' After the error is reported, execution continues with the statement after the one that
        ' failed, so one bad contour does not stop the loop.
        Resume Next
    End Sub


End Module
