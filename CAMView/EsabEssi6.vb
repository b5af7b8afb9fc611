''' <summary>
''' Imports an ESAB ESSI numeric-control program into CNFileContours and prepares it for display.
''' ReadEsabEssi loads registry settings, then GetContoursFromFile reads the file line by line.
''' mySplit turns each line into a code token and signed values: code lines open or close contours
''' and set tool, kerf, torch, text and unit state, while lines that start with a sign add lines,
''' arcs or circles. The contours then pass, in this order, through FindContourCutContorus,
''' FindMidToolCutContours and AddHeightcontrolCommands, which retype small Cut2 contours and add
''' height-control handling. Module fields carry settings and Thickness between these calls, so code
''' 129 must be parsed before the later passes run.
''' </summary>
Module EsabEssi6

#Region "Variables"
    ''' <summary>
    ''' The current culture's decimal separator, taken from the second character of CStr(0.5), e.g.
    ''' ',' where 0.5 prints as 0,5.
    ''' </summary>
    Private DecSeparator As Char
    Private LastPos As New PointF
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1
    Private FixedWidth As Single = 0
    ''' <summary>
    ''' Set by code 129 to its value divided by 10 and reset to 0 at each import. The later passes
    ''' use it as the circle radius limit, the Cut4 area limit and part of the height-control
    ''' minimum length.
    ''' </summary>
    Private Thickness As Single = 0
    ''' <summary>
    ''' Added to every torch distance read from code 37; loaded from the registry value
    ''' MinTorchDist.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    Private ActCtr As Integer
    ''' <summary>
    ''' Appended to the registry key name, giving the subkey ESAB_ESSI6 under RegFolder.
    ''' </summary>
    Private MyImportType As String = "6"
    ''' <summary>
    ''' Full-circle recognition runs only while Thickness is at most this value; the default is 20
    ''' and the registry can override it.
    ''' </summary>
    Private MaxCCThickness As Single = 20
    ''' <summary>
    ''' True treats coordinate values as absolute positions and False as offsets from the previous
    ''' point; codes 81 and 82 switch it.
    ''' </summary>
    Private CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When True, codes 8 and 54 also clear the parser's IsComment flag.
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True
    ''' <summary>
    ''' Gates the removal of head-positioning rapid contours at codes 31 and 37; LoadSetting does
    ''' not read it from the registry.
    ''' </summary>
    Private DeleteRapidsInHeadpositioning = False
    ''' <summary>
    ''' Raw coordinate values are divided by this, e.g. +1500 becomes 15.
    ''' </summary>
    Private CoordDivider As Single = 100
    ''' <summary>
    ''' Lower bound for the length used by AddHeightcontrolCommands; it applies while twice
    ''' Thickness is 10 or less.
    ''' </summary>
    Private NoHeightcontrolMinLength As Single = 10
