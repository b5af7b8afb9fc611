''' <summary>
''' Loads an NC program as engraving contours. The public entry point checks a licence flag, then
''' GetContoursFromFile clears every contour collection and reads the file line by line, stripping
''' comments and splitting each line into words. Rapid words go to LineElement without drawing,
''' G1/G01 to LineElement, and G2/G3 forms to ArcElement, which append lines and arcs to the
''' GravContours contour whose index sits in ActCtr. Position, Z, tool number and width rule live in
''' module fields that both element methods read and update, so each move starts where the previous
''' one ended. A new contour opens at XGIN or on the first cut after a rapid.
''' </summary>
Module Multicam

    Private DecSeparator As Char

    Public Sub ReadMulticamFile(ByVal Filename As String)
        Try
            ' When licence slot 87 is not set, a message is shown and the sub is left at once, so
            ' ZoomBest below is not reached and the file is not touched.
            If Licence.Licences(87) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If

            Call InitDecSep()
            ' A missing file leaves the previously loaded contours in place, because clearing
            ' happens only inside GetContoursFromFile; the view is still zoomed.
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        ' Runs after errors too, zooming to whatever was loaded before the failure.
        Call ZoomBest()
    End Sub

    Private Sub GetContoursFromFile(ByVal Filename As String)
        Try
            ' Every contour collection is emptied first so the file replaces the drawing rather
            ' than adding to it; the module fields LastPos, LastZ, ToolNumber and the width rule
            ' are not reset here, so they carry over from a previous read.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()
            ' ReDim without Preserve shrinks IniFileContours to one empty slot, dropping
            ' per-detail contours from an earlier load; it is skipped while the array was never
            ' created.
            If Not IniFileContours Is Nothing Then ReDim IniFileContours(0)

            Dim sr As IO.StreamReader = New IO.StreamReader(Filename)
            Dim CommentChar = "*"
            Dim CommentChar2 = "("
            ' Remembers the last motion G number, so that numbered lines without their own G word
            ' repeat it.
            Dim lastG As Integer = 0
            Dim ActPara As Object = ""
            ' True while a contour is open in GravContours; cuts append to it, while a rapid or
            ' XGOUT closes it so the next cut opens a new one.
            Dim inActCNT As Boolean = False
            Dim NrEdited As Integer = 0

            ' ********  Separator Detection ********
            DecSeparator = Mid(CStr(0.5), 2, 1)
            ' ********  Separator Detection ********

            Dim Textstr = Trim(sr.ReadLine)
            ' Runs until the stream is exhausted; Trim turns the Nothing that ReadLine returns at
            ' the end into an empty string, and blank lines in between are read past because
            ' EndOfStream is still false.
            While Textstr <> "" OrElse Not sr.EndOfStream
                Textstr = UCase(Textstr)
                ' Everything from the first asterisk or opening parenthesis on is a comment and is
                ' cut off, e.g. "G1 X5 (SLOT)" becomes "G1 X5".
                If InStr(Textstr, CommentChar) > 0 Then Textstr = Left(Textstr, InStr(Textstr, CommentChar) - 1)
                If InStr(Textstr, CommentChar2) > 0 Then Textstr = Left(Textstr, InStr(Textstr, CommentChar2) - 1)
                Textstr = Trim(Textstr)
                If Not Textstr = "" Then
                    ' Runs of spaces are collapsed so that Split yields no empty words.
                    While InStr(Textstr, "  ") > 0
                        Textstr = Replace(Textstr, "  ", " ")
                    End While
                    Textstr = Trim(Textstr)
                    If Not Textstr = "" Then
                        ActPara = Split(Textstr, " ")
                        ' A line of at least three words that starts with a block number has that
                        ' word replaced: it becomes "N" if the second word is a G word, otherwise
                        ' the modal G code. With lastG = 1, "N20 X10 Y5" becomes "G1 X10 Y5" and
                        ' is drawn as a line; a two-word line such as "N20 X10" is not rewritten.
                        If UBound(ActPara) >= 2 Then
                            If Left(LCase(ActPara(0)), 1) = "n" Then
                                ActPara(0) = "N"
                                If Not Left(LCase(ActPara(1)), 1) = "g" Then
                                    ActPara(0) = "G" + lastG.ToString
                                End If
                            End If
                        End If
                        ' Each word is matched on its own, and a matching G word passes the whole
                        ' word array to the element method, which picks out the X, Y, Z, I, J, R
                        ' and T words itself.
                        For a = 0 To UBound(ActPara)
                            Select Case ActPara(a)
                                Case "XGIN"
                                    ActCtr = GravContours.addContour(Nothing, Nothing)
                                    inActCNT = True
                                Case "XGOUT"
                                    inActCNT = False
                                ' Rapid moves close the open contour and only update the position
                                ' (Add = False).
                                Case "G0"
                                    inActCNT = False
                                    LineElement(ActPara, False)
                                    lastG = 0
                                Case "G00"
                                    inActCNT = False
                                    LineElement(ActPara, False)
                                    lastG = 0
                                Case "XG0"
                                    inActCNT = False
                                    LineElement(ActPara, False)
                                    lastG = 0
                                ' A cut opens a new engraving contour when none is open and stores
                                ' its index in ActCtr.
                                Case "G1"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    LineElement(ActPara, True)
                                    lastG = 1
                                Case "G01"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    LineElement(ActPara, True)
                                    lastG = 1
                                ' G2 is clockwise (Cw = True) and G3 counter-clockwise.
                                Case "G2"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    ArcElement(ActPara, True, True)
                                    lastG = 2
                                Case "G02"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    ArcElement(ActPara, True, True)
                                    lastG = 2
                                Case "G3"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    ArcElement(ActPara, False, True)
                                    lastG = 3
                                Case "G03"
                                    If Not inActCNT Then
                                        ActCtr = GravContours.addContour(Nothing, Nothing)
                                        inActCNT = True
                                    End If
                                    ArcElement(ActPara, False, True)
                                    lastG = 3
                                ' G90 and G91 are recognised but change nothing, so coordinates
                                ' are taken as absolute.
                                Case "G90"

                                Case "G91"


                            End Select
                        Next
                    End If
                End If
                Textstr = Trim(sr.ReadLine)
            End While

            sr.Close()
            sr.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Index into GravContours.Contours of the contour that LineElement and ArcElement append to.
    ''' </summary>
    Private ActCtr As Integer
    ''' <summary>
    ''' Shared by LineElement and ArcElement, so a line can follow an arc and start at its end
    ''' point.
    ''' </summary>
    Private LastPos As PointF = New PointF
    Private LastZ As Single
    Private ToolNumber As Integer = 0
    ''' <summary>
    ''' Width rule set by the last T word: a positive FixedWidth is used as is, otherwise the width
    ''' is Z times WidthFactor.
    ''' </summary>
    Private WidthFactor As Single = 1.0F
    Private FixedWidth As Single = 0.0F

    Private Sub LineElement(ByVal Vars As Object(), ByVal Add As Boolean)
        ' X, Y and Z keep their last values when the line has no word for them.
        Dim NewX As Single = LastPos.X
        Dim NewY As Single = LastPos.Y
        Dim NewZ As Single = LastZ
        Dim NewWidth As Single = 0.0F
        For ai = 0 To UBound(Vars)
            Select Case Left(Vars(ai), 1)
                Case "X"
                    NewX = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "Y"
                    NewY = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "Z"
                    NewZ = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "T"
                    ' Only tool numbers 122, 135, 139, 0 and 1 change the width rule; any other T
                    ' word keeps the previous rule but still updates ToolNumber.
                    ToolNumber = getIVal(Mid(Vars(ai), 2), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8.0F
                        WidthFactor = -1.0F
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1.0F
                        WidthFactor = 2.0F
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1.0F
                        WidthFactor = 1.0F
                    ElseIf ToolNumber = 0 Then
                        FixedWidth = 0.1F
                        WidthFactor = -1.0F
                    ElseIf ToolNumber = 1 Then
                        FixedWidth = 1.0F
                        WidthFactor = -1.0F
                    End If
            End Select

        Next
        ' Example: after T135 (FixedWidth -1, factor 2), a move at Z 0.3 gets width 0.6; after T1,
        ' every move gets width 1 whatever its Z.
        If FixedWidth > 0 Then
            NewWidth = FixedWidth
        Else
            NewWidth = NewZ * WidthFactor
        End If
        ' The same width is given for start and end, and the line runs from the previous end point
        ' to the new one.
        If Add Then GravContours.Contours(ActCtr).addLine(LastPos, New PointF(NewX, NewY), False, NewZ, NewWidth, NewWidth)

        ' The position is updated even when nothing is drawn, so a rapid sets the start point of
        ' the next cut.
        LastPos.X = NewX
        LastPos.Y = NewY
        LastZ = NewZ

    End Sub

    ''' <summary>
    ''' Works like LineElement, but also reads I, J and R and appends an arc whose direction Cw
    ''' selects.
    ''' </summary>
    Private Sub ArcElement(ByVal Vars As Object(), ByVal Cw As Boolean, ByVal Add As Boolean)
        Dim NewX As Single = LastPos.X
        Dim NewY As Single = LastPos.Y
        Dim NewI As Single = 0.0F
        Dim NewJ As Single = 0.0F
        Dim NewZ As Single = LastZ
        Dim NewR As Single = 0.0F
        Dim NewWidth As Single = 0.0F
        For ai = 0 To UBound(Vars)
            Select Case Left(Vars(ai), 1)
                Case "X"
                    NewX = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "Y"
                    NewY = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "I"
                    NewI = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "J"
                    NewJ = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "R"
                    NewR = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "Z"
                    NewZ = CSng(getSVal(Mid(Vars(ai), 2), 0))
                Case "T"
                    ToolNumber = getIVal(Mid(Vars(ai), 2), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8.0F
                        WidthFactor = -1.0F
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1.0F
                        WidthFactor = 2.0F
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1.0F
                        WidthFactor = 1.0F
                    ElseIf ToolNumber = 0 Then
                        FixedWidth = 0.1F
                        WidthFactor = -1.0F
                    ElseIf ToolNumber = 1 Then
                        FixedWidth = 1.0F
                        WidthFactor = -1.0F
                    End If
            End Select

        Next
        If FixedWidth > 0 Then
            NewWidth = FixedWidth
        Else
            NewWidth = NewZ * WidthFactor
        End If

        ' With an R word, CalcArc2Pt_Radius is given start, end and a radius made negative for
        ' clockwise arcs, and the point it returns in tmppoint is used as the centre; R itself is
        ' then kept as its absolute value.
        If Not NewR = 0 Then
            Dim tmppoint As PointF
            Dim tmpad As Single
            Dim tmpstart As Single
            CalcArc2Pt_Radius(LastPos, New PointF(NewX, NewY), If(Cw, -NewR, NewR), tmppoint, tmpad, tmpstart)
            NewI = tmppoint.X
            NewJ = tmppoint.Y
            NewR = Math.Abs(NewR)
        Else
            NewR = Math.Sqrt(((NewX - NewI) ^ 2) + ((NewY - NewJ) ^ 2))
        End If
        ' The radius is passed signed again, negative for clockwise, along with start, end and
        ' centre.
        If Add Then GravContours.Contours(ActCtr).AddArc3PtNC(LastPos, New PointF(NewX, NewY), New PointF(NewI, NewJ), If(Cw, -NewR, NewR), False, NewZ, NewWidth, NewWidth)

        LastPos.X = NewX
        LastPos.Y = NewY
        LastZ = NewZ
    End Sub
End Module
