' Reads a numeric-control text file of numbered codes and signed coordinate records into
' CNFileContours, then reworks those contours for display and cutting. ReadEsabEssi runs the steps
' in a fixed order. It loads the registry settings and tool groups, then GetContoursFromFile
' parses the file into contours. FindContourCutContorus turns small plasma full circles into Cut3
' contours, and FindDrillContours turns drill texts into drill contours and flags what they
' replace. Flagged contours are then deleted and height-control commands are added. The module
' fields carry the settings and the plate thickness read from the file, which the later steps use
' as limits.
Option Strict Off
Option Explicit On

Module EsabEssi8

    ''' <summary>
    ''' Decimal separator of the current culture, taken in GetContoursFromFile from the second
    ''' character of the text form of 0.5.
    ''' </summary>
    Private DecSeparator As Char
    ' coordinate system locator values
    Private ActCtr As Integer
    Private LastPos As New PointF
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1.0
    Private FixedWidth As Single = 0
    ''' <summary>
    ''' Plate thickness from code 129, divided by 100 (129+1000 gives 10). It is reset on each
    ''' import and used as the circle-conversion limit, as the drill depth when a drill text gives
    ''' depth 0, and as a floor for the height-control size.
    ''' </summary>
    Private Thickness As Single = 0
    ''' <summary>
    ''' Added to every torch distance read with code 37; it is loaded from the registry value
    ''' MinTorchDist.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    ''' <summary>
    ''' Appended to the registry key name, so the settings come from the subkey ending in
    ''' ESAB_ESSI8.
    ''' </summary>
    Private MyImportType As String = "8"
    Private MaxCCThickness As Single = 20.0        'maximale materialdicke bis zur einer schnittkorrektur eingesetzt wird
    Private CoordsAbsolute As Boolean = True
    Private ResetCCAfterContour As Boolean = True  'deaktiviert schnittbreitenkorrektur nach jeder geschlossenen kontur
    ''' <summary>
    ''' Declared without a type, so it holds an Object. When true, code 31 calls ModDelFlag(1, 0),
    ''' and code 37 deletes the contours flagged after code 32 and restores the position saved
    ''' there.
    ''' </summary>
    Private DeleteRapidsInHeadpositioning = False  'positionierfahrten am anfang der sequenz, die bei einem kopfwechsel einen rein linearen anteil haben, werden gelöscht
    Private CoordDivider As Single = 100.0         'koordinatenwerte werden hier in der einheit cm angegeben, also einfach durch einhundert dividieren
    Private NoHeightcontrolMinLength As Single = 10.0  'minimale konturlänge ab der höhenregelung aktiviert wird - kleiner 2x dicke -> NoHC-Cmd
    ''' <summary>
    ''' Read from the registry; ReadEsabEssi clears SortDrillsPartial when this is true, so complete
    ''' sorting wins over partial sorting.
    ''' </summary>
    Private SortDrillsComplete As Boolean = False
    Private SortDrillsPartial As Boolean = False
    Private DrillIndex As Integer = -1
    ''' <summary>
    ''' The four tool groups are filled by InitToolsLists and used only through Contains, to test
    ''' whether a contour's tool belongs to a group.
    ''' </summary>
    Private DrillTools As New List(Of ToolsType)
    Private TextTools As New List(Of ToolsType)
    Private CutTools As New List(Of ToolsType)
    Private MarkTools As New List(Of ToolsType)


    ''' <summary>
    ''' Entry point of the import. The licence check, settings, tool lists and sort options are
    ''' prepared before the file is read, and the file is only parsed when it exists. The
    ''' post-processing steps then run on CNFileContours in order, and the view is zoomed at the
    ''' end.
    ''' </summary>
    Public Sub ReadEsabEssi(ByVal Filename As String)
        Try


            ' A file without code 129 must not inherit the thickness of the previous import,
            ' because the conversion and height-control steps compare against it.
            Thickness = 0.0

            ' A failed licence check leaves by Exit Sub, so not even ZoomBest runs in that case.
            If Not Licences(98) Then Exit Sub

            InitDecSep()
            LoadSetting(-1)
            InitToolsLists()

            ' Both sort modes reach SortDrills; clearing the partial flag makes it skip the
            ' per-cut-section insertion branch.
            If SortDrillsComplete Then SortDrillsPartial = False

            If System.IO.File.Exists(Filename) Then

                'from here only CNC-File will be handled
                GetContoursFromFile(Filename)
                ' GetContoursFromFile handles its own exceptions, so these steps run on whatever
                ' was parsed before an error. FindDrillContours only sets DelFlag, so the
                ' DeleteMarkedContours call must come after it. Height control comes last so it
                ' sees the final contour list, including the Cut3 contours made here.
                FindContourCutContorus()
                FindDrillContours()
                CNFileContours.DeleteMarkedContours(1)
                AddHeightcontrolCommands()

                'remember the original file name
                OriFilename = Filename

                'now refresh drawings
                RefreshDrawings(Nothing, True, True)

            End If

        Catch ex As Exception
            ErrorReporting()

        End Try

        ' Outside the Try, so it runs after a reported error or a missing file as well.
        ZoomBest()


    End Sub

    ''' <summary>
    ''' Parses the file one line at a time. Each line is trimmed, upper-cased and cut by mySplit at
    ''' every sign. A line whose first field is non-empty is a code handled by the Select Case; a
    ''' line starting with a sign is a coordinate record that moves the position and, while a
    ''' contour is open, adds a line or arc to it.
    ''' </summary>
    Private Sub GetContoursFromFile(Filename As String)
        Dim DXFFile As System.IO.StreamReader = Nothing

        Try
            ' The import replaces all earlier contour lists, so every list is emptied before
            ' reading.
            AllContours.Clear()
            'clear contours - new file
            PunchContours.Clear() 'PunchContours are not used
            LaserContours.Clear()
            GravContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            If IniFileContours IsNot Nothing Then
                ' Shrinks the array to a single element instead of releasing it.
                ReDim IniFileContours(0)
            End If

            DXFFile = New System.IO.StreamReader(Filename)

            ' FKBegin marks a block opened by code 3, whose unknown lines become comments. EKBegin
            ' marks a text block opened by code 224, whose unknown lines become text elements.
            ' Code 4 closes either one.
            Dim FKBegin As Boolean = False
            Dim EKBegin As Boolean = False
            Dim SplitLine(0) As String
            ' True while ActContour is open to receive geometry and commands; coordinate records
            ' still move the position while it is false, but they add no elements.
            Dim SpeedOn As Boolean = False
            Dim ContourActive As Integer = 0
            Dim ActContour As Integer = -1

            Dim ActPos As New PointF(0.0, 0.0)
            ' This local hides the module field of the same name inside this method; it holds the
            ' start point of the current coordinate record.
            Dim LastPos As New PointF(0.0, 0.0)
            ' Arc centre, computed from the offsets in fields 3 and 4 of an arc record.
            Dim ActAuxPos As New PointF(0.0, 0.0)
            ' Tool, kerf and torch values live across contours and are copied onto each contour as
            ' it is created.
            Dim ActTool As ToolsType = ToolsType.NoTool
            Dim ActKerf As KerfType = KerfType.NoKerf
            Dim ActNbTorches As Integer = 1
            Dim DistTorches As Single = 0.0

            Dim EndPro As Boolean = False

            Dim CCActive As Boolean = False
            Dim InsideContour As Boolean = True

            ' Local, so each file starts in the unconverted unit. CoordsAbsolute is a module field
            ' and is reset by LoadSetting instead.
            Dim CoordsIn100mm As Boolean = False

            ' Default text height of 10, scaled by the percentage Ini_FontScale (Ini_FontScale 150
            ' gives 15).
            Dim ActTextCommentSize As Single = CSng(10.0 * (Ini_FontScale / 100.0))
            Dim ActTextAngle As Single = 0.0

            ' Code 32 saves the current and previous position here, and code 37 copies them back
            ' when the rapids in between are deleted.
            Dim AuxAbsolutePos As New PointF(0.0, 0.0)
            Dim AuxRelativePos As New PointF(0.0, 0.0)

            ' Given to contours opened by code 5. It is 1 from code 32 until a code that clears it
            ' (29, 30, 31, 37, 38, 39, 140), so only those contours carry the mark deleted by code
            ' 37.
            Dim ActDelFlag As Integer = 0
            ' Only the first code 37 after code 31 sets DistTorches; later ones keep that value
            ' until the next code 31.
            Dim TorchDistSet As Boolean = False

            ' Mid on the number 0.5 converts it to text with the current culture, so the second
            ' character is the culture's decimal separator.
            DecSeparator = Mid(0.5, 2, 1)

            Dim ActLine As String = ""

            While Not DXFFile.EndOfStream

                ActLine = Trim(DXFFile.ReadLine)
                ' Upper-casing also changes text content; ConvertTextToDrilling lowers the drill
                ' texts again before matching the tool letters.
                ActLine = Trim(UCase(ActLine))

                If Not ActLine = "" Then
                    ' A code line such as 53 gives a single field "53", while a coordinate line
                    ' such as +1000-500 gives "", "+1000", "-500".
                    SplitLine = mySplit(ActLine)

                    ' An empty first field means the line began with a sign, so it is handled as a
                    ' coordinate record in the Else branch below.
                    If Not SplitLine(0) = "" Then

                        Select Case SplitLine(0)
                            ' Adds a Machine_Stop at the current position, opening a new contour
                            ' first when none is open, and stamps the current tool on that
                            ' contour.
                            Case "0"
                                If SpeedOn = False Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    SpeedOn = True
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Machine_Stop, "", -1)
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                             
                            ' Opens an Aqua contour with no tool; until code 4, unknown lines are
                            ' stored as comments on it by the Case Else.
                            Case "3"
                                ' von schnittkontur einlesen
                                FKBegin = True
                                EKBegin = False
                                ActContour = CNFileContours.addContour(Color.Aqua, Nothing)
                                ActTool = ToolsType.NoTool
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                SpeedOn = True

                            ' When a code 3 or code 224 block is open, this only closes the block
                            ' and adds no Stop_Cut. Otherwise an open contour gets Stop_Cut and
                            ' the current torch values. In every case the contour is closed for
                            ' further geometry.
                            Case "4"
                                ' unterprog beenden
                                If FKBegin Then
                                    FKBegin = False
                                ElseIf EKBegin Then
                                    EKBegin = False
                                ElseIf SpeedOn Then
                                    CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                SpeedOn = False

                            ' Contours from code 5 always get no tool and no kerf, and take
                            ' ActDelFlag; that flag is what lets code 37 remove them.
                            Case "5" ' gcode
                                ActContour = CNFileContours.addContour(Color.Pink, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.NoTool
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).DelFlag = ActDelFlag

                            ' Closes the open contour without adding a Stop_Cut.
                            Case "6"
                                SpeedOn = False

                            ' Codes 7, 9, 53, 110, 205 and 224 each open a new contour with a
                            ' fixed tool and colour and a Start_Cut at the current position; 110,
                            ' 205 and 224 do not copy the current kerf. The matching closing codes
                            ' 8, 10, 54, 111 and 206 add Stop_Cut only while a contour is open.
                            Case "7"
                                ' laserkontur
                                ActContour = CNFileContours.addContour(Color.Orange, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Cut1
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).Kerf = ActKerf
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)
                                EKBegin = False
                                FKBegin = False

                            Case "8"
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False
                                ' Codes 8 and 54 also clear CCActive when ResetCCAfterContour is
                                ' set.
                                If ResetCCAfterContour Then CCActive = False


                            Case "9"
                                ActContour = CNFileContours.addContour(Color.Goldenrod, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Mark2
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).Kerf = ActKerf
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)
                                EKBegin = False
                                FKBegin = False

                            Case "10"
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False

                            ' Codes 29, 30 and 38 set the kerf for contours opened later and apply
                            ' it at once to a contour that is already open.
                            Case "29"
                                ActKerf = KerfType.KerfLeft
                                ActDelFlag = 0
                                If SpeedOn Then CNFileContours.Contours(ActContour).Kerf = ActKerf

                            Case "30"
                                ActKerf = KerfType.KerfRight
                                ActDelFlag = 0
                                If SpeedOn Then CNFileContours.Contours(ActContour).Kerf = ActKerf

                            ' With one value field, the field length minus its sign is added to
                            ' the torch count: 31+123 gives a field "+123" of length 4, so three
                            ' torches are added. With two value fields, nothing below is run
                            ' except clearing TorchDistSet.
                            Case "31"
                                'lightmessage
                                If SplitLine.Length = 2 Then ActNbTorches += SplitLine(1).Length - 1
                                If SplitLine.Length = 3 Then
                                    '"05989 laser touch mess recovery
                                Else
                                    If DeleteRapidsInHeadpositioning Then
                                        CNFileContours.ModDelFlag(1, 0)
                                    End If
                                    ActDelFlag = 0
                                End If
                                TorchDistSet = False

                            ' Closes the open contour, zeroes the torch values and saves both
                            ' positions. Setting ActDelFlag to 1 marks every code 5 contour until
                            ' the next clearing code, so code 37 can remove them.
                            Case "32"
                                'end touch
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False
                                ActNbTorches = 0
                                DistTorches = 0.0
                                AuxAbsolutePos.X = ActPos.X
                                AuxAbsolutePos.Y = ActPos.Y
                                AuxRelativePos.X = LastPos.X
                                AuxRelativePos.Y = LastPos.Y
                                ActDelFlag = 1
                                
                            ' The second value field, divided by 100, plus MinTorchDist gives the
                            ' torch distance: 37+0+5000 gives 50 + MinTorchDist. Its sign is
                            ' ignored.
                            Case "37"
                                'layer mark position
                                ActDelFlag = 0
                                If Not TorchDistSet Then
                                    If SplitLine.Length = 3 Then
                                        If IsNumeric(SplitLine(2)) Then
                                            DistTorches = Math.Abs(CSng(SplitLine(2))) / 100 + MinTorchDist
                                            TorchDistSet = True
                                        End If
                                    End If
                                End If
                                If DeleteRapidsInHeadpositioning Then
                                    CNFileContours.DeleteMarkedContours(1)
                                    ActPos.X = AuxAbsolutePos.X
                                    ActPos.Y = AuxAbsolutePos.Y
                                    LastPos.X = AuxRelativePos.X
                                    LastPos.Y = AuxRelativePos.Y
                                End If


                            Case "38"
                                ActKerf = KerfType.NoKerf
                                ActDelFlag = 0
                                If SpeedOn Then CNFileContours.Contours(ActContour).Kerf = ActKerf

                            ' Codes 39 and 140 add Switch_Speed carrying the raw value text. When
                            ' no contour is open, a Brown contour is created but SpeedOn stays
                            ' false, so the next such command with no open contour gets another
                            ' new contour.
                            Case "39"
                                'speed
                                ActDelFlag = 0
                                If SplitLine.Length > 1 Then
                                    If Not SpeedOn Then
                                        ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                    End If
                                    If IsNumeric(SplitLine(1)) Then
                                        CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Switch_Speed, "", -1)
                                        CNFileContours.Contours(ActContour).LastElement.Text = SplitLine(1)
                                    End If
                                End If

                            ' Adds Waittime with the value divided by 10 as text (41+25 gives
                            ' "2.5", formatted with the current culture).
                            Case "41"
                                'verweildauer
                                If SplitLine.Length > 1 Then
                                    If Not SpeedOn Then
                                        ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                    End If
                                    If IsNumeric(SplitLine(1)) Then
                                        CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Waittime, "", -1)
                                        CNFileContours.Contours(ActContour).LastElement.Text = (CSng(SplitLine(1)) / 10).ToString
                                    End If
                                End If

                            ' Codes 45, 47, 76 and 77 add Heightcontrol_On, and codes 46 and 48
                            ' add Heightcontrol_Off. Each opens a Brown contour first when none is
                            ' open.
                            Case "45"
                                'pm = autofocus nur pausieren
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_On, "", -1)

                            Case "46"
                                'nofocu = focus ein
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_Off, "", -1)

                            Case "47"
                                'focu
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_On, "", -1)

                            Case "48"
                                ' focu
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_Off, "", -1)

                            Case "53"
                                'plasmakontur
                                ActContour = CNFileContours.addContour(Color.DarkBlue, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Cut2
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).Kerf = ActKerf
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)
                                EKBegin = False
                                FKBegin = False

                            Case "54"
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False
                                If ResetCCAfterContour Then CCActive = False

                            ' Listed so that these codes do nothing instead of reaching the Case
                            ' Else, where they would become text or comments inside a block.
                            Case "58", "59", "74"
                                'cc removal and reversal
                                'cc active und werte

                            Case "76"
                                'pn - autofocus pausieren
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_On, "", -1)

                            Case "77"
                                'pz - autofocus weiterführen
                                If Not SpeedOn Then
                                    ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                    CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                    CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                End If
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Heightcontrol_On, "", -1)

                            ' The mode holds until the next code 81 or 82 and only affects
                            ' coordinate records that come after it.
                            Case "81"
                                ' abs
                                CoordsAbsolute = True

                            Case "82"
                                ' rel
                                CoordsAbsolute = False

                            ' Code 85 makes the coordinate records below scale their first four
                            ' value fields by 25.4 before the division by CoordDivider.
                            Case "84"
                                'xy system
                                CoordsIn100mm = False

                            Case "85"
                                'xy system
                                CoordsIn100mm = True

                            Case "110"
                                'marks cutting
                                ActContour = CNFileContours.addContour(Color.LimeGreen, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Mark1
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)
                                EKBegin = False
                                FKBegin = False

                            Case "111"
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False

                            ' Value is divided by 100, the same scale as coordinates (129+1500
                            ' gives 15).
                            Case "129"
                                'thickness
                                If SplitLine.Length > 1 Then
                                    If IsNumeric(SplitLine(1)) Then
                                        Thickness = CSng(SplitLine(1)) / 100
                                    End If
                                End If

                            Case "140"
                                'Powerschaltbefehl
                                ActDelFlag = 0
                                If SplitLine.Length > 1 Then
                                    If Not SpeedOn Then
                                        ActContour = CNFileContours.addContour(Color.Brown, Nothing)
                                        CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                        CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                    End If
                                    If IsNumeric(SplitLine(1)) Then
                                        CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Switch_Speed, "", -1)
                                        CNFileContours.Contours(ActContour).LastElement.Text = SplitLine(1)
                                    End If
                                End If

                            Case "205"
                                'marks klein
                                ActContour = CNFileContours.addContour(Color.DarkGray, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Mark3
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)

                            Case "206"
                                'marks klein
                                If SpeedOn Then CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Stop_Cut, "", -1)
                                SpeedOn = False
                                ActTextAngle = 0.0
                                EKBegin = False

                            ' Opens a Black Text1 contour and sets EKBegin, so following unknown
                            ' lines become its text until code 4 or 206.
                            Case "224"
                                'text begin
                                ActContour = CNFileContours.addContour(Color.Black, Nothing)
                                SpeedOn = True
                                ActTool = ToolsType.Text1
                                CNFileContours.Contours(ActContour).ToolType = ActTool
                                CNFileContours.Contours(ActContour).NbTorches = ActNbTorches
                                CNFileContours.Contours(ActContour).DistTorches = DistTorches
                                EKBegin = True
                                CNFileContours.Contours(ActContour).addCommand(ActPos, CommandsType.Start_Cut, "", -1)

                            ' Size is the value scaled by Ini_FontScale percent (225+50 with
                            ' Ini_FontScale 100 gives 50); it applies to text elements added
                            ' later.
                            Case "225"
                                'text size
                                If SplitLine.Length = 2 Then
                                    If IsNumeric(SplitLine(1)) Then
                                        ActTextCommentSize = CSng(CSng(SplitLine(1)) * (Ini_FontScale / 100.0))
                                    End If
                                End If

                            ' Angle is the value divided by 100 (226+9000 gives 90); code 206
                            ' resets it to 0.
                            Case "226"
                                'angle
                                If SplitLine.Length = 2 Then
                                    If IsNumeric(SplitLine(1)) Then
                                        ActTextAngle = CSng(SplitLine(1)) / 100
                                    End If
                                End If

                            ' Any unknown code line inside a text block is appended on a new line
                            ' to the last element when that element is text, or it starts a new
                            ' text element at the current position. Inside a code 3 block the line
                            ' is stored as a comment. Outside both blocks the line is dropped.
                            Case Else
                                If SpeedOn And EKBegin Then

                                    If CNFileContours.Contours(ActContour).ElementCount > 0 Then

                                        If CNFileContours.Contours(ActContour).LastElement.Type = ElementType.Text Then
                                            CNFileContours.Contours(ActContour).LastElement.Text &= vbNewLine & Trim(ActLine)
                                        Else
                                            CNFileContours.Contours(ActContour).addText(ActPos, ActPos, Trim(ActLine), ActTextCommentSize, ActTextAngle, False, 0, 0, 0)
                                        End If

                                    Else
                                        CNFileContours.Contours(ActContour).addText(ActPos, ActPos, Trim(ActLine), ActTextCommentSize, ActTextAngle, False, 0, 0, 0)
                                    End If
                                ElseIf SpeedOn And FKBegin Then
                                    If CNFileContours.Contours(ActContour).ElementCount > 0 Then
                                        CNFileContours.Contours(ActContour).addComment(Trim(ActLine))
                                    Else
                                        CNFileContours.Contours(ActContour).addComment(Trim(ActLine))
                                    End If

                                End If

                        End Select

                    Else

                        ' Fields 1 to 4 are converted in place; field 5, the arc direction, is
                        ' left as it is. Example: +1000 becomes "25400", and after the division by
                        ' 100 below that gives 254.
                        If CoordsIn100mm Then
                            ' values in 1/10 inch
                            For i = 1 To SplitLine.Length - 1
                                SplitLine(i) = (CInt(SplitLine(i)) * 25.4).ToString
                                If i >= 4 Then Exit For
                            Next
                        End If

                        ' The old position is saved before it changes, so it becomes the start of
                        ' the line or arc and the base for relative moves.
                        LastPos.X = ActPos.X
                        LastPos.Y = ActPos.Y

                        ' The value fields are divided by CoordDivider and Y is negated. Absolute
                        ' +1000-500 gives (10, 5). The same record in relative mode adds (10, 5)
                        ' to the previous position. Records with fewer than two values leave the
                        ' position unchanged.
                        If SplitLine.Length >= 3 Then
                            If CoordsAbsolute Then
                                ActPos.X = CSng(SplitLine(1)) / CoordDivider
                                ActPos.Y = 0 - (CSng(SplitLine(2)) / CoordDivider)

                            Else
                                ActPos.X = LastPos.X + (CSng(SplitLine(1)) / CoordDivider)
                                ActPos.Y = LastPos.Y - (CSng(SplitLine(2)) / CoordDivider)

                            End If
                        End If

                        ' Two values make a line, and four offsets plus a direction make an arc.
                        ' Records of other lengths may move the position but add no element.
                        If SplitLine.Length = 3 Then
                            ' gradlinie
                            If SpeedOn Then CNFileContours.Contours(ActContour).addLine(LastPos, ActPos, False, 0, 0, 0)

                        ElseIf SplitLine.Length = 6 Then
                            ' kreisbogen
                            If SpeedOn Then
                                ' Centre offsets are relative to the arc start and use the same Y
                                ' negation as the end point.
                                ActAuxPos.X = LastPos.X + CSng(SplitLine(3)) / CoordDivider
                                ActAuxPos.Y = LastPos.Y - (CSng(SplitLine(4)) / CoordDivider)
                                Dim Radius As Single = CalcDist(LastPos.X, LastPos.Y, ActAuxPos.X, ActAuxPos.Y)
                                ' mySplit turns a lone sign into "+0" or "-0", so both forms are
                                ' checked. A plus direction is stored as a negative radius, which
                                ' is why FindContourCutContorus takes the absolute radius.
                                If SplitLine(5) = "+" Or SplitLine(5) = "+0" Then
                                    Radius *= -1
                                End If


                                ' Start and end within 0.1 of each other count as a full circle
                                ' around ActAuxPos rather than an arc.
                                If IsEqualPoint(LastPos, ActPos, 0.1) Then
                                    ' is a full circle
                                    CNFileContours.Contours(ActContour).addCircle(ActAuxPos, Radius, ActPos, False, 0, 0)
                                Else
                                    CNFileContours.Contours(ActContour).AddArc3PtNC(LastPos,
                                                                                    ActPos, ActAuxPos, Radius, False, 0, 0, 0, False)
                                End If

                            End If

                        End If
                    End If
                End If
            End While

            DXFFile.Close()
            DXFFile.Dispose()

        Catch ex As Exception
            ' Contours parsed before the error stay in CNFileContours; only the reader is released
            ' before the error is reported.
            If DXFFile IsNot Nothing Then DXFFile.Dispose()
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Splits a line before every "+" or "-", so each sign starts a new field and anything before
    ''' the first sign is field 0. Every field is trimmed, and a field of a lone sign becomes "+0"
    ''' or "-0". Example: "53" gives one field, and "+100-20+" gives "", "+100", "-20", "+0".
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()
        On Error GoTo L0
        Dim SplitVar(0) As String
        SplitVar(0) = ""
        Dim ZählV As Integer
        Dim SpaceZ As Short
        ZählV = 0
        ' Positions are 1-based for Mid and the loop counter is a Short, so the length is
        ' converted with CShort.
        For SpaceZ = 1 To CShort(Len(Var))
            If Mid(Var, SpaceZ, 1) = "+" Or Mid(Var, SpaceZ, 1) = "-" Then
                ZählV += 1
                ReDim Preserve SplitVar(ZählV)
                SplitVar(ZählV) = ""
            End If
            SplitVar(ZählV) &= Mid(Var, SpaceZ, 1)
        Next
        For SpaceZ = 0 To CShort(SplitVar.Length - 1)
            SplitVar(SpaceZ) = Trim(SplitVar(SpaceZ))
        Next
        ' Field 0 is skipped because it is the code or an empty prefix, never a lone sign value.
        For SpaceZ = 1 To CShort(SplitVar.Length - 1)
            If SplitVar(SpaceZ) = "+" Then
                SplitVar(SpaceZ) = "+0"
            ElseIf SplitVar(SpaceZ) = "-" Then
                SplitVar(SpaceZ) = "-0"
            End If
        Next
        mySplit = SplitVar
        Exit Function
' An error is reported and execution resumes at the next statement, so a partly built array can
' still be returned.
L0:     ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Adds text only when the draw form holds text; font, style, size, format, angle and depth
    ''' come from the draw form, and Text and Position from the caller.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)

        If CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, CAMView.Drawform.GetFontFamily, CAMView.Drawform.GetFontStyle, CAMView.Drawform.GetFontSize, Position, CAMView.Drawform.GetStringFormat, False, CAMView.Drawform.GetTextAngle, CAMView.Drawform.DrawDepth, 0)
        End If

    End Sub

    Private Function GetFontFamily() As FontFamily
        GetFontFamily = CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' For each Cut2 contour, when the plate is no thicker than MaxCCThickness, a full circle
    ''' reported by ContainsFullCircle through MatElement is checked. A circle whose radius is not
    ''' zero and is no larger than the thickness turns the contour into Cut3. Example: thickness 10
    ''' converts a circle of radius 4 but keeps one of radius 12.
    ''' </summary>
    Private Sub FindContourCutContorus()
        Dim ActContour As Integer
        Dim MatElement As aElement
        On Error GoTo L0
        For ActContour = 0 To (CNFileContours.ContoursCount - 1)
            '   minimal oder maximale dicke überprüfen
            If Thickness <= MaxCCThickness Then
                If CNFileContours.Contours(ActContour).ToolType = ToolsType.Cut2 Then
                    MatElement = New aElement
                    If ContainsFullCircle(CNFileContours.Contours(ActContour), MatElement) Then
                        ' Arc radii carry the direction as their sign, so the absolute value is
                        ' compared.
                        MatElement.Radius = Math.Abs(MatElement.Radius)
                        If MatElement.Radius <> 0.0 Then
                            If MatElement.Radius <= Thickness Then
                                ' er wird eine schnittkreiskontur detektiert
                                'que gelöschtt  (nur mittelpunkt, da es sich um einen einstich gehalten)
                                CNFileContours.Contours(ActContour).delLastElement(CNFileContours.Contours(ActContour).ElementCount)
                                CNFileContours.Contours(ActContour).addCircle(MatElement.Centerpoint, MatElement.Radius, False, 0, 0)
                                CNFileContours.Contours(ActContour).ToolType = ToolsType.Cut3
                                CNFileContours.Contours(ActContour).ContourColor = Color.LightBlue
                            End If
                        End If
                        MatElement = Nothing
                    End If
                End If
            End If
        Next
        Exit Sub