#End Region

    ''' <summary>
    ''' Entry point for the import. Without licence 93 it returns at once, before ZoomBest.
    ''' Otherwise ZoomBest runs whether the import succeeds or an exception is reported.
    ''' </summary>
    Public Sub ReadEsabEssi(ByVal Filename As String)

        Try
            ' Resetting here means a file without code 129 leaves Thickness at 0. Then no circle
            ' is recognized as Cut3, only contours with a surface of at most 0 become Cut4, and
            ' the height-control length falls to NoHeightcontrolMinLength.
            Thickness = 0

            If Licence.Licences(93) = False Then Exit Sub
            InitDecSep()
            ' Settings are loaded before parsing because CoordsAbsolute, ResetCCAfterContour and
            ' MinTorchDist change how lines are read.
            LoadSetting()
            If System.IO.File.Exists(Filename) = True Then
                ' GetContoursFromFile catches its own errors, so a file that fails partway still
                ' reaches the following passes with the contours read so far.
                GetContoursFromFile(Filename)
                ' Runs before FindMidToolCutContours. Contours it retypes to Cut3 are no longer
                ' Cut2, so the Cut4 pass skips them, and Cut3 is not among the tool types that
                ' AddHeightcontrolCommands handles.
                FindContourCutContorus()
                FindMidToolCutContours()
                AddHeightcontrolCommands()

                Vars.OriFilename = Filename
                RefreshDrawings()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ZoomBest()
    End Sub

    ''' <summary>
    ''' Parses the file into CNFileContours. Parser state lives in locals and carries from line to
    ''' line: the open contour, comment or text mode, current tool, kerf, torch count and distance,
    ''' units and position. Each code line changes that state, and each line that starts with a sign
    ''' adds geometry to the open contour.
    ''' </summary>
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim FilereadCNC As System.IO.StreamReader = Nothing
        Try
            Dim Line As String
            Dim messarray() As String
            Dim j As Integer

            Dim MyPrevPoint As PointF
            Dim HelpPos2 As PointF

            Dim TempPos As PointF
            Dim Is1000 As Boolean
            Dim TempToolType As ToolsType
            Dim TempKerf As KerfType

            Dim AddToLastLine As Boolean

            Dim Temppos4 As PointF

            Dim StartCommentChar As String
            Dim SplitCommentChar As String
            Dim CommentOpen As Boolean
            Dim IsComment As Boolean
            Dim ContourOpen As Boolean
            Dim CurContourNumber As Integer
            Dim NextDel As Integer
            Dim TextSize As Single
            Dim TextSlope As Single
            Dim NbTorches As Integer
            Dim MarkToolNumber As Integer
            Dim ElementCounter As Integer
            Dim DeleteThisMark As Boolean
            Dim TempPos5 As PointF
            Dim TorchesDist As Single
            Dim FaceTextFlag As Boolean
            ' When start and end are closer than this, a six-value geometry line becomes a full
            ' circle rather than an arc.
            Const EmptyLimit As Single = 0.1

            ' Every contour list is emptied first, so each import replaces the previous drawing
            ' instead of adding to it.
            Vars.AllContours.Clear()
            Vars.PunchContours.Clear()
            Vars.LaserContours.Clear()
            Vars.GravContours.Clear()
            Vars.GravContours.Clear()
            Vars.CNFileContours.Clear()
            If Vars.IniFileContours Is Nothing = False Then ReDim Vars.IniFileContours(0)

            FilereadCNC = New System.IO.StreamReader(Filename)
            StartCommentChar = "3"
            SplitCommentChar = "#"
            CommentOpen = False
            FaceTextFlag = False
            MarkToolNumber = 0
            ReDim messarray(0)
            ContourOpen = False
            ElementCounter = 0
            ' Stays -1 until the first contour is made; every use below is either guarded by
            ' ContourOpen or follows an addContour.
            CurContourNumber = -1
            TempPos = New PointF(0, 0)
            MyPrevPoint = New PointF(0, 0)
            HelpPos2 = New PointF(0, 0)
            TempToolType = ToolsType.NoTool
            TempKerf = KerfType.NoKerf
            ' The torch count starts at 1; code 32 resets it to 0, after which code 31 adds to it.
            NbTorches = 1
            TorchesDist = 0
            DeleteThisMark = False
            IsComment = False
            AddToLastLine = True
            Is1000 = False
            ' The default text size is 10 scaled by Ini_FontScale percent until code 225 changes
            ' it.
            TextSize = 10 * (Ini_FontScale / 100)
            TextSlope = 0
            TempPos5 = New PointF(0, 0)
            Temppos4 = New PointF(0, 0)
            NextDel = 0
            DecSeparator = CChar(Mid(CStr(0.5), 2, 1))

            Line = Trim(FilereadCNC.ReadLine)
            ' The loop ends only when a read returns an empty line at end of stream, so blank
            ' lines in the middle of the file do not stop it. At end of stream ReadLine returns
            ' Nothing, which Trim turns into an empty string.
            Do While Line <> "" OrElse FilereadCNC.EndOfStream = False
                Line = Trim(UCase(Line))
                If Line <> "" Then                                              'check if line is read
                    messarray = mySplit(Line)                                   'split input-line in array
                    ' An empty first token means the line begins with + or - and holds
                    ' coordinates. Otherwise the first token is a command code, e.g. 37+1+2500
                    ' gives 37, +1 and +2500.
                    If messarray(0) <> "" Then

                        Select Case messarray(0)
                            ' Adds a Machine_Stop at the current position, opening a new brown
                            ' contour when none is open. The contour takes the tool type set by
                            ' the last tool-setting code.
                            Case "0"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    ContourOpen = True
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Machine_Stop, "")
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                            ' Opens an aqua comment contour. Plain lines after it become comments
                            ' through Case Else until code 4, or one of codes 7, 9, 53 or 110,
                            ' clears CommentOpen.
                            Case "3"
                                CommentOpen = True
                                FaceTextFlag = False
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.Aqua)
                                TempToolType = ToolsType.NoTool
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                ContourOpen = True
                            ' Closes the innermost block: a comment first, then a text block. Only
                            ' when neither is open does it end the contour with Stop_Cut and
                            ' refresh its torch count and distance, so comment and text contours
                            ' get no Stop_Cut.
                            Case "4"
                                If CommentOpen = True Then
                                    CommentOpen = False
                                ElseIf FaceTextFlag = True Then
                                    FaceTextFlag = False
                                ElseIf ContourOpen = True Then
                                    CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                ContourOpen = False

                            ' Opens a pink contour with no tool for rapid moves. DelFlag takes
                            ' NextDel, which is 1 after code 32, so rapids read during head
                            ' positioning are marked for deletion by code 37.
                            Case "5"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.Pink)
                                ContourOpen = True
                                TempToolType = ToolsType.NoTool
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).Kerf = KerfType.NoKerf
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).DelFlag = NextDel
                            ' Ends the rapid contour without adding a command.
                            Case "6"
                                ContourOpen = False

                            ' Starts a Cut1 contour with the current kerf and torch settings and a
                            ' Start_Cut at the current position. It also ends any comment or text
                            ' mode.
                            Case "7"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.Orange)
                                ContourOpen = True
                                TempToolType = ToolsType.Cut1
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).Kerf = TempKerf
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                                FaceTextFlag = False
                                CommentOpen = False
                            ' The Stop_Cut is added only while a contour is open; ContourOpen is
                            ' cleared either way.
                            Case "8"
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                ContourOpen = False
                                If ResetCCAfterContour = True Then IsComment = False
                            ' Starts a Mark2 contour the same way code 7 starts Cut1, including
                            ' the current kerf.
                            Case "9"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.Goldenrod)
                                ContourOpen = True
                                TempToolType = ToolsType.Mark2
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).Kerf = TempKerf
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                                FaceTextFlag = False
                                CommentOpen = False
                            Case "10"
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                ContourOpen = False
                            ' Kerf codes 29, 30 and 38 apply to the open contour at once and are
                            ' kept for later contours started by codes 7, 9 and 53. Codes 110, 205
                            ' and 224 take no kerf.
                            Case "29"
                                TempKerf = KerfType.KerfLeft
                                NextDel = 0
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).Kerf = TempKerf
                            Case "30"
                                TempKerf = KerfType.KerfRight
                                NextDel = 0
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).Kerf = TempKerf
                            Case "31"
                                ' With a single value, the value token's length minus one is added
                                ' to the torch count, so the sign is not counted. For example,
                                ' after code 32 sets the count to 0, 31+12 gives 2.
                                If messarray.Length = 2 Then NbTorches += messarray(1).Length - 1
                                If messarray.Length = 3 Then

                                Else
                                    ' Runs for any form other than two values: optionally
                                    ' applies ModDelFlag(1, 0), then stops marking later rapid
                                    ' contours.
                                    If DeleteRapidsInHeadpositioning Then CNFileContours.ModDelFlag(1, 0)
                                    NextDel = 0
                                End If

                            ' Begins head positioning. It ends the open contour and resets torch
                            ' count and distance. It also saves the current and previous positions
                            ' so code 37 can restore them, and sets NextDel so the next rapid
                            ' contours are marked.
                            Case "32"
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                ContourOpen = False
                                NbTorches = 0
                                TorchesDist = 0
                                TempPos5.X = TempPos.X : TempPos5.Y = TempPos.Y
                                Temppos4.X = MyPrevPoint.X : Temppos4.Y = MyPrevPoint.Y
                                NextDel = 1
                            ' Ends head positioning. With two values, the second sets the torch
                            ' distance, e.g. 37+1+2500 gives 2500 / 10 = 250 plus MinTorchDist.
                            Case "37"
                                NextDel = 0
                                If messarray.Length = 3 Then
                                    If IsNumeric(messarray(2)) = True Then TorchesDist = (Math.Abs(CSng(messarray(2)))) / 10.0F + MinTorchDist
                                End If
                                ' Removing the marked rapids also rolls the position back to where
                                ' code 32 was read. The next geometry line then starts from there
                                ' instead of from the end of the deleted moves.
                                If DeleteRapidsInHeadpositioning Then

                                    CNFileContours.DeleteMarkedContours(1)
                                    TempPos.X = TempPos5.X : TempPos.Y = TempPos5.Y
                                    MyPrevPoint.X = Temppos4.X : MyPrevPoint.Y = Temppos4.Y
                                End If
                            Case "38"
                                TempKerf = KerfType.NoKerf
                                NextDel = 0
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).Kerf = TempKerf

                            ' Codes 39 and 140 add a Switch_Speed command whose text is the value
                            ' token with its sign, e.g. +3. The brown contour made here leaves
                            ' ContourOpen False, so the next such command gets a contour of its
                            ' own and geometry lines are not added to it.
                            Case "39"

                                NextDel = 0
                                If messarray.Length > 1 Then
                                    If ContourOpen = False Then
                                        CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                        CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                        CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                    End If
                                    If IsNumeric(messarray(1)) = True Then
                                        CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Switch_Speed, "")
                                        CNFileContours.Contours(CurContourNumber).LastElement.Text = messarray(1)
                                    End If
                                End If
                            ' Adds a Waittime whose text is the value divided by 10, e.g. 41+25
                            ' gives 2.5, written with the current culture's decimal separator.
                            Case "41"
                                If messarray.Length > 1 Then
                                    If ContourOpen = False Then
                                        CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                        CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                        CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                    End If
                                    If IsNumeric(messarray(1)) = True Then
                                        CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Waittime, "")
                                        CNFileContours.Contours(CurContourNumber).LastElement.Text = (CSng(messarray(1)) / 10).ToString
                                    End If
                                End If
                            ' Codes 45, 47, 76 and 77 add Heightcontrol_On, and codes 46 and 48
                            ' add Heightcontrol_Off. AddHeightcontrolCommands leaves alone any
                            ' contour that ContainsHeightControl reports as already having height
                            ' control.
                            Case "45"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_On, "")
                            Case "46"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_Off, "")

                            Case "47"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_On, "")
                            Case "48"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_Off, "")
                            ' Starts a Cut2 contour; after parsing, small Cut2 contours may become
                            ' Cut3 or Cut4.
                            Case "53"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.DarkBlue)
                                ContourOpen = True
                                TempToolType = ToolsType.Cut2
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).Kerf = TempKerf
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                                FaceTextFlag = False
                                CommentOpen = False
                            Case "54"
                                If ContourOpen = True Then
                                    CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                End If
                                ContourOpen = False
                                If ResetCCAfterContour = True Then IsComment = False
                            ' These codes are listed so they are ignored instead of reaching Case
                            ' Else, where they could be taken as text or comment lines.
                            Case "58", "59"
                            Case "74"
                            Case "76"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_On, "")
                            Case "77"
                                If ContourOpen = False Then
                                    CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                    CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                    CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                End If
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Heightcontrol_On, "")
                            Case "81"
                                CoordsAbsolute = True
                            Case "82"
                                CoordsAbsolute = False
                            ' Codes 84 and 85 switch off and on the scaling by 25.4, which is
                            ' applied to geometry values before they are divided by CoordDivider.
                            Case "84"
                                Is1000 = False
                            Case "85"
                                Is1000 = True
                            Case "110"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.LimeGreen)
                                ContourOpen = True
                                TempToolType = ToolsType.Mark1
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                                FaceTextFlag = False
                                CommentOpen = False
                            Case "111"
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                ContourOpen = False
                            ' Thickness is the value divided by 10, e.g. 129+100 gives 10.
                            Case "129"
                                If messarray.Length > 1 Then
                                    If IsNumeric(messarray(1)) = True Then Thickness = CSng(messarray(1)) / 10
                                End If
                            Case "140"
                                NextDel = 0
                                If messarray.Length > 1 Then
                                    If ContourOpen = False Then
                                        CurContourNumber = CNFileContours.addContour(Drawing.Color.Brown)
                                        CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                        CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                    End If
                                    If IsNumeric(messarray(1)) = True Then
                                        CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Switch_Speed, "")
                                        CNFileContours.Contours(CurContourNumber).LastElement.Text = messarray(1)
                                    End If
                                End If
                            ' Starts a Mark3 contour. Unlike codes 7, 9, 53 and 110, it leaves
                            ' CommentOpen and FaceTextFlag as they are.
                            Case "205"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.DarkGray)
                                ContourOpen = True
                                TempToolType = ToolsType.Mark3
                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                            ' Also resets the text slope and text mode, so a slope set by code 226
                            ' lasts only until here.
                            Case "206"
                                If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Stop_Cut, "")
                                ContourOpen = False
                                TextSlope = 0
                                FaceTextFlag = False
                            ' Opens a black Text1 contour in text mode. The plain lines that
                            ' follow become text at the current position, using the current
                            ' TextSize and TextSlope.
                            Case "224"
                                CurContourNumber = CNFileContours.addContour(Drawing.Color.Black)
                                ContourOpen = True
                                TempToolType = ToolsType.Text1

                                CNFileContours.Contours(CurContourNumber).ToolType = TempToolType
                                CNFileContours.Contours(CurContourNumber).NbTorches = NbTorches
                                CNFileContours.Contours(CurContourNumber).DistTorches = TorchesDist
                                FaceTextFlag = True
                                CNFileContours.Contours(CurContourNumber).addCommand(TempPos, CommandsType.Start_Cut, "")
                            ' Text size is the value scaled by Ini_FontScale percent, e.g. 225+20
                            ' with a scale of 50 gives 10.
                            Case "225"
                                If messarray.Length = 2 Then
                                    If IsNumeric(messarray(1)) = True Then
                                        TextSize = CSng(messarray(1)) * (Ini_FontScale / 100)

                                    End If
                                End If
                            ' Slope is the value divided by 100, e.g. 226+150 gives 1.5.
                            Case "226"
                                If messarray.Length = 2 Then
                                    If IsNumeric(messarray(1)) = True Then
                                        TextSlope = CSng(messarray(1)) / 100.0F
                                    End If
                                End If
                            ' Reached by any line whose first token matches none of the codes
                            ' above, usually plain text. The whole trimmed line is used rather
                            ' than the token, so signs inside the text are kept.
                            Case Else
                                If ContourOpen = True And FaceTextFlag = True Then        'Textline in open contour
                                    If CNFileContours.Contours(CurContourNumber).ElementCount > 0 Then
                                        ' Consecutive text lines are joined into one text element
                                        ' with line breaks; a new element starts only when the
                                        ' last element is not text.
                                        If CNFileContours.Contours(CurContourNumber).LastElement.Type = ElementType.Text Then
                                            With CNFileContours.Contours(CurContourNumber).LastElement
                                                .Text = .Text & vbCrLf & Trim(Line)
                                            End With
                                        Else
                                            CNFileContours.Contours(CurContourNumber).addText(TempPos, TempPos, Trim(Line), TextSize, TextSlope, False, 0, 0, 0)
                                        End If
                                    Else
                                        CNFileContours.Contours(CurContourNumber).addText(TempPos, TempPos, Trim(Line), TextSize, TextSlope, False, 0, 0, 0)
                                    End If
                                ElseIf ContourOpen = True And CommentOpen = True Then
                                    If CNFileContours.Contours(CurContourNumber).ElementCount > 0 Then
                                        CNFileContours.Contours(CurContourNumber).addComment(Trim(Line))
                                    Else
                                        CNFileContours.Contours(CurContourNumber).addComment(Trim(Line))
                                    End If
                                End If

                        End Select

                    Else
                        ' Each entry is scaled by 25.4, e.g. 10 becomes 254. The loop stops
                        ' after index 4.
                        If Is1000 = True Then
                            For j = 1 To messarray.Length - 1
                                messarray(j) = (CInt(messarray(j)) * 25.4).ToString : If j >= 4 Then Exit For
                            Next
                        End If
                        ' The previous position is saved before every geometry line, even one with
                        ' too few values to move. A line's start is therefore where the last
                        ' geometry line ended.
                        MyPrevPoint.X = TempPos.X
                        MyPrevPoint.Y = TempPos.Y

                        If messarray.Length >= 3 Then
                            ' Y is negated, so file Y runs opposite to drawing Y; e.g. in absolute
                            ' mode +1000-500 gives (10, 5).
                            If CoordsAbsolute = True Then
                                TempPos.X = CSng(messarray(1)) / CoordDivider
                                TempPos.Y = -CSng(messarray(2)) / CoordDivider
                            Else
                                ' Relative mode adds the offsets to the previous point, e.g.
                                ' previous (10, 5) and +200+100 give (12, 4).
                                TempPos.X = MyPrevPoint.X + CSng(messarray(1)) / CoordDivider
                                TempPos.Y = MyPrevPoint.Y - CSng(messarray(2)) / CoordDivider
                            End If
                        End If

                        ' Three entries (the empty code token plus X and Y) make a straight line.
                        ' Six entries add a centre offset and a direction sign for an arc or
                        ' circle. Geometry read while no contour is open only moves the position.
                        If messarray.Length = 3 Then
                            If ContourOpen = True Then CNFileContours.Contours(CurContourNumber).addLine(MyPrevPoint, TempPos, False, 0, 0, 0)
                        ElseIf messarray.Length = 6 Then

                            If ContourOpen = True Then
                                ' The centre offset is always taken from the start point, even in
                                ' absolute mode.
                                HelpPos2.X = MyPrevPoint.X + CSng(messarray(3)) / CoordDivider
                                HelpPos2.Y = MyPrevPoint.Y - CSng(messarray(4)) / CoordDivider
                                Dim Radius As Single = CalcDist(MyPrevPoint.X, MyPrevPoint.Y, HelpPos2.X, HelpPos2.Y)
                                ' A + direction sign makes the radius negative. For example, from
                                ' (0, 0) the line +2000+0+1000+0+ gives end (20, 0), centre (10,
                                ' 0) and radius -10. It is drawn as an arc because start and end
                                ' differ.
                                If messarray(5) = "+" Or messarray(5) = "+0" Then Radius *= -1
                                ' When the end returns to the start within EmptyLimit, the element
                                ' becomes a full circle around the centre.
                                If IsEqualPoint(MyPrevPoint, TempPos, EmptyLimit) Then
                                    CNFileContours.Contours(CurContourNumber).addCircle(HelpPos2, Radius, TempPos, False, 0, 0)
                                Else
                                    CNFileContours.Contours(CurContourNumber).AddArc3PtNC(MyPrevPoint, TempPos, HelpPos2, Radius, False, 0, 0, 0, False)
                                End If

                            End If
                        End If
                    End If
                End If
                Line = Trim(FilereadCNC.ReadLine)

            Loop
            FilereadCNC.Close()
            FilereadCNC.Dispose()
        Catch ex As Exception
            ' On error the reader is closed and the rest of the file is skipped; contours already
            ' added stay in CNFileContours.
            If FilereadCNC IsNot Nothing Then FilereadCNC.Close()
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Splits a line before every + or -, so each signed value becomes its own token with its sign
    ''' kept. Token 0 holds whatever comes before the first sign: 37+1-250 gives 37, +1 and -250,
    ''' while +500-20 gives an empty token 0, +500 and -20.
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()
        Dim strWork(0) As String
        On Error GoTo ErrorHandler
        Dim sPos As Integer
        Dim i As Short

        strWork(0) = ""
        sPos = 0

        For i = 1 To Len(Var)
            If Mid(Var, i, 1) = "+" Or Mid(Var, i, 1) = "-" Then
                sPos = sPos + 1
                ReDim Preserve strWork(sPos)
                strWork(sPos) = ""
            End If
            strWork(sPos) = strWork(sPos) & Mid(Var, i, 1)
        Next i

        ' Trimming removes spaces around values, so they do not affect the check on token 0 or
        ' number parsing.
        For i = 0 To strWork.Length - 1
            strWork(i) = Trim(strWork(i))
        Next i
        ' A bare sign becomes a signed zero so later conversions read it as 0, e.g. +-500 gives an
        ' empty token, +0 and -500. Token 0 is not changed.
        For i = 1 To strWork.Length - 1
            If (strWork(i) = "+") Then
                strWork(i) = "+0"
            ElseIf (strWork(i) = "-") Then
                strWork(i) = "-0"
            End If
        Next i
        mySplit = strWork
        Exit Function
