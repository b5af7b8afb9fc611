' Turns mouse input on the drawing area into contours. MouseMove rebuilds a rubber-band preview in
' PreviewContour for the current DrawState, and ClickPosition_Left either records the first point
' or commits the finished shape into AllContours. The cutout and cut-to-size handlers commit into
' CutoutContour and CutToSizeContour instead. The fields StartDrawpos and DrawingStarted carry the
' first click between calls, so a shape needs a first left click, optional moves and a final click
' in that order, and InitStartDrawpos, FinishDrawing and ClickPosition_Right reset them. Text is
' turned into line and Bezier contours through GraphicsPath in AddText, with CheckText removing
' characters whose conversion raises an error.
Option Explicit On
Imports System.Drawing.Drawing2D
Friend Module DrawingFunctions


    ''' <summary>
    ''' Read by the four cutout handlers: the branch for cSettings.CutoutMode.Rechteck draws a
    ''' rectangle, the branch for 2 a circle whose diameter is Cutout_DimX; a value matching neither
    ''' adds an empty contour.
    ''' </summary>
    Public Cutout_Type As Integer = 0 'Cutout_Type  1 = Square 2 = Circle
    Public Cutout_DimX As Single 'Cutoutsize  in X
    ''' <summary>
    ''' Ignored for circles, which use Cutout_DimX both for their size and for the Y clamping in the
    ''' cut-to-size handlers.
    ''' </summary>
    Public Cutout_DimY As Single 'Cutoutsize  in Y
    Private Startpos As Point
    ''' <summary>
    ''' First clicked point of the current shape, or for Multiline the end of the last committed
    ''' line; read by MouseMove for the preview and by the finishing click.
    ''' </summary>
    Private StartDrawpos As PointF
    ''' <summary>
    ''' True between the first click and the click or reset that finishes the shape; while it is
    ''' False, MouseMove draws no preview for Line, Box, Circle2Pt, Spline, Arc3Pt or Circle3Pt.
    ''' </summary>
    Private DrawingStarted As Boolean = False

    Public SelectedContour As Integer = -1
    Public SelectedElement As Integer = -1
    ''' <summary>
    ''' Index returned by the last addContour call made here, in whichever collection was added to
    ''' last; Multiline clicks append to AllContours.Contours at this index, so it must not change
    ''' between the clicks of one polyline.
    ''' </summary>
    Public actContourNumber As Integer
#Region "Drawings"

    ''' <summary>
    ''' Initialize Drawing start point
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitStartDrawpos()

        ' Any error is reported, and Resume Next then continues at the statement after the failing
        ' one, so the rest of the reset still runs.
        On Error GoTo ErrorTrap
        '_______________________________________________________________________

        'recheckd:21.01.2006
        'ErrorChecked
        DrawingStarted = False

        ' Called after every committed shape. DrawState is left as it is, so the same tool stays
        ' armed and the next left click starts a new shape; StartDrawpos is not cleared but is
        ' overwritten by that next first click.
        If PreviewContour.ContoursCount > 0 Then
            PreviewContour.Clear()
            Call RefreshDrawings()

        End If
        Exit Sub
ErrorTrap:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Right click Finishes Drawing
    ''' </summary>
    ''' <param name="XPos">X Position</param>
    ''' <param name="YPos">Y Position</param>
    ''' <remarks></remarks>
    Public Sub ClickPosition_Right(ByVal XPos As Integer, ByVal YPos As Integer)

        On Error GoTo ErrorTrap
        '_______________________________________________________________________

        'rechecked:21.01.2006
        'ErrorChecked

        'If in DrawState or actConNR.Value is calledback
        If DrawState <> DrawStateEnum.NoAction Then

            'exit freehand/Spline drawing 
            If DrawState = DrawStateEnum.Spline AndAlso PreviewContour.ContoursCount > 0 Then

                ' Finishing a spline: the preview contour is trimmed with delLastCurvePoint(2) and
                ' delPoints, then the curve points of its element 0 become one curve in a new
                ' AllContours contour, so the trimming has to run before the copy.
                PreviewContour.Contours(0).delLastCurvePoint(2)
                PreviewContour.Contours(0).delPoints()
                ' addContour gets Nothing for the color here, so ContourColor is assigned after
                ' the curve has been added.
                actContourNumber = AllContours.addContour(Nothing, Nothing)
                AllContours.Contours(actContourNumber).addcurve(PreviewContour.Contours(0).Elements(0).Curvepoints, CAMView.Drawform.DrawDepth, 0)
                AllContours.Contours(actContourNumber).ContourColor = CAMView.Drawform.ContourColor
            End If

            ' Unlike FinishDrawing, the right click also drops the tool, so later left clicks do
            ' nothing until a new DrawState is set; a Multiline polyline stays in AllContours as
            ' already built.
            DrawState = DrawStateEnum.NoAction
            StartDrawpos = New Point(0, 0)
            DrawingStarted = False

            PreviewContour.Clear()
            Call RefreshDrawings()
        End If
        Exit Sub