L0:     ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends to the module lists without clearing them, so a second import adds each tool again;
    ''' this does not change the Contains checks.
    ''' </summary>
    Private Sub InitToolsLists()

        TextTools.Add(ToolsType.Text1)
        TextTools.Add(ToolsType.Text2)
        TextTools.Add(ToolsType.Text3)
        TextTools.Add(ToolsType.Text4)
        TextTools.Add(ToolsType.Text5)

        DrillTools.Add(ToolsType.Drill1)
        DrillTools.Add(ToolsType.Drill2)
        DrillTools.Add(ToolsType.Drill3)
        DrillTools.Add(ToolsType.Drill4)
        DrillTools.Add(ToolsType.Drill5)

        CutTools.Add(ToolsType.Cut1)
        CutTools.Add(ToolsType.Cut2)
        CutTools.Add(ToolsType.Cut3)
        CutTools.Add(ToolsType.Cut4)
        CutTools.Add(ToolsType.Cut5)
        CutTools.Add(ToolsType.Cut6)
        CutTools.Add(ToolsType.Cut7)
        CutTools.Add(ToolsType.Cut8)
        CutTools.Add(ToolsType.Cut9)

        MarkTools.Add(ToolsType.Mark1)
        MarkTools.Add(ToolsType.Mark2)
        MarkTools.Add(ToolsType.Mark3)
        MarkTools.Add(ToolsType.Mark4)
        MarkTools.Add(ToolsType.Mark5)

    End Sub

    ''' <summary>
    ''' Scans every text contour for drill texts. Each one found is flagged for deletion, the rapid
    ''' before it is flagged too, and its drills are inserted as new contours right after it.
    ''' Optional sorting then regroups all drill contours by type.
    ''' </summary>
    Private Sub FindDrillContours()
        On Error GoTo L0

        Dim ActContour As Integer
        Dim TextElementIndex As New List(Of Integer)

        ' reset the delete flag on all contours
        For ActContour = 0 To (CNFileContours.ContoursCount - 1)
            ' Clears every flag, including ones set while parsing, so from here on DelFlag 1 only
            ' marks what this step and SortDrills want removed.
            CNFileContours.Contours(ActContour).DelFlag = 0
        Next

        ' search backwards, since found drill contours will be inserted after the current contour
        For ActContour = (CNFileContours.ContoursCount - 1) To 0 Step -1
            If TextTools.Contains(CNFileContours.Contours(ActContour).ToolType) Then
                ' ContainsDrillText fills TextElementIndex with the indices of the drill text
                ' elements; the list is cleared after use so indices do not carry over to the next
                ' contour.
                If ContainsDrillText(CNFileContours.Contours(ActContour), TextElementIndex) Then
                    CNFileContours.Contours(ActContour).DelFlag = 1
                    DeleteRapidBeforeDrilling(ActContour)
                    ConvertTextToDrilling(ActContour, TextElementIndex)
                    TextElementIndex.Clear()
                End If
            End If
        Next

        ' Runs after all texts are converted, so it sees every drill contour created above.
        If SortDrillsComplete Or SortDrillsPartial Then
            SortDrills()
        End If


        Exit Sub
L0:     ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Flags the contour directly before the text contour when it has no tool and consists of one
    ''' line, so that single move is deleted with the text. Index 0 has no predecessor and is
    ''' skipped.
    ''' </summary>
    Private Sub DeleteRapidBeforeDrilling(ByVal actContour As Integer)
        Dim ActElement As aElement

        On Error GoTo L0

        If actContour > 0 Then
            If CNFileContours.Contours(actContour - 1).ToolType = ToolsType.NoTool Then
                If CNFileContours.Contours(actContour - 1).ElementCount = 1 Then
                    ' let's check if the one-element contour is a line
                    ActElement = CNFileContours.Contours(actContour - 1).FirstElement
                    If ActElement.Type = ElementType.Line Then
                        ' this is a line - it should be rapid - delete it
                        CNFileContours.Contours(actContour - 1).DelFlag = 1
                    End If
                End If
            End If
        End If

        Exit Sub
