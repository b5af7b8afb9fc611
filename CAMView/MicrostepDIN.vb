''' <summary>
''' Imports a DIN/G-code cutting program into the shared CNFileContours collection. Rapid moves,
''' lines, arcs, circles and machine M/T/G codes become contours that hold geometry and commands.
''' ReadMicrostepDinFile checks the licence flag, resets the coordinate mode and hands the file to
''' GetContoursFromFile. That method reads the file line by line, strips comments, splits each line
''' into letter-plus-value tokens and dispatches on each token. LineElement and ArcElement turn
''' coordinate words into geometry, and StartContour opens a new contour when one is needed. They
''' share module state: LastPos and actPos hold the position with Y negated, ActCtr indexes the
''' receiving contour, CoordsAbsolute follows G90/G91 and KerfSwitched records a G41/G42 on the open
''' contour.
''' </summary>
Module MicrostepDIN
    Dim DecSeparator As Char
    ''' <summary>
    ''' End point of the previous move, with Y negated; LineElement and ArcElement use it as the
    ''' start of the next element and as the base for incremental coordinates, then overwrite it.
    ''' </summary>
    Dim LastPos As PointF

    ''' <summary>
    ''' Position reached by the latest move; M and T codes attach their commands at this point, so a
    ''' stop or a pierce lands where the preceding motion ended.
    ''' </summary>
    Dim actPos As PointF
    ''' <summary>
    ''' Index into CNFileContours.Contours of the contour that currently receives commands and
    ''' geometry; it is reassigned each time a new contour is opened.
    ''' </summary>
    Dim ActCtr As Integer
    Dim CoordsAbsolute As Boolean ' G90/G91 Absolute or Increment
    ''' <summary>
    ''' Set when G41 or G42 applies a kerf to the open contour, and cleared whenever a new contour
    ''' is opened.
    ''' </summary>
    Dim KerfSwitched As Boolean

    Public Sub ReadMicrostepDinFile(ByVal Filename As String)
        Try
            ' Without licence slot 82 the import stops here, and because Exit Sub leaves the whole
            ' method, ZoomBest below is not reached either.
            If Licence.Licences(82) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If
            Call InitDecSep()
            ' Each file starts absolute until its own G91.
            CoordsAbsolute = True
            ' A missing file is skipped without a message; the view is still zoomed below.
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                Vars.OriFilename = Filename
                ' The file name is recorded once parsing returns, then the drawings are rebuilt
                ' from the filled collections.
                Call RefreshDrawings(Nothing, True, True)
            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        ' Runs whether parsing succeeded, the file was missing or an error was reported, as long
        ' as the licence check passed.
        Call ZoomBest()
    End Sub

    ''' <summary>
    ''' Parses the whole file into CNFileContours. The current tool, colour, kerf, torch count,
    ''' whether a contour is open, whether the open contour came from a rapid move, and the last
    ''' motion G code are kept in locals. Position and the current contour index live in module
    ''' fields shared with the helper methods.
    ''' </summary>
    Sub GetContoursFromFile(ByVal Filename As String)
        Dim Valid As Boolean

        Dim TmpStr As String

        Dim NbTorches As Integer
        Dim TorchDist As Single
        Dim ActTool As ToolsType

        Dim ContourStarted As Boolean
        Dim ActColor As Color
        Dim ActKerf As KerfType

        Dim Subs As String
        Dim ActFontWidth As Single

        Dim SFile As IO.StreamReader

        Dim CodeList As Object
        Dim LastCommand As String
        Dim RunFor As Boolean
        Dim ToolNo As Integer
        Dim ToolRotAngle As Single

        Dim Buchstabe As String

        Try
            ' All contour collections are emptied first, so an import replaces what was loaded
            ' before instead of adding to it.
            Vars.AllContours.Clear()
            Vars.PunchContours.Clear()
            Vars.LaserContours.Clear()
            Vars.GravContours.Clear()
            Vars.CNFileContours.Clear()

            If IniFileContours Is Nothing = False Then
                ReDim Vars.IniFileContours(0)
            End If

            SFile = New IO.StreamReader(Filename, System.Text.Encoding.Default)

            Dim StartKomment As String = "("
            Dim EndKomment As String = ")"
            Dim StartKomment2 As String = Chr(34)

            Dim LineAdded, ArcAdded As Boolean
            Dim KomKontur As Boolean
            Dim DxfKontur As Boolean
            Dim ToolChanged As Boolean
            Dim FirstLine As Boolean
            Dim ActPtCt As Integer

            Dim pv As Single
            Dim z As Integer
            Dim y As Integer
            Dim ft As String

            LineAdded = False
            ArcAdded = False
            ContourStarted = False
            ActPtCt = 0
            CodeList = ""
            ToolNo = 0

            LastPos = New PointF(0, 0)
            ActTool = ToolsType.NoTool
            ActKerf = KerfType.NoKerf

            NbTorches = 1
            TorchDist = 0.0
            KomKontur = False
            DxfKontur = False
            Valid = True
            ToolChanged = False

            ' The font width scales with Ini_FontScale as a percentage; a scale of 150 gives 15.
            ActFontWidth = 10.0 * (Ini_FontScale / 100.0)
            ToolRotAngle = 0
            RunFor = False
            LastCommand = ""
            FirstLine = True

            ' Converting 0.5 to text under the current culture yields "0.5" or "0,5"; its second
            ' character is the culture's decimal separator.
            DecSeparator = Mid(0.5, 2, 1) ' Trennzeichen abrufen für Kommazahlendarstellung
            DecSeparator = Mid(0.5, 2, 1)

            ' A black contour opened before any line is read holds one
            ' UseHeightControlAsProgrammed command at the origin and collects comments found
            ' before the first real contour. ContourStarted stays False, so the first cutting code
            ' opens its own contour.
            ActCtr = CNFileContours.addContour(Color.Black, New Color)
            CNFileContours.Contours(ActCtr).addCommand(New PointF(0, 0), CommandsType.UseHeightControlAsProgrammed, "", -1)

            ContourStarted = False
            TmpStr = Trim(SFile.ReadLine)
            ' ReadLine returns Nothing at end of file, and Trim turns that into an empty string,
            ' so the loop ends once the stream is exhausted. Blank lines in the middle keep it
            ' going because EndOfStream is still False.
            While TmpStr <> "" OrElse SFile.EndOfStream = False

                ' Kleinschreibung bereinigen
                Subs = TmpStr
                ' Upper-casing makes codes case-insensitive; stored comment text is upper case as
                ' well.
                TmpStr = UCase(TmpStr)

                ' Vorhandene Kommentare abscheiden und sammeln
                If InStr(TmpStr, StartKomment) > 0 Then
                    ' Only a line that starts with the comment marker is stored as a comment, with
                    ' its parentheses removed; a comment that follows code is dropped.
                    If InStr(TmpStr, StartKomment) = 1 Then
                        CNFileContours.Contours(ActCtr).addComment(TmpStr.Replace(StartKomment, "").Replace(EndKomment, ""))
                    End If

                    ' Everything from the first opening parenthesis onwards is cut away, including
                    ' any code after the closing parenthesis on the same line.
                    TmpStr = Left(TmpStr, (InStr(TmpStr, StartKomment) - 1))
                End If
                If InStr(TmpStr, StartKomment2) > 0 Then
                    ' A double quote works the same way, except that only the quote characters are
                    ' removed from the stored text.
                    If InStr(TmpStr, StartKomment2) = 1 Then
                        CNFileContours.Contours(ActCtr).addComment(TmpStr.Replace(StartKomment2, ""))
                    End If

                    TmpStr = Left(TmpStr, (InStr(TmpStr, StartKomment2) - 1))
                End If

                TmpStr = Trim(TmpStr)
                If TmpStr <> "" Then

                    ' Leerzeichen vor Ziffernblöcke bringen, denn valide Codes sind buchstabe+Ziffernfolge
                    For Each Buchstabe In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray
                        ' Leerzeichen nach dem Buchstaben entfernen
                        While InStr(TmpStr, Buchstabe + " ") > 0
                            ' Joins a letter to its value when spaces separate them, so "X 10"
                            ' becomes "X10"; the loop repeats until runs of several spaces are
                            ' gone.
                            TmpStr = Replace(TmpStr, Buchstabe + " ", Buchstabe)
                        End While

                        ' Leerzeichen vor Buchstabe setzen
                        If InStr(UCase(TmpStr), Buchstabe) > 0 Then
                            ' Each occurrence of the letter gets a space in front. After all
                            ' letters and the trim below, "G01X10Y-5" becomes "G01 X10 Y-5", so
                            ' each token holds one letter and the characters up to the next
                            ' letter.
                            TmpStr = Replace(TmpStr, Buchstabe, " " + Buchstabe)
                        End If
                    Next
                    ' Multiple Leerzeichen zusammenfassen
                    While InStr(TmpStr, "  ") > 0
                        ' Original spaces plus inserted ones can double up; collapsing them keeps
                        ' Split from producing empty tokens.
                        TmpStr = Replace(TmpStr, "  ", " ")
                    End While
                    TmpStr = Trim(TmpStr)

                    ' Zeilen nur mit Koordinaten übernehmen den letzten G-Befehl
                    If TmpStr.StartsWith("X") Or TmpStr.StartsWith("Y") Then
                        If LastCommand <> "" Then
                            TmpStr = LastCommand & TmpStr
                        End If
                    End If

                    If TmpStr <> "" Then

                        ' Einzelne Ziffer in Codezeile suchen
                        CodeList = Split(TmpStr, " ", , CompareMethod.Binary)
                        ' Alle Ziffenanteile durchgehen
                        For z = 0 To UBound(CodeList)
                            ' Tokens are matched as whole strings, which is why "G1" and "G01" are
                            ' listed separately; a token such as "M3.0" matches no case and is
                            ' ignored, and coordinate tokens are read by the motion helpers
                            ' instead.
                            Select Case CodeList(z)

                                ' M00 opens a brown contour only when none is open, then adds a
                                ' machine stop at the current position.
                                Case "M00", "M0"
                                    ' Arbeitsgang stopp - Messerstopp
                                    If ContourStarted = False Then
                                        ' Kontur beginnen
                                        ActCtr = CNFileContours.addContour(Color.Brown, New Color)
                                        ContourStarted = True
                                        CNFileContours.Contours(ActCtr).NbTorches = NbTorches
                                        CNFileContours.Contours(ActCtr).DistTorches = TorchDist
                                        CNFileContours.Contours(ActCtr).ToolType = ActTool
                                        KerfSwitched = False
                                    End If

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Machine_Stop, "", -1)

                                Case "M03", "M3"
                                    ' Kontur beginnen

                                    RunFor = False
                                    ' Clearing both flags forces StartContour to open a fresh
                                    ' contour in the current tool colour, so each M03 begins a
                                    ' separate cut, and the active kerf is copied onto it.
                                    ContourStarted = False

                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut, "", -1)
                                    CNFileContours.Contours(ActCtr).Kerf = ActKerf

                                Case "M05", "M5"
                                    ' Kontur enden (schneiden aus)
                                    If ContourStarted Then
                                        ' A stop is written only into an open contour; clearing
                                        ' the flag makes the next element open a new contour.
                                        CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Stop_Cut, "", -1)
                                    End If
                                    ContourStarted = False

                                Case "M06", "M6"
                                    'Werkzeugwechsel, Abkürzung für T Werkzeug laden
                                    ContourStarted = False

                                ' M20 and M21 are accepted and produce nothing; G38 and G39 below
                                ' behave the same.
                                Case "M20", "M21"

                                Case "M22"
                                    ' Height-control switches go into the open contour, or into a
                                    ' new one in the current tool colour when none is open.
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Heightcontrol_On, "", -1)

                                Case "M23"
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Heightcontrol_Off, "", -1)

                                Case "M24"
                                    ' Plasma pierce
                                    ContourStarted = False
                                    RunFor = False

                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut, "", -1)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Do_PlasmaPiercing, "", -1)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Stop_Cut, "", -1)

                                Case "M26"
                                    ' plasma torches used
                                    ContourStarted = False
                                    NbTorches = 0

                                    ' Each later token on the line that starts with D counts as
                                    ' one torch, so "M26 D1 D2 D3" gives 3. After the For loop y
                                    ' is one past the last index, so z = y ends the token loop and
                                    ' nothing after M26 is dispatched. Without D tokens the count
                                    ' is raised to 1.
                                    If z < UBound(CodeList) Then
                                        For y = z + 1 To UBound(CodeList)
                                            If CodeList(y).ToString.StartsWith("D") Then
                                                NbTorches += 1
                                            End If
                                        Next
                                        z = y
                                    End If

                                    If NbTorches < 1 Then
                                        NbTorches = 1
                                    End If

                                ' M30 only closes the current contour; reading continues until the
                                ' end of the file.
                                Case "M30" ' Programende
                                    ContourStarted = False

                                Case "M90" ' Wechsel auf Schneidgeschwindigkeit
                                    pv = 0.0
                                    ft = ""

                                    ' Only the exact pattern "M90 K159 L<value>" is recognised.
                                    ' With "M90 K159 L1500" the text "1500" is stored with a
                                    ' Switch_Speed command and both following tokens are skipped.
                                    ' Any other pattern, or a pv that is not positive, adds
                                    ' nothing.
                                    If z + 2 <= UBound(CodeList) Then
                                        If CodeList(z + 1).ToString.Trim = "K159" Then
                                            If CodeList(z + 2).ToString.StartsWith("L") Then
                                                ft = CodeList(z + 2).ToString.Substring(1)
                                                pv = getSVal(CodeList(z + 2).ToString.Substring(1), 0.0F)
                                                z += 2
                                            End If
                                        End If
                                    End If

                                    If pv > 0 Then
                                        StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                        CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Switch_Speed, ft, -1)
                                    End If

                                Case "M102"
                                    ' Kreis mit Durchmesser D

                                    If z < UBound(CodeList) Then
                                        ' The token after M102 is consumed even when it does not
                                        ' start with D. A D value is a diameter: "M102 D20" adds a
                                        ' circle of radius 10 centred on the current position, in
                                        ' a new contour.
                                        z += 1
                                        If CodeList(z).ToString.Trim.StartsWith("D") Then
                                            ft = Mid(CodeList(z).ToString.Trim, 2)

                                            pv = getSVal(ft, 0.0)
                                            If pv > 0 Then
                                                ContourStarted = False
                                                RunFor = False
                                                StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                                CNFileContours.Contours(ActCtr).addCircle(actPos, pv / 2, False, 0, 0)
                                            End If
                                        End If
                                    End If

                                Case "T110"
                                    ' Werkzeug für Schneiden
                                    ActColor = System.Drawing.Color.Orange
                                    ' T110 is the only tool code that also writes Start_Cut. Tool
                                    ' codes open a contour only when none is open; if one is open,
                                    ' the new colour and tool apply only to the next contour
                                    ' StartContour opens.
                                    ActTool = ToolsType.Cut1
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                    CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Start_Cut, "", -1)

                                    ArcAdded = False
                                    LineAdded = False

                                Case "T111"
                                    ' Werkzeug für Schneiden
                                    ActColor = System.Drawing.Color.DarkBlue
                                    ActTool = ToolsType.Cut2
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    ArcAdded = False
                                    LineAdded = False

                                Case "T211"
                                    ' T211 and T311 map to the same marking tool and colour.
                                    ActColor = System.Drawing.Color.LimeGreen
                                    ActTool = ToolsType.Mark1
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    ArcAdded = False
                                    LineAdded = False

                                Case "T311"
                                    ActColor = System.Drawing.Color.LimeGreen
                                    ActTool = ToolsType.Mark1
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    ArcAdded = False
                                    LineAdded = False

                                Case "T411"
                                    ActColor = System.Drawing.Color.LightBlue
                                    ActTool = ToolsType.Cut3
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                    ArcAdded = False
                                    LineAdded = False

                                Case "T611"
                                    ActColor = System.Drawing.Color.LimeGreen
                                    ActTool = ToolsType.Text5
                                    StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)

                                    ArcAdded = False
                                    LineAdded = False

                                Case "G0", "G00" ' Schnellgang
                                    ' A rapid opens a new pink contour without a tool unless the
                                    ' open contour already came from a rapid, so consecutive G00
                                    ' lines collect in one contour. RunFor stays True until M03,
                                    ' M24 or M102 clears it, so feed moves that follow without
                                    ' such a code join the same contour.
                                    If Not (RunFor And ContourStarted) Then
                                        ' aktuelle kontur unterbrechen für schnellverfahrbewegung
                                        RunFor = True
                                        ContourStarted = False
                                    End If

                                    StartContour(ContourStarted, Color.Pink, NbTorches, TorchDist, ToolsType.NoTool)
                                    LineElement(CodeList, ContourStarted)

                                    LastCommand = "G00 "
                                    ' The helper has already read every coordinate token on the
                                    ' line, so jumping z to the last index stops further dispatch.
                                    ' Codes after a motion word on the same line are not
                                    ' processed; codes before it were. The G01 to G03 cases do the
                                    ' same.
                                    z = UBound(CodeList)

                                Case "G1", "G01" ' Linierinterpolation
                                    ' A feed move is drawn only when a contour is open; otherwise
                                    ' only the position advances.
                                    LineElement(CodeList, ContourStarted)

                                    LastCommand = "G01 "
                                    z = UBound(CodeList)

                                Case "G2", "G02" ' Kreisinterpolation im Uhrzeigersinn
                                    ' Cw is True for G02 and False for G03; ArcElement turns it
                                    ' into the sign of the radius.
                                    ArcElement(CodeList, True, ContourStarted)

                                    LastCommand = "G02 "
                                    z = UBound(CodeList)

                                Case "G3", "G03" ' Kreisinterpolation gegen den Uhrzeigersinn
                                    ArcElement(CodeList, False, ContourStarted)

                                    LastCommand = "G03 "
                                    z = UBound(CodeList)

                                Case "G4", "G04" ' Verweilen mit Wartezeit
                                    ' G04 expects an X token holding the dwell value, whose text
                                    ' is stored with the Waittime command, so "G04 X2" stores "2".
                                    ' The next token is consumed even when it is not X.
                                    If z < UBound(CodeList) Then
                                        z += 1
                                        If CodeList(z).ToString.Trim.StartsWith("X") Then
                                            ft = Mid(CodeList(z).ToString.Trim, 2)
                                            pv = getSVal(ft, 0.0)
                                            If pv > 0 Then
                                                StartContour(ContourStarted, ActColor, NbTorches, TorchDist, ActTool)
                                                CNFileContours.Contours(ActCtr).addCommand(actPos, CommandsType.Waittime, ft, -1)
                                            End If
                                        End If
                                    End If

                                Case "G38", "G39"
                                    ' Pause Wo blieb ich
                                    ' Programmfortsetzung

                                Case "G40" ' ausschalten Radiuskorrektur
                                    ' G40 only clears the kerf copied onto later M03 contours; the
                                    ' open contour keeps the kerf it already has.
                                    ActKerf = KerfType.NoKerf
                                    If ContourStarted And KerfSwitched = False Then
                                    End If

                                Case "G41" ' Radiuskorrektur links
                                    'Werkzeug läuft auf Inner links beim Verfahren
                                    ActKerf = KerfType.KerfLeft
                                    ' The kerf applies to the open contour at once. With no open
                                    ' contour it is only remembered and copied onto the contour
                                    ' the next M03 starts; G42 below works the same way.
                                    If ContourStarted Then
                                        CNFileContours.Contours(ActCtr).Kerf = ActKerf
                                        KerfSwitched = True
                                    End If

                                Case "G42" ' Radiuskorrektur rechts
                                    'Werkzeug läuft auf Inner rechts beim Verfahren
                                    ActKerf = KerfType.KerfRight
                                    If ContourStarted Then
                                        CNFileContours.Contours(ActCtr).Kerf = ActKerf
                                        KerfSwitched = True
                                    End If

                                Case "G90" ' Absolutdaten
                                    ' Read by LineElement and ArcElement at each move;
                                    ' ReadMicrostepDinFile resets it to absolute before each file.
                                    CoordsAbsolute = True

                                Case "G91" ' Inkrementaldaten
                                    CoordsAbsolute = False

                            End Select
                        Next
                    End If
                End If

                TmpStr = Trim(SFile.ReadLine)

            End While ' nächste Zeile einlesen

            SFile.Close()
            SFile.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Computes the end point of a straight move from the X and Y tokens and, when Add is True,
    ''' appends a line from LastPos to it in the current contour. An axis missing from the line
    ''' keeps its previous value, and tokens with other letters are ignored. Example: from (0,0),
    ''' "G01 X10 Y5" gives (10,-5); after G91, "Y2" then gives (10,-7). LastPos moves to the end
    ''' point even when nothing is drawn.
    ''' </summary>
    Private Sub LineElement(ByVal Vars() As Object, ByVal Add As Boolean)
        Dim z As Integer
        Dim code As String

        actPos = LastPos
        For z = 0 To UBound(Vars)
            code = Left(Vars(z), 1)
            If code = "X" Then
                actPos.X = If(CoordsAbsolute, 0, LastPos.X) + getSVal(Mid(Vars(z), 2), 0)
            ElseIf code = "Y" Then
                ' Y is stored negated. J in ArcElement gets the same sign so centres and points
                ' stay in one frame. After G91 the values are added to the last point.
                actPos.Y = If(CoordsAbsolute, 0, LastPos.Y) - getSVal(Mid(Vars(z), 2), 0)
            End If
        Next
        If Add Then
            CNFileContours.Contours(ActCtr).addLine(LastPos, actPos)
        End If
        LastPos = actPos
    End Sub

    Private Sub ArcElement(ByVal Vars() As Object, ByVal Cw As Boolean, ByVal Add As Boolean)
        Dim z As Integer
        Dim code As String
        Dim MittelPunktX, MittelPunktY As Single
        Dim Radius As Single

        actPos = LastPos
        For z = 0 To UBound(Vars)
            code = Left(Vars(z), 1)
            If code = "X" Then
                actPos.X = If(CoordsAbsolute, 0, LastPos.X) + getSVal(Mid(Vars(z), 2), 0)
            ElseIf code = "Y" Then
                actPos.Y = If(CoordsAbsolute, 0, LastPos.Y) - getSVal(Mid(Vars(z), 2), 0)
            End If
        Next
        MittelPunktX = actPos.X
        MittelPunktY = actPos.Y
        For z = 0 To UBound(Vars)
            code = Left(Vars(z), 1)
            If code = "I" Then
                MittelPunktX = If(CoordsAbsolute, 0, LastPos.X) + getSVal(Mid(Vars(z), 2), 0)
            ElseIf code = "J" Then
                MittelPunktY = If(CoordsAbsolute, 0, LastPos.Y) - getSVal(Mid(Vars(z), 2), 0)
            End If
        Next
        ' The radius is the distance from the end point to the centre; the start point is not used
        ' for it.
        Radius = Math.Sqrt(Math.Pow(actPos.X - MittelPunktX, 2) + Math.Pow(actPos.Y - MittelPunktY, 2))
        If Cw = False Then Radius *= -1

        If Add Then
            CNFileContours.Contours(ActCtr).AddArc3PtNC(LastPos, actPos, New PointF(MittelPunktX, MittelPunktY), Radius)
        End If
        ' LastPos advances even when the arc is not drawn, so later elements start from here.
        LastPos = actPos
    End Sub


    ''' <summary>
    ''' Opens a contour only when the caller's flag is False, copying colour, torch count, torch
    ''' spacing and tool onto it, pointing ActCtr at it and clearing KerfSwitched. The flag is
    ''' ByRef, so the caller's flag becomes True. With a contour already open it does nothing, so
    ''' callers keep adding to that contour with its earlier tool and colour. The kerf is not set
    ''' here; M03, G41 and G42 set it.
    ''' </summary>
    Private Sub StartContour(ByRef ContourStarted As Boolean, ByVal actColor As Color, ByVal nbTorches As Integer, ByVal TorchDist As Single, ByVal actTool As ToolsType)
        If ContourStarted = False Then
            ActCtr = Vars.CNFileContours.addContour(actColor, New Color)
            ContourStarted = True
            CNFileContours.Contours(ActCtr).NbTorches = nbTorches
            CNFileContours.Contours(ActCtr).DistTorches = TorchDist
            CNFileContours.Contours(ActCtr).ToolType = actTool
            KerfSwitched = False
        End If
    End Sub

End Module