ErrorTrap:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Left click: starts a drawing or commits what MouseMove previews into AllContours
    ''' </summary>
    ''' <param name="XPos">X Position</param>
    ''' <param name="YPos">Y Position</param>
    Public Sub ClickPosition_Left(ByVal XPos As Single, ByVal YPos As Single)
        Dim aPoint As New PointF(XPos, YPos)
        Dim lCenter As PointF
        Dim lRadius As Single
        Dim lAlpha As Single
        Dim lArcLen As Single
        On Error GoTo ErrorTrap

        If DrawState = DrawStateEnum.NoAction Then Exit Sub

        ' First click of a shape: only the start is recorded and the preview is primed. Nothing
        ' reaches AllContours except for Multiline, whose contour is created now so that later
        ' clicks can append lines to it.
        If DrawingStarted = False Then
            ' first click: remember the start point
            StartDrawpos = aPoint
            DrawingStarted = True
            PreviewContour.Clear()
            Select Case DrawState
                Case DrawStateEnum.Multiline
                    actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                Case DrawStateEnum.Spline
                    PreviewContour.addContour(Nothing, Nothing)
                    PreviewContour.Contours(0).adCurvePoint(aPoint)
                Case DrawStateEnum.Arc3Pt, DrawStateEnum.Circle3Pt
                    PreviewContour.addContour(Nothing, Nothing)
                    PreviewContour.Contours(0).addPoint(aPoint)
                Case DrawStateEnum.Text
                    ' Text is placed with a single click: DrawingStarted goes back to False, so
                    ' every click adds another copy of the text at the cursor with Preview False,
                    ' and empty text adds nothing.
                    DrawingStarted = False
                    If CAMView.Drawform.GetText <> "" Then
                        AddText(CAMView.Drawform.GetText, CAMView.Drawform.GetFontFamily, CAMView.Drawform.GetFontStyle, CAMView.Drawform.GetFontSize, aPoint, CAMView.Drawform.GetStringFormat, False, CAMView.Drawform.GetTextAngle, CAMView.Drawform.DrawDepth, 0)
                    End If
            End Select
            Call RefreshDrawings()
            Exit Sub
        End If

        ' Later clicks commit the shape from StartDrawpos to this point; the single-step shapes
        ' then call InitStartDrawpos so the next click starts over.
        Select Case DrawState
            Case DrawStateEnum.Line
                actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                AllContours.Contours(actContourNumber).addLine(StartDrawpos, aPoint, False, CAMView.Drawform.DrawDepth, 0)
                InitStartDrawpos()
            Case DrawStateEnum.Multiline
                ' every click adds the next line to the same contour, the right click ends it
                AllContours.Contours(actContourNumber).addLine(StartDrawpos, aPoint, False, CAMView.Drawform.DrawDepth, 0)
                ' Chaining: the end of this line becomes the start of the next, e.g. clicks at
                ' (0,0), (10,0) and (10,5) give lines (0,0)-(10,0) and (10,0)-(10,5) in one
                ' contour.
                StartDrawpos = aPoint
            Case DrawStateEnum.Box
                actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                ' StartDrawpos and the click are opposite corners of the rectangle.
                AllContours.Contours(actContourNumber).addRectangle(StartDrawpos, aPoint, False, CAMView.Drawform.DrawDepth, 0)
                InitStartDrawpos()
            Case DrawStateEnum.Circle2Pt
                ' Radius is the distance from the center StartDrawpos to the click: center (0,0)
                ' and click (3,4) give 5.
                lRadius = Math.Sqrt((aPoint.X - StartDrawpos.X) ^ 2 + (aPoint.Y - StartDrawpos.Y) ^ 2)
                actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                AllContours.Contours(actContourNumber).addCircle(StartDrawpos, lRadius, False, CAMView.Drawform.DrawDepth, 0)
                InitStartDrawpos()
            Case DrawStateEnum.Spline
                ' Clicks add curve points just as mouse moves do; the spline ends only through
                ' FinishDrawing or the right click.
                PreviewContour.Contours(0).adCurvePoint(aPoint)
            Case DrawStateEnum.Arc3Pt, DrawStateEnum.Circle3Pt
                ' Before the second click the preview holds only the first point, because
                ' MouseMove adds nothing while fewer than two elements exist. From then on
                ' elements 0 and 1 are the clicked points, and the third click supplies the last
                ' one.
                If PreviewContour.Contours(0).ElementCount < 2 Then
                    ' second point
                    PreviewContour.Contours(0).addPoint(aPoint)
                ElseIf DrawState = DrawStateEnum.Arc3Pt Then
                    ' When CalcArc3Pt returns False no arc is stored, yet the drawing is still
                    ' reset, so all three points must be clicked again.
                    If CalcArc3Pt(PreviewContour.Contours(0).Elements(0).Startpoint, PreviewContour.Contours(0).Elements(1).Startpoint, aPoint, lCenter, lRadius, lAlpha, lArcLen) Then
                        actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                        AllContours.Contours(actContourNumber).addArc(lCenter, lRadius, lAlpha, lArcLen, False, CAMView.Drawform.DrawDepth, 0)
                    End If
                    InitStartDrawpos()
                Else
                    ' Likewise, a False result from CalcCirc3Pt discards the three points without
                    ' adding a circle.
                    If CalcCirc3Pt(PreviewContour.Contours(0).Elements(0).Startpoint, PreviewContour.Contours(0).Elements(1).Startpoint, aPoint, lCenter, lRadius) Then
                        actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                        AllContours.Contours(actContourNumber).addCircle(lCenter, lRadius, False, CAMView.Drawform.DrawDepth, 0)
                    End If
                    InitStartDrawpos()
                End If
        End Select
        Call RefreshDrawings()
        Exit Sub
ErrorTrap:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' End drawing an object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FinishDrawing()
        On Error GoTo ErrorTrap
        '_______________________________________________________________________

        'rechecked:21.01.2006
        'ErrorChecked

        'If in DrawState or actConNR.Value is calledback
        If DrawState <> DrawStateEnum.NoAction Then

            'exit freehand/Spline drawing 
            If DrawState = DrawStateEnum.Spline AndAlso PreviewContour.ContoursCount > 0 Then

                PreviewContour.Contours(0).delLastCurvePoint(2)
                PreviewContour.Contours(0).delPoints()
                actContourNumber = AllContours.addContour(Nothing, Nothing)
                AllContours.Contours(actContourNumber).addcurve(PreviewContour.Contours(0).Elements(0).Curvepoints, CAMView.Drawform.DrawDepth, 0)
                AllContours.Contours(actContourNumber).ContourColor = CAMView.Drawform.ContourColor
            End If

            ' DrawState is kept, so the current tool stays active. For Multiline this ends the
            ' polyline, because the next first click creates a fresh contour.
            StartDrawpos = New Point(0, 0)
            DrawingStarted = False

            PreviewContour.Clear()
            Call RefreshDrawings()
        End If
        Exit Sub
ErrorTrap:
        Call ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Move mouse in the drawingareas with possible actions (DrawingProperties)
    ''' </summary>
    ''' <param name="XPos">X Position</param>
    ''' <param name="YPos">Y Position</param>
    ''' <remarks></remarks>
    Public Sub MouseMove(ByVal XPos As Single, ByVal YPos As Single)

        Dim tmpartPt As PointF
        Dim tmppt As PointF
        Dim alpha As Single
        Dim beta As Single
        Dim lAlpha As Single
        Dim lArcLen As Single
        Dim lcenter As PointF
        Dim tmpRadius As Single

        'Anzeige der linken und oberen Panels je nach Auflösung
        ' The readers turn the file's Y for the drawing, so the panel turns it back.
        CAMView.Coordform.RefreshCtrl(XPos, -YPos)

        'Wenn kein Bild vorhanden wird beendet
        If PGMState = PGMStateEnum.MovePic Then Exit Sub

        ' Each preview branch below replaces the contents of PreviewContour and then repaints; an
        ' error is reported and the rest of this move is dropped.
        Try

            Select Case DrawState
                ' No rubber-band preview is drawn while selecting or while building a polyline.
                Case DrawStateEnum.SelectContour, _
                    DrawStateEnum.Multiline
                Case DrawStateEnum.Spline
                    If DrawingStarted = True Then
                        tmppt = New PointF(XPos, YPos)
                        ' Freehand drawing: every move while the spline is started appends the
                        ' cursor as another curve point, so the point density follows the mouse
                        ' speed.
                        PreviewContour.Contours(0).adCurvePoint(tmppt)
                        Call RefreshDrawings()

                    End If

                Case DrawStateEnum.Line
                    If DrawingStarted = True Then
                        ' Each move rebuilds the preview from scratch as one contour at index 0,
                        ' from StartDrawpos to the cursor.
                        PreviewContour.Clear()
                        PreviewContour.addContour(Nothing, Nothing)
                        PreviewContour.Contours(0).addLine(StartDrawpos, New PointF(XPos, YPos), True, 0, 0, 0)
                        Call RefreshDrawings()

                    End If
                Case DrawStateEnum.Box
                    If DrawingStarted = True Then
                        PreviewContour.Clear()
                        PreviewContour.addContour(Nothing, Nothing)
                        ' Rebuilt on each move like the line, with StartDrawpos and the cursor as
                        ' opposite corners.
                        PreviewContour.Contours(0).addRectangle(StartDrawpos, New PointF(XPos, YPos), True, 0, 0)
                        Call RefreshDrawings()

                    End If

                Case DrawStateEnum.Circle2Pt
                    If DrawingStarted = True Then
                        PreviewContour.Clear()
                        PreviewContour.addContour(Nothing, Nothing)
                        tmpartPt = New PointF(XPos, YPos)
                        tmpRadius = Math.Sqrt((tmpartPt.X - StartDrawpos.X) ^ 2 + (tmpartPt.Y - StartDrawpos.Y) ^ 2)

                        PreviewContour.Contours(0).addCircle(StartDrawpos, tmpRadius, True, 0, 0)
                        Call RefreshDrawings()

                    End If

                Case DrawStateEnum.Arc3Pt
                    If DrawingStarted = True Then

                        ' Waits for the second click. Afterwards each move deletes elements until
                        ' only the first two, the clicked points, remain, then adds the cursor as
                        ' a third point and, if CalcArc3Pt succeeds, the preview arc; the cursor
                        ' point and arc of the previous move are removed this way.
                        If PreviewContour.Contours(0).ElementCount >= 2 Then
                            Do While PreviewContour.Contours(0).ElementCount > 2
                                PreviewContour.Contours(0).delLastElement(PreviewContour.Contours(0).ElementCount - 2)

                            Loop
                            PreviewContour.Contours(0).addPoint(New PointF(XPos, YPos))

                            'Wenn Kreis richtig skizziert dann CreateCircle
                            If PreviewContour.Contours(0).ElementCount >= 3 Then
                                ' CalcArc3Pt gets Elements(0).Centerpoint and Radius as its center
                                ' and radius arguments, and addArc reads those same members back.
                                ' When it returns False the preview is already trimmed but is not
                                ' repainted.
                                If CalcArc3Pt(PreviewContour.Contours(0).Elements(0).Startpoint, _
                                              PreviewContour.Contours(0).Elements(1).Startpoint, _
                                              PreviewContour.Contours(0).Elements(2).Startpoint, _
                                              PreviewContour.Contours(0).Elements(0).Centerpoint, _
                                              PreviewContour.Contours(0).Elements(0).Radius, _
                                              lAlpha, _
                                              lArcLen) Then
                                    PreviewContour.Contours(0).addArc(PreviewContour.Contours(0).Elements(0).Centerpoint, PreviewContour.Contours(0).Elements(0).Radius, lAlpha, lArcLen, True, 0, 0, 0)
                                    Call RefreshDrawings()
                                End If
                            End If
                        End If


                    End If
                Case DrawStateEnum.Circle3Pt
                    If DrawingStarted = True Then

                        ' Same trimming as for Arc3Pt, but a full circle through the three points
                        ' is previewed.
                        If PreviewContour.Contours(0).ElementCount >= 2 Then
                            Do While PreviewContour.Contours(0).ElementCount > 2
                                PreviewContour.Contours(0).delLastElement(PreviewContour.Contours(0).ElementCount - 2)

                            Loop
                            PreviewContour.Contours(0).addPoint(New PointF(XPos, YPos))

                            'Wenn Kreis richtig skizziert dann CreateCircle
                            If PreviewContour.Contours(0).ElementCount >= 3 Then
                                If CalcCirc3Pt(PreviewContour.Contours(0).Elements(0).Startpoint, _
                                              PreviewContour.Contours(0).Elements(1).Startpoint, _
                                              PreviewContour.Contours(0).Elements(2).Startpoint, _
                                              PreviewContour.Contours(0).Elements(0).Centerpoint, _
                                              PreviewContour.Contours(0).Elements(0).Radius) Then
                                    PreviewContour.Contours(0).addCircle(PreviewContour.Contours(0).Elements(0).Centerpoint, PreviewContour.Contours(0).Elements(0).Radius, True, 0, 0)
                                    Call RefreshDrawings()
                                End If
                            End If
                        End If

                    End If

                    'Text and Textblock have a more or less same drawing algorithm
                Case DrawStateEnum.Text
                    ' Text follows the cursor without a click: the preview is cleared and the text
                    ' is rendered again at the cursor on each move with Preview True, which puts
                    ' it into PreviewContour.
                    PreviewContour.Clear()
                    If CAMView.Drawform.GetText <> "" Then

                        AddText(CAMView.Drawform.GetText, CAMView.Drawform.GetFontFamily, CAMView.Drawform.GetFontStyle, CAMView.Drawform.GetFontSize, New PointF(XPos, YPos), CAMView.Drawform.GetStringFormat, True, CAMView.Drawform.GetTextAngle, CAMView.Drawform.DrawDepth, 0)
                    End If
                    Call RefreshDrawings()
                Case DrawStateEnum.SpecOrigin
                    ' Origin, cutout and cut-to-size shapes also preview without any click; the
                    ' helpers rebuild PreviewContour themselves.
                    PreviewOrigin_MouseMove(XPos, YPos)
                    Call RefreshDrawings()
                Case DrawStateEnum.Cutout
                    Cutout_Properties_MouseMove(XPos, YPos)
                    Call RefreshDrawings()
                Case DrawStateEnum.CutToSize
                    CutToSize_Properties_MouseMove(XPos, YPos)
                    Call RefreshDrawings()

            End Select
        Catch ex As System.Exception
            Call ErrorReporting()
            Exit Sub

        End Try
    End Sub


#Region "Cutout"

    Public Function ShowAndCheckPoints(ByRef XPos As Single, ByRef YPos As Single) As Boolean
        Dim Cnt As Integer

        For Cnt = 0 To AllContours.ContoursCount - 1

        Next

        Return True
    End Function


#End Region

#End Region

    ''' <summary>
    ''' Returns Text with each character removed that ErrorTrap1 recorded as failing
    ''' GraphicsPath.AddString, testing one character at a time with the given font, style, size,
    ''' position and format.
    ''' </summary>
    Public Function CheckText(ByVal Text As String, _
                               ByVal aFontFamily As System.Drawing.FontFamily, _
                               ByVal aStyle As Integer, _
                               ByVal Size As Single, _
                               ByVal Position As System.Drawing.PointF, _
                               ByVal aFormat As Drawing.StringFormat, _
                               ByVal Preview As Boolean, _
                               ByVal Angle As Single, _
                               Optional ByVal Depth As Single = 0, _
                               Optional ByVal linewidth As Single = 0) As String


        'This function translate Font Characters in Vectors and converts them into LightCam Counters
        'It acts with the same function, but it doesn´t add the Contours but returns the checked string
        'This function does not rely on Environment!!!
        Dim aGraphicsPath As New GraphicsPath
        Dim aString As String = ""
        ' Starts with one empty slot. ErrorTrap1 grows it by one per recorded character, so there
        ' is always one spare slot beyond the ReplaceCnt entries.
        Dim Strings() As String = New String() {""} 'Array for String 
        Dim Cnt As Integer

        Dim ReplaceCnt As Integer = 0
        Dim tmpString As String = Text

        'Process every character seperate (because there can be error at some chars) 
        On Error GoTo ErrorTrap1
        ' A character that raises an error jumps to ErrorTrap1, whose Resume Next returns to the
        ' Reset after the failing AddString, so the loop goes on with the next character.
        For Cnt = 0 To Text.Length - 1
            aString = Text.Substring(Cnt, 1)
            aGraphicsPath.AddString(aString, aFontFamily, aStyle, Size, Position, aFormat)
            ' Emptying the path keeps each character's test separate from the others.
            aGraphicsPath.Reset()
        Next
        On Error Resume Next

        'Replace now the not neede Characters
        If ReplaceCnt > 0 Then
            For Cnt = 0 To ReplaceCnt - 1
                ' Replace removes every occurrence of a recorded character: for "a#b#" with "#"
                ' recorded, the result is "ab".
                If Not Strings(Cnt) = "" Then tmpString = Replace(tmpString, Strings(Cnt), "")
            Next
        End If

        aGraphicsPath.Dispose()
        aGraphicsPath = Nothing
        Return tmpString

        Call ErrorReporting()
        Resume Next