L0:     ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Each drill text has the form {name-depth|name-depth|...}. A part containing "-" with a
    ''' numeric depth makes one new contour holding a single drill at the text's start point; other
    ''' parts are skipped. The first letter of the name picks the tool, radius and colour.
    ''' </summary>
    Private Sub ConvertTextToDrilling(ByVal actContour As Integer, ByVal DrillElements As List(Of Integer))

        Dim En As Integer = 0
        Dim Inserted As Boolean = False
        Dim ActTextLine As String
        Dim TextArray As List(Of String)
        Dim ArrayLine As String
        Dim ActLineIndex As Integer
        Dim SplitDrill As List(Of String)

        Try

            ' index here based on index offset because we're inserting elements also.
            ' one text element will be replaced with several commands (deleted, included in Drill-contour,
            ' one contour for every text element)
            For Each ActLineIndex In DrillElements
                ' Drill data from actline
                ActTextLine = CNFileContours.Contours(actContour).Elements(ActLineIndex).Text
                ' Everything before "{" is cut off; a text without "{" makes Substring throw,
                ' which lands in the Catch and ends conversion for this contour.
                ActTextLine = ActTextLine.Substring(ActTextLine.IndexOf("{"))
                ActTextLine = ActTextLine.Replace("{", "").Replace("}", "")
                TextArray = ActTextLine.Split("|").ToList

                For Each ArrayLine In TextArray
                    ' Lines were upper-cased when read, so lowering is needed for the b, s and g
                    ' cases below.
                    ArrayLine = ArrayLine.Trim.ToLower
                    Inserted = False

                    If ArrayLine.Contains("-") Then
                        ' so du bist ein richtiger bohrer
                        SplitDrill = ArrayLine.Split("-").ToList
                        ' Drill parts whose depth is not numeric come back from getSVal as the
                        ' fallback -999999 and make no contour.
                        If Not getSVal(SplitDrill(1), -999999) = -999999 Then
                            ' erzeuge kontur nur, wenn tiefenangabe vorhanden
                            En += 1
                            CNFileContours.Contours(actContour).DelFlag = 1
                            ' En counts only accepted drills, so the new contours land at
                            ' actContour+1, +2 and so on in text order. The text contour stays at
                            ' actContour, so its element indices remain valid.
                            CNFileContours.Insertcontour(CNFileContours.Contours(actContour), actContour + En)
                            CNFileContours.Contours(actContour + En).Clear()
                            CNFileContours.Contours(actContour + En).addDrill(CNFileContours.Contours(actContour).Elements(ActLineIndex).Startpoint,
                                                                         SplitDrill(0).Substring(1), getSVal(SplitDrill(1), -999999), 0.0, -1)
                            CNFileContours.Contours(actContour + En).LastElement.Depth = getSVal(SplitDrill(1), -999999)
                            ' Depth 0 is replaced by the plate thickness (thickness 10 with
                            ' "b10-0" gives depth 10).
                            If CNFileContours.Contours(actContour + En).LastElement.Depth = 0.0 Then
                                ' nur direktes bohren - parameter darf nicht null sein (sonst default)
                                CNFileContours.Contours(actContour + En).LastElement.Depth = Thickness
                            End If

                            ' "b10-5" gives Drill1 with name "10", depth 5 and radius 3. Letters
                            ' other than b, s and g leave tool, radius and colour as inserted.
                            Select Case SplitDrill(0).Substring(0, 1)
                                Case "b"
                                    ' brenner (thermisch)
                                    CNFileContours.Contours(actContour + En).ToolType = ToolsType.Drill1
                                    CNFileContours.Contours(actContour + En).LastElement.Radius = 3.0
                                    CNFileContours.Contours(actContour + En).ContourColor = Color.BlueViolet

                                Case "s"
                                    ' spitze (zum punktieren)
                                    CNFileContours.Contours(actContour + En).ToolType = ToolsType.Drill2
                                    CNFileContours.Contours(actContour + En).LastElement.Radius = 4.0
                                    CNFileContours.Contours(actContour + En).ContourColor = Color.Violet

                                Case "g"
                                    ' genau oder gewinde
                                    CNFileContours.Contours(actContour + En).ToolType = ToolsType.Drill3
                                    CNFileContours.Contours(actContour + En).LastElement.Radius = 5.0
                                    CNFileContours.Contours(actContour + En).ContourColor = Color.PaleVioletRed

                            End Select

                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Collects the elements of all drill contours into five buckets by type, flagging the
    ''' originals for deletion, and inserts one sorted contour per non-empty bucket. Complete mode
    ''' inserts everything once, at the lowest drill index seen. Partial mode also inserts and
    ''' empties the buckets whenever the backward scan reaches a cut contour, so each run of drills
    ''' stays just after the cut contour before it.
    ''' </summary>
    Private Sub SortDrills()
        On Error GoTo L2

        Dim MinStartIndex As Integer = 1
        Dim ActContour As Integer
        Dim DrillContours As New theContours(Color.Plum, ContoursType.NcFileContour, False)
        Dim Dummy As Color
        Dim ActElement As aElement
        Dim liType As Integer

        DrillContours.Clear()
        ' Buckets 0 to 4 are created in the order Drill1 to Drill5, matching liType below.
        DrillContours.addContour(Dummy, Dummy)
        DrillContours.LastContour.ToolType = ToolsType.Drill1
        DrillContours.addContour(Dummy, Dummy)
        DrillContours.LastContour.ToolType = ToolsType.Drill2
        DrillContours.addContour(Dummy, Dummy)
        DrillContours.LastContour.ToolType = ToolsType.Drill3
        DrillContours.addContour(Dummy, Dummy)
        DrillContours.LastContour.ToolType = ToolsType.Drill4
        DrillContours.addContour(Dummy, Dummy)
        DrillContours.LastContour.ToolType = ToolsType.Drill5

        For ActContour = (CNFileContours.ContoursCount - 1) To 0 Step -1

            If DrillTools.Contains(CNFileContours.Contours(ActContour).ToolType) Then
                ' Scanning backwards, the last drill contour assigned here is the lowest-indexed
                ' one of the current group, so that is where the sorted contours go.
                MinStartIndex = ActContour

                Select Case CNFileContours.Contours(ActContour).ToolType
                    Case ToolsType.Drill1
                        liType = 0
                    Case ToolsType.Drill2
                        liType = 1
                    Case ToolsType.Drill3
                        liType = 2
                    Case ToolsType.Drill4
                        liType = 3
                    Case ToolsType.Drill5
                        liType = 4
                End Select

                For Each ActElement In CNFileContours.Contours(ActContour).Elements
                    DrillContours.Contours(liType).InsertElement(ActElement, -1)
                Next

                ' Only flagged here; the contour is removed by the DeleteMarkedContours call in
                ' ReadEsabEssi.
                CNFileContours.Contours(ActContour).DelFlag = 1

            ElseIf SortDrillsPartial Then

                ' Because the scan runs backwards, a cut contour found here comes before the drill
                ' group just collected in file order.
                If CutTools.Contains(CNFileContours.Contours(ActContour).ToolType) Then
                    ' this is a cut-command after drilling section - insert sorted drillings before this tool
                    If MinStartIndex >= 0 Then
                        SortAndInsertDrills(DrillContours, MinStartIndex)

                        ' clear every element in drillcontours
                        DrillContours.Contours(0).Elements.Clear()
                        DrillContours.Contours(1).Elements.Clear()
                        DrillContours.Contours(2).Elements.Clear()
                        DrillContours.Contours(3).Elements.Clear()
                        DrillContours.Contours(4).Elements.Clear()
                        DrillContours.Contours(0).Highlights.Clear()
                        DrillContours.Contours(1).Highlights.Clear()
                        DrillContours.Contours(2).Highlights.Clear()
                        DrillContours.Contours(3).Highlights.Clear()
                        DrillContours.Contours(4).Highlights.Clear()

                        ' -1 blocks a second insertion until another drill contour is found;
                        ' contours inserted at or after the current index do not disturb the lower
                        ' indices still to be scanned.
                        MinStartIndex = -1
                    End If
                End If
            End If
        Next

        ' Flushes the last group in partial mode, or the whole collection in complete mode.
        If MinStartIndex >= 0 Then
            ' there is still drilling text - sort and insert at the start
            SortAndInsertDrills(DrillContours, MinStartIndex)
        End If

        Exit Sub