' Errors are reported and execution resumes at the next statement, so the function still returns
' the tokens built so far.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Calls DrawingFunctions.AddText only when the drawing form has text set. Font family, style,
    ''' size, string format, angle and depth all come from the form; of the arguments, only Text and
    ''' Position are passed on.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)

        If My.Forms.CAMView.Drawform.GetText <> "" Then
            DrawingFunctions.AddText(Text, My.Forms.CAMView.Drawform.GetFontFamily, My.Forms.CAMView.Drawform.GetFontStyle, My.Forms.CAMView.Drawform.GetFontSize, Position, My.Forms.CAMView.Drawform.GetStringFormat, False, My.Forms.CAMView.Drawform.GetTextAngle, My.Forms.CAMView.Drawform.DrawDepth, 0)
        End If

    End Sub

    ''' <summary>
    ''' Returns the font family of the main CAMView form.
    ''' </summary>
    Private Function GetFontFamily() As FontFamily
        GetFontFamily = My.Forms.CAMView.Font.FontFamily
    End Function

    ''' <summary>
    ''' Retypes as Cut4, in blue-violet, each Cut2 contour whose GetContourSurface value is at most
    ''' Thickness × 3 × π; e.g. Thickness 10 gives a limit of about 94.25. Errors are reported and
    ''' the loop resumes at the next statement.
    ''' </summary>
    Private Sub FindMidToolCutContours()
        On Error GoTo ErrorHandler
        Dim i As Integer
        Dim MaxCircArea As Double = Thickness * 3 * Math.PI
        Dim ACont As aElement

        For i = 0 To CNFileContours.ContoursCount - 1
            If CNFileContours.Contours(i).ToolType = ToolsType.Cut2 Then
                If GetContourSurface(CNFileContours.Contours(i)) <= MaxCircArea Then
                    CNFileContours.Contours(i).ContourColor = Drawing.Color.BlueViolet
                    CNFileContours.Contours(i).ToolType = ToolsType.Cut4
                    ACont = New aElement
                End If
            End If
        Next
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' For each Cut2 or Cut4 contour holding a full circle with a non-zero radius at most
    ''' Thickness, the circle is replaced by a plain circle element and the contour becomes a
    ''' light-blue Cut3. With Thickness 10, a radius of -4 becomes 4 while a radius of 12 is kept.
    ''' Nothing changes while Thickness exceeds MaxCCThickness.
    ''' </summary>
    Private Sub FindContourCutContorus()
        On Error GoTo ErrorHandler
        Dim i As Integer
        Dim ACont As aElement

        For i = 0 To CNFileContours.ContoursCount - 1
            If Thickness <= MaxCCThickness Then
                If (CNFileContours.Contours(i).ToolType = ToolsType.Cut2 Or CNFileContours.Contours(i).ToolType = ToolsType.Cut4) Then

                    ACont = New aElement
                    If ContainsFullCircle(CNFileContours.Contours(i), ACont) = True Then
                        ' The absolute value is both compared and stored, so the new circle has a
                        ' positive radius whatever the direction of the one found.
                        ACont.Radius = Math.Abs(ACont.Radius)
                        If ACont.Radius <> 0 Then
                            If ACont.Radius <= Thickness Then
                                ' delLastElement is called with the element count before the new
                                ' circle is added at the centre that ContainsFullCircle found.
                                CNFileContours.Contours(i).delLastElement(CNFileContours.Contours(i).ElementCount)
                                CNFileContours.Contours(i).addCircle(ACont.Centerpoint, ACont.Radius, False, 0, 0)
                                CNFileContours.Contours(i).ToolType = ToolsType.Cut3
                                CNFileContours.Contours(i).ContourColor = Drawing.Color.LightBlue
                            End If
                        End If
                        ACont = Nothing
                    End If
                End If
            End If
        Next
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds height-control handling to contours of tool types Cut1, Cut2 and Cut4 to Cut9 that have
    ''' no height-control command yet. MinLength is the larger of NoHeightcontrolMinLength and twice
    ''' Thickness, e.g. 16 for Thickness 8 and 10 for Thickness 3.
    ''' </summary>
    Private Sub AddHeightcontrolCommands()
        On Error GoTo ErrorHandler
        Dim i As Integer
        Dim HCToolTypes As List(Of ToolsType)
        Dim MinLength As Single

        If Thickness * 2 <= NoHeightcontrolMinLength Then
            MinLength = NoHeightcontrolMinLength
        Else
            MinLength = Thickness * 2
        End If
        HCToolTypes = New List(Of ToolsType)
        HCToolTypes.Add(ToolsType.Cut1)
        HCToolTypes.Add(ToolsType.Cut2)
        HCToolTypes.Add(ToolsType.Cut4)
        HCToolTypes.Add(ToolsType.Cut5)
        HCToolTypes.Add(ToolsType.Cut6)
        HCToolTypes.Add(ToolsType.Cut7)
        HCToolTypes.Add(ToolsType.Cut8)
        HCToolTypes.Add(ToolsType.Cut9)

        For i = 0 To CNFileContours.ContoursCount - 1
            ' Cut3, mark, text and no-tool contours are not in the list, so this pass leaves them
            ' unchanged.
            If HCToolTypes.Contains(CNFileContours.Contours(i).ToolType) Then
                If CN_Heightcontrol.ContainsHeightControl(CNFileContours.Contours(i)) = True Then Continue For
                ' Contours whose GetContourSurface value is below 1.5 × MinLength get
                ' DeactivateHeightcontrolOnStartCut; the limit is 24 for MinLength 16. Larger ones
                ' get DeactivateHeightcontrolBeforeEnd with MinLength, followed by a redraw.
                If Utils.GetContourSurface(CNFileContours.Contours(i)) < MinLength * 1.5 Then
                    CN_Heightcontrol.DeactivateHeightcontrolOnStartCut(CNFileContours.Contours(i))
                Else
                    CN_Heightcontrol.DeactivateHeightcontrolBeforeEnd(CNFileContours.Contours(i), MinLength)
                    RefreshDrawings()
                End If
            End If
        Next
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads import settings from the current user's registry under RegFolder\ESAB_ESSI6. If the
    ''' key is missing, MinTorchDist, MaxCCThickness and ResetCCAfterContour keep their current
    ''' values, either from an earlier import or the field defaults, because module fields persist
    ''' between calls.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Int32 = -1)
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey
            RegKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ESAB_ESSI" & MyImportType)
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            If RegKey Is Nothing Then Exit Sub
            ' Each value falls back to its default when missing, and AbsoluteCoordinates overrides
            ' the True set above.
            MinTorchDist = RegKey.GetValue("MinTorchDist", 0)
            MaxCCThickness = RegKey.GetValue("MaxCCThickness", 20)
            CoordsAbsolute = RegKey.GetValue("AbsoluteCoordinates", True)
            ResetCCAfterContour = RegKey.GetValue("ResetCC", True)
            RegKey.Close()
            RegKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

End Module