ErrorTrap1:
        'The error that occur here will lead us to find the not ok characters
        'Save the bad Characters in an array so that we can replace them later with a code
        On Error Resume Next
        ' Errors raised while aString is still empty are not recorded.
        If Not aString = "" Then
            ReplaceCnt += 1
            ReDim Preserve Strings(ReplaceCnt)
            Call LogOutput("    - Replace Character: " & aString)
            Strings(ReplaceCnt - 1) = aString 'Takes only the bad character
        End If

        Resume Next

    End Function

    ''' <summary>
    ''' Converts the outline of Text, as GraphicsPath.AddString lays it out, into contours. Each
    ''' figure that starts at a type 0 point opens a new contour, in PreviewContour when Preview is
    ''' True and otherwise in AllContours with the form's color, and the points that follow become
    ''' lines and Beziers. The closing cases also add a line back to the figure's first point. If
    ''' the whole string fails, CheckText cleans it, the form's text is replaced and the cleaned
    ''' text is converted again.
    ''' </summary>
    Public Sub AddText(ByVal Text As String, ByVal aFontFamily As System.Drawing.FontFamily, ByVal aStyle As Integer, ByVal Size As Single, ByVal Position As System.Drawing.PointF, ByVal aFormat As Drawing.StringFormat, ByVal Preview As Boolean, ByVal Angle As Single, Optional ByVal Depth As Single = 0, Optional ByVal linewidth As Single = 0)

        'This function translate Font Characters in Vectors and converts them into LightCam Counters

        Dim aGraphicsPath As New GraphicsPath
        ' points and ptypes come from the same path, and index ptcnt addresses both.
        Dim points() As PointF
        Dim ptypes As Byte()

        Dim Cnt As Integer
        Dim ptcnt As Integer

        ' Pen position, the start of the next straight segment.
        Dim tmpPts As New PointF(0, 0)
        ' First point of the current figure, the target of the closing line.
        Dim OldPt As New PointF(0, 0)
        Dim tmpPt As New PointF(0, 0)
        Dim tmpPts3(3) As PointF

        ' Placeholder until the first type 0 point replaces it with a contour from PreviewContour
        ' or AllContours.
        Dim tmpContour As New aContour(Color.Blue, Color.Blue, False)
        Dim tmpNumber As Integer
        'Sonderbehandlung für LXS Fonts

        Dim ISLXSFONT As Boolean = False
        ' Font names beginning with "lxs", in any case, get no closing lines, so their figures
        ' stay open strokes.
        If LCase(aFontFamily.Name) Like "lxs*" Then
            ISLXSFONT = True
        End If

        ' Depth doubles as the line width when none is given: Depth 2 and linewidth 0 give
        ' linewidth 2.
        If linewidth = 0 And Not Depth = 0 Then linewidth = Depth

        On Error GoTo ErrorTrap
        ' Only the AddString call is guarded by ErrorTrap1; the handler is switched back to
        ' ErrorTrap right after it, so errors in the conversion loop are only reported.
        On Error GoTo ErrorTrap1
        aGraphicsPath.AddString(Text, aFontFamily, aStyle, Size, Position, aFormat)

        On Error GoTo ErrorTrap
        points = aGraphicsPath.PathPoints
        ptypes = aGraphicsPath.PathTypes

        ' A nonzero Angle passes the points to RotatePoints together with Position before the
        ' conversion.
        If Not Angle = 0 Then RotatePoints(points, Position, Angle)

        For ptcnt = 0 To points.Length - 1

            Select Case ptypes(ptcnt)
                Case 0
                    'Move to Position
                    OldPt = points(ptcnt)
                    tmpPts = points(ptcnt)
                    ' Cnt counts the points gathered for the pending Bezier, its start point
                    ' included; a new figure starts with none.
                    Cnt = 0
                    If Preview Then
                        tmpNumber = PreviewContour.addContour(Nothing, Nothing)
                        tmpContour = PreviewContour.Contours(tmpNumber)
                    Else
                        actContourNumber = AllContours.addContour(CAMView.Drawform.ContourColor, Nothing)
                        tmpContour = AllContours.Contours(actContourNumber)
                    End If
                Case 1
                    'Draw Line
                    If Cnt = 3 Then
                        'Bezier dazu
                        tmpPts3(Cnt) = points(ptcnt)

                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)

                        Cnt = 0
                    End If
                    ' A straight segment from the pen position to this point; the pen then moves
                    ' there.
                    tmpContour.addLine(tmpPts, points(ptcnt), Preview, Depth, linewidth)
                    tmpPts = points(ptcnt)
                    Cnt = 0
                Case 3

                    'Draw Curve
                    If Cnt = 0 Then
                        ' First curve point after a line or a move: the pen position counts as the
                        ' Bezier start, so Cnt is 2 after this point.
                        Cnt += 1
                        tmpPts3(Cnt - 1) = tmpPts
                    End If
                    Cnt += 1
                    tmpPts3(Cnt - 1) = points(ptcnt)

                    If Cnt = 4 Then
                        ' Trace: a start at index k-1 and curve points k to k+2 give Cnt 2, 3 and
                        ' 4, and the Bezier runs from point k-1 to k+2 with k and k+1 as the two
                        ' middle arguments. Cnt goes back to 1 so this end point starts the next
                        ' Bezier.
                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)
                        Cnt = 1
                        tmpPts3(Cnt - 1) = points(ptcnt)
                        tmpPts = points(ptcnt)
                    End If
                Case 129
                    'End of a character:
                    If Cnt = 3 Then
                        ' Cnt 3 means two curve points are waiting, so this closing point
                        ' completes a Bezier before the line is added.
                        Cnt += 1
                        tmpPts3(Cnt - 1) = points(ptcnt)
                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)
                    End If
                    tmpContour.addLine(tmpPts, points(ptcnt), Preview, Depth, linewidth)

                    If Not ISLXSFONT Then
                        'Do not draw lines in case of lxs fonts
                        If Not EqualPts(points(ptcnt), OldPt) Then
                            ' Closes the figure back to its first point unless the end lies within
                            ' 0.1 of it on both axes, as EqualPts tests.
                            tmpContour.addLine(points(ptcnt), OldPt, Preview, Depth, linewidth)
                            tmpPts = points(ptcnt)
                        End If
                    End If
                    Cnt = 0
                ' Closing curve point: completes the waiting Bezier when two points are pending,
                ' and otherwise draws a line.
                Case 131
                    If Cnt = 3 Then
                        Cnt += 1
                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)
                    Else
                        tmpContour.addLine(tmpPts, points(ptcnt), Preview, Depth, linewidth)
                    End If
                    If Not ISLXSFONT Then
                        If Not EqualPts(points(ptcnt), OldPt) Then
                            tmpContour.addLine(points(ptcnt), OldPt, Preview, Depth, linewidth)
                            tmpPts = points(ptcnt)
                        End If
                    End If
                    Cnt = 0
                ' Handled like the 129 case.
                Case 161
                    If Cnt = 3 Then
                        Cnt += 1
                        tmpPts3(Cnt - 1) = points(ptcnt)
                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)
                    End If
                    tmpContour.addLine(tmpPts, points(ptcnt), Preview, Depth, linewidth)
                    If Not ISLXSFONT Then
                        If Not EqualPts(points(ptcnt), OldPt) Then
                            tmpContour.addLine(points(ptcnt), OldPt, Preview, Depth, linewidth)
                            tmpPts = points(ptcnt)
                        End If
                    End If
                    Cnt = 0
                ' Like 131, but the line is drawn only when some curve points are waiting; with
                ' Cnt 0 the point gets only the closing line.
                Case 163
                    If Cnt = 3 Then
                        Cnt += 1
                        tmpPts3(Cnt - 1) = points(ptcnt)
                        tmpContour.addBezier(points(ptcnt - 3), points(ptcnt), points(ptcnt - 2), points(ptcnt - 1), Preview, Depth, linewidth)
                    ElseIf Cnt > 0 Then
                        tmpContour.addLine(tmpPts, points(ptcnt), Preview, Depth, linewidth)
                    End If
                    If Not ISLXSFONT Then
                        If Not EqualPts(points(ptcnt), OldPt) Then
                            tmpContour.addLine(points(ptcnt), OldPt, Preview, Depth, linewidth)
                            tmpPts = points(ptcnt)
                        End If
                    End If
                    Cnt = 0
            End Select
        Next
        aGraphicsPath.Dispose()
        Exit Sub


