''' <summary>
''' Reads a G-code style NC text program into contours in GravContours, then fits the view. Each
''' line is uppercased, cut at ";" or "(", and split on spaces, and each token is dispatched. XGIN
''' opens a new contour and turns adding on, and XGOUT turns it off. LineElement and ArcElement
''' share module state: LastPos chains each segment to the previous end point, ActCtr names the open
''' contour, and the tool settings decide stroke width.
''' </summary>
Module MorbidelliXXL
    ''' <summary>
    ''' End point of the last move of any kind, including rapid moves, and the start of the next
    ''' added segment.
    ''' </summary>
    Dim LastPos As New PointF
    Dim ToolNumber As Integer = 0
    ''' <summary>
    ''' Width rule: when FixedWidth is above 0 it is the width, otherwise width is Z times
    ''' WidthFactor. The start values 0 and 1 make width equal Z until a recognised tool is read.
    ''' </summary>
    Dim WidthFactor As Single = 1
    Dim FixedWidth As Single = 0
    Dim DecSeparator As Char
    Dim ActCtr As Integer

    Public Sub ReadMorbidelliFile(ByVal Filename As String)
        Try
            InitDecSep()
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                CAMView.MultiFilesForm.RefreshFiles()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ' Runs even when the file is missing or reading failed.
        ZoomBest()
    End Sub
    Private Sub GetContoursFromFile(ByVal Filename As String)
        Dim c As System.Drawing.Color
        Dim ctrnr As Integer
        Dim strline As String
        Dim Add As Boolean = False
        Dim SemikolonSel, HochkommaSel As String
        Dim elemente As Object = ""
        Dim i As Integer

        Try
            ' All contour lists are emptied before the file is opened, so a failed open still
            ' leaves an empty drawing.
            Vars.AllContours.Clear()
            Vars.PunchContours.Clear()
            Vars.LaserContours.Clear()
            Vars.GravContours.Clear()
            Vars.GravContours.Clear()
            Vars.CNFileContours.Clear()
            If Not Vars.IniFileContours Is Nothing Then
                ReDim Vars.IniFileContours(0)
            End If
            Dim objReader As New System.IO.StreamReader(Filename)
            SemikolonSel = ";"
            HochkommaSel = "("
            ctrnr = 0
            ' Converting 0.5 to text under the current culture gives "0.5" or "0,5", and the
            ' second character is the separator.
            DecSeparator = Mid(0.5, 2, 1)
            strline = Trim(objReader.ReadLine)
            ' A blank line ends the loop only at end of stream, where ReadLine gives Nothing and
            ' Trim turns it into "".
            Do While strline <> "" OrElse Not objReader.EndOfStream
                strline = UCase(strline)
                If InStr(strline, SemikolonSel) > 0 Then strline = Left(strline, InStr(strline, SemikolonSel) - 1)
                If InStr(strline, HochkommaSel) > 0 Then strline = Left(strline, InStr(strline, HochkommaSel) - 1)
                strline = Trim(strline)
                If strline <> "" Then
                    While InStr(strline, "  ") > 0
                        strline = Replace(strline, "  ", " ")
                    End While
                    strline = Trim(strline)
                    If strline <> "" Then
                        elemente = Split(strline, " ")
                        ' Each G-word hands the whole token array to the reader, so parameters may
                        ' stand before or after it on the line.
                        For i = 0 To UBound(elemente)
                            Select Case elemente(i)
                                Case "XGIN"
                                    ActCtr = GravContours.addContour(c, c)
                                    Add = True
                                Case "XGOUT"
                                    Add = False
                                ' Rapid moves pass no Add flag, so they only move LastPos and
                                ' never draw.
                                Case "G0"
                                    LineElement(elemente)
                                Case "G00"
                                    LineElement(elemente)
                                Case "XG0"
                                    LineElement(elemente)
                                Case "G1"
                                    LineElement(elemente, Add)
                                Case "G01"
                                    LineElement(elemente, Add)
                                Case "G2"
                                    ArcElement(elemente, True, Add)
                                Case "G02"
                                    ArcElement(elemente, True, Add)
                                Case "G3"
                                    ArcElement(elemente, False, Add)
                                Case "G03"
                                    ArcElement(elemente, False, Add)
                                Case "G90"
                                Case "G91"
                            End Select
                        Next
                    End If
                End If
                strline = Trim(objReader.ReadLine)
            Loop
            objReader.Close()
            objReader.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    ''' <summary>
    ''' Here Vars is the token array, shadowing the Vars module. An axis missing from the line reads
    ''' as 0, not as the previous position.
    ''' </summary>
    Private Sub LineElement(ByVal Vars() As Object, Optional ByVal Add As Boolean = False)
        Dim Px, Py, Pz, Width As Single
        Dim i As Integer
        Px = 0 : Py = 0 : Pz = 0 : Width = 0
        For i = 0 To UBound(Vars)
            Select Case Left(CStr(Vars(i)), 2)
                Case "X=" : Px = getSVal(Mid(Vars(i), 3), 0)
                Case "Y=" : Py = getSVal(Mid(Vars(i), 3), 0)
                Case "Z=" : Pz = getSVal(Mid(Vars(i), 3), 0)
                ' Only tools 122, 135 and 139 change the width rule, and any other number keeps
                ' the previous rule. Example: after T=135, Z=1.5 gives width 3, and after T=122
                ' the width is 8 whatever Z is.
                Case "T=" : ToolNumber = getIVal(Mid(Vars(i), 3), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8 : WidthFactor = -1
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1 : WidthFactor = 2
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1 : WidthFactor = 1
                    End If
            End Select
        Next
        If FixedWidth > 0 Then Width = FixedWidth Else Width = Pz * WidthFactor
        If Add Then GravContours.Contours(ActCtr).addLine(LastPos, New PointF(Px, Py), False, Pz, Width, Width)
        LastPos.X = Px : LastPos.Y = Py
    End Sub
    Private Sub ArcElement(ByVal Vars() As Object, ByVal Cw As Boolean, ByVal Add As Boolean)
        Dim Px, Py, Pz, Kx, Ky, Radius, Width As Single
        Dim i As Integer
        Px = 0 : Py = 0 : Pz = 0 : Width = 0
        Kx = 0 : Ky = 0
        For i = 0 To UBound(Vars)
            Select Case Left(CStr(Vars(i)), 2)
                Case "X=" : Px = getSVal(Mid(Vars(i), 3), 0)
                Case "Y=" : Py = getSVal(Mid(Vars(i), 3), 0)
                Case "I=" : Kx = getSVal(Mid(Vars(i), 3), 0)
                Case "J=" : Ky = getSVal(Mid(Vars(i), 3), 0)
                Case "Z=" : Pz = getSVal(Mid(Vars(i), 3), 0)
                Case "T=" : ToolNumber = getIVal(Mid(Vars(i), 3), 0)
                    If ToolNumber = 122 Then
                        FixedWidth = 8 : WidthFactor = -1
                    ElseIf ToolNumber = 135 Then
                        FixedWidth = -1 : WidthFactor = 2
                    ElseIf ToolNumber = 139 Then
                        FixedWidth = -1 : WidthFactor = 1
                    End If
            End Select
        Next
        If FixedWidth > 0 Then Width = FixedWidth Else Width = Pz * WidthFactor
        ' Distance from end point to centre, e.g. end (10,0) and centre (0,0) give 10.
        Radius = CSng(Math.Sqrt((Px - Kx) ^ 2 + (Py - Ky) ^ 2))
        ' Clockwise arcs pass the radius negated to carry direction.
        If Add Then GravContours.Contours(ActCtr).AddArc3PtNC(LastPos, New PointF(Px, Py), New PointF(Kx, Ky), If(Cw, -Radius, Radius), False, Pz, Width, Width)
        LastPos.X = Px : LastPos.Y = Py
    End Sub
End Module
