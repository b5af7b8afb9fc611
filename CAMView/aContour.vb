' Keeps one contour of a drawing as an ordered list of elements (points, lines, arcs, circles,
' rectangles, Beziers, curves, text, drills, commands and comments), together with its screen
' colours, highlight points and machining settings. Each add method appends an element, fills its
' fields, adds highlight positions unless Preview is set, and resets the cached ContourPath when
' it exists. The delete methods rebuild Highlights from the elements through RefreshHighlights.
' The conversion methods build a temporary contour, then replace Elements with its elements.
' Errors go to ErrorReporting; in the On Error handlers, Resume Next continues with the statement
' after the one that failed.
Imports System.Drawing.Drawing2D

Partial Public Class aContour
    ''' <summary>
    ''' Order is drawing order, and most editing methods act only on the last entry (Elements.Count
    ''' - 1).
    ''' </summary>
    Public Elements As New List(Of aElement) 'Stores Contour Elements
    ''' <summary>
    ''' Set to True by the rectangle and circle adds; none of the shown add methods set it back to
    ''' False, and CheckClosed recomputes it from the end points.
    ''' </summary>
    Public isClosed As Boolean = False 'True if contour forms a closed region
    Public Startdepth As Single 'Starting depth of the cuts part of this contour
    Public ContourColor As Color  'Color to draw this contour on screen
    Public FillColor As Color 'Color to fill the contour on screen
    ''' <summary>
    ''' CreateFillColorBlend stores the caller's list here and sorts it in place, and GetCopy hands
    ''' the same list object to the copy.
    ''' </summary>
    Public MultiFillColors As New List(Of MultiColorSteps)
    Public FillColorAngle As Single = 0
    ''' <summary>
    ''' The add methods append positions directly, while the mod methods leave them untouched, so
    ''' after a mod call the highlights still show the old positions until RefreshHighlights runs.
    ''' </summary>
    Public Highlights As New List(Of HighlightClass) 'List with Contours Highlight points and directions
    Public Visible As Boolean = True 'True if contour should be shown on screen
    ''' <summary>
    ''' Starts as an empty path from this initializer; Clear sets it to Nothing, after which every
    ''' "If ContourPath IsNot Nothing" reset is skipped, and the conversion methods then create
    ''' temporary contours without a path.
    ''' </summary>
    Public ContourPath As New Drawing2D.GraphicsPath 'Graph path to draw the contour on screen
    Public Checked As Boolean 'True if checked in contours list
    Public NbTorches As Integer = 1 'Number of Torches to mill this contour
    Public DistTorches As Single = 0 'Distance between Torches
    Public ToolType As ToolsType = ToolsType.Cut1
    Public Kerf As KerfType = KerfType.NoKerf 'Type of cut Kerf inside, outside on path
    ''' <summary>
    ''' Copied by GetCopy but not set anywhere in this class.
    ''' </summary>
    Public IsOutside As OutsideType = OutsideType.NotDefined 'used in ordering contours
    Public IsPartOf As Integer 'Used in ordering contours
    ''' <summary>
    ''' GetCopy does not copy this flag, so a copy starts with the default of 0.
    ''' </summary>
    Public DelFlag As Integer 'flag to mark this contour for deletion

#Region "--------------- Dimensions --------------------------------"
    Public ReadOnly Property HighlightCount As Integer
        Get
            Return Highlights.Count
        End Get
    End Property
    Public ReadOnly Property ElementCount As Integer
        Get
            Return Elements.Count
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing on an empty list, so code such as LastElement.Endpoint is only used after at
    ''' least one element was added.
    ''' </summary>
    Public ReadOnly Property LastElement As aElement
        Get
            If Elements.Count > 0 Then
                Return Elements(Elements.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same empty-list rule as LastElement: Nothing when there are no elements.
    ''' </summary>
    Public ReadOnly Property FirstElement As aElement
        Get
            If Me.ElementCount > 0 Then
                Return Elements(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "----------------- Fill ----------------------------------"
    ''' <summary>
    ''' Stores the passed list by reference and sorts it in place into descending aStep order with a
    ''' bubble sort, so the caller's list is reordered too. Example: steps 0, 0.5, 1 come out as 1,
    ''' 0.5, 0. The angle is stored separately in FillColorAngle.
    ''' </summary>
    Public Sub CreateFillColorBlend(ByVal MultifillColors As List(Of MultiColorSteps), ByVal Angle As Single)
        Me.MultiFillColors = MultifillColors
        ' Scratch holder for a swap; its colour and step are overwritten before they are read.
        Dim xSec As New MultiColorSteps(Color.Beige, 0)

        'Sort Colorsteps
        If MultiFillColors.Count > 1 Then
            ' Count - 1 passes are enough for the bubble sort to finish any input order.
            For b As Integer = 1 To MultiFillColors.Count - 1
                For a As Integer = 0 To MultiFillColors.Count - 2
                    ' The strict comparison leaves equal steps unswapped, so entries with the same
                    ' step keep their relative order. The fields are exchanged rather than the
                    ' list entries.
                    If MultiFillColors(a).aStep < MultiFillColors(a + 1).aStep Then
                        xSec.aColor = MultiFillColors(a).aColor
                        xSec.aStep = MultiFillColors(a).aStep
                        MultiFillColors(a).aColor = MultiFillColors(a + 1).aColor
                        MultiFillColors(a).aStep = MultiFillColors(a + 1).aStep
                        MultiFillColors(a + 1).aColor = xSec.aColor
                        MultiFillColors(a + 1).aStep = xSec.aStep
                    End If
                Next
            Next

        End If

        FillColorAngle = Angle
    End Sub
#End Region

#Region "---------------- Highlights -------------------------------"
    ''' <summary>
    ''' Rebuilds Highlights from Elements: the first element gives its start and end point, each
    ''' later element only its end point, and curves also add every curve point. Example: lines A-B
    ''' and B-C give highlights A, B, C; a curve adds its end point and then all its curve points,
    ''' which include that end point again.
    ''' </summary>
    Private Sub RefreshHighlights()
        On Error GoTo err_

        Dim a, b As Integer

        ' Highlights must be empty here, because the HighlightCount = 1 test below depends on
        ' counting from zero.
        ClearHighlights()
        For a = 0 To Me.ElementCount - 1
            Highlights.Add(New HighlightClass)
            ' True only on the first element, since the list was just cleared; that is the only
            ' place a start point is added.
            If Me.HighlightCount = 1 Then
                Highlights(Me.HighlightCount - 1).Position = Elements(a).Startpoint
                Highlights.Add(New HighlightClass)
            End If
            Highlights(Me.HighlightCount - 1).Position = Elements(a).Endpoint
            If Elements(a).Type = ElementType.Curve Then
                For b = 0 To Elements(a).Curvepoints.Length - 1
                    Highlights.Add(New HighlightClass)
                    Highlights(Me.HighlightCount - 1).Position = Elements(a).Curvepoints(b)
                Next
            End If
        Next
        Exit Sub

err_:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub Clear()
        Highlights.Clear()
        Me.Elements.Clear()
        ContourPath = Nothing
    End Sub

    Private Sub ClearHighlights()
        Highlights.Clear()
    End Sub

    Private Sub AddHighlight(ByVal aPoint As PointF)
        Try
            Highlights.Add(New HighlightClass)
            Highlights(Me.HighlightCount - 1).Position = aPoint
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the last nbPointsTodel highlights, clamped to the current count so the range never
    ''' starts below index 0. Example: 3 highlights and a request for 5 removes all 3. The Byte
    ''' parameter limits a request to 255.
    ''' </summary>
    Private Sub DelHighlight(ByVal nbPointsTodel As Byte)
        Try
            If nbPointsTodel > Me.HighlightCount Then nbPointsTodel = Me.HighlightCount
            Highlights.RemoveRange(Highlights.Count - nbPointsTodel, nbPointsTodel)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
#End Region

#Region "---------------- Contour Elements -------------------------"

    ''' <summary>
    ''' A count above 1 removes that many trailing elements; any count of 1 or less removes exactly
    ''' one. Example: 5 elements and count 3 gives RemoveRange(2, 3), leaving indices 0 and 1. The
    ''' conversion methods pass ElementCount to empty the list. Highlights are then rebuilt and the
    ''' path reset.
    ''' </summary>
    Public Sub delLastElement(Optional ByVal count As Integer = 1)
        Try
            If count > 1 Then
                Elements.RemoveRange(Elements.Count - count, count)
            Else
                Elements.RemoveAt(Elements.Count - 1)
            End If

            RefreshHighlights()
            If ContourPath IsNot Nothing Then ContourPath.Reset()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Removing the last element goes through delLastElement, which rebuilds highlights and resets
    ''' the path; any other index is removed directly and leaves Highlights and ContourPath as they
    ''' were.
    ''' </summary>
    Public Sub DelElement(ByVal ElementNumber As Integer)
        Try
            If ElementNumber = Me.ElementCount - 1 Then
                Me.delLastElement()
            Else
                Elements.RemoveAt(ElementNumber)
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' A positive Element is a 1-based position: Element = 3 checks Elements(2) and removes it only
    ''' if it is a Point. The default -1, and also 0, removes every Point in the contour.
    ''' </summary>
    Public Sub delPoints(Optional ByVal Element As Integer = -1)
        On Error GoTo err_

        If Element > 0 Then
            'If element is Point
            If Elements(Element - 1).Type = ElementType.Point Then
                Elements.RemoveAt(Element - 1)
            End If
        Else
            'delete all Points
            For a As Integer = Me.Elements.Count - 1 To 0 Step -1
                If Elements(a).Type = ElementType.Point Then
                    Elements.RemoveAt(a)
                End If
            Next
        End If
        RefreshHighlights()
        If ContourPath IsNot Nothing Then ContourPath.Reset()

        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Shrinks the last element's Curvepoints array by nbPointstodel and keeps the first entries.
    ''' Example: 6 points (UBound 5) with nbPointstodel 2 gives UBound 3, so 4 points remain.
    ''' Highlights and the path are refreshed even when there are no elements.
    ''' </summary>
    Public Sub delLastCurvePoint(ByVal nbPointstodel As Byte)
        If Me.ElementCount > 0 Then
            Try
                ReDim Preserve Elements(Elements.Count - 1).Curvepoints(UBound(Me.Elements(Me.Elements.Count - 1).Curvepoints) - nbPointstodel)
            Catch ex As Exception
                ErrorReporting()
            End Try
        End If

        RefreshHighlights()
        If ContourPath IsNot Nothing Then ContourPath.Reset()
    End Sub

    ''' <summary>
    ''' Only Startpoint is set; Endpoint keeps the value of a new aElement.
    ''' </summary>
    Public Sub addPoint(ByVal apoint As PointF)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Point
        Elements(Elements.Count - 1).Startpoint = apoint
        AddHighlight(apoint)

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The optional Single parameters default to Nothing, which is 0 for a Single.
    ''' </summary>
    Public Sub addLine(ByVal aStart As PointF, ByVal aEnd As PointF, Optional ByVal Preview As Boolean = False, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing, Optional ByVal Startdepth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Line
        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Endpoint = aEnd
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).LineWidth = Linewidth
        ' An explicit start depth of 0 equals Nothing here, so it is treated as omitted and the
        ' element starts at Depth.
        If Startdepth = Nothing Then
            Elements(Elements.Count - 1).Startdepth = Depth
        Else
            Elements(Elements.Count - 1).Startdepth = Startdepth
        End If

        ' With Preview True the element is added but no highlight points are added.
        If Preview = False Then
            AddHighlight(aStart)
            AddHighlight(aEnd)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Changes the last element whatever its type, and does not move its highlight.
    ''' </summary>
    Public Sub modLineStartpoint(ByVal aStart As PointF)
        On Error GoTo err_

        Elements(Elements.Count - 1).Startpoint = aStart
        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub modLineEndpoint(ByVal aEnd As PointF)
        On Error GoTo err_

        Elements(Elements.Count - 1).Endpoint = aEnd
        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' An omitted Linewidth is 0 and overwrites the previous width; Startdepth is not changed.
    ''' </summary>
    Public Sub modLineEndpointDepth(ByVal aEnd As PointF, ByVal Depth As Single, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements(Elements.Count - 1).Endpoint = aEnd
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).LineWidth = Linewidth
        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' As with the end point variant, an omitted Linewidth stores 0, and Startdepth is kept.
    ''' </summary>
    Public Sub modLineStartpointDepth(ByVal aStart As PointF, ByVal Depth As Single, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).LineWidth = Linewidth
        If ContourPath IsNot Nothing Then ContourPath.Reset()

        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The start and end points lie on the circle of radius Abs(Radius) at aStartAngle and at
    ''' aStartAngle + Arcang, both passed through GetPiAngle before Math.Cos and Math.Sin. Radius is
    ''' stored as given, including its sign.
    ''' </summary>
    Public Sub addArc(ByVal aCenter As PointF, ByVal Radius As Double, ByVal aStartAngle As Double, ByVal Arcang As Double, ByVal Preview As Boolean, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing, Optional ByVal Startdepth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Arc
        Elements(Elements.Count - 1).Centerpoint = aCenter
        Elements(Elements.Count - 1).Startang = aStartAngle
        Elements(Elements.Count - 1).Arcang = Arcang
        Elements(Elements.Count - 1).Radius = Radius
        ' The bounding square uses the absolute radius. Example: centre (10, 10) with radius 5 or
        ' -5 gives X 5, Y 5, width 10, height 10.
        Elements(Elements.Count - 1).Rectangle.X = aCenter.X - Math.Abs(Radius)
        Elements(Elements.Count - 1).Rectangle.Y = aCenter.Y - Math.Abs(Radius)
        Elements(Elements.Count - 1).Rectangle.Width = Math.Abs(Radius) * 2
        Elements(Elements.Count - 1).Rectangle.Height = Math.Abs(Radius) * 2
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).Startpoint.X = aCenter.X + Math.Cos(GetPiAngle(aStartAngle)) * Math.Abs(Radius)
        Elements(Elements.Count - 1).Startpoint.Y = aCenter.Y + Math.Sin(GetPiAngle(aStartAngle)) * Math.Abs(Radius)
        Elements(Elements.Count - 1).Endpoint.X = aCenter.X + Math.Cos(GetPiAngle(aStartAngle + Arcang)) * Math.Abs(Radius)
        Elements(Elements.Count - 1).Endpoint.Y = aCenter.Y + Math.Sin(GetPiAngle(aStartAngle + Arcang)) * Math.Abs(Radius)
        Elements(Elements.Count - 1).LineWidth = Linewidth
        If Startdepth = Nothing Then
            Elements(Elements.Count - 1).Startdepth = Depth
        Else
            Elements(Elements.Count - 1).Startdepth = Startdepth
        End If

        ' The highlights are read back from the stored element, since the start and end points are
        ' only computed above.
        If Preview = False Then
            AddHighlight(Elements(Elements.Count - 1).Startpoint)
            AddHighlight(Elements(Elements.Count - 1).Endpoint)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Normalises the two corners so the element always runs from the smaller X and Y to the larger
    ''' ones. Example: corners (8, 2) and (3, 6) become start (3, 2) and end (8, 6), with width 5
    ''' and height 4.
    ''' </summary>
    Public Sub addRectangle(ByVal aStart As PointF, ByVal aEnd As PointF, Optional ByVal Preview As Boolean = False, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Rectangle
        ' The points are passed ByVal, so the swaps only change local copies.
        If aStart.X > aEnd.X Then
            Dim xSec As Single = aStart.X
            aStart.X = aEnd.X
            aEnd.X = xSec
        End If
        If aStart.Y > aEnd.Y Then
            Dim xSec As Single = aStart.Y
            aStart.Y = aEnd.Y
            aEnd.Y = xSec
        End If
        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Endpoint = aEnd
        Elements(Elements.Count - 1).Rectangle.Location = aStart
        Elements(Elements.Count - 1).Rectangle.Width = aEnd.X - aStart.X
        Elements(Elements.Count - 1).Rectangle.Height = aEnd.Y - aStart.Y
        isClosed = True
        Elements(Elements.Count - 1).Depth = Depth

        Elements(Elements.Count - 1).LineWidth = Linewidth
        ' A rectangle has no separate start depth parameter, so it starts at Depth.
        Elements(Elements.Count - 1).Startdepth = Depth

        ' Four corner highlights: the two stored corners, then the same pair with X exchanged.
        ' Linewidth is reused as the swap variable after its value was stored. Example: (3, 2),
        ' (8, 6), (8, 2), (3, 6).
        If Preview = False Then
            AddHighlight(aStart)
            AddHighlight(aEnd)
            Linewidth = aStart.X
            aStart.X = aEnd.X
            aEnd.X = Linewidth
            AddHighlight(aStart)
            AddHighlight(aEnd)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    'Add Rectangle aStart is Top Left
    Public Sub addRectangle(ByVal aStart As PointF, ByVal width As Double, ByVal height As Double, ByVal Preview As Boolean, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        ' Width and height are used as given, with no swapping, so the corners are not normalised
        ' as in the two-corner overload.
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Rectangle
        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Endpoint.X = aStart.X + width
        Elements(Elements.Count - 1).Endpoint.Y = aStart.Y + height
        Elements(Elements.Count - 1).Rectangle.Location = aStart
        Elements(Elements.Count - 1).Rectangle.Width = width
        Elements(Elements.Count - 1).Rectangle.Height = height
        isClosed = True
        Elements(Elements.Count - 1).Depth = Depth

        Elements(Elements.Count - 1).LineWidth = Linewidth
        Elements(Elements.Count - 1).Startdepth = Depth

        ' Highlights go around the corners: with start (0, 0), width 4 and height 3 they are (0,
        ' 0), (4, 0), (4, 3), (0, 3). Linewidth holds the original X so the last corner can go
        ' back to it.
        If Preview = False Then
            Linewidth = aStart.X
            AddHighlight(aStart)
            aStart.X += width
            AddHighlight(aStart)
            aStart.Y += height
            AddHighlight(aStart)
            aStart.X = Linewidth
            AddHighlight(aStart)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Start and end points are the same point, the leftmost point of the circle (centre X minus
    ''' Radius, centre Y), and the arc spans 0 to 360. Example: centre (10, 10) and radius 5 give
    ''' bounding box (5, 5, 10, 10), start and end (5, 10), and highlights (10, 10), (5, 10), (15,
    ''' 10).
    ''' </summary>
    Public Sub addCircle(ByVal aCenter As PointF, ByVal Radius As Double, Optional ByVal Preview As Boolean = False, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Circle
        Elements(Elements.Count - 1).Centerpoint = aCenter
        Elements(Elements.Count - 1).Radius = Radius
        Elements(Elements.Count - 1).Rectangle.X = aCenter.X - Radius
        Elements(Elements.Count - 1).Rectangle.Y = aCenter.Y - Radius
        Elements(Elements.Count - 1).Rectangle.Width = Radius * 2
        Elements(Elements.Count - 1).Rectangle.Height = Radius * 2
        Elements(Elements.Count - 1).Endpoint.X = aCenter.X - Radius
        Elements(Elements.Count - 1).Endpoint.Y = aCenter.Y
        Elements(Elements.Count - 1).Startpoint = Elements(Elements.Count - 1).Endpoint
        isClosed = True
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).Startang = 0
        Elements(Elements.Count - 1).Arcang = 360
        Elements(Elements.Count - 1).LineWidth = Linewidth
        Elements(Elements.Count - 1).Startdepth = Depth

        If Preview = False Then
            AddHighlight(aCenter)
            AddHighlight(Elements(Elements.Count - 1).Startpoint)
            aCenter.X += Radius
            AddHighlight(aCenter)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    'Add circle with Startpoint at Position angle
    Public Sub addCircle(ByVal aCenter As PointF, ByVal Radius As Double, ByVal Startpoint As PointF, ByVal Preview As Boolean, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(ElementCount - 1).Type = ElementType.Circle
        Elements(ElementCount - 1).Centerpoint = aCenter
        Elements(ElementCount - 1).Radius = Radius
        Elements(ElementCount - 1).Rectangle.X = aCenter.X - Radius
        Elements(ElementCount - 1).Rectangle.Y = aCenter.Y - Radius
        Elements(ElementCount - 1).Rectangle.Width = Radius * 2
        Elements(ElementCount - 1).Rectangle.Height = Radius * 2
        Elements(ElementCount - 1).Endpoint = Startpoint
        Elements(ElementCount - 1).Startpoint = Startpoint
        isClosed = True
        Elements(ElementCount - 1).Depth = Depth
        Elements(ElementCount - 1).Startang = 0
        Elements(ElementCount - 1).Arcang = 360
        Elements(ElementCount - 1).LineWidth = Linewidth
        Elements(ElementCount - 1).Startdepth = Depth

        If Preview = False Then
            AddHighlight(aCenter)
            AddHighlight(Elements(ElementCount - 1).Startpoint)
            aCenter.X += Radius
            AddHighlight(aCenter)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Curvepoints gets four entries (ReDim to upper bound 3) in the order start, ModPoint1,
    ''' ModPoint2, end. Only the two end points get highlights, not the control points.
    ''' </summary>
    Public Sub addBezier(ByVal aStart As PointF, ByVal aEnd As PointF, ByVal ModPoint1 As PointF, ByVal ModPoint2 As PointF, ByVal Preview As Boolean, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Bezier
        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Endpoint = aEnd
        ReDim Elements(Elements.Count - 1).Curvepoints(3)
        Elements(Elements.Count - 1).Curvepoints(0) = aStart
        Elements(Elements.Count - 1).Curvepoints(3) = aEnd
        Elements(Elements.Count - 1).Curvepoints(1) = ModPoint1
        Elements(Elements.Count - 1).Curvepoints(2) = ModPoint2
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).LineWidth = Linewidth
        Elements(Elements.Count - 1).Startdepth = Depth

        If Preview = False Then
            AddHighlight(aStart)
            AddHighlight(aEnd)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The caller's array itself is stored as Curvepoints, so later changes to that array show up
    ''' in the element. Start and end are its first and last entries. Every point gets a highlight,
    ''' and Preview is not offered here.
    ''' </summary>
    Public Sub addcurve(ByVal points() As PointF, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(Elements.Count - 1).Type = ElementType.Curve
        Elements(Elements.Count - 1).Startpoint = points(0)
        Elements(Elements.Count - 1).Endpoint = points(UBound(points))
        Elements(Elements.Count - 1).Curvepoints = points
        Elements(Elements.Count - 1).Depth = Depth
        Elements(Elements.Count - 1).LineWidth = Linewidth
        Elements(Elements.Count - 1).Startdepth = Depth

        'Add Highlights
        For a As Integer = 0 To points.Length - 1
            AddHighlight(points(a))
        Next

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The text angle is kept in Startang and the size in TextHeight. Startdepth is not set, and
    ''' ContourPath is not reset after this add.
    ''' </summary>
    Public Sub addText(ByVal aStart As PointF, ByVal aEnd As PointF, ByVal aText As String, ByVal aSize As Single, ByVal aAngle As Single, Optional ByVal Preview As Boolean = False, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing, Optional ByVal Startdepth As Single = Nothing)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(ElementCount - 1).Type = ElementType.Text
        Elements(ElementCount - 1).Startpoint = aStart
        Elements(ElementCount - 1).Startang = aAngle
        Elements(ElementCount - 1).Endpoint = aEnd
        Elements(ElementCount - 1).Depth = Depth
        Elements(ElementCount - 1).LineWidth = Linewidth
        Elements(ElementCount - 1).TextHeight = aSize
        Elements(ElementCount - 1).Text = aText

        If Preview = False Then
            AddHighlight(aStart)
        End If

        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' A negative Position appends; any other value inserts at that index and moves later elements
    ''' up by one. Centre, start and end are the same point, the tool name goes into Text, and an
    ''' omitted radius or depth is 0. No highlight is added.
    ''' </summary>
    Public Sub addDrill(ByVal aCenter As PointF, ByVal aDrilltool As String, Optional ByVal aDepth As Single = Nothing, Optional ByVal aRadius As Single = Nothing, Optional ByVal Position As Integer = -1)
        On Error GoTo err_

        If Position < 0 Then
            'Add at end of contour
            Elements.Add(New aElement)
            Position = ElementCount - 1
        Else
            Elements.Insert(Position, New aElement)
        End If
        Elements(Position).Type = ElementType.Drill
        Elements(Position).Startpoint = aCenter
        Elements(Position).Endpoint = aCenter
        Elements(Position).Centerpoint = aCenter
        Elements(Position).Radius = aRadius
        Elements(Position).Text = aDrilltool
        Elements(Position).Depth = aDepth

        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Start and end are the same point and Radius is 0. Position works as in addDrill: negative
    ''' appends, otherwise inserts.
    ''' </summary>
    Public Sub addCommand(ByVal aStart As PointF, ByVal aCommand As CommandsType, Optional ByVal Text As String = "", Optional ByVal Position As Integer = -1)
        On Error GoTo err_

        If Position < 0 Then
            'Add at end of contour
            Elements.Add(New aElement)
            Position = ElementCount - 1
        Else
            Elements.Insert(Position, New aElement)
        End If
        Elements(Position).Type = ElementType.Command
        Elements(Position).CommandType = aCommand

        Elements(Position).Startpoint = aStart
        Elements(Position).Endpoint = aStart
        Elements(Position).Radius = 0
        Elements(Position).Text = Text
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Only Type and Text are set; the points keep the values of a new aElement.
    ''' </summary>
    Public Sub addComment(ByVal aComment As String)
        On Error GoTo err_

        Elements.Add(New aElement)
        Elements(ElementCount - 1).Type = ElementType.Comment
        Elements(ElementCount - 1).Text = aComment

        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

#End Region
    ''' <summary>
    ''' The field initializers have already created the lists and a path; UseSavePath replaces that
    ''' path with a fresh one.
    ''' </summary>
    Public Sub New(ByVal aLineColor As Color, ByVal aFillColor As Color, Optional ByVal UseSavePath As Boolean = False)
        On Error GoTo err_

        Elements.Clear()
        ContourColor = aLineColor
        FillColor = aFillColor
        ClearHighlights()
        If UseSavePath Then ContourPath = New Drawing2D.GraphicsPath
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub SetContourColor(ByVal aLineColor As Color, ByVal aFillColor As Color)
        On Error GoTo err_

        ContourColor = aLineColor
        FillColor = aFillColor
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Stores the result of ElementToAdd.GetCopy. Replacement happens only for an index above 0, so
    ''' 0 or any negative value appends instead. No highlights are added.
    ''' </summary>
    Public Sub AddElement(ByVal ElementToAdd As aElement, Optional ByVal ElementNr_to_Replace As Integer = -1)
        On Error GoTo err_

        If ElementNr_to_Replace > 0 Then
            Elements(ElementNr_to_Replace) = ElementToAdd.GetCopy
        Else
            Elements.Add(ElementToAdd.GetCopy)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike AddElement, index 0 is accepted here, and a negative Position appends.
    ''' </summary>
    Public Sub InsertElement(ByVal ElementToAdd As aElement, Optional ByVal Position As Integer = -1)
        On Error GoTo err_

        If Position >= 0 Then
            Elements.Insert(Position, ElementToAdd.GetCopy)
        Else
            Elements.Add(ElementToAdd.GetCopy)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' A Point at either end makes the contour open; otherwise it is closed only when the first
    ''' start point and the last end point match exactly in both X and Y, with no tolerance.
    ''' </summary>
    Private Sub CheckClosed()
        On Error GoTo err_
        If Elements(0).Type = ElementType.Point Or Elements(ElementCount - 1).Type = ElementType.Point Then
            isClosed = False
            Exit Sub
        End If
        If Elements(0).Startpoint.X = Elements(ElementCount - 1).Endpoint.X And _
                    Elements(0).Startpoint.Y = Elements(ElementCount - 1).Endpoint.Y Then
            isClosed = True
        Else
            isClosed = False
        End If
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Splits each circle into NbElements arcs chained end to start; other elements pass through
    ''' unchanged. Example: NbElements 2 and radius 5 gives one split at length 5 * 2 * PI / 2 =
    ''' about 15.71, so the arcs run start to split and split to the circle's end point.
    ''' </summary>
    Public Sub ConvertCircleToArcs(Optional ByVal NbElements As Byte = 2)
        On Error GoTo err_

        ' An empty contour has nothing to convert.
        If ElementCount < 1 Then Exit Sub
        Dim aMark As Boolean = False
        ' The temporary contour gets a path only if this one has one.
        Dim aContour As New aContour(ContourColor, FillColor, Not ContourPath Is Nothing)
        Dim ptX, ptY As Double
        Dim a, a1 As Integer
        For a = 0 To ElementCount - 1
            ' With NbElements of 1 or less, circles fall through to the Else branch and are copied
            ' unchanged.
            If Elements(a).Type = ElementType.Circle And NbElements > 1 Then
                For a1 = 1 To NbElements - 1
                    ' pluselt gets the length along the circle for split number a1 and fills ptX
                    ' and ptY with the point at that length.
                    pluselt(Elements(a).Radius * 2 * Math.PI / NbElements * a1, False, Elements(a).Startpoint.X, Elements(a).Startpoint.Y, Elements(a).Endpoint.X, Elements(a).Endpoint.Y, Elements(a).Radius, Elements(a).Centerpoint.X, Elements(a).Centerpoint.Y, ptX, ptY)
                    ' The chain starts at the temporary contour's last end point whenever it
                    ' already holds elements, so a circle that follows other elements begins its
                    ' first arc at the previous element's end; only an empty temporary contour
                    ' starts at the circle's own start point.
                    If aContour.ElementCount > 0 Then
                        aContour.addArc2Pt(aContour.LastElement.Endpoint, New PointF(ptX, ptY), Elements(a).Centerpoint, Elements(a).Radius, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                    Else
                        aContour.addArc2Pt(Elements(a).Startpoint, New PointF(ptX, ptY), Elements(a).Centerpoint, Elements(a).Radius, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                    End If
                Next
                ' The closing arc always ends on the circle's stored end point.
                aContour.addArc2Pt(aContour.LastElement.Endpoint, Elements(a).Endpoint, Elements(a).Centerpoint, Elements(a).Radius, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                aMark = True
            Else
                aContour.AddElement(Elements(a))
            End If
        Next
        ' Elements are only replaced when at least one circle was split.
        If aMark Then
            ' Removes every element, then copies back the rebuilt list; AddElement stores copies,
            ' so nothing is shared with the temporary contour. AddElement adds no highlights, so
            ' they are rebuilt from the new elements.
            delLastElement(ElementCount)
            For a = 0 To aContour.ElementCount - 1
                AddElement(aContour.Elements(a))
            Next
            RefreshHighlights()
        End If
        aContour = Nothing
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Each rectangle becomes four lines from Startpoint: (sx, sy) to (ex, sy) to (ex, ey) to (sx,
    ''' ey) and back to (sx, sy). Example: (3, 2) to (8, 6) gives corners (8, 2), (8, 6), (3, 6),
    ''' (3, 2). Other elements are copied unchanged.
    ''' </summary>
    Public Sub ConvertRectangleToLines()
        On Error GoTo err_

        If ElementCount < 1 Then Exit Sub
        Dim aMark As Boolean = False
        Dim aContour As New aContour(ContourColor, FillColor, Not ContourPath Is Nothing)

        For a As Integer = 0 To ElementCount - 1
            If Elements(a).Type = ElementType.Rectangle Then
                aContour.addLine(Elements(a).Startpoint, New PointF(Elements(a).Endpoint.X, Elements(a).Startpoint.Y), False, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                ' Each line starts at the end of the previous one, so the four lines form a
                ' connected loop.
                aContour.addLine(aContour.LastElement.Endpoint, New PointF(Elements(a).Endpoint.X, Elements(a).Endpoint.Y), False, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                aContour.addLine(aContour.LastElement.Endpoint, New PointF(Elements(a).Startpoint.X, Elements(a).Endpoint.Y), False, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                aContour.addLine(aContour.LastElement.Endpoint, New PointF(Elements(a).Startpoint.X, Elements(a).Startpoint.Y), False, Elements(a).Depth, Elements(a).LineWidth, Elements(a).Startdepth)
                aMark = True
            Else
                aContour.AddElement(Elements(a))
            End If
        Next
        ' As in ConvertCircleToArcs: empty the list, copy the rebuilt elements back, then rebuild
        ' the highlights, since AddElement adds none.
        If aMark Then
            delLastElement(ElementCount)
            For a As Integer = 0 To aContour.ElementCount - 1
                AddElement(aContour.Elements(a))
            Next
            RefreshHighlights()
        End If
        aContour = Nothing
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Elements and Highlights are copied item by item, but MultiFillColors and ContourPath are
    ''' assigned directly, so the copy and this contour share the same list and path objects.
    ''' DelFlag is not copied.
    ''' </summary>
    Public Function GetCopy() As aContour
        Dim aContour As aContour = New aContour(Me.ContourColor, Me.FillColor)
        For a As Integer = 0 To Me.ElementCount - 1
            aContour.AddElement(Me.Elements(a))
        Next
        aContour.isClosed = Me.isClosed
        aContour.Startdepth = Me.Startdepth

        aContour.Visible = Me.Visible
        aContour.FillColorAngle = Me.FillColorAngle
        aContour.MultiFillColors = Me.MultiFillColors

        aContour.NbTorches = Me.NbTorches
        aContour.DistTorches = Me.DistTorches
        aContour.ToolType = Me.ToolType
        aContour.Checked = Me.Checked
        aContour.ContourColor = Me.ContourColor
        ' Replaces the path made by the constructor with this contour's path object, which is then
        ' shared by both contours.
        aContour.ContourPath = Me.ContourPath
        aContour.FillColor = Me.FillColor
        If Me.Highlights.Count > 0 Then
            For a As Integer = 0 To Me.Highlights.Count - 1
                aContour.Highlights.Add(Me.Highlights(a).getCopy)
            Next
        End If

        aContour.isClosed = Me.isClosed
        aContour.IsOutside = Me.IsOutside
        aContour.IsPartOf = Me.IsPartOf
        aContour.Kerf = Me.Kerf
        aContour.Startdepth = Me.Startdepth


        Return aContour
    End Function


    ''' <summary>
    ''' Replaces arcs and circles with straight lines about Precision long, splits rectangles into
    ''' four lines and copies everything else. Depth changes linearly from StartDepth to Depth along
    ''' an arc. Example: arc length 10 and Precision 3 give cuts at 3, 6 and 9 and a last line to
    ''' the end point, 4 lines in all, with dz = (Depth - StartDepth) / 10.
    ''' </summary>
    Public Sub ConvertToLines(ByVal Precision As Single)
        Try
            Dim aContour As New aContour(Me.ContourColor, Me.FillColor)
            For a As Integer = 0 To Me.ElementCount - 1
                If Elements(a).Type = ElementType.Arc Or Elements(a).Type = ElementType.Circle Then
                    Dim ptX1 As Double = Elements(a).Startpoint.X
                    Dim ptY1 As Double = Elements(a).Startpoint.Y
                    Dim PtZ1 As Single = Elements(a).Startdepth
                    Dim ptX2, ptY2 As Double
                    ' Arcs no longer than twice Precision become one straight line from start to
                    ' end.
                    If Utils.CalcArcLength(Elements(a).Radius, Elements(a).Arcang) > Precision * 2 Then
                        Dim dz As Double = (Elements(a).Depth - Elements(a).StartDepth) / Utils.CalcArcLength(Elements(a).Radius, Elements(a).Arcang)
                        Dim ArcLen As Double = Precision
                        ' The loop stops before reaching the full length, so the last piece is
                        ' added after it and ends exactly on the stored end point.
                        Do While ArcLen < Utils.CalcArcLength(Elements(a).Radius, Elements(a).Arcang)
                            pluselt(ArcLen, True, Elements(a).Startpoint.X, Elements(a).Startpoint.Y, Elements(a).Endpoint.X, Elements(a).Endpoint.Y, Elements(a).Radius, Elements(a).Centerpoint.X, Elements(a).Centerpoint.Y, ptX2, ptY2)
                            aContour.addLine(New PointF(CType(ptX1, Single), CType(ptY1, Single)), New PointF(CType(ptX2, Single), CType(ptY2, Single)), False, Elements(a).StartDepth + dz * ArcLen, Elements(a).StartDepth + dz * ArcLen, PtZ1)
                            ' addLine takes a start depth of 0 as omitted, so it is set here.
                            aContour.LastElement.Startdepth = PtZ1
                            ArcLen += Precision
                            ' PtZ1 is the depth at the current cut, which becomes the start depth
                            ' of the next line.
                            PtZ1 = Elements(a).StartDepth + dz * ArcLen
                            ptX1 = ptX2
                            ptY1 = ptY2
                        Loop

                        ' The last line ends at the element's full Depth.
                        aContour.addLine(New PointF(CType(ptX1, Single), CType(ptY1, Single)), Elements(a).Endpoint, False, Elements(a).Depth, Elements(a).Depth, PtZ1)
                    Else
                        aContour.addLine(Elements(a).Startpoint, Elements(a).Endpoint, False, Elements(a).Depth, Elements(a).Depth, Elements(a).StartDepth)
                        aContour.LastElement.Startdepth = Elements(a).StartDepth
                    End If
                ElseIf Elements(a).Type = ElementType.Rectangle Then
                    ' Linewidth and start depth are passed as 0, and a start depth of 0 makes
                    ' addLine fall back to Depth, so these lines start and end at Depth.
                    aContour.addLine(Elements(a).Startpoint, New PointF(Elements(a).Endpoint.X, Elements(a).Startpoint.Y), False, Elements(a).Depth, 0, 0)
                    aContour.addLine(New PointF(Elements(a).Endpoint.X, Elements(a).Startpoint.Y), Elements(a).Endpoint, False, Elements(a).Depth, 0, 0)
                    aContour.addLine(Elements(a).Endpoint, New PointF(Elements(a).Startpoint.X, Elements(a).Endpoint.Y), False, Elements(a).Depth, 0, 0)
                    aContour.addLine(New PointF(Elements(a).Startpoint.X, Elements(a).Endpoint.Y), Elements(a).Startpoint, False, Elements(a).Depth, 0, 0)
                Else
                    ' Other elements are added through AddElement, which copies them again.
                    aContour.AddElement(Elements(a).GetCopy)
                End If
            Next
            ' The temporary contour's element objects are moved into this contour, and its list is
            ' then cleared so only this contour still holds them.
            Me.Elements.Clear()
            Me.Elements.AddRange(aContour.Elements)
            aContour.Elements.Clear()
            aContour = Nothing
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
End Class