ErrorTrap:
        Call ErrorReporting()
        Resume Next

ErrorTrap1:
        On Error GoTo ErrorTrap
        Call LogOutput("Font couldn´t be converted correctly. Please check Font: " & aFontFamily.Name & "  -> Text Ori:" & Text)

        'Check the Text 
        Text = CheckText(Text, aFontFamily, aStyle, Size, Position, aFormat, Preview, Angle)
        ' The form's text is replaced with the cleaned text, and the retry runs only when
        ' something is left; Resume Next then goes on after the failed AddString.
        CAMView.Drawform.SetText(Text)
        Call LogOutput("   -> Replaced defect Characters: " & aFontFamily.Name & "  -> Text New:" & Text)
        If Not Text = "" Then
            AddText(Text, aFontFamily, aStyle, Size, Position, aFormat, Preview, Angle, Depth, linewidth)
        End If


        Resume Next

    End Sub

    ''' <summary>
    ''' Splits the Bezier in Points into lines and arcs with GraphCalc.ConvertBezierToArcs, with 0.1
    ''' as its last argument, inside a temporary contour, then copies only its Line and Arc elements
    ''' onto actCtr with the given Preview, depth and width.
    ''' </summary>
    Private Sub ConvertCurveElement(ByRef Points() As PointF, ByVal Preview As Boolean, ByVal depth As Single, ByVal Linewidth As Single, ByRef actCtr As aContour)
        On Error GoTo ErrorTrap
        'Create a Temp Contour
        Dim tmpCtr As New aContour(Color.Black, Color.Black, False)

        GraphCalc.ConvertBezierToArcs(Points, tmpCtr, depth, Linewidth, 0.1)
        Dim Cnt As Integer
        'Copy the Elements from the Temp Contour to the Real contour
        For Cnt = 0 To tmpCtr.ElementCount - 1
            If tmpCtr.Elements(Cnt).Type = ElementType.Line Then
                actCtr.addLine(tmpCtr.Elements(Cnt).Startpoint, tmpCtr.Elements(Cnt).Endpoint, Preview, depth, Linewidth)
            ElseIf tmpCtr.Elements(Cnt).Type = ElementType.Arc Then
                actCtr.addArc(tmpCtr.Elements(Cnt).Centerpoint, tmpCtr.Elements(Cnt).Radius, tmpCtr.Elements(Cnt).Startang, tmpCtr.Elements(Cnt).Arcang, Preview, depth, Linewidth)

            End If
        Next

        Exit Sub


ErrorTrap:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Treats two points as equal when they differ by less than 0.1 in both X and Y: (10,10) and
    ''' (10.05,9.95) are equal, while (10,10) and (10.2,10) are not.
    ''' </summary>
    Private Function EqualPts(ByRef pt1 As PointF, ByRef pt2 As PointF) As Boolean

        Try
            If Math.Abs(pt1.X - pt2.X) < 0.1 And Math.Abs(pt1.Y - pt2.Y) < 0.1 Then Return True
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Previews the cutout centred on the cursor. With the cursor at (50,40), DimX 20 and DimY 10,
    ''' the rectangle runs from (40,35) to (60,45), and a circle gets radius DimX/2. Unlike
    ''' cut-to-size, there is no clamping to the picture.
    ''' </summary>
    Public Sub Cutout_Properties_MouseMove(ByVal XPos As Single, ByVal YPos As Single)
        Try


            PreviewContour.Clear()
            PreviewContour.addContour()

            If Cutout_Type = cSettings.CutoutMode.Rechteck Then
                PreviewContour.Contours(0).addRectangle(New PointF(XPos - Cutout_DimX / 2, YPos - Cutout_DimY / 2), New PointF(XPos + Cutout_DimX / 2, YPos + Cutout_DimY / 2), True, 0, 0)
            ElseIf Cutout_Type = 2 Then
                PreviewContour.Contours(0).addCircle(New PointF(XPos, YPos), Cutout_DimX / 2, True, 0, 0)
            End If

            RefreshDrawings()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a cutout to CutoutContour at the cursor, and earlier cutouts stay because that
    ''' collection is not cleared here. Coordinates and the radius are rounded to one decimal with
    ''' Math.Round, which by default rounds midpoints to even: X 12.34 with DimX 5 gives a left edge
    ''' of 9.84, stored as 9.8.
    ''' </summary>
    Public Sub Cutout_Properties_ClickPosition_Left(ByVal XPos As Single, ByVal YPos As Single)

        Try
            actContourNumber = CutoutContour.addContour()
            If Cutout_Type = cSettings.CutoutMode.Rechteck Then
                CutoutContour.Contours(actContourNumber).addRectangle( _
                New PointF(Math.Round(XPos - Cutout_DimX / 2, 1), Math.Round(YPos - Cutout_DimY / 2, 1)), _
                New PointF(Math.Round(XPos + Cutout_DimX / 2, 1), Math.Round(YPos + Cutout_DimY / 2, 1)), True, 0, 0)
            ElseIf Cutout_Type = 2 Then
                CutoutContour.Contours(actContourNumber).addCircle( _
                New PointF(Math.Round(XPos, 1), Math.Round(YPos, 1)), _
                CSng(Math.Round(Cutout_DimX / 2, 1)), True, 0, 0)
            End If

            RefreshDrawings()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    Public Sub CutToSize_Properties_MouseMove(ByVal XPos As Single, ByVal YPos As Single)
        Try
            ' Coordform receives the raw cursor position, before the clamping below.
            CAMView.Coordform.SetPosition(XPos, YPos)
            CAMView.Coordform.Refresh()

            PreviewContour.Clear()
            PreviewContour.addContour()
            ' The center is clamped so the shape stays inside 0 to Width and 0 to Height of
            ' PBPicture. For example, width 100, DimX 30 and cursor X 95 give 85. If DimX exceeds
            ' the width, the second check wins and the left edge goes below zero. For a circle,
            ' the Y checks use DimX, which also sets the radius.
            If XPos - Cutout_DimX / 2 < 0 Then XPos = Cutout_DimX / 2
            If XPos + Cutout_DimX / 2 > PBPicture.Width Then XPos = PBPicture.Width - Cutout_DimX / 2
            Dim lDimY As Single = If(Cutout_Type = 2, Cutout_DimX, Cutout_DimY)
            If YPos - lDimY / 2 < 0 Then YPos = lDimY / 2
            If YPos + lDimY / 2 > PBPicture.Height Then YPos = PBPicture.Height - lDimY / 2
            If Cutout_Type = cSettings.CutoutMode.Rechteck Then
                PreviewContour.Contours(0).addRectangle(New PointF(XPos - Cutout_DimX / 2, YPos - Cutout_DimY / 2), New PointF(XPos + Cutout_DimX / 2, YPos + Cutout_DimY / 2), True, 0, 0)
            ElseIf Cutout_Type = 2 Then
                PreviewContour.Contours(0).addCircle(New PointF(XPos, YPos), Cutout_DimX / 2, True, 0, 0)
            End If

            RefreshDrawings()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Only one cut-to-size shape is kept: CutToSizeContour and the preview are cleared first. The
    ''' center is clamped exactly as in CutToSize_Properties_MouseMove and then rounded to one
    ''' decimal, so the stored shape matches the last preview up to that rounding.
    ''' </summary>
    Public Sub CutToSize_Properties_ClickPosition_Left(ByVal XPos As Single, ByVal YPos As Single)

        Try
            PreviewContour.Clear()

            CutToSizeContour.Clear()

            'Check the Position 

            If XPos - Cutout_DimX / 2 < 0 Then XPos = Cutout_DimX / 2
            If XPos + Cutout_DimX / 2 > PBPicture.Width Then XPos = PBPicture.Width - Cutout_DimX / 2
            Dim lDimY As Single = If(Cutout_Type = 2, Cutout_DimX, Cutout_DimY)
            If YPos - lDimY / 2 < 0 Then YPos = lDimY / 2
            If YPos + lDimY / 2 > PBPicture.Height Then YPos = PBPicture.Height - lDimY / 2

            actContourNumber = CutToSizeContour.addContour()


            If Cutout_Type = cSettings.CutoutMode.Rechteck Then
                CutToSizeContour.Contours(actContourNumber).addRectangle( _
                New PointF(Math.Round(XPos - Cutout_DimX / 2, 1), Math.Round(YPos - Cutout_DimY / 2, 1)), _
                New PointF(Math.Round(XPos + Cutout_DimX / 2, 1), Math.Round(YPos + Cutout_DimY / 2, 1)), True, 0, 2)
            ElseIf Cutout_Type = 2 Then
                CutToSizeContour.Contours(actContourNumber).addCircle( _
                New PointF(Math.Round(XPos, 1), Math.Round(YPos, 1)), _
                CSng(Math.Round(Cutout_DimX / 2, 1)), True, 0, 0)
            End If

            RefreshDrawings()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Draws an origin marker at the cursor, a cross reaching 20/PBScale to each side and a square
    ''' reaching 30/PBScale from the center, and stores the cursor as tmpMachineOrigin; with PBScale
    ''' 2 the cross spans 20 units and the square 30.
    ''' </summary>
    Public Sub PreviewOrigin_MouseMove(ByVal XPos As Single, ByVal YPos As Single)
        Dim Contnr As Integer
        Dim tmppt As PointF
        Dim tmppt2 As PointF


        Try
            PreviewContour.Clear()

            Contnr = PreviewContour.addContour()
            PreviewContour.Contours(Contnr).addLine(New PointF(XPos - 20 / PBScale, YPos), New PointF(XPos + 20 / PBScale, YPos), True, 0, 0)
            PreviewContour.Contours(Contnr).addLine(New PointF(XPos, YPos - 20 / PBScale), New PointF(XPos, YPos + 20 / PBScale), True, 0, 0)
            PreviewContour.Contours(Contnr).addRectangle(New PointF(XPos - 30 / PBScale, YPos - 30 / PBScale), New PointF(XPos + 30 / PBScale, YPos + 30 / PBScale), True, 0, 0)

            tmpMachineOrigin.X = XPos
            ' Y is negated in the same way as in MouseMove's call to Coordform.RefreshCtrl.
            tmpMachineOrigin.Y = -YPos

            RefreshDrawings()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

End Module
