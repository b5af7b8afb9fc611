' Loads a G-code style toolpath file into IniFileContours after a licence check. It turns linear
' and circular moves into contour segments whose width comes from the active tool and depth.
' GetContoursFromFile strips comments, normalizes each block into space-separated words and hands
' the whole block to LineElement or ArcElement for each motion word it finds. Both builders share
' module-level state that carries from block to block: the last position and depth, the current
' part and contour, and the tool width settings. Cutting moves are grouped into parts by rounded Z
' depth, while rapid moves only shift the current position and end the open contour.
Imports System.IO

Module Kimla
    Public Sub ReadKimlaFile(Filename As String)
        Try
            ' Without licence flag 86 the sub exits before reaching ZoomBest.
            If Not Licence.Licences(86) Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If

            InitDecSep()
            ' A missing file skips parsing and refreshing, but ZoomBest still runs; it also runs
            ' after an error caught below.
            If File.Exists(Filename) Then
                GetContoursFromFile(Filename)

                CAMView.MultiFilesForm.RefreshFiles()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ZoomBest()
    End Sub

    ''' <summary>
    ''' The decimal separator of the current culture, set while parsing.
    ''' </summary>
    Private DecSeparator As Char

    ''' <summary>
    ''' Parser state shared by LineElement and ArcElement: each block starts from LastPos and LastZ,
    ''' and cutting moves append to contour ActCtr of part PartNum, where PartCount is the highest
    ''' used index of IniFileContours.
    ''' </summary>
    Private LastZ As Single
    Private ActCtr As Integer
    Private LastPos As New PointF
    Private PartNum As Integer = 0
    Private PartCount As Integer = 0
    ''' <summary>
    ''' False forces the next cutting move to open a new contour; rapid moves, XGOUT and part
    ''' switches clear it.
    ''' </summary>
    Private ContourStarted As Boolean = False
    Private ToolNumber As Integer = 0
    ''' <summary>
    ''' Segment width is FixedWidth when that is positive, otherwise Z times WidthFactor; with the
    ''' initial values a move at Z 4 gets width 4.
    ''' </summary>
    Private WidthFactor As Single = 1
    Private FixedWidth As Single = 0

    Private Sub GetContoursFromFile(Filename As String)
        Try
            Dim mySLine As String
            Dim mySLineS As String
            Dim i As Integer
            Dim CrPos As String
            Dim oTeil As Object = "", az As Integer

            ' Every contour collection is emptied so the file replaces what was loaded before.
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            PartCount = 0
            PartNum = 0
            ContourStarted = False

            ' Parsing starts with a single empty part labelled "0", which a depth change before
            ' its first contour relabels.
            ReDim IniFileContours(0)
            IniFileContours(PartCount) = New theContours(Color.Black, ContoursType.tmpContour, False)
            IniFileContours(PartCount).Clear()
            IniFileContours(PartCount).Id = "0"


            Dim inp As New StreamReader(Filename)
            ' A star or an opening parenthesis starts a comment that runs to the end of the line.
            mySLineS = "*"
            CrPos = "("

            Dim actIndex As Integer = 0
            ' Converting 0.5 to text uses the current culture, so its second character is that
            ' culture's decimal separator.
            DecSeparator = Mid(0.5, 2, 1)
            mySLine = Trim(inp.ReadLine)
            ' ReadLine gives Nothing at the end, which Trim turns into an empty string; the
            ' EndOfStream test keeps blank lines inside the file from ending the loop, and a
            ' non-empty last line is still processed.
            While mySLine <> "" OrElse Not inp.EndOfStream
                mySLine = UCase(mySLine)
                If InStr(mySLine, mySLineS) > 0 Then mySLine = Left(mySLine, InStr(mySLine, mySLineS) - 1)

                If InStr(mySLine, CrPos) > 0 Then mySLine = Left(mySLine, InStr(mySLine, CrPos) - 1)
                mySLine = Trim(mySLine)

                If mySLine <> "" Then


                    ' Collapsing runs of spaces keeps Split from producing empty words.
                    While InStr(mySLine, "  ") > 0
                        mySLine = Replace(mySLine, "  ", " ")
                    End While
                    mySLine = Trim(mySLine)

                    If mySLine <> "" Then
                        oTeil = Split(mySLine, " ")
                        ' A numbered block of at least three words whose second word is not a G
                        ' code repeats the last motion: after G1, "N20 X5 Y3" becomes "G1 X5 Y3".
                        ' With a G code second, the number becomes a plain "N" that matches no
                        ' case.
                        If UBound(oTeil) >= 2 Then
                            If Left(LCase(oTeil(0)), 1) = "n" Then
                                oTeil(0) = "N"
                                If Left(LCase(oTeil(1)), 1) <> "g" Then
                                    oTeil(0) = "G" & actIndex.ToString
                                End If
                            End If
                        End If
                        ' Every word of the block is tested, and each motion word hands the whole
                        ' block to the element builder, which picks out its own coordinates.
                        For az = 0 To UBound(oTeil)
                            Select Case oTeil(az)
                                Case "XGIN"
                                Case "XGOUT"
                                    ContourStarted = False
                                ' Rapid moves only update the position (Add False) and close the
                                ' open contour, so the next cut starts a new one; actIndex records
                                ' the mode for numbered blocks.
                                Case "G0"
                                    ContourStarted = False
                                    LineElement(oTeil, False)
                                    actIndex = 0
                                Case "G00"
                                    ContourStarted = False
                                    LineElement(oTeil, False)
                                    actIndex = 0
                                Case "XG0"
                                    ContourStarted = False
                                    LineElement(oTeil, False)
                                    actIndex = 0
                                Case "G1"
                                    LineElement(oTeil, True)
                                    actIndex = 1
                                Case "G01"
                                    LineElement(oTeil, True)
                                    actIndex = 1
                                ' Clockwise arcs pass Cw True; G3 and G03 pass False.
                                Case "G2"   ' G2 oder G02
                                    ArcElement(oTeil, True, True)
                                    actIndex = 2
                                Case "G02"   ' G2 oder G02
                                    ArcElement(oTeil, True, True)
                                    actIndex = 2
                                Case "G3"   ' G3 oder G03
                                    ArcElement(oTeil, False, True)
                                    actIndex = 3
                                Case "G03"   ' G3 oder G03
                                    ArcElement(oTeil, False, True)
                                    actIndex = 3
                                ' Distance mode words are ignored, so coordinates are always read
                                ' as absolute.
                                Case "G90"
                                Case "G91"
                                Case Else
                            End Select
                        Next
                    End If
                End If
                mySLine = Trim(inp.ReadLine)
            End While
            inp.Close()
            inp.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub


    ''' <summary>
    ''' Builds a straight segment from LastPos to the block's X/Y; with Add False it only moves the
    ''' current point.
    ''' </summary>
    Private Sub LineElement(Vars As Object(), Add As Boolean)
        ' An X, Y or Z word missing from the block keeps the last position and depth.
        Dim xval As Single = LastPos.X
        Dim yval As Single = LastPos.Y
        Dim zval As Single = LastZ
        Dim actWidth As Single = 0

        For az = 0 To UBound(Vars)
            Select Case Left(Vars(az), 1)
                Case "X"
                    xval = getSVal(Mid(Vars(az), 2), 0)
                Case "Y"
                    yval = getSVal(Mid(Vars(az), 2), 0)
                Case "Z"
                    zval = getSVal(Mid(Vars(az), 2), 0)
                Case "T"
                    ' Only these four tool numbers change the width settings; any other T word
                    ' keeps the previous ones. Example: T135 at Z3 gives width 6, while T122
                    ' always gives 8.
                    ToolNumber = getIVal(Mid(Vars(az), 2), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8
                        WidthFactor = -1
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1
                        WidthFactor = 2
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1
                        WidthFactor = 1
                    ElseIf ToolNumber = 0 Then
                        FixedWidth = 0.1
                        WidthFactor = -1
                    End If

            End Select
        Next

        If FixedWidth > 0 Then
            actWidth = FixedWidth
        Else
            actWidth = zval * WidthFactor
        End If

        If Add Then
            ' A depth change while the current part already has contours moves to the part whose
            ' Id is the rounded Z, appending a new part if none matches; an empty part is just
            ' relabelled. Math.Round rounds halves to even, so Z 2.5 maps to part "2" and Z 2.6 to
            ' "3".
            If LastZ <> zval Then
                If IniFileContours(PartNum).ContoursCount > 0 Then
                    Dim PartFound As Boolean = False

                    If PartCount > 0 Then
                        For i = 0 To PartCount
                            If IniFileContours(i).Id = Math.Round(zval, 0).ToString Then
                                PartNum = i
                                PartFound = True
                            End If
                        Next
                    End If

                    If Not PartFound Then
                        PartCount = PartCount + 1
                        ReDim Preserve IniFileContours(PartCount)
                        IniFileContours(PartCount) = New theContours(Color.Black, ContoursType.tmpContour, False)
                        IniFileContours(PartCount).Clear()
                        IniFileContours(PartCount).Id = Math.Round(zval, 0).ToString
                        PartNum = PartCount
                    End If
                    ' Switching parts forces a new contour in the target part.
                    ContourStarted = False
                Else
                    IniFileContours(PartNum).Id = Math.Round(zval, 0).ToString
                End If
            End If
            If Not ContourStarted Then
                ' The index returned by addContour is where later segments of this run are
                ' appended.
                ActCtr = IniFileContours(PartNum).addContour(Nothing, Nothing)
                ContourStarted = True
            End If

            IniFileContours(PartNum).Contours(ActCtr).addLine(LastPos, New PointF(xval, yval), False, zval, actWidth, actWidth)

        End If
        ' The position moves for rapid moves too, so the next segment starts where the rapid
        ' ended.
        LastPos.X = xval
        LastPos.Y = yval
        LastZ = zval
    End Sub

    Private Sub ArcElement(Vars As Object(), Cw As Boolean, Add As Boolean)
        Dim xVal As Single = LastPos.X
        Dim yVal As Single = LastPos.Y
        Dim Xcenter As Single = 0
        Dim Ycenter As Single = 0
        Dim Radius As Single = 0
        Dim zval As Single = LastZ
        Dim ArcRadius As Single = 0
        Dim fp As PointF, fq As Single, fr As Single
        Dim actWidth As Single = 0


        For az = 0 To UBound(Vars)
            Select Case Left(Vars(az), 1)
                Case "X"
                    xVal = getSVal(Mid(Vars(az), 2), 0)
                Case "Y"
                    yVal = getSVal(Mid(Vars(az), 2), 0)
                Case "I"
                    Xcenter = getSVal(Mid(Vars(az), 2), 0)
                Case "J"
                    Ycenter = getSVal(Mid(Vars(az), 2), 0)
                Case "R"
                    Radius = getSVal(Mid(Vars(az), 2), 0)
                Case "Z"
                    zval = getSVal(Mid(Vars(az), 2), 0)
                Case "T"
                    ToolNumber = getIVal(Mid(Vars(az), 2), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8
                        WidthFactor = -1
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1
                        WidthFactor = 2
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1
                        WidthFactor = 1
                    ElseIf ToolNumber = 0 Then
                        FixedWidth = 0.1
                        WidthFactor = -1
                    End If

            End Select
        Next

        If FixedWidth > 0 Then
            actWidth = FixedWidth
        Else
            actWidth = zval * WidthFactor
        End If

        ' With R, CalcArc2Pt_Radius gets the radius negated for clockwise and returns the center
        ' in fp; without R the radius is the distance from end point to center, e.g. end (10,0)
        ' with I0 J0 gives 10.
        If Radius <> 0S Then
            CalcArc2Pt_Radius(LastPos, New PointF(xVal, yVal), If(Cw, -Radius, Radius), fp, fr, fq)
            ArcRadius = Math.Abs(Radius)
            Xcenter = fp.X : Ycenter = fp.Y
        Else
            ArcRadius = Math.Sqrt((xVal - Xcenter) ^ 2 + (yVal - Ycenter) ^ 2)
        End If
        ' Depth grouping and contour opening follow the same rules as in LineElement.
        If Add Then
            If LastZ <> zval Then
                If IniFileContours(PartNum).ContoursCount > 0 Then
                    Dim PartFound As Boolean = False
                    If PartCount > 0 Then
                        For i = 0 To PartCount
                            If IniFileContours(i).Id = Math.Round(zval, 0).ToString Then
                                PartNum = i
                                PartFound = True
                            End If
                        Next
                    End If

                    If Not PartFound Then

                        PartCount = PartCount + 1
                        ReDim Preserve IniFileContours(PartCount)
                        IniFileContours(PartCount) = New theContours(Color.Black, ContoursType.tmpContour, False)

                        IniFileContours(PartCount).Clear()
                        IniFileContours(PartCount).Id = Math.Round(zval, 0).ToString
                        PartNum = PartCount
                    End If

                    ContourStarted = False
                Else
                    IniFileContours(PartNum).Id = Math.Round(zval, 0).ToString
                End If

            End If
            If Not ContourStarted Then
                ActCtr = IniFileContours(PartNum).addContour(Nothing, Nothing)
                ContourStarted = True
            End If

            ' The sign of the radius passed on encodes direction: negative for clockwise.
            IniFileContours(PartNum).Contours(ActCtr).AddArc3PtNC(LastPos, New PointF(xVal, yVal), New PointF(Xcenter, Ycenter), If(Cw, -ArcRadius, ArcRadius), False, zval, actWidth, actWidth)
        End If
        ' Storing the arc's end point makes it the start of the next element.
        LastPos.X = xVal
        LastPos.Y = yVal
        LastZ = zval

    End Sub


End Module
