' Imports an NC cutting program into Vars.CNFileContours and shows it. ReadEsabEssi checks a
' licence flag and loads the per-user registry settings. It then parses the file line by line in
' GetContoursFromFile, replaces small Cut3 contours with full circles in FindContourCutContorus,
' and redraws. Each line is cut at + and - signs by mySplit: a line whose first part is blank is a
' coordinate move, line or arc, and any other line is a numeric code or, inside a skip or text
' block, plain text. Module fields carry settings into the parse and carry the material thickness
' from the parse to the circle pass, so LoadSetting must run before parsing and the circle pass
' after it.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports CAMView.drawingFunctions
Imports CAMView.Utils
Imports CAMView.funcHintergrund
Imports System.IO
Imports CAMView.corel
Imports LXdxf

Module EsabEssi4

    ''' <summary>
    ''' Set at each read to the decimal separator of the current culture.
    ''' </summary>
    Private DecSeparator As Char
    Private ActCtr As Integer
    Private LastPos As PointF = New PointF
    Private ToolNumber As Integer = 0
    Private WidthFactor As Single = 1
    Private FixedWidth As Single = 0
    ''' <summary>
    ''' Material thickness from code 129, as the value divided by 10. FindContourCutContorus
    ''' compares radii against it, and GetContoursFromFile sets it back to 0 at the start of each
    ''' read.
    ''' </summary>
    Private Thickness As Single = 0
    ''' <summary>
    ''' Added to the torch spacing given by code 37. Comes from the registry value MinTorchDist,
    ''' with 0 as the default.
    ''' </summary>
    Private MinTorchDist As Integer = 0
    ''' <summary>
    ''' Suffix of the registry key name that LoadSetting opens.
    ''' </summary>
    Private MyImportType As String = "4"
    ''' <summary>
    ''' Upper limit for Thickness: when Thickness is above it, FindContourCutContorus changes no
    ''' contour. Comes from the registry value MaxCCThickness, with 20 as the default.
    ''' </summary>
    Private MaxCCThickness As Single = 20
    ''' <summary>
    ''' SupressCoordinate and Thickness are reset at the start of each read. CoordsAbsolute and
    ''' ResetCCAfterContour keep their last values when the registry key is missing.
    ''' </summary>
    Private SupressCoordinate As Boolean = False
    ''' <summary>
    ''' When True, coordinate lines give absolute positions, otherwise offsets from the last
    ''' position. Codes 81 and 82 switch it while parsing, and LoadSetting sets it again before each
    ''' read.
    ''' </summary>
    Private CoordsAbsolute As Boolean = True
    ''' <summary>
    ''' When True, codes 8 and 54 clear the local ResetCC flag, so a cutting-chamber choice lasts
    ''' for one contour. When False, it lasts until code 111, or until code 39/140 comes with a
    ''' value other than 10.
    ''' </summary>
    Private ResetCCAfterContour As Boolean = True
    ''' <summary>
    ''' Read NC Programs i.e. from Esab Essi 4.2 software
    ''' </summary>
    Public Sub ReadEsabEssi(ByVal Filename As String)

        ' Any exception is reported in the Catch, and ZoomBest below still runs afterwards.
        Try
            'licence check
            If Not Licences(91) Then Return

            InitDecSep()

            ' Must come before parsing, because GetContoursFromFile reads MinTorchDist,
            ' CoordsAbsolute and ResetCCAfterContour.
            LoadSetting()

            ' When the file is missing, the current contours and OriFilename stay as they were and
            ' only the zoom below runs.
            If IO.File.Exists(Filename) Then

                'Read the NC code
                GetContoursFromFile(Filename)

                'Find the contour on a circle
                FindContourCutContorus()

                OriFilename = Filename

                ' Redraws only after the circle pass has swapped contours for circles, so the
                ' display shows the final geometry.
                Call RefreshDrawings(Nothing, True, True)

            End If


        Catch ex As Exception
            Call ErrorReporting()
        End Try

        ' Reached after the Catch and when the file is missing, but not when the licence check
        ' returns early, since that Return leaves the Sub at once.
        Call ZoomBest()

    End Sub
    ''' <summary>
    ''' Write Data in list variables
    ''' </summary>
    Private Sub GetContoursFromFile(ByVal Filename As String)

        ' The parse is a state machine over local variables. FoundContourBegin means the contour
        ' at index ActFileCount is open. SkipObject and SuppressNextElement send plain lines to
        ' comments or to text. akt_Pos is the current position. kerf, nTorches and TorchOffset are
        ' copied onto contours as they are opened.
        Dim Line As String, akt_Pos As PointF, Art_Pos As PointF
        Dim KomString As String, NCVersion As String
        Dim ActFileCount As Integer, SuppressNextElement As Boolean, ResetCC As Boolean, skipIO As Boolean
        Dim ActContSupp As Integer, akt_Tool As ToolsType, nTorches As Integer, TorchOffset As Single
        Dim SkipObject As Boolean
        Dim Radius As Single, OldPos As PointF, SaveReadMode As Boolean
        Dim SplitData() As String, FoundContourBegin As Boolean, ArcAV As Boolean, TextHeight As Single, TextAngle As Single
        Dim Z As Integer
        Dim ReadStream As StreamReader = Nothing

        '= neuer Contour
        '3 = Schnitt an
        '4 = Schnitt aus
        '5 = Schritt direckt und Kontur offen
        '6 = Koordinaten ausblenden aus
        '7 = Schritt direckt an
        '8 = Kontur End / Zündpunktrück erfahrung aus
        '9 = OCC1 an , Marken schneiden
        '10 = OCC1 aus, Marken schneiden aus
        '13 = Brenneranzahl
        '29 = Bearbeitungsseite Links
        '30 = BearbeitungsSeite rechts
        '31 = Nach G23-G24 springen
        '32 = Punktfenster an
        '37 = Anzahl der Brenner und Abstand
        '38 = kein Versatz
        '39 = Schneidkammerbreite
        '41 = Wartezeit (aktiv - Wert -> 0,5sec)
        '45 = Anstechabstand / Führunshöhe gesenkt
        '46 = Anstechabstand / Führunshöhe angehoben
        '47 = Anstechabstand / Führunshöhe an
        '48 = Anstechabstand / Führunshöhe ohne Funktion
        '53 = OCC2 3YF an , schneiden
        '54 = OCC2 3YF aus, schneiden aus
        '58 = Bearbeitungstisch links
        '59 = Bearbeitungstisch rechts
        '74 = Nullpunktposition
        '76 = Zündüberwachung
        '77 = Höhenregelung
        '81 = Absolutkoordinaten
        '82 = Relativkoordinaten
        '84 = Einheit in Zoll nach der Zahl für X,U,Y,V
        '85 = Einheit in mm nach der Zahl für X,U,Y,V
        '110 = OCC 2G an
        '111 = OCC 2G aus
        '129 = Materialdicke
        '140 = Absolutkoordinaten
        '175 = Würmchen?? an
        '176 = Würmchen?? aus
        '205 = OCC3 5YC an , Ritzen
        '206 = OCC3 5YC aus, Ritzen aus
        '225 = Texthöhe
        '226 = Textwinkel
        '227 = Text Position setzen
        '231 = SCR
        '232 - Zusatz 2

        Try
            ' The contour collections are emptied, so an import replaces the earlier drawing
            ' instead of adding to it.
            Vars.AllContours.Clear()
            Vars.PunchContours.Clear()
            Vars.LaserContours.Clear()
            Vars.GravContours.Clear()
            Vars.GravContours.Clear()
            Vars.CNFileContours.Clear()
            ' IniFileContours is cut down to a single slot, and only when the array already
            ' exists.
            If Vars.IniFileContours IsNot Nothing Then ReDim Vars.IniFileContours(0)

            '## Read nc - file ##
            ReadStream = New StreamReader(Filename)
            NCVersion = "3"
            KomString = "#"
            SkipObject = False
            ' SupressCoordinate and Thickness are module fields that survive from the previous
            ' file, so they must be cleared here.
            SupressCoordinate = False
            Thickness = 0
            SuppressNextElement = False
            ActContSupp = 0
            ReDim SplitData(0)
            FoundContourBegin = False
            ' -1 means no contour yet. ActFileCount is only used after a contour has been added or
            ' while FoundContourBegin is set.
            ActFileCount = -1
            ' Positions start at the origin, so relative moves before any absolute move are
            ' measured from (0,0).
            akt_Pos = New PointF(0, 0)
            OldPos = New PointF(0, 0)
            Art_Pos = New PointF(0, 0)
            akt_Tool = ToolsType.NoTool    '0=Kein Schneidwerkzeug, 1= Laserkopf, 2= Kurze Spitze, 3= Mittlere Spitze, 4= Lange Spitze, 5= Oxy 2.5yF, 6= Plasma, 7= Oxy 4.5yF
            ' The cutting side persists across contours. Codes 29, 30 and 38 set it, and codes 7,
            ' 9 and 53 copy it onto each contour they open.
            Dim kerf As KerfType = KerfType.NoKerf 'Speichern der Schneidseite
            ' One torch and no offset until code 37 or code 32 changes them.
            nTorches = 1
            TorchOffset = 0
            ArcAV = False
            ' Set by code 39/140 with the value 10. It makes code 53 open a Cut3 contour.
            ResetCC = False
            SaveReadMode = True
            ' Starts False, so numbers are read without the 25.4 factor until code 85 turns it on.
            skipIO = False
            ' Default text height is 10, scaled by Ini_FontScale as a percentage. Code 225
            ' replaces it with the same scaling.
            TextHeight = 10 * (Ini_FontScale / 100)
            TextAngle = 0
            ' Mid turns 0.5 into text in the current culture and takes its second character, which
            ' is that culture's decimal separator.
            DecSeparator = Mid(0.5, 2, 1) 'Function dezimaltrenner

            ' The first line is read before the loop. The loop runs while a line is non-blank or
            ' more lines follow, so blank lines inside the file are passed over. At end of stream
            ' ReadLine gives Nothing, Trim makes it an empty string, and the loop ends.
            Line = Trim(ReadStream.ReadLine)
            While Line <> "" OrElse Not ReadStream.EndOfStream
                ' Upper-casing also affects text lines, so text taken from the file is stored in
                ' capitals.
                Line = Trim(UCase(Line))

                'check if the line contains information
                If Line <> "" Then

                    ' mySplit cuts before each sign. "53" gives one part; "+100-50" gives "",
                    ' "+100" and "-50". A blank first part marks a coordinate line.
                    SplitData = mySplit(Line)
                    If SplitData(0) <> "" Then
                        ' The match is on the exact text before the first sign. An unknown code,
                        ' or a code written with a leading zero, falls to Case Else and is treated
                        ' as possible text.
                        Select Case SplitData(0)
                            ' Code 0 adds Machine_Stop at the current position, first opening a
                            ' brown contour if none is open. The contour stays open afterwards.
                            Case "0"
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    FoundContourBegin = True
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Machine_Stop, "", -1)
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool

                            Case "3" '3 = Schnitt an

                                ' Opens an aqua contour in skip mode. Plain lines up to the next
                                ' code 4 become comments, and that code 4 adds no Stop_Cut.
                                SkipObject = True
                                SuppressNextElement = False
                                ActFileCount = Vars.CNFileContours.addContour(Color.Aqua, Nothing)
                                akt_Tool = ToolsType.NoTool
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                FoundContourBegin = True

                            Case "4" '4 = Schnitt aus
                                ' Code 4 ends skip mode or text mode without adding a Stop_Cut.
                                ' Otherwise it closes an open contour with Stop_Cut and refreshes
                                ' that contour's torch data. In every branch the contour flag ends
                                ' up cleared.
                                If SkipObject Then
                                    SkipObject = False
                                ElseIf SuppressNextElement Then
                                    SuppressNextElement = False
                                Else
                                    If FoundContourBegin Then
                                        Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                        Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                        Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                    End If
                                End If
                                FoundContourBegin = False


                            Case "5" '5 = Schritt direckt und Kontur offen

                                ' After code 32, nTorches is 0, so code 5 opens nothing until code
                                ' 37 sets a positive torch count.
                                If nTorches > 0 Then '->Werkzeugwechsel des 6mm Brenners zur aktuellen Position
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Pink, Nothing)
                                    FoundContourBegin = True
                                    akt_Tool = ToolsType.NoTool
                                    Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                    ' No Start_Cut is added, and the kerf is forced off whatever
                                    ' codes 29 and 30 have set.
                                    Vars.CNFileContours.Contours(ActFileCount).Kerf = KerfType.NoKerf
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If

                            Case "6" '6 = Koordinaten ausblenden aus
                                ' Lifts the coordinate suppression from code 32 and clears the
                                ' contour flag without adding a Stop_Cut.
                                SupressCoordinate = False
                                FoundContourBegin = False

                            Case "7" '7 = Schritt direckt an
                                ' Codes 7, 9, 53, 110 and 205 each open a new contour with its own
                                ' colour and tool and add Start_Cut at the current position. A
                                ' contour that is still open is not closed first.
                                ActFileCount = Vars.CNFileContours.addContour(Color.Orange, Nothing)
                                FoundContourBegin = True
                                akt_Tool = ToolsType.Cut1 'Laser
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                                SuppressNextElement = False
                                SkipObject = False

                            Case "8" '8 = Kontur End
                                ' Stop_Cut is added only to an open contour; the flag is cleared
                                ' either way.
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False
                                ' With ResetCCAfterContour set, a cutting-chamber choice made by
                                ' code 39/140 ends with this contour.
                                If ResetCCAfterContour Then ResetCC = False

                            Case "9" '9 = OCC1 an , Marken schneiden
                                ActFileCount = Vars.CNFileContours.addContour(Color.Goldenrod, Nothing)
                                FoundContourBegin = True
                                akt_Tool = ToolsType.Mark2 'Marken schneiden
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                                SuppressNextElement = False
                                SkipObject = False

                            Case "10" '10 = OCC1 aus, Marken schneiden aus
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False

                            Case "29" '29 = Bearbeitungsseite Links
                                ' Also applied at once to an open contour, so a side change in the
                                ' middle of a contour affects the whole contour.
                                kerf = KerfType.KerfLeft
                                SupressCoordinate = False
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                End If

                            Case "30" '30 = Bearbeitungs Seite rechts
                                kerf = KerfType.KerfRight
                                SupressCoordinate = False
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                End If

                            Case "31" '31 = Nach G23-G24 springen
                                ' Only the two-part form, such as "31+5", lifts the suppression;
                                ' any other form of code 31 has no effect.
                                If SplitData.Length = 2 Then
                                    SupressCoordinate = False
                                End If

                            Case "32" '32 = Punktfenster an
                                If FoundContourBegin Then
                                    ' Closes any open contour and zeroes the torch data. Because
                                    ' SupressCoordinate is then set, coordinate lines change
                                    ' nothing until a code such as 6, 29, 30, 37 or 38 clears it.
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False
                                nTorches = 0
                                TorchOffset = 0
                                SupressCoordinate = True

                            Case "37" '37 = Anzahl der Brenner und Abstand
                                SupressCoordinate = False
                                ' Needs exactly two values. For "37+11+1500" the parts are "37",
                                ' "+11" and "+1500", giving TorchOffset 1500 + MinTorchDist and
                                ' nTorches 2, one less than the length of the second part
                                ' including its sign.
                                If SplitData.Length = 3 Then
                                    If IsNumeric(SplitData(2)) Then
                                        TorchOffset = Math.Abs(CSng(SplitData(2))) + MinTorchDist
                                        nTorches = SplitData(1).Length - 1
                                    End If
                                End If

                            Case "38" '38 = kein Versatz
                                kerf = KerfType.NoKerf
                                SupressCoordinate = False
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                End If
                            Case "39" '39 = Schneidkammerbreite
                                SupressCoordinate = False
                                ' A brown contour is added when none is open, but
                                ' FoundContourBegin stays False, so coordinates that follow are
                                ' not drawn into it.
                                If SplitData.Length > 1 Then
                                    If Not FoundContourBegin Then
                                        ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                        Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                        Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                    End If
                                    If IsNumeric(SplitData(1)) Then
                                        ' The value 10 (as in "39+10") selects the cutting
                                        ' chamber: the contour turns into a light blue Cut3
                                        ' contour, and ResetCC makes the next code 53 choose Cut3
                                        ' as well. Any other value is stored unchanged as the text
                                        ' of a Switch_Speed command.
                                        If Convert.ToInt16(SplitData(1)) = 10 Then
                                            ResetCC = True
                                            akt_Tool = ToolsType.Cut3 'Schneidkammer
                                            Vars.CNFileContours.Contours(ActFileCount).ContourColor = Color.LightBlue
                                            Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                        Else
                                            ResetCC = False
                                            Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Switch_Speed, "", -1)
                                            Vars.CNFileContours.Contours(ActFileCount).LastElement.Text = SplitData(1)
                                        End If
                                    End If
                                End If

                            Case "41" '41 = Wartezeit (aktiv - Wert -> 0,5sec)
                                If SplitData.Length > 1 Then
                                    If Not FoundContourBegin Then
                                        ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                        Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                        Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                    End If
                                    If IsNumeric(SplitData(1)) Then
                                        Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Waittime, "", -1)
                                        ' The value is divided by 10 and turned into text in the
                                        ' current culture, so "41+5" stores 0.5 with the culture's
                                        ' separator.
                                        Vars.CNFileContours.Contours(ActFileCount).LastElement.Text = (CSng(SplitData(1)) / 10).ToString
                                    End If
                                End If

                            Case "45" '45 = Anstechabstand / Führunshöhe gesenkt : Anstechhöhe niedriger öffnet Plasma
                                ' Codes 45, 47, 76 and 77 add Heightcontrol_On, and codes 46 and
                                ' 48 add Heightcontrol_Off. Each opens a brown contour when none
                                ' is open and, like code 39, leaves FoundContourBegin as it was.
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_On, "", -1)
                            Case "46" '46 = Anstechabstand / Führunshöhe angehoben: höhere Anstechhöhe öffnet Plasma
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_Off, "", -1)
                            Case "47" '47 = Anstechabstand / Führunshöhe an : Plasmabrenner senkt sich ab
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_On, "", -1)
                            Case "48" '48 = Anstechabstand / Führunshöhe ohne Funktion
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_Off, "", -1)
                            Case "53" '53 = OCC2 3YF an , schneiden an
                                ActFileCount = Vars.CNFileContours.addContour(Color.DarkBlue, Nothing)
                                FoundContourBegin = True

                                ' ArcAV (from code 58) or ResetCC (from code 39/140 with 10) makes
                                ' this cut a light blue Cut3 contour; otherwise it is a Cut2
                                ' contour.
                                If ArcAV Or ResetCC Then
                                    akt_Tool = ToolsType.Cut3 'Schneidkammer
                                    Vars.CNFileContours.Contours(ActFileCount).ContourColor = Color.LightBlue
                                Else
                                    akt_Tool = ToolsType.Cut2 '3YF
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).Kerf = kerf
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                                SuppressNextElement = False
                                SkipObject = False
                            Case "54" '54 = OCC2 3YF aus, schneiden aus
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False
                                If ResetCCAfterContour Then ResetCC = False
                            Case "58" '58 = Bearbeitungstisch links : ArcAV wie Überlaufboden
                                ' ArcAV stays set until code 59. Unlike ResetCC, it is not cleared
                                ' at the end of a contour.
                                ArcAV = True
                            Case "59" '59 = Bearbeitungstisch rechts : ArcAV wie Überlaufboden
                                ArcAV = False
                            ' Code 74 is accepted and does nothing, so it never reaches Case Else.
                            Case "74" '74 = Nullpunktposition: ArcAV wie Überlaufboden
                            Case "76" '76 = Zündüberwachung
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_On, "", -1)
                            Case "77" '77 = Höhenregelung
                                If Not FoundContourBegin Then
                                    ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                    Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                    Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                End If
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Heightcontrol_On, "", -1)
                            Case "81" '81 = Absolutkoordinaten
                                ' Changes how later coordinate lines are read. Arc centre offsets
                                ' stay relative to the arc start in both modes.
                                CoordsAbsolute = True
                            Case "82" '82 = Relativkoordinaten
                                CoordsAbsolute = False
                            Case "84" '84 = Einheit in Zoll nach der Zahl für X,U,Y,V
                                skipIO = False
                            Case "85" '85 = Einheit in mm nach der Zahl für X,U,Y,V
                                skipIO = True
                            Case "110" '110 = OCC 2G an : schneiden an
                                ' kerf is not copied onto the contours opened by codes 110, 205
                                ' and 224.
                                ActFileCount = Vars.CNFileContours.addContour(Color.LimeGreen, Nothing)
                                FoundContourBegin = True
                                akt_Tool = ToolsType.Mark1
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                                SuppressNextElement = False
                                SkipObject = False
                            Case "111" '111 = OCC 2G aus : schneiden aus
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False
                                ' Clears ResetCC whatever ResetCCAfterContour says.
                                ResetCC = False
                            Case "129" '129 = Materialdicke  : Nur interesen wenn D129,1 Schneidkammer mit 129: 0.1cm breite erfolgt
                                If SplitData.Length > 1 Then
                                    ' For example, "129+50" sets Thickness to 5, which the circle
                                    ' pass then compares with radii.
                                    If IsNumeric(SplitData(1)) Then Thickness = CSng(SplitData(1)) / 10
                                End If
                            Case "140" 'D133, Wiederhole 0, 140 =  Absolutkoordinaten Schneidkammer auf A zurück nehmen d.h Schnittverlust
                                ' Same handling as code 39, including the value 10 selecting the
                                ' cutting chamber.
                                SupressCoordinate = False
                                If SplitData.Length > 1 Then
                                    If Not FoundContourBegin Then
                                        ActFileCount = Vars.CNFileContours.addContour(Color.Brown, Nothing)
                                        Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                        Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                    End If
                                    If IsNumeric(SplitData(1)) Then
                                        If Convert.ToInt16(SplitData(1)) = 10 Then
                                            ResetCC = True
                                            akt_Tool = ToolsType.Cut3 'Schneidkammer
                                            Vars.CNFileContours.Contours(ActFileCount).ContourColor = Color.LightBlue
                                            Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                        Else
                                            ResetCC = False
                                            Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Switch_Speed, "", -1)
                                            Vars.CNFileContours.Contours(ActFileCount).LastElement.Text = SplitData(1)
                                        End If
                                    End If
                                End If

                            Case "205" '205 = OCC3 5YC an : ritzen
                                ' Unlike codes 7, 9, 53 and 110, this leaves the skip and text
                                ' flags as they were.
                                ActFileCount = Vars.CNFileContours.addContour(Color.DarkGray, Nothing)
                                FoundContourBegin = True
                                akt_Tool = ToolsType.Mark3
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                            Case "206" '206 = OCC3 5YC aus, ritzen aus
                                If FoundContourBegin Then
                                    Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Stop_Cut, "", -1)
                                End If
                                FoundContourBegin = False
                                ' Also ends text mode and resets the text angle, so a text block
                                ' opened by code 224 can be closed here.
                                TextAngle = 0
                                SuppressNextElement = False
                            Case "224" 'D133, Wiederhole 0, 231 = Text
                                ' Code 224 opens a black Text1 contour and turns on text mode.
                                ' Following lines that are not recognised codes become text at
                                ' akt_Pos until code 4 or code 206 ends the mode.
                                ActFileCount = Vars.CNFileContours.addContour(Color.Black, Nothing)
                                FoundContourBegin = True
                                akt_Tool = ToolsType.Text1
                                Vars.CNFileContours.Contours(ActFileCount).ToolType = akt_Tool
                                Vars.CNFileContours.Contours(ActFileCount).NbTorches = nTorches
                                Vars.CNFileContours.Contours(ActFileCount).DistTorches = TorchOffset
                                SuppressNextElement = True
                                Vars.CNFileContours.Contours(ActFileCount).addCommand(akt_Pos, CommandsType.Start_Cut, "", -1)
                            Case "225" 'D133, Wiederhole 0, 225X = Texthöhe in Milimeter 1,5mm nur bei code 231 Text erzeugen
                                If SplitData.Length = 2 Then
                                    ' Only the two-part form is used. "225+15" with Ini_FontScale
                                    ' 100 gives a height of 15.
                                    If IsNumeric(SplitData(1)) Then TextHeight = CSng(SplitData(1)) * (Ini_FontScale / 100)
                                End If
                            Case "226" 'D133, Wiederhole 0,226 = Textwinkel in Grad 45,23°
                                If SplitData.Length = 2 Then
                                    ' The value is divided by 100, so "226+4523" gives 45.23
                                    ' degrees.
                                    If IsNumeric(SplitData(1)) Then TextAngle = CSng(SplitData(1)) / 100
                                End If
                            Case Else 'Fals Text
                                ' Reached by lines that are not recognised codes and are not
                                ' coordinate lines. Outside text mode or skip mode such a line is
                                ' dropped.
                                If FoundContourBegin And SuppressNextElement Then
                                    If Vars.CNFileContours.Contours(ActFileCount).ElementCount > 0 Then
                                        If Vars.CNFileContours.Contours(ActFileCount).LastElement.Type = ElementType.Text Then
                                            ' Consecutive text lines are joined into one text
                                            ' element with line breaks between them. The whole
                                            ' Line is kept rather than SplitData(0), so signs
                                            ' inside the text survive.
                                            Vars.CNFileContours.Contours(ActFileCount).LastElement.Text &= vbNewLine & Trim(Line)
                                        Else
                                            Vars.CNFileContours.Contours(ActFileCount).addText(akt_Pos, akt_Pos, Trim(Line), TextHeight, TextAngle, False, 0, 0, 0)
                                        End If
                                    Else
                                        Vars.CNFileContours.Contours(ActFileCount).addText(akt_Pos, akt_Pos, Trim(Line), TextHeight, TextAngle, False, 0, 0, 0)
                                    End If
                                ElseIf FoundContourBegin And SkipObject Then
                                    ' In skip mode from code 3, the line becomes a comment of the
                                    ' aqua contour.
                                    If Vars.CNFileContours.Contours(ActFileCount).ElementCount > 0 Then
                                        Vars.CNFileContours.Contours(ActFileCount).addComment(Trim(Line))
                                    Else
                                        Vars.CNFileContours.Contours(ActFileCount).addComment(Trim(Line))
                                    End If
                                End If
                        End Select
                    Else 'Koordinaten
                        ' After code 85 and until code 84, the parts up to index 4 are multiplied
                        ' by 25.4 before the usual divide by 10. CInt is applied to the text
                        ' first, so "+10" becomes "254" and ends up as 25.4. The loop stops at
                        ' index 4, so the direction sign at index 5 stays text.
                        If skipIO Then 'Numeric in inch to mm
                            For Z = 1 To SplitData.Length - 1
                                SplitData(Z) = (CInt(SplitData(Z)) * 25.4).ToString
                                If Z >= 4 Then Exit For
                            Next
                        End If

                        ' OldPos is the start of the move. It is taken even when coordinates are
                        ' suppressed; akt_Pos then keeps its value and no geometry is added.
                        OldPos.X = akt_Pos.X
                        OldPos.Y = akt_Pos.Y
                        If Not SupressCoordinate Then
                            ' Two or more values move the position; a single value leaves it
                            ' unchanged. Y is negated, so the file's Y axis points the opposite
                            ' way from the drawing's.
                            If SplitData.Length >= 3 Then
                                ' Absolute: "+100+200" gives (10,-20). Relative from (5,5):
                                ' "+100-50" gives (15,10).
                                If CoordsAbsolute Then
                                    akt_Pos.X = CSng(SplitData(1)) / 10
                                    akt_Pos.Y = -CSng(SplitData(2)) / 10
                                Else
                                    akt_Pos.X = OldPos.X + CSng(SplitData(1)) / 10
                                    akt_Pos.Y = OldPos.Y - CSng(SplitData(2)) / 10
                                End If
                            End If
                            ' Two values make a line and five make an arc; other counts only move
                            ' the position. Moves made while no contour is open are tracked but
                            ' not drawn.
                            If SplitData.Length = 3 Then 'Linie
                                If FoundContourBegin Then Vars.CNFileContours.Contours(ActFileCount).addLine(OldPos, akt_Pos, False, 0, 0, 0)
                            ElseIf SplitData.Length = 6 Then 'Bogen
                                If FoundContourBegin Then
                                    ' The centre is an offset from the arc start in both
                                    ' coordinate modes. From (0,0), the line "+100+0+50+0-" gives
                                    ' end (10,0), centre (5,0) and radius 5.
                                    Art_Pos.X = OldPos.X + CSng(SplitData(3)) / 10
                                    Art_Pos.Y = OldPos.Y - CSng(SplitData(4)) / 10
                                    Radius = CalcDist(OldPos.X, OldPos.Y, Art_Pos.X, Art_Pos.Y)
                                    ' A "+" direction sign, which mySplit turns into "+0", makes
                                    ' the radius negative, and any other sign keeps it positive.
                                    ' The signed radius is passed on to addCircle or AddArc3PtNC.
                                    If SplitData(5) = "+" Or SplitData(5) = "+0" Then Radius *= -1
                                    ' An end point within 0.1 of the start is taken as a full
                                    ' circle around the centre.
                                    If GraphCalc.IsEqualPoint(OldPos, akt_Pos, 0.1) Then
                                        Vars.CNFileContours.Contours(ActFileCount).addCircle(Art_Pos, Radius, akt_Pos, False, 0, 0)
                                    Else
                                        Vars.CNFileContours.Contours(ActFileCount).AddArc3PtNC(OldPos, akt_Pos, Art_Pos, Radius, False, 0, 0, 0, False)
                                    End If
                                End If
                            End If
                        End If
                    End If

                End If
                Line = Trim(ReadStream.ReadLine)
            End While

            ' This closes the stream on the normal path; the Catch closes it when an error occurs.
            ReadStream.Close()
            ReadStream.Dispose()

        Catch ex As Exception
            ' Contours added before the failing line stay in CNFileContours, and ReadEsabEssi
            ' still runs the circle pass and redraws them.
            If ReadStream IsNot Nothing Then ReadStream.Close()
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Splits an NC line before every + and - sign, keeping each sign with the number after it.
    ''' Text before the first sign is part 0, which is empty for coordinate lines.
    ''' </summary>
    Private Function mySplit(ByVal Var As String) As String()

        Dim neuarray(0) As String, zaehler As Integer, z As Short

        ' When an error occurs, it is reported and the function carries on with the next
        ' statement.
        On Error GoTo ERROR_HANDLER

        neuarray(0) = ""
        zaehler = 0
        ' Tracing "39+10": "3" and "9" go into part 0, then "+" starts part 1, which collects
        ' "+10", giving "39" and "+10".
        For z = 1 To Len(Var)
            If Mid(Var, z, 1) = "+" Or Mid(Var, z, 1) = "-" Then
                zaehler += 1
                ReDim Preserve neuarray(zaehler)
                neuarray(zaehler) = ""
            End If
            neuarray(zaehler) &= Mid(Var, z, 1)
        Next
        For z = 0 To neuarray.Length - 1
            neuarray(z) = Trim(neuarray(z))
        Next
        ' Part 0 is left alone. A lone sign in any later part becomes "+0" or "-0" so that CSng
        ' and CInt can read it.
        For z = 1 To neuarray.Length - 1
            If neuarray(z) = "+" Then
                neuarray(z) = "+0"
            ElseIf neuarray(z) = "-" Then
                neuarray(z) = "-0"
            End If
        Next

        mySplit = neuarray
        Exit Function
ERROR_HANDLER:
        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Adds text through DrawingFunctions.AddText, but only when the drawing form holds text. Font,
    ''' size, format, angle and depth come from the form; of the arguments, only Text and Position
    ''' are used.
    ''' </summary>
    Private Sub AddText(ByVal Position As PointF, ByVal Angle As Single, ByVal Text As String)

        If My.Forms.CAMView.Drawform.GetText() <> "" Then DrawingFunctions.AddText(Text, My.Forms.CAMView.Drawform.GetFontFamily(), My.Forms.CAMView.Drawform.GetFontStyle(), My.Forms.CAMView.Drawform.GetFontSize(), Position, My.Forms.CAMView.Drawform.GetStringFormat(), False, My.Forms.CAMView.Drawform.GetTextAngle(), My.Forms.CAMView.Drawform.DrawDepth, 0)

    End Sub

    ''' <summary>
    ''' Returns the font family of the main CAMView form.
    ''' </summary>
    Private Function GetFontFamily() As FontFamily


        Return My.Forms.CAMView.Font.FontFamily

    End Function

    ''' <summary>
    ''' Runs after parsing. For each Cut3 contour it gets the largest radius and its centre from
    ''' Utils.GetMaxRadiusCenterpointInContour; if that radius is nonzero and not above Thickness,
    ''' it removes elements with delLastElement and adds a circle. With Thickness 5 and
    ''' MaxCCThickness 20, a radius of 4 becomes a circle and a radius of 6 does not.
    ''' </summary>
    Private Sub FindContourCutContorus()

        Dim t As Integer
        Dim aElem As aElement

        ' Errors are reported and the loop goes on with the next statement.
        On Error GoTo ERROR_HANDLER

        For t = 0 To Vars.CNFileContours.ContoursCount - 1

            ' The test is the same for every contour. A file without code 129 leaves Thickness at
            ' 0, so a positive radius never passes the check below.
            If Thickness <= MaxCCThickness Then
                If Vars.CNFileContours.Contours(t).ToolType = ToolsType.Cut3 Then 'Is Circle
                    aElem = Utils.GetMaxRadiusCenterpointInContour(Vars.CNFileContours.Contours(t))
                    If aElem.Radius <> 0 Then
                        If aElem.Radius <= Thickness Then
                            Vars.CNFileContours.Contours(t).delLastElement(Vars.CNFileContours.Contours(t).ElementCount)
                            Vars.CNFileContours.Contours(t).addCircle(aElem.Centerpoint, aElem.Radius, False, 0, 0)
                        End If
                    End If
                    aElem = Nothing
                End If
            End If

        Next

        Exit Sub

ERROR_HANDLER:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Reads the import settings from the current user's registry key, named from Vars.RegFolder
    ''' and MyImportType. Any value missing from the key falls back to the default given to
    ''' GetValue.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)

        Try

            Dim aKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\" & "ESAB_ESSI" & MyImportType)
            ' Codes 81 and 82 hold for one file only: each read starts in the default mode.
            CoordsAbsolute = True
            ' Without the key, MinTorchDist, MaxCCThickness and ResetCCAfterContour keep the
            ' values the module fields already hold; only CoordsAbsolute has been reset.
            If aKey Is Nothing Then Exit Sub

            ' GetValue returns an Object, and these assignments rely on implicit conversion to the
            ' field types.
            MinTorchDist = aKey.GetValue("MinTorchDist", 0)
            MaxCCThickness = aKey.GetValue("MaxCCThickness", 20)
            ' A stored value overrides the reset above, so the registry chooses the starting
            ' coordinate mode when the key exists.
            CoordsAbsolute = aKey.GetValue("AbsoluteCoordinates", True)
            ResetCCAfterContour = aKey.GetValue("ResetCC", True)

            aKey.Close()
            aKey.Dispose()

        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

End Module
