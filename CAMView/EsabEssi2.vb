' Reads an ESAB ESSI-style NC text file and turns it into contours in CNFileContours. Command
' codes open and close contours, set tool type, kerf, torch count and distance, and add machine
' commands; coordinate lines add lines, arcs and circles to the contour that is open. ReadEsabEssi
' runs the steps in order: licence check, LoadSetting, GetContoursFromFile,
' FindContourCutContorus, then a redraw and zoom. Module fields carry state across these steps:
' the registry settings are loaded before parsing, and Thickness is set while parsing and read
' afterwards when small Cut3 contours are replaced by full circles. mySplit breaks every input
' line into a code field and sign-led number fields.
Imports System.IO
Imports LTEDraw
Imports LTEDraw.GraphCalc


Module EsabEssi2

    Private LastPos As New System.Drawing.PointF
    ''' <summary>
    ''' CoordsAbsolute is set from the registry when the key exists, and is absolute otherwise.
    ''' </summary>
    Private CoordsAbsolute As Boolean = True
    Private ActCtr As Integer
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1
    Private FixedWidth As Single = 0
    ''' <summary>
    ''' Thickness is reset to 0 at the start of each import and set by a "129" line.
    ''' </summary>
    Private Thickness As Single = 0
    ''' <summary>
    ''' Added to the torch distance that a code 37 line gives; loaded from the registry value
    ''' "MinTorchDist", default 0.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    ''' <summary>
    ''' Set at the start of each parse to the current culture's decimal separator character.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' When True, codes 31 and 37 mark and then delete the rapid moves made while the heads are
    ''' positioned; nothing in this module sets it.
    ''' </summary>
    Private DeleteRapidsInHeadpositioning = False
    ''' <summary>
    ''' Appended to the registry subkey name, so the settings are read from RegFolder &amp;
    ''' "\ESAB_ESSI2".
    ''' </summary>
    Private MyImportType As String = "2"

    ''' <summary>
    ''' Plate thickness limit: above it FindContourCutContorus leaves every Cut3 contour as parsed;
    ''' default 20, or the registry value "MaxCCThickness".
    ''' </summary>
    Private MaxCCThickness As Single = 20
    ''' <summary>
    ''' When True, codes 8 and 54 clear LowCC, so a speed-10 switch affects only the next contour;
    ''' registry value "ResetCC".
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True

    ''' <summary>
    ''' Entry point: does nothing without licence 89; otherwise it replaces the current CN file
    ''' contours with the file's contents and redraws them.
    ''' </summary>
    Public Sub ReadEsabEssi(Filename As String)
        Dim bb As Image

        Try

            ' Exit Sub leaves the whole method here, so without the licence even ZoomBest is
            ' skipped.
            If Not Licence.Licences(89) Then Exit Sub

            Call Utils.InitDecSep()

            ' Must run before parsing, because the parser reads CoordsAbsolute, MinTorchDist and
            ' ResetCCAfterContour.
            Call LoadSetting(-1)

            If File.Exists(Filename) Then
                Call GetContoursFromFile(Filename)
                ' Runs after the whole file is read, because it needs the final Thickness from a
                ' code 129 line and the finished Cut3 contours.
                FindContourCutContorus()

                OriFilename = Filename
                bb = Nothing
                RefreshDrawings(bb, True, True)
            End If
        Catch ex As Exception
            Reporting.ErrorReporting()

        End Try

        ' Outside the Try, so it also runs when the file does not exist or parsing failed.
        ZoomBest()

    End Sub

    ''' <summary>
    ''' Reads the file line by line, dispatching on the code in the first field. StopCut means a
    ''' contour is open at index ContourNo and takes geometry. StartPoint is the current position
    ''' and nc_lastpos0 the one before. ImportTypeStart marks a code 3 block, whose unknown lines
    ''' become comments. ImportTypeEnd marks a code 224 block, whose unknown lines become text.
    ''' </summary>
    Private Sub GetContoursFromFile(Filename As String)
        Dim DXFReader As System.IO.StreamReader = Nothing
        Try

            ' All contour collections are emptied first, so an import never merges with a previous
            ' drawing.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            If Not IniFileContours Is Nothing Then ReDim IniFileContours(0)

            DXFReader = New System.IO.StreamReader(Filename)
            Dim Line As String
            Dim ImportTypeText As String
            Dim ImportTypeCode As String
            Dim ImportTypeStart As Boolean
            Dim ImportTypeEnd As Boolean
            Dim LineNo As Integer
            Dim FoundLine() As String
            Dim StopCut As Boolean
            Dim Toolcode As Integer
            Dim ContourNo As Integer
            Dim StartPoint As System.Drawing.PointF
            Dim nc_lastpos0 As System.Drawing.PointF
            Dim center As System.Drawing.PointF
            Dim ToolType As ToolsType
            Dim KerfType As KerfType
            Dim FigLineWidth As Integer
            Dim MinCutDistTorches As Single
            Dim NcKerfOnNext As Boolean
            Dim LowCC As Boolean
            Dim ProcessLine As Boolean
            Dim NewLayerFound As Boolean
            Dim NcTextFs As Single
            Dim NcTextAngle As Single
            Dim CutStart As System.Drawing.PointF
            Dim CutEnd As System.Drawing.PointF
            Dim DelFlag As Integer
            Dim ContourColor As Color

            ' Every parse state starts fresh on each call, except CoordsAbsolute, which
            ' LoadSetting has just set.
            ImportTypeText = "3"
            ImportTypeCode = "#"
            ImportTypeStart = False
            ImportTypeEnd = False
            LineNo = 0
            ReDim FoundLine(0)
            StopCut = False
            Toolcode = 0
            ContourNo = -1
            StartPoint = New PointF(0, 0)
            nc_lastpos0 = New PointF(0, 0)
            center = New PointF(0, 0)
            ToolType = ToolsType.NoTool
            KerfType = KerfType.NoKerf
            FigLineWidth = 1
            MinCutDistTorches = 0
            NcKerfOnNext = False
            LowCC = False
            ProcessLine = True
            NewLayerFound = False
            Thickness = 0
            ' Font size 10 scaled by the Ini_FontScale percentage, for example 10 at 100 and 5 at
            ' 50, until a code 225 line changes it.
            NcTextFs = 10 * (Vars.Ini_FontScale / 100)
            NcTextAngle = 0
            CutStart = New PointF(0, 0)
            CutEnd = New PointF(0, 0)
            DelFlag = 0

            ' Formats 0.5 with the current culture and takes the second character, for example ","
            ' from "0,5".
            DecSeparator = Mid(0.5, 2, 1)

            ' At end of stream ReadLine returns Nothing, and Trim turns that into "", which ends
            ' the loop below.
            Line = Trim(DXFReader.ReadLine)

            ' Blank lines inside the file are read past, because the loop stops only on an empty
            ' line at end of stream.
            Do Until Line = "" AndAlso DXFReader.EndOfStream

                ' Uppercased before matching, so text collected by the Case Else branch is stored
                ' in upper case.
                Line = Trim(UCase(Line))

                If Not Line = "" Then

                    ' For example "7" gives {"7"}, and "+1000-500" gives {"", "+1000", "-500"}.
                    FoundLine = mySplit(Line)

                    ' An empty first field means the line started with a sign and holds
                    ' coordinates; any other first field is a command code.
                    If Not FoundLine(0) = "" Then

                        Select Case FoundLine(0)

                            ' Opens a contour if none is open, then records a machine stop at the
                            ' current position.
                            Case "0"
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    StopCut = True
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches

                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(ContourNo).ToolType = ToolType

                            ' Opens a contour with no tool; ImportTypeStart makes the following
                            ' unknown lines into comments until a code 4 line.
                            Case "3"    'Einbrennen Kreis?
                                ImportTypeStart = True
                                ImportTypeEnd = False
                                ContourNo = CNFileContours.addContour(Color.Aqua, ContourColor)
                                ToolType = ToolsType.NoTool
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                StopCut = True

                            ' The first 4 after a code 3 or code 224 block only clears that block
                            ' flag; any other 4 closes an open contour with Stop_Cut. Either way,
                            ' no contour stays open.
                            Case "4"
                                If ImportTypeStart Then
                                    ImportTypeStart = False
                                Else
                                    If ImportTypeEnd Then
                                        ImportTypeEnd = False
                                    Else
                                        If StopCut Then
                                            CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                            CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                            CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches

                                        End If
                                    End If
                                End If
                                StopCut = False

                            ' Opens a contour with no tool and no kerf, stamped with the current
                            ' DelFlag; unlike codes 7 and 9 it adds no Start_Cut.
                            Case "5"
                                ContourNo = CNFileContours.addContour(Color.Pink, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.NoTool
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                CNFileContours.Contours(ContourNo).DelFlag = DelFlag

                            ' Closes the contour without adding a Stop_Cut command.
                            Case "6"    'Figure end
                                StopCut = False

                            ' Opens a Cut1 contour with the current kerf and starts cutting at the
                            ' current position.
                            Case "7"    'Neue Figur - fahren
                                ContourNo = CNFileContours.addContour(Color.Orange, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.Cut1
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).Kerf = KerfType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)
                                ImportTypeEnd = False
                                ImportTypeStart = False

                            ' Closes the open contour with a Stop_Cut at the current position.
                            Case "8"    'Verfahren bis zum nächsten Befehl
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False
                                If ResetCCAfterContour Then LowCC = False 'CC gilt nur für nächste kontur

                            ' Same as code 7, but with tool Mark2.
                            Case "9"    'auf Laser fahren
                                ContourNo = CNFileContours.addContour(Color.Goldenrod, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.Mark2
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).Kerf = KerfType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)
                                ImportTypeEnd = False
                                ImportTypeStart = False

                            ' Like code 8, but LowCC is left as it is.
                            Case "10"    'Verfahren bis zum nächstenh Befehl
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False

                            ' Sets the kerf for later contours and, if a contour is open, for that
                            ' one too; DelFlag goes back to 0.
                            Case "29"    'Kerf Left

                                KerfType = KerfType.KerfLeft
                                DelFlag = 0
                                If StopCut Then CNFileContours.Contours(ContourNo).Kerf = KerfType

                            Case "30" 'Kerf Right
                                KerfType = KerfType.KerfRight
                                DelFlag = 0
                                If StopCut Then CNFileContours.Contours(ContourNo).Kerf = KerfType

                            ' Adds the length of the second field minus one, so "31+12" splits to
                            ' {"31", "+12"} and adds 2.
                            Case "31" 'Figurenliste Highlite Linienstärke
                                If FoundLine.Length = 2 Then FigLineWidth = FigLineWidth + (FoundLine(1).Length - 1)

                                If FoundLine.Length = 3 Then
                                    'figure count
                                Else
                                    If DeleteRapidsInHeadpositioning Then CNFileContours.ModDelFlag(1, 0)
                                    DelFlag = 0
                                End If
                            ' Closes any open contour and restarts the torch count and distance at
                            ' 0 for the following 31 and 37 lines. It saves the current and
                            ' previous positions and sets DelFlag 1, so code 5 contours opened
                            ' from here on are marked 1.
                            Case "32" 'Kopfstart
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False
                                FigLineWidth = 0
                                MinCutDistTorches = 0
                                CutStart.X = StartPoint.X
                                CutStart.Y = StartPoint.Y
                                CutEnd.X = nc_lastpos0.X
                                CutEnd.Y = nc_lastpos0.Y
                                DelFlag = 1

                            ' The distance is taken from the third field in tenths plus
                            ' MinTorchDist, for example "37+0-2500" gives 250 + MinTorchDist.
                            Case "37" 'Kopfposition
                                DelFlag = 0
                                If FoundLine.Length = 3 Then
                                    If IsNumeric(FoundLine(2)) Then 'Achtung, hier nicht mit Cutwidth multiplizieren!
                                        MinCutDistTorches = Math.Abs(CSng(FoundLine(2))) / 10 + MinTorchDist
                                    End If
                                End If

                                ' Deletes the contours marked 1 and restores the positions saved
                                ' at code 32, so the positioning moves do not shift the geometry
                                ' that follows.
                                If DeleteRapidsInHeadpositioning Then
                                    Call CNFileContours.DeleteMarkedContours(1)
                                    StartPoint.X = CutStart.X
                                    StartPoint.Y = CutStart.Y
                                    nc_lastpos0.X = CutEnd.X
                                    nc_lastpos0.Y = CutEnd.Y
                                End If
                            Case "38" 'Kerf none
                                KerfType = KerfType.NoKerf
                                DelFlag = 0
                                If StopCut Then CNFileContours.Contours(ContourNo).Kerf = KerfType

                            ' A value of 10 switches the open contour to Cut3 and sets LowCC; any
                            ' other value adds a Switch_Speed command whose text is the value, for
                            ' example "+50".
                            Case "39" 'Geschwindigkeit
                                DelFlag = 0
                                If FoundLine.Length > 1 Then
                                    If Not StopCut Then
                                        ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                        CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                        CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                    End If
                                    If IsNumeric(FoundLine(1)) Then
                                        ' A value that passes IsNumeric but is not a whole number
                                        ' makes Convert.ToInt16 throw; the outer Catch reports it
                                        ' and the rest of the file is not read.
                                        If Convert.ToInt16(FoundLine(1)) = 10 Then
                                            LowCC = True
                                            ToolType = ToolsType.Cut3
                                            CNFileContours.Contours(ContourNo).ContourColor = Color.LightBlue
                                            CNFileContours.Contours(ContourNo).ToolType = ToolType
                                        Else
                                            LowCC = False
                                            CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Switch_Speed, "", -1)
                                            CNFileContours.Contours(ContourNo).LastElement.Text = FoundLine(1)
                                        End If
                                    End If
                                End If
                            ' Adds a wait command with the value divided by 10, for example "+25"
                            ' gives 2.5, formatted with the current culture.
                            Case "41" 'Wartezeit
                                If FoundLine.Length > 1 Then
                                    If Not StopCut Then
                                        ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                        CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                        CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                    End If
                                    If IsNumeric(FoundLine(1)) Then
                                        CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Waittime, "", -1)
                                        CNFileContours.Contours(ContourNo).LastElement.Text = (CSng(FoundLine(1)) / 10).ToString
                                    End If
                                End If
                            ' Height-control codes open a contour if none is open, so the command
                            ' always has a contour to go into.
                            Case "45" 'Höhenregelung an
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_On, "", -1)

                            Case "46" 'Höhenregelung oben
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_Off, "", -1)

                            Case "47" 'Höhenregelscheider ohne Anhalten
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_On, "", -1)

                            Case "48" 'Höhenregelung unten
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_Off, "", -1)


                            ' Chooses Cut3 if code 58 turned kerf on or a speed-10 switch set
                            ' LowCC; otherwise it uses Cut2.
                            Case "53"    'Hilfsschnitt RKS
                                ContourNo = CNFileContours.addContour(Color.DarkBlue, ContourColor)
                                StopCut = True
                                If NcKerfOnNext Or LowCC Then       'will wohl auf Kreis schneiden
                                    ToolType = ToolsType.Cut3
                                    CNFileContours.Contours(ContourNo).ContourColor = Color.LightBlue
                                Else
                                    ToolType = ToolsType.Cut2
                                End If
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).Kerf = KerfType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)
                                ImportTypeEnd = False
                                ImportTypeStart = False

                            ' Same handling as code 8.
                            Case "54"    'Rückzug
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False
                                If ResetCCAfterContour Then LowCC = False 'CC gilt nur für nächste kontur

                            ' Only sets the flag that code 53 reads; it does not change KerfType.
                            Case "58" 'Kerf ein
                                NcKerfOnNext = True

                            Case "59" 'Kerf aus
                                NcKerfOnNext = False
                            Case "74"
                                '0-Kommando nur als Richtungswechsel
                            Case "76" 'Höhenregelung unten
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_On, "", -1)
                            Case "77" 'Höhenregelscheider ohne Anhalten
                                If Not StopCut Then
                                    ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                    CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                    CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                End If
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Heightcontrol_On, "", -1)
                            ' Changes how later coordinate lines are read, for the rest of this
                            ' file only.
                            Case "81" 'Positionieren absolut
                                CoordsAbsolute = True
                            Case "82" 'Positionieren relativ
                                CoordsAbsolute = False
                            Case "84" 'Inch
                                NewLayerFound = False
                            ' While this flag is set, coordinate fields 1 to 4 are multiplied by
                            ' 25.4 before use.
                            Case "85" 'Metr
                                NewLayerFound = True

                            ' Opens a Mark1 contour and starts it at the current position.
                            Case "110" 'Markieren 2
                                ContourNo = CNFileContours.addContour(Color.LimeGreen, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.Mark1
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)
                                ImportTypeEnd = False
                                ImportTypeStart = False
                            ' Closes the contour and clears LowCC whatever ResetCCAfterContour
                            ' says.
                            Case "111"    'Verfahren bis zum nächstenh Befehl
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False
                                LowCC = False

                            ' Tenths, so "+150" gives 15, which FindContourCutContorus compares
                            ' with MaxCCThickness and with the circle radii.
                            Case "129"    'Stahldicke einstellen
                                If FoundLine.Length > 1 Then
                                    If IsNumeric((FoundLine(1))) Then Thickness = CSng(FoundLine(1)) / 10
                                End If

                            ' Same handling as code 39.
                            Case "140" 'Geschwindigkeit
                                DelFlag = 0
                                If FoundLine.Length > 1 Then
                                    If Not StopCut Then
                                        ContourNo = CNFileContours.addContour(Color.Brown, ContourColor)
                                        CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                        CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches
                                    End If
                                    If IsNumeric(FoundLine(1)) Then
                                        If Convert.ToInt16(FoundLine(1)) = 10 Then 'Kreis
                                            LowCC = True
                                            ToolType = ToolsType.Cut3
                                            CNFileContours.Contours(ContourNo).ContourColor = Color.LightBlue
                                            CNFileContours.Contours(ContourNo).ToolType = ToolType
                                        Else
                                            LowCC = False
                                            CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Switch_Speed, "", -1)
                                            CNFileContours.Contours(ContourNo).LastElement.Text = FoundLine(1)
                                        End If
                                    End If
                                End If

                            ' Opens a Mark3 contour; the text and comment flags are left as they
                            ' are.
                            Case "205" 'auf Textmarke fahren
                                ContourNo = CNFileContours.addContour(Color.DarkGray, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.Mark3
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches

                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)

                            ' Closes the contour, resets the text angle to 0 and ends a code 224
                            ' text block.
                            Case "206" 'Verfahren bis zum nächsten Befehl
                                If StopCut Then CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Stop_Cut, "", -1)
                                StopCut = False
                                NcTextAngle = 0
                                ImportTypeEnd = False

                            ' Opens a Text1 contour; ImportTypeEnd makes the following unknown
                            ' lines into text until a code 4, 7, 9, 53, 110 or 206 line.
                            Case "224" 'Text setzen ohne Schnitterhöhung !
                                ContourNo = CNFileContours.addContour(Color.Black, ContourColor)
                                StopCut = True
                                ToolType = ToolsType.Text1
                                CNFileContours.Contours(ContourNo).ToolType = ToolType
                                CNFileContours.Contours(ContourNo).NbTorches = FigLineWidth
                                CNFileContours.Contours(ContourNo).DistTorches = MinCutDistTorches

                                ImportTypeEnd = True
                                CNFileContours.Contours(ContourNo).addCommand(StartPoint, CommandsType.Start_Cut, "", -1)

                            Case "225" 'Textgröße
                                If FoundLine.Length = 2 Then
                                    ' Scaled by the font-scale percentage, for example "+20" at 50
                                    ' gives 10.
                                    If IsNumeric((FoundLine(1))) Then NcTextFs = CSng(FoundLine(1)) * (Vars.Ini_FontScale / 100)
                                End If

                            Case "226" 'Textwinkel
                                If FoundLine.Length = 2 Then
                                    ' Hundredths, so "+9000" gives 90.
                                    If IsNumeric((FoundLine(1))) Then NcTextAngle = CSng(FoundLine(1)) / 100
                                End If

                            ' Unknown codes: in a text block the whole trimmed line is appended to
                            ' the last text element after a line break, or starts a new text at
                            ' the current position; in a code 3 block it becomes a comment;
                            ' otherwise the line is dropped.
                            Case Else

                                If StopCut And ImportTypeEnd Then
                                    If CNFileContours.Contours(ContourNo).ElementCount > 0 Then
                                        If CNFileContours.Contours(ContourNo).LastElement.Type = ElementType.Text Then
                                            With CNFileContours.Contours(ContourNo).LastElement
                                                ' The whole line is used rather than its split
                                                ' fields, so signs inside the text are kept.
                                                .Text = .Text & vbCrLf & Trim(Line)
                                            End With
                                        Else
                                            CNFileContours.Contours(ContourNo).addText(StartPoint, StartPoint, Trim(Line), NcTextFs, NcTextAngle, False, 0, 0, 0)
                                        End If
                                    Else
                                        CNFileContours.Contours(ContourNo).addText(StartPoint, StartPoint, Trim(Line), NcTextFs, NcTextAngle, False, 0, 0, 0)
                                    End If
                                Else
                                    If StopCut And ImportTypeStart Then
                                        If CNFileContours.Contours(ContourNo).ElementCount > 0 Then
                                            CNFileContours.Contours(ContourNo).addComment(Trim(Line))
                                        Else
                                            CNFileContours.Contours(ContourNo).addComment(Trim(Line))
                                        End If
                                    End If
                                End If
                        End Select
                    Else
                        ' Only fields 1 to 4 are converted: CInt rounds each field, and the loop
                        ' stops after index 4, so the direction field of an arc line stays "+" or
                        ' "-". For example "+10" becomes "254".
                        If NewLayerFound Then

                            For L As Integer = 1 To FoundLine.Length - 1
                                FoundLine(L) = (CInt(FoundLine(L)) * 25.4).ToString
                                If L >= 4 Then Exit For
                            Next
                        End If
                        ' The previous position is saved before the update; it is the start of the
                        ' next line or arc and the base for an arc's center offset.
                        nc_lastpos0.X = StartPoint.X
                        nc_lastpos0.Y = StartPoint.Y

                        ' Values are in tenths and Y is negated: in absolute mode "+1000-500"
                        ' gives (100, 50); in relative mode the same fields are added to the
                        ' previous position.
                        If FoundLine.Length >= 3 Then 'Koordinatenzeile
                            If CoordsAbsolute Then
                                StartPoint.X = CSng(FoundLine(1)) / 10
                                StartPoint.Y = -CSng(FoundLine(2)) / 10
                            Else
                                StartPoint.X = nc_lastpos0.X + CSng(FoundLine(1)) / 10
                                StartPoint.Y = nc_lastpos0.Y - CSng(FoundLine(2)) / 10
                            End If
                        End If

                        ' Three fields are a straight move; with no open contour it only moves the
                        ' position.
                        If FoundLine.Length = 3 Then
                            If StopCut Then
                                CNFileContours.Contours(ContourNo).addLine(nc_lastpos0, StartPoint, False, 0, 0, 0)
                            End If

                        ElseIf FoundLine.Length = 6 Then 'Kreis

                            If StopCut Then
                                'Calculate Middle Center Point, then circle radius
                                Dim circleradius As Single
                                center.X = nc_lastpos0.X + CSng(FoundLine(3)) / 10
                                center.Y = nc_lastpos0.Y - CSng(FoundLine(4)) / 10
                                circleradius = CalcDist(nc_lastpos0.X, nc_lastpos0.Y, center.X, center.Y)
                                ' A "+" direction makes the radius negative; for example, from
                                ' (0,0) with center offset "+100+0" the center is (10,0) and the
                                ' radius is -10.
                                If FoundLine(5) = "+" Or FoundLine(5) = "+0" Then circleradius = circleradius * -1

                                'Now add Circle to Contour
                                If IsEqualPoint(nc_lastpos0, StartPoint, 0.1) Then
                                    'circle with zero angle
                                    CNFileContours.Contours(ContourNo).addCircle(center, circleradius, StartPoint, False, 0, 0)
                                Else
                                    'add Arc, start and endangle at startpoint
                                    CNFileContours.Contours(ContourNo).AddArc3PtNC(nc_lastpos0, StartPoint, center, circleradius, False, 0, 0, 0, False)
                                End If

                            End If
                        End If
                    End If
                End If

                ' Read at the bottom so the loop test sees the next line before it is processed.
                Line = Trim(DXFReader.ReadLine)

            Loop

            DXFReader.Close()
            DXFReader.Dispose()

        Catch ex As Exception
            ' On any error the stream is closed and the contours read so far stay in
            ' CNFileContours.
            If DXFReader IsNot Nothing Then DXFReader.Close()
            Reporting.ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a new field at each "+" or "-", so any text before the first sign is field 0 and may
    ''' be empty. Fields are trimmed, and a bare sign becomes "+0" or "-0" so it can be parsed as a
    ''' number.
    ''' </summary>
    Private Function mySplit(Var As String) As String()


        ' An error is reported and execution resumes at the next statement, so a partial array can
        ' still be returned.
        On Error GoTo L0

        Dim outArr(0) As String
        outArr(0) = ""
        Dim AC As Integer = 0
        Dim P As Short
        For P = 1 To Len(Var)
            If Mid(Var, P, 1) = "+" Or Mid(Var, P, 1) = "-" Then
                AC = AC + 1
                ReDim Preserve outArr(AC)
                outArr(AC) = ""
            End If
            outArr(AC) += Mid(Var, P, 1)
        Next

        For P = 0 To outArr.Length - 1
            outArr(P) = Trim(outArr(P))
        Next

        ' Starts at 1, so field 0, the code, is never changed to "+0" or "-0".
        For P = 1 To outArr.Length - 1
            If outArr(P) = "+" Then
                outArr(P) = "+0"
            Else
                If outArr(P) = "-" Then
                    outArr(P) = "-0"
                End If
            End If

        Next
        mySplit = outArr
        Exit Function

L0:
        ErrorReporting()
        Resume Next

    End Function

    Private Sub AddText(Position As PointF,
                        Angle As Single,
                        Text As String
                        )

        If Not CAMView.Drawform.GetText = "" Then
            Call DrawingFunctions.AddText(
                                Text,
                                CAMView.Drawform.GetFontFamily,
                                CAMView.Drawform.GetFontStyle,
                                CAMView.Drawform.GetFontSize,
                                Position,
                                CAMView.Drawform.GetStringFormat,
                                False,
                                CAMView.Drawform.GetTextAngle,
                                CAMView.Drawform.DrawDepth, 0)
        End If

    End Sub

    Private Function GetFontFamily() As FontFamily
        Return CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' For each Cut3 contour it finds the largest-radius center with
    ''' GetMaxRadiusCenterpointInContour. If the plate thickness is within MaxCCThickness and that
    ''' radius is non-zero and no larger than the thickness, the contour's geometry is replaced by a
    ''' full circle. For example, at thickness 15 a radius of 8 is replaced; with no code 129 line
    ''' the thickness stays 0 and nothing is replaced.
    ''' </summary>
    Private Sub FindContourCutContorus()

        Dim result As aElement
        ' With Resume Next, an error in one contour is reported and processing goes on with the
        ' next statement.
        On Error GoTo L0

        For Cont As Integer = 0 To CNFileContours.ContoursCount - 1

            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(Cont).ToolType = ToolsType.Cut3 Then
                    result = GetMaxRadiusCenterpointInContour(CNFileContours.Contours(Cont))
                    ' Radius compared with Nothing is a compare with 0, so contours where no
                    ' radius was found are skipped.
                    If Not result.Radius = Nothing Then
                        If result.Radius <= Thickness Then
                            ' delLastElement is called with the element count before the circle is
                            ' added at the found center.
                            CNFileContours.Contours(Cont).delLastElement(CNFileContours.Contours(Cont).ElementCount)
                            CNFileContours.Contours(Cont).addCircle(result.Centerpoint, result.Radius, False, 0, 0)
                        End If
                    End If
                    result = Nothing
                End If
            End If

        Next

        Exit Sub

L0:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Loads the import settings from the current user's registry. When the subkey is missing,
    ''' every setting except CoordsAbsolute keeps its value from an earlier call or its initializer.
    ''' </summary>
    Private Sub LoadSetting(Optional aFunction As Integer = -1)

        Try
            Dim key As Microsoft.Win32.RegistryKey

            key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            If key Is Nothing Then Exit Sub

            ' The defaults passed to GetValue match the field initializers, so a key with missing
            ' values behaves like no key.
            MinTorchDist = key.GetValue("MinTorchDist", 0)
            MaxCCThickness = key.GetValue("MaxCCThickness", 20)
            CoordsAbsolute = key.GetValue("AbsoluteCoordinates", True)
            ResetCCAfterContour = key.GetValue("ResetCC", True)


            key.Close()
            key.Dispose()

        Catch ex As Exception
            Call Reporting.ErrorReporting()
        End Try

    End Sub

End Module