L2:     ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Inserts one contour per non-empty bucket at Index, Index+1 and so on, in bucket order Drill1
    ''' to Drill5. Torch values come from the contour at Index and kerf is always none. The same
    ''' SortedDContour object gets a new element list for each bucket.
    ''' </summary>
    Private Sub SortAndInsertDrills(ByRef DrillContours As theContours, ByVal Index As Integer)

        Dim DContIndex As Integer = 0
        Dim SortedDContour As New aContour(Color.Plum, Color.Yellow, False)
        Dim ContIndex As Integer

        Try

            SortedDContour.NbTorches = CNFileContours.Contours(Index).NbTorches
            SortedDContour.Kerf = KerfType.NoKerf
            SortedDContour.DistTorches = CNFileContours.Contours(Index).DistTorches

            If SortedDContour.ElementCount > 0 Then
                SortedDContour.Elements.Clear()
                SortedDContour.Highlights.Clear()
            End If

            For ContIndex = 0 To (DrillContours.ContoursCount - 1)
                If DrillContours.Contours(ContIndex).ElementCount > 0 Then
                    SortedDContour.ToolType = DrillContours.Contours(ContIndex).ToolType
                    ' Elements are ordered first by their text, which holds the drill name, then
                    ' by start X (names 10, 10, 6 at X 50, 20, 5 come out as 10@20, 10@50, 6@5,
                    ' since the texts compare as strings).
                    SortedDContour.Elements = (From theElement As aElement In DrillContours.Contours(ContIndex).Elements
                                               Order By theElement.Text Ascending, theElement.Startpoint.X Ascending).ToList
                    CNFileContours.Insertcontour(SortedDContour, Index + DContIndex)
                    SortedDContour.delLastElement(SortedDContour.ElementCount)
                    DContIndex += 1
                End If
            Next


            SortedDContour = Nothing
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub AddHeightcontrolCommands()
        On Error GoTo L0

        Dim ActContour As Integer
        Dim MinContourSurface As Single

        ' minimal contour-surface dynamic on thickness of the plate
        If (Thickness * 2.0) <= NoHeightcontrolMinLength Then
            MinContourSurface = NoHeightcontrolMinLength
        Else
            MinContourSurface = Thickness * 2.0
        End If

        For ActContour = 0 To (CNFileContours.ContoursCount - 1)

            ' Only cut-tool contours without an existing height-control command are handled.
            ' Contours whose surface is below 1.5 times the limit get height control switched off
            ' at the start of the cut; larger ones get it switched off before the end.
            If CutTools.Contains(CNFileContours.Contours(ActContour).ToolType) Then

                ' if start_cut contour already has an heightcontrol- command, don't insert again
                If Not ContainsHeightControl(CNFileContours.Contours(ActContour)) Then

                    ' get contour surface
                    If GetContourSurface(CNFileContours.Contours(ActContour)) < (MinContourSurface * 1.5) Then
                        ' contour is too small for heightcontrol: set commands OFF WITHOUT DELAY (no element)
                        DeactivateHeightcontrolOnStartCut(CNFileContours.Contours(ActContour))
                    Else
                        ' Uses the same limit to place the switch-off before the end, and redraws
                        ' after each such contour.
                        DeactivateHeightcontrolBeforeEnd(CNFileContours.Contours(ActContour), MinContourSurface)
                        RefreshDrawings(Nothing, True, True)
                    End If

                End If

            End If
        Next

        Exit Sub
L0:     ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Reads the import settings from the current user's registry. Values missing from an existing
    ''' key fall back to the defaults given here; the aFunction argument is not read.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Dim Key As Microsoft.Win32.RegistryKey = Nothing

        Try
            Key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            ' Without the key, every other setting keeps its previous value.
            If Key Is Nothing Then Exit Sub

            ' With Option Strict Off, the registry object is converted implicitly to the field's
            ' type.
            MinTorchDist = Key.GetValue("MinTorchDist", 0)
            MaxCCThickness = Key.GetValue("MaxCCThickness", 20)
            CoordsAbsolute = CBool(Key.GetValue("AbsoluteCoordinates", True))
            ResetCCAfterContour = CBool(Key.GetValue("ResetCC", True))
            SortDrillsComplete = CBool(Key.GetValue("SortDrillToolsComplete", False))
            SortDrillsPartial = CBool(Key.GetValue("SortDrillToolsPartial", False))


            ' Closed and disposed on success; the Catch disposes it when an error occurs after
            ' opening.
            Key.Close()
            Key.Dispose()

        Catch ex As Exception
            If Key IsNot Nothing Then Key.Dispose()
            ErrorReporting()
        End Try
    End Sub

End Module
