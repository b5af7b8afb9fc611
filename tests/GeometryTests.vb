''' <summary>
''' Contours built, split, reversed, saved and exported through the program's own adders.
''' Angles are model angles: positive sweeps turn from +X towards +Y.
''' </summary>
Public Class GeometryTests

    Private Shared Sub Near(ByVal Expected As Double, ByVal Actual As Double)
        ' InRange includes both bounds, so a value exactly 0.01 off still passes.
        Assert.InRange(Actual, Expected - 0.01, Expected + 0.01)
    End Sub

    Private Shared Sub NearPoint(ByVal X As Double, ByVal Y As Double, ByVal Actual As PointF)
        Near(X, Actual.X)
        Near(Y, Actual.Y)
    End Sub

    <Fact>
    Public Sub AddArc2Pt_TakesTheShortWayAndSignsTheRadius()
        Dim c As New aContour(Color.Black, Nothing)
        ' Between (10,0) and (0,10) about the origin the way is either 90 or 270 degrees, and the
        ' 90° way is expected.
        c.addArc2Pt(New PointF(10, 0), New PointF(0, 10), New PointF(0, 0), 10)
        ' Going back from (0,10) to (10,0) turns clockwise: the sweep is -90 and the radius is
        ' stored as -10, its sign following the turn.
        c.addArc2Pt(New PointF(0, 10), New PointF(10, 0), New PointF(0, 0), 10)
        Near(0, c.Elements(0).Startang)
        Near(90, c.Elements(0).Arcang)
        Near(10, c.Elements(0).Radius)
        NearPoint(0, 10, c.Elements(0).Endpoint)
        Near(90, c.Elements(1).Startang)
        Near(-90, c.Elements(1).Arcang)
        Near(-10, c.Elements(1).Radius)
        NearPoint(0, 0, c.Elements(1).Centerpoint)
        Assert.Equal(ElementType.Arc, c.Elements(1).Type)
    End Sub

    <Fact>
    Public Sub AddArc3PtNC_RadiusSignIsTheDirection_SweepsPast180_FullCircle()
        Dim c As New aContour(Color.Black, Nothing)
        ' Radius +10 turns counter-clockwise, so going from 0° at (10,0) to (0,-10) at 270° sweeps
        ' 270, past 180.
        c.AddArc3PtNC(New PointF(10, 0), New PointF(0, -10), New PointF(0, 0), 10)
        ' Radius -10 turns the other way and takes the 90° clockwise way.
        c.AddArc3PtNC(New PointF(10, 0), New PointF(0, -10), New PointF(0, 0), -10)
        ' Start equals end and the last argument True asks for a full circle. With radius -10 it
        ' sweeps -360, and its length is 2·π·10, about 62.83.
        c.AddArc3PtNC(New PointF(10, 0), New PointF(10, 0), New PointF(0, 0), -10, False, 0, 0, 0, True)
        Near(270, c.Elements(0).Arcang)
        Near(10, c.Elements(0).Radius)
        Near(-90, c.Elements(1).Arcang)
        Near(-10, c.Elements(1).Radius)
        Near(-360, c.Elements(2).Arcang)
        Near(-10, c.Elements(2).Radius)
        NearPoint(0, 0, c.Elements(2).Centerpoint)
        NearPoint(10, 0, c.Elements(2).Endpoint)
        Near(2 * Math.PI * 10, c.Elements(2).Length)
        ' The centre is put on the chord's bisector.
        c.AddArc3PtNC(New PointF(10, 0), New PointF(-10, 0), New PointF(0.05, 0.04), 10)
        ' From (0,0.04) the start (10,0) lies about 0.23° below 0° and the end (-10,0) about 0.23°
        ' above 180°, which gives the sweep of 180.46.
        NearPoint(0, 0.04, c.Elements(3).Centerpoint)
        Near(180.46, c.Elements(3).Arcang)
        ' and across a diagonal chord: (10.5, 0) for the chord (0,0)-(10,10) goes to (10.25, -0.25)
        c.AddArc3PtNC(New PointF(0, 0), New PointF(10, 10), New PointF(10.5, 0), 10)
        ' The chord's midpoint is (5,5) and its bisector runs along (1,-1). (10.5,0) - (5,5) =
        ' (5.5,-5) projects to 5.25·(1,-1), which gives (10.25,-0.25).
        NearPoint(10.25, -0.25, c.Elements(4).Centerpoint)
    End Sub

    <Fact>
    Public Sub SplitLine_FromStartOrEnd_KeepsTheGeometry()
        Dim c As New aContour(Color.Black, Nothing)
        c.addLine(New PointF(0, 0), New PointF(10, 0), False, 4, 0, 2)
        ' True measures the 3 from the start. The split depth 2.6 lies 3/10 of the way along
        ' depths running from 2 to 4: 2 + 0.3 × 2.
        Assert.True(c.SplitLine(0, 3, True))
        NearPoint(3, 0, c.Elements(0).Endpoint)
        NearPoint(3, 0, c.Elements(1).Startpoint)
        NearPoint(10, 0, c.Elements(1).Endpoint)
        Near(2.6, c.Elements(0).Depth)
        Near(2.6, c.Elements(1).Startdepth)
        ' Without the flag the 2 is measured from the end. Element 1 runs from (3,0) to (10,0), so
        ' it now ends at (8,0).
        Assert.True(c.SplitLine(1, 2))
        NearPoint(8, 0, c.Elements(1).Endpoint)
        Assert.Equal(3, c.ElementCount)
        ' Element 2 is only 2 long, so a split 2 from its end is refused. SplitArc on a line
        ' element is refused too.
        Assert.False(c.SplitLine(2, 2))
        Assert.False(c.SplitArc(0, 1, True))
    End Sub

    <Fact>
    Public Sub SplitArc_AndSplitCircle_GiveTwoArcsOnTheSameCircle()
        Dim c As New aContour(Color.Black, Nothing)
        c.AddArc3PtNC(New PointF(10, 0), New PointF(-10, 0), New PointF(0, 0), 10)
        ' π·10/2 is a quarter of the circumference, half of this half circle, so the split lands
        ' at (0,10).
        Assert.True(c.SplitArc(0, CSng(Math.PI * 10 / 2), True))
        NearPoint(0, 10, c.Elements(0).Endpoint)
        Near(90, c.Elements(0).Arcang)
        Near(90, c.Elements(1).Startang)
        Near(90, c.Elements(1).Arcang)
        NearPoint(-10, 0, c.Elements(1).Endpoint)

        Dim d As New aContour(Color.Black, Nothing)
        d.addCircle(New PointF(0, 0), 10, New PointF(-10, 0), False)
        ' The circle starts at (-10,0). The first arc sweeps 270 to (0,10), and the second is the
        ' quarter of length π·5, so the given length ends up as the second piece.
        Assert.True(d.SplitCircle(0, CSng(Math.PI * 10 / 2)))
        Assert.Equal(2, d.ElementCount)
        Assert.Equal(ElementType.Arc, d.Elements(0).Type)
        Near(270, d.Elements(0).Arcang)
        NearPoint(0, 10, d.Elements(0).Endpoint)
        Near(90, d.Elements(1).Arcang)
        NearPoint(-10, 0, d.Elements(1).Endpoint)
        ' Element 0 is now an arc, so SplitCircle on it returns False.
        Assert.False(d.SplitCircle(0, 1))
    End Sub

    <Fact>
    Public Sub AddReversedElement_RunsTheOtherWay()
        Dim c As New aContour(Color.Black, Nothing)
        c.addArc2Pt(New PointF(10, 0), New PointF(0, 10), New PointF(0, 0), 10, 3, 0, 1)
        c.addBezier(New PointF(0, 0), New PointF(3, 0), New PointF(1, 1), New PointF(2, 1), False)
        Dim r As New aContour(Color.Black, Nothing)
        ' Adding element 1 before element 0 reverses the order as well as each element, as
        ' ReverseContour does below.
        r.AddReversedElement(c.Elements(1))
        r.AddReversedElement(c.Elements(0))
        NearPoint(3, 0, r.Elements(0).Startpoint)
        ' The reversed Bezier lists its points backwards: (3,0), (2,1), (1,1), (0,0).
        NearPoint(2, 1, r.Elements(0).Curvepoints(1))
        NearPoint(0, 0, r.Elements(0).Curvepoints(3))
        NearPoint(0, 10, r.Elements(1).Startpoint)
        NearPoint(10, 0, r.Elements(1).Endpoint)
        Near(90, r.Elements(1).Startang)
        ' The reversed arc runs from 90° back to 0°, so its sweep and radius are negative, and its
        ' depth runs from 3 at the start to 1 at the end.
        Near(-90, r.Elements(1).Arcang)
        Near(-10, r.Elements(1).Radius)
        Near(3, r.Elements(1).Startdepth)
        Near(1, r.Elements(1).Depth)
        ' ReverseContour through theContours gives the same.
        Dim t As New theContours(Color.Black, ContoursType.tmpContour)
        t.Insertcontour(c)
        t.ReverseContour(0)
        NearPoint(3, 0, t.Contours(0).Elements(0).Startpoint)
        NearPoint(0, 10, t.Contours(0).Elements(1).Startpoint)
        Near(-90, t.Contours(0).Elements(1).Arcang)
        NearPoint(10, 0, t.Contours(0).Elements(1).Endpoint)
    End Sub

    <Fact>
    Public Sub HeightcontrolAfterCorners_OnlyAfterTheSharpCorner()
        ' A line, a tangent quarter arc, a tangent line up, then a right-angled turn
        Dim t As New theContours(Color.Black, ContoursType.tmpContour)
        Dim c As aContour = t.Contours(t.addContour())
        c.addLine(New PointF(0, 0), New PointF(100, 0))
        c.addArc2Pt(New PointF(100, 0), New PointF(200, 100), New PointF(100, 100), 100)
        c.addLine(New PointF(200, 100), New PointF(200, 200))
        c.addLine(New PointF(200, 200), New PointF(100, 200))
        ' The line ends heading +X, where the arc starts. The arc ends heading +Y, as the next
        ' line does. Only the joint at (200,200) turns, by 90, which is beyond 60, so one command
        ' element is expected there.
        SetHeightcontrolAfterCorners(t, 60)
        Dim Commands() As aElement = c.Elements.Where(Function(e) e.Type = ElementType.Command).ToArray
        Assert.Single(Commands)
        NearPoint(200, 200, Commands(0).Startpoint)
    End Sub

    <Fact>
    Public Sub AddCurve_EndsOnTheLastPoint_AndAdCurvePointExtendsIt()
        Dim c As New aContour(Color.Black, Nothing)
        c.adCurvePoint(New PointF(0, 0))
        c.adCurvePoint(New PointF(5, 5))
        c.adCurvePoint(New PointF(10, 0))
        Assert.Equal(1, c.ElementCount)
        ' The three points stay in one element rather than making three.
        Assert.Equal(3, c.Elements(0).Curvepoints.Length)
        NearPoint(10, 0, c.Elements(0).Endpoint)
        Dim d As New aContour(Color.Black, Nothing)
        d.addcurve(c.Elements(0).Curvepoints)
        NearPoint(10, 0, d.Elements(0).Endpoint)
        d.addLine(New PointF(10, 0), New PointF(20, 0))
        ' Index 1 is the line, so removing it leaves only the curve.
        d.DelElement(1)
        Assert.Equal(1, d.ElementCount)
    End Sub

    ''' <summary>Colour steps given in rising order are sorted from the largest step down, the order the fill paints them in.</summary>
    <Fact>
    Public Sub CreateFillColorBlend_SortsTheStepsDownwards()
        Dim c As New aContour(Color.Black, Nothing)
        c.CreateFillColorBlend(New List(Of MultiColorSteps) From {New MultiColorSteps(Color.Red, 0.2), New MultiColorSteps(Color.Green, 0.5), New MultiColorSteps(Color.Blue, 1.0)}, 0)
        Assert.Equal({Color.Blue, Color.Green, Color.Red}, c.MultiFillColors.Select(Function(s) s.aColor))
    End Sub

    ''' <summary>An arc that ramps down from the surface keeps that ramp when cut into chords, and a copy keeps its torch spacing.</summary>
    <Fact>
    Public Sub ConvertToLines_KeepsTheRampFromTheSurface_AndGetCopyTheTorches()
        Dim c As New aContour(Color.Black, Nothing)
        c.addArc2Pt(New PointF(10, 0), New PointF(0, 10), New PointF(0, 0), 10, 0, 0, -3)
        Dim r As New aContour(Color.Black, Nothing) With {.NbTorches = 2, .DistTorches = 300}
        ' The reversed arc starts at depth 0 and ends at -3. After it is cut into chords, the
        ' first chord still starts at 0 and the last ends at -3.
        r.AddReversedElement(c.Elements(0))
        r.ConvertToLines(1)
        Near(0, r.Elements(0).Startdepth)
        Near(-3, r.LastElement.Depth)
        ' GetCopy carries DistTorches, set to 300 in the initializer above.
        Near(300, r.GetCopy.DistTorches)
    End Sub

    ''' <summary>A circle split into arcs, and a rectangle cut into lines, keep a highlight at each element's ends.</summary>
    <Fact>
    Public Sub ConvertCircleToArcs_AndRectangleToLines_KeepTheHighlights()
        Dim c As New aContour(Color.Black, Nothing)
        c.addCircle(New PointF(0, 0), 10)
        c.ConvertCircleToArcs(2)
        Assert.Equal(3, c.HighlightCount)
        ' Two arcs give three highlights, one more than the element count, and the middle one is
        ' expected at (10,0).
        NearPoint(10, 0, c.Highlights(1).Position)
        Dim r As New aContour(Color.Black, Nothing)
        r.addRectangle(New PointF(0, 0), 20, 10, False)
        r.ConvertRectangleToLines()
        ' Four lines give five highlights, again one more than the element count.
        Assert.Equal(5, r.HighlightCount)
    End Sub

    ''' <summary>Two half circles make a full circle, and the first of them is handed back.</summary>
    <Fact>
    Public Sub ContainsFullCircle_OfArcsOnly_HandsBackTheFirstArc()
        Dim c As New aContour(Color.Black, Nothing)
        c.addArc2Pt(New PointF(10, 0), New PointF(-10, 0), New PointF(0, 0), 10)
        ' Each call covers a half circle between (10,0) and (-10,0), and together they close the
        ' circle.
        c.addArc2Pt(New PointF(-10, 0), New PointF(10, 0), New PointF(0, 0), 10)
        Dim Found As aElement = Nothing
        ' Found is filled by the call with the first arc, the one starting at (10,0).
        Assert.True(ContainsFullCircle(c, Found))
        NearPoint(10, 0, Found.Startpoint)
    End Sub

    ''' <summary>Two contours of one tool that start at the same point become one; the other is left empty.</summary>
    <Fact>
    Public Sub StickTexts_JoinsContoursThatStartTogether()
        TestSupport.Init()
        Dim t As New theContours(Color.Black, ContoursType.tmpContour)
        t.Contours(t.addContour()).addLine(New PointF(0, 0), New PointF(10, 0))
        t.Contours(t.addContour()).addLine(New PointF(0, 0), New PointF(0, 10))
        ' Both contours start at (0,0), within the 0.5 tolerance. The second contour stays in the
        ' set but has no elements.
        StickTexts(t, 0.5)
        Assert.Equal(2, t.Contours(0).ElementCount)
        Assert.Equal(0, t.Contours(1).ElementCount)
    End Sub

    <Fact>
    Public Sub GetMaxRadiusCenterpointInContour_FindsTheLargestArc()
        Dim c As New aContour(Color.Black, Nothing)
        c.addLine(New PointF(0, 0), New PointF(10, 0))
        ' With no arc present an element still comes back, with radius 0.
        Assert.Equal(0.0F, GetMaxRadiusCenterpointInContour(c).Radius)
        ' This circle about (5,0) through (10,0) is given radius -5 and is larger than the
        ' radius-2 arc added next. The expected radius is positive 5.
        c.AddArc3PtNC(New PointF(10, 0), New PointF(10, 0), New PointF(5, 0), -5)
        c.addArc2Pt(New PointF(2, 0), New PointF(0, 2), New PointF(0, 0), 2)
        Dim e As aElement = GetMaxRadiusCenterpointInContour(c)
        Near(5, e.Radius)
        NearPoint(5, 0, e.Centerpoint)
    End Sub

    <Fact>
    Public Sub DinExport_OfCurvesAndBeziers_LeavesAllContoursAsItWas()
        TestSupport.Init()
        Licences(LicenceType.CAMVIEW_Export_Din) = True
        X_Axis_Direction = 1
        Y_Axis_Direction = 1
        MachineOrigin = New PointF(0, 0)
        Dim c As aContour = AllContours.Contours(AllContours.addContour())
        c.addcurve(New PointF() {New PointF(0, 0), New PointF(20, 10), New PointF(40, 0)}, 1)
        c.addBezier(New PointF(40, 0), New PointF(60, 0), New PointF(45, 10), New PointF(55, 10), False, 1)
        Dim Folder As String = TestSupport.NewFolder()
        OriFilename = Path.Combine(Folder, "curve.dxf")
        ' The same batch values as ExporterTests.Values, built inline: tool 105, spindle 12000,
        ' tool angle 90, scale 1.
        Dim v(50) As String
        For i As Integer = 0 To 50
            v(i) = ""
        Next
        v(1) = "105" : v(2) = "12000" : v(3) = "0" : v(4) = "0" : v(5) = "0" : v(6) = "0"
        v(7) = "5" : v(8) = "5" : v(9) = "19" : v(10) = "90" : v(12) = "20" : v(17) = "True"
        v(18) = "1" : v(20) = "0" : v(21) = "0" : v(23) = "1" : v(24) = "False" : v(25) = "50000"

        Dim Exp As New DinExport
        Exp.Z_Axis = 1
        Exp.Batch(v, True)

        ' The drawing keeps one contour of two elements, the curve and the Bezier, so the export
        ' did not convert them in place.
        Assert.Equal(1, AllContours.ContoursCount)
        Assert.Equal(2, AllContours.Contours(0).ElementCount)
        Dim Lines() As String = File.ReadAllLines(Path.Combine(Folder, "curve.din"))
        ' a contour that begins with a curve gets its rapid move to the start too
        Assert.Contains("G0 X0 Y0", Lines)
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 ") Or l.StartsWith("G3 "))
        ' The Bezier's end (60,0) may come out as an arc in either direction or as a line, so all
        ' three forms are accepted.
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 X60 Y0") Or l.StartsWith("G3 X60 Y0") Or l.StartsWith("G1 X60 Y0"))
    End Sub

    <Fact>
    Public Sub ConvertBezierSplineToArcs_FollowsEverySegment_AndLeavesAllContours()
        TestSupport.Init()
        Dim s As New aElement
        s.Type = ElementType.Bezierspline
        ' Seven points form two cubic segments sharing (60,0): (40,0) to (60,0) bowing up, and
        ' (60,0) to (80,0) bowing down.
        s.Curvepoints = New PointF() {New PointF(40, 0), New PointF(45, 10), New PointF(55, 10), New PointF(60, 0), New PointF(65, -10), New PointF(75, -10), New PointF(80, 0)}
        Dim r As New aContour(Color.Black, Nothing)
        ConvertBezierSplineToArcs(s, r)
        ' AllContours stays empty, so the result goes only into the contour passed in.
        Assert.Equal(0, AllContours.ContoursCount)
        Assert.True(r.ElementCount > 1)
        NearPoint(40, 0, r.FirstElement.Startpoint)
        NearPoint(80, 0, r.LastElement.Endpoint)
        ' Each element must start where the one before ends, within 0.01, across both segments.
        For i As Integer = 1 To r.ElementCount - 1
            NearPoint(r.Elements(i - 1).Endpoint.X, r.Elements(i - 1).Endpoint.Y, r.Elements(i).Startpoint)
        Next
    End Sub

    <Fact>
    Public Sub LeftClicks_CommitWhatTheDrawStatePreviews()
        TestSupport.Init()
        DrawState = DrawStateEnum.Line
        DrawingFunctions.ClickPosition_Left(0, 0)
        ' The move between the two clicks builds one preview contour, which the second click
        ' commits.
        DrawingFunctions.MouseMove(10, 5)
        Assert.Equal(1, PreviewContour.ContoursCount)
        DrawingFunctions.ClickPosition_Left(10, 5)
        DrawState = DrawStateEnum.Arc3Pt
        ' Three points on the circle of radius 10 about the origin. The radius is checked through
        ' Math.Abs, since its sign gives the direction.
        For Each p As PointF In {New PointF(10, 0), New PointF(0, 10), New PointF(-10, 0)}
            DrawingFunctions.ClickPosition_Left(p.X, p.Y)
        Next
        DrawState = DrawStateEnum.Spline
        DrawingFunctions.ClickPosition_Left(0, 0)
        DrawingFunctions.MouseMove(5, 5)
        DrawingFunctions.MouseMove(10, 0)
        ' The right click ends the spline at (10,0) as a single Curve element.
        DrawingFunctions.ClickPosition_Right(10, 0)
        DrawState = DrawStateEnum.NoAction
        Assert.Equal(3, AllContours.ContoursCount)
        NearPoint(10, 5, AllContours.Contours(0).Elements(0).Endpoint)
        Dim Arc As aElement = AllContours.Contours(1).Elements(0)
        Assert.Equal(ElementType.Arc, Arc.Type)
        NearPoint(0, 0, Arc.Centerpoint)
        Near(10, Math.Abs(Arc.Radius))
        Assert.Equal(ElementType.Curve, AllContours.Contours(2).Elements(0).Type)
        ' Once everything is committed, nothing is left in the preview set.
        Assert.Equal(0, PreviewContour.ContoursCount)
    End Sub

End Class
