''' <summary>
''' Shape codes of DemoShapes.DrawShape; ShapeDemo stores them as ShapeType.
''' </summary>
Public Enum ToolKindType
    Shape_Rechteck = 1
    Shape_Rechteck_gerundet = 2
    Shape_Rechteck_mit_Fase = 3
    Shape_Trapezoid = 4
    Shape_Parallelogramm = 5
    Shape_Rechteck_1_Rundung = 6
    Shape_Rechteck_1_Fase = 7
    Shape_Vollkreis = 20
    Shape_Halbkreis = 21
    Shape_Kreissegment = 22
    Shape_Teilkreis = 23
    Shape_Dreieck_Gleichseitig = 40
    Shape_Dreieck_Gleichschenklig = 41
    Shape_Dreieck_rechtwinklig = 42
    Shape_Stern = 80
    Shape_Polygon = 81
End Enum

Partial Public Class DemoShapes
    ''' <summary>
    ''' Scratch points shared by the drawing routines. Each routine assigns them as it builds its
    ''' path, and any coordinate a routine leaves unassigned keeps the value from the previous
    ''' shape.
    ''' </summary>
    Private Startpoint As PointF
    Private Centerpoint As PointF
    Private Endpoint As PointF
    Private Origin As PointF

    ''' <summary>Rotate all Profiles about Angle</summary>
    ''' <param name="Angle">Turning Angle</param>
    Public Function RotateAllProfiles(ByVal Angle As Double) As Object
        ' Only RotAngle is set. Origin and BottomLeft stay at their 0 defaults, so PlaceProfile
        ' skips both moves and only RotateProfile changes each contour.
        Dim ShapeInfo As New ShapeInfoClass
        Dim index As Integer

        '- define profile placement
        ShapeInfo.RotAngle = Angle
        ShapeInfo.Origin_X = 0
        ShapeInfo.Origin_Y = 0

        Try

            '- rotate all profiles
            For index = 0 To (AllContours.ContoursCount - 1)
                ' Empty contours are skipped. The returned Object holds True on success or False
                ' after an error was reported.
                If AllContours.Contours(index).ElementCount > 0 Then
                    PlaceProfile(AllContours.Contours(index), ShapeInfo)
                End If
            Next index
            Return True
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Draw a number of toolshapes into a file
    ''' </summary>
    ''' <param name="Values">Collection with toolshapes definitions</param>
    Public Function DrawShapeToFile(ByVal Values As MultiShapeInfoClass) As Boolean
        Dim ShapeInfo As ShapeInfoClass
        Dim actColor As Color

        Try

            '- Delete all contours
            AllContours.Clear()

            '- check number of shapes to draw
            If Values.Shapes.Count <= 0 Then
                ' Reached after the contours were cleared, so an empty shape list still leaves an
                ' empty drawing.
                Call LogOutput("No Shape-Items to draw. Do nothing.")
                Return False

            Else

                '- for every shape to draw
                For Each ShapeInfo In Values.Shapes

                    '- draw contour
                    If ShapeInfo.ShapeType > 0 Then

                        '- Create contour with default color
                        AllContours.addContour(Color.Blue, actColor)

                        ' Only shapes with ShapeType above 0 get a contour; -1, the default when
                        ' no type column is read, is skipped. A failed shape is logged, the loop
                        ' goes on, and the function still returns True.
                        If DrawShape(ShapeInfo, AllContours.LastContour) = False Then
                            ' A ShapeInfoClass built without csv text has an empty csvValues, so
                            ' the text is rebuilt from the fields for the log line.
                            If ShapeInfo.csvValues = "" Then
                                ShapeInfo.createCsvValues()
                            End If
                            Call LogOutput("Create Toolshape not successfull. Please check Values: " & ShapeInfo.csvValues)
                        End If
                    End If

                Next ShapeInfo
                Return True
            End If

        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Called by DrawShapeToFile after checking Shape arameters
    ''' </summary>
    ''' <param name="Values">Array that contains all parameters</param>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <returns>true=ok</returns>
    Public Function DrawShape(ByRef Values As ShapeInfoClass, ByRef actContour As aContour) As Boolean
        Dim BottomLeft As Boolean               ' reference point to bottom left?

        '- onError go on
        On Error GoTo ErrorOut

        '- reference point bottom left?
        If Values.ShapeType >= 1000 Then
            ' A ShapeType of 1000 or more is the same shape referenced at its bottom-left corner;
            ' for example, 1002 is a rounded rectangle placed by its corner. The 1000 is
            ' subtracted in the caller's object, so drawing the same ShapeInfoClass again places
            ' it by its center.
            BottomLeft = True
            Values.ShapeType -= 1000
        End If

        '- add contour paths
        Select Case Values.ShapeType
            Case 1
                '- Rectangle
                Call Rectangle(actContour, Values, BottomLeft)

            Case 2
                '- Rectangle with rounded corners
                Call Rectangle_RoundedCorner(actContour, Values, BottomLeft)

            Case 3
                '- Rectangle with flat corners
                Call Rectangle_FlatCorner(actContour, Values, BottomLeft)

            Case 4
                '- Trapezoid
                Call Trapezoid(actContour, Values, BottomLeft)

            Case 5
                '- Parallelogram
                Call Parallelogram(actContour, Values, BottomLeft)

            Case 6
                '- Rectangle  one Side has rounded corner
                Call Rectangle_OneRoundedCorner(actContour, Values, BottomLeft)

            Case 7
                '- Rectangle  one Side has flat corner
                Call Rectangle_OneFlatCorner(actContour, Values, BottomLeft)

            Case 20
                '- full Circle
                Values.Angle1 = 360
                Call Circle(actContour, Values, BottomLeft)

            Case 21
                '- half Circle
                Values.Angle1 = 180
                Call Circle(actContour, Values, BottomLeft)

            Case 22
                '- Circle with Angle1
                Values.Angle1 = Math.Abs(Values.Angle1)
                ' After Abs, 0 and anything of 360 or more become a full circle. For example, -90
                ' draws 90°, and 400 draws 360°, not 40°.
                If Values.Angle1 <= 0 Or Values.Angle1 >= 360 Then
                    Values.Angle1 = 360
                End If
                Call Circle(actContour, Values, BottomLeft)

            Case 23
                '- Circle with Angle1 and Angle2


            Case 40
                '- Triangle same Side lengths
                Call Triangle_SameSided(actContour, Values, BottomLeft)

            Case 41
                '- Triangle only Length1 and Length2 are used
                Call Triangle_Isoceseles(actContour, Values, BottomLeft)

            Case 42
                '- right angled triangle
                Call Triangle_Rightangled(actContour, Values, BottomLeft)

            Case 44
                '- Triangle same Side lengths rounded corners


            Case 45
                '- Triangle with flat corners


            Case 46
                '- right angled triangle rounded corners


            Case 80
                '- Star
                Call Star(actContour, Values, BottomLeft)

            Case 81
                '- Polygon
                Call Polygon(actContour, Values, BottomLeft)

        End Select

        '- place current profile
        Call PlaceProfile(actContour, Values)

        '- Redraw pictures
        Dim tmpImage As Image = Nothing
        ' Refresh and zoom run once per shape, so a file of N shapes redraws and zooms N times.
        Call RefreshDrawings(tmpImage, True, True)

        '- Zoom the complete image to 
        Call ZoomBest()

        Return True

' Reached only through On Error. Resume Next returns to the statement after the failing one, so
' placement, refresh, zoom and Return True still run after a reported error.
ErrorOut:
        '- ok
        Call ErrorReporting()

        '- continue processing
        Resume Next

    End Function

    ''' <summary>
    ''' create a rectangle elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Rectangle(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- define origin of shape
        If BottomLeft Then
            ' Shifting by half the sizes moves the left edge to X 0 and the edge drawn first to Y
            ' 0. A 40 x 20 rectangle with corners at (±20, ±10) ends up in X 0..40 and Y -20..0
            ' after MoveProfileBottomLeft.
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng(Values.Length1 / 2)
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Startpoint.X = Endpoint.X
        Startpoint.Y = CSng(-(Values.Length2 / 2))
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in southern direction
        Endpoint.X = CSng(-(Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a rectangle with 4 rounded elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Rectangle_RoundedCorner(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- no radius available
        If Values.Radius1 <= 0 Then
            ' A Radius1 of 0 or less falls back to the plain rectangle, including its bottom-left
            ' handling.
            Call Rectangle(actContour, Values, BottomLeft)
            Exit Sub
        End If

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2) + Values.Radius1)
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng((Values.Length1 / 2) - Values.Radius1)
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing of arc in north east corner
        Startpoint.X = CSng((Values.Length1 / 2))
        Startpoint.Y = CSng(Endpoint.Y - Values.Radius1)
        Centerpoint.X = Endpoint.X
        Centerpoint.Y = Startpoint.Y
        ' The arc points are passed in path order, starting where the previous line ended.
        Call actContour.AddArc3PtNC(Endpoint, Startpoint, Centerpoint, (-Values.Radius1), True, 0, 0, 0, False)

        '- drawing in eastern direction
        Endpoint.X = Startpoint.X
        Endpoint.Y = CSng(-(Values.Length2 / 2) + Values.Radius1)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in southern direction
        Startpoint.X = CSng(Values.Length1 / 2 - Values.Radius1)
        Startpoint.Y = CSng(-(Values.Length2 / 2))
        Centerpoint.X = Startpoint.X
        Centerpoint.Y = Endpoint.Y
        Call actContour.AddArc3PtNC(Endpoint, Startpoint, Centerpoint, (-Values.Radius1), True, 0, 0, 0, False)

        '- drawing in western direction to first startpoint
        Endpoint.X = CSng(Values.Radius1 - (Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(-(Values.Length2 / 2) + Values.Radius1)
        Centerpoint.X = Endpoint.X
        Centerpoint.Y = Startpoint.Y
        Call actContour.AddArc3PtNC(Endpoint, Startpoint, Centerpoint, (-Values.Radius1), True, 0, 0, 0, False)

        '- drawing to first startpoint
        Endpoint.X = Startpoint.X
        Endpoint.Y = CSng((Values.Length2 / 2) - Values.Radius1)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Startpoint.X = actContour.Elements.First.Startpoint.X
        Startpoint.Y = actContour.Elements.First.Startpoint.Y
        Centerpoint.X = Startpoint.X
        Centerpoint.Y = Endpoint.Y
        Call actContour.AddArc3PtNC(Endpoint, Startpoint, Centerpoint, (-Values.Radius1), True, 0, 0, 0, False)

    End Sub

    ''' <summary>
    ''' create a rectangle with 4 flat elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Rectangle_FlatCorner(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- no radius available
        If Values.Chamfer1 <= 0 Then
            ' A Chamfer1 of 0 or less falls back to the plain rectangle.
            Call Rectangle(actContour, Values, BottomLeft)
            Exit Sub
        End If

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2) + Values.Chamfer1)
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng((Values.Length1 / 2) - Values.Chamfer1)
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing of arc in north east corner
        Startpoint.X = CSng((Values.Length1 / 2))
        Startpoint.Y = CSng(Endpoint.Y - Values.Chamfer1)
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = Startpoint.X
        Endpoint.Y = CSng(-(Values.Length2 / 2) + Values.Chamfer1)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in southern direction
        Startpoint.X = CSng((Values.Length1 / 2) - Values.Chamfer1)
        Startpoint.Y = CSng(-(Values.Length2 / 2))
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Endpoint.X = CSng(Values.Chamfer1 - (Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(-(Values.Length2 / 2) + Values.Chamfer1)
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Endpoint.X = Startpoint.X
        Endpoint.Y = CSng((Values.Length2 / 2) - Values.Chamfer1)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Startpoint.X = actContour.Elements.First.Startpoint.X
        Startpoint.Y = actContour.Elements.First.Startpoint.Y
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a Trapezoid elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Trapezoid(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)
        ' The first edge sits at half the longer of Length2 and Length3. The +X side drops Length2
        ' from it and the -X side drops Length3. Length1 40, Length2 20 and Length3 30 give
        ' ptOffsetY 15 and corners (-20, 15), (20, 15), (20, -5), (-20, -15).
        Dim ptOffsetY As Double

        '- decide width from side 2 or side 3
        If (Values.Length2 < Values.Length3) Then
            ptOffsetY = (Values.Length3 / 2)
        Else
            ptOffsetY = (Values.Length2 / 2)
        End If

        '- define origin of shape
        If BottomLeft Then
            ' Unlike the rectangles, this adds to the BottomLeft values already in the object
            ' instead of replacing them.
            Values.BottomLeft_Y += ptOffsetY
            Values.BottomLeft_X += (Values.Length1 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(ptOffsetY)

        '- drawing in northern direction
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = CSng(ptOffsetY)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Startpoint.X = Endpoint.X
        Startpoint.Y = CSng(Endpoint.Y - Values.Length2)
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in southern direction
        Endpoint.X = CSng(-(Values.Length1 / 2))
        Endpoint.Y = CSng(Endpoint.Y - Values.Length3)
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

    End Sub


    ''' <summary>
    ''' create a Parallelogram elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Parallelogram(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)
        ' Both horizontal edges are Length1 long and Length2 apart. The first starts at -Length1/2
        ' + offset, and the second ends at Length3/2 - Length1. With 40, 20, 20 the offset is 10:
        ' the first edge runs (-10, 10) to (30, 10), the second (10, -10) to (-30, -10), and
        ' BottomLeft_X 30 brings X -30 to 0.
        Dim dPtEndOffsetX As Double = 0

        '- decide widht from side 2 or side 3
        If (Values.Length3 < Values.Length1) Then
            dPtEndOffsetX = ((Values.Length1 - Values.Length3) / 2)
        End If

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_Y += (Values.Length2 / 2)
            Values.BottomLeft_X += (Values.Length1 / 2) + dPtEndOffsetX
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2) + dPtEndOffsetX)
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng(Startpoint.X + Values.Length1)
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Startpoint.X = CSng(Values.Length3 / 2)
        Startpoint.Y = -Endpoint.Y
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in southern direction
        Endpoint.X = CSng(Startpoint.X - Values.Length1)
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a rectangle with 1 rounded elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Rectangle_OneRoundedCorner(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- no radius available
        If Values.Radius1 <= 0 Then
            ' A Radius1 of 0 or less falls back to the plain rectangle.
            Call Rectangle(actContour, Values, BottomLeft)
            Exit Sub
        End If

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing of arc in north east corner
        Startpoint.X = Endpoint.X
        Startpoint.Y = CSng(-(Values.Length2 / 2) + Values.Radius1)
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = CSng((Values.Length1 / 2) - Values.Radius1)
        Endpoint.Y = CSng(-(Values.Length2 / 2))
        Centerpoint.X = Endpoint.X
        Centerpoint.Y = Startpoint.Y
        Call actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, (-Values.Radius1), True, 0, 0, 0, False)

        '- drawing to first startpoint
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = Endpoint.Y
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Call actContour.addLine(Startpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a rectangle with 1 flat elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Rectangle_OneFlatCorner(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- no chamfer available
        If Values.Chamfer1 <= 0 Then
            ' A Chamfer1 of 0 or less falls back to the plain rectangle.
            Call Rectangle(actContour, Values, BottomLeft)
            Exit Sub
        End If

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- shape is drawn from center, so calc the center first
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Values.Length2 / 2)

        '- drawing in northern direction
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing of Line in north east corner
        Startpoint.X = Endpoint.X
        Startpoint.Y = CSng(-(Values.Length2 / 2) + Values.Chamfer1)
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = CSng((Values.Length1 / 2) - Values.Chamfer1)
        Endpoint.Y = CSng(-(Values.Length2 / 2))
        Centerpoint.X = Endpoint.X
        Centerpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = Endpoint.Y
        Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)

        '- drawing to first startpoint
        Call actContour.addLine(Startpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

    End Sub


    ''' <summary>
    ''' create a Circle elements
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Circle(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)
        Dim ptOffsetX As Double = 0
        Dim ptOffsetY As Double = 0

        '- shape is drawn from center, so calc the center first
        Dim Centerpoint As New PointF(0, 0)

        ' The Angle1 bands only set BottomLeft and the ptOffset values; the path itself is chosen
        ' further down.
        If Values.Angle1 >= 270 Then

            '- define origin of shape
            If BottomLeft Then
                ' From 270° on, the shift is half the diameter on both axes, as for a full circle;
                ' Diameter1 20 gives (10, 10).
                Values.BottomLeft_X = CDbl(Values.Diameter1 / 2)
                Values.BottomLeft_Y = CDbl(Values.Diameter1 / 2)
            End If

            ptOffsetX = Values.Diameter1
            ptOffsetY = Values.Diameter1

        ElseIf Values.Angle1 >= 180 Then
            ' Between 180° and 270°, BottomLeft_Y is |sin a|·r, the depth the arc reaches past the
            ' horizontal; Diameter1 20 with Angle1 210 gives 5.
            ptOffsetY = Math.Abs(Math.Sin(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2))

            '- define origin of shape
            If BottomLeft Then
                Values.BottomLeft_X = CDbl(Values.Diameter1 / 2)
                Values.BottomLeft_Y = ptOffsetY
            End If
            ptOffsetY += (Values.Diameter1 / 2)

        ElseIf Values.Angle1 >= 90 Then
            ptOffsetY = (Values.Diameter1 / 2)
            ' Between 90° and 180°, BottomLeft_X is |cos a|·r and BottomLeft_Y is 0; Diameter1 20
            ' with Angle1 120 gives 5.
            ptOffsetX = Math.Abs(Math.Cos(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2))

            '- define origin of shape
            If BottomLeft Then
                Values.BottomLeft_X = ptOffsetX
                Values.BottomLeft_Y = 0
            End If
            ptOffsetX += (Values.Diameter1 / 2)

        Else
            ptOffsetX = (Values.Diameter1 / 2)
            ptOffsetY = Math.Abs(Math.Sin(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2))

            '- define origin of shape
            If BottomLeft Then
                ' Below 90° the sector is not shifted.
                Values.BottomLeft_X = 0
                Values.BottomLeft_Y = 0
            End If

        End If

        '- drawing in northern direction
        If Values.Angle1 < 360 Then
            ' Below 360° the shape is a sector: a line from the centre out to (r, 0), the arc, and
            ' a closing line back to the centre.
            Startpoint.X = 0
            Startpoint.Y = 0
            Endpoint.X = CSng((Values.Diameter1 / 2))
            Endpoint.Y = Startpoint.Y
            Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)
        Else
            Endpoint.X = CSng((Values.Diameter1 / 2))
            Endpoint.Y = 0
        End If

        '- drawing first in eastern direction
        If Values.Angle1 >= 180 Then
            ' Arc points lie at (r·cos a, -r·sin a), so growing angles go toward negative Y. From
            ' 180° on, the first arc stops at (-r, 0) and a second arc covers the rest. Diameter1
            ' 20 with Angle1 90 ends the only arc at (0, -10).
            Startpoint.X = CSng(-(Values.Diameter1 / 2))
            Startpoint.Y = 0
        Else
            Startpoint.X = CSng(Math.Cos(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2))
            Startpoint.Y = CSng(-(Math.Sin(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2)))
        End If
        Call actContour.AddArc3PtNC(Endpoint, Startpoint, Centerpoint, (-(Values.Diameter1 / 2)), True, 0, 0, 0, False)

        '- drawing second eastern direction
        If Values.Angle1 > 180 Then
            ' 360° returns to (r, 0), so a full circle is made of two half arcs.
            If Values.Angle1 >= 360 Then
                Endpoint.X = CSng((Values.Diameter1 / 2))
                Endpoint.Y = 0
            Else
                Endpoint.X = CSng(Math.Cos(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2))
                Endpoint.Y = CSng(-(Math.Sin(DegToRad(Values.Angle1)) * (Values.Diameter1 / 2)))
            End If
            Call actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, (-(Values.Diameter1 / 2)), True, 0, 0, 0, False)
        End If

        '- drawing in western direction to first startpoint
        If Values.Angle1 < 360 Then
            ' Closes from the last arc end back to the centre, where the first line started.
            Call actContour.addLine(actContour.Elements.Last.Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' create a Triangle with all side same length 
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Triangle_SameSided(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- define origin of shape
        If BottomLeft Then
            ' The height of an equilateral triangle is sin 60° · Length1, split evenly about the
            ' centre. Length1 20 puts the first edge at Y ≈ 8.66 and the apex at (0, -8.66).
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Math.Sin(DegToRad(60)) * Values.Length1 / 2)
        End If

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Math.Sin(DegToRad(60)) * Values.Length1 / 2)
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = CSng(0)
        Endpoint.Y = CSng(-((Math.Sin(DegToRad(60)) * Values.Length1) / 2))
        Call actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(actContour.LastElement.Endpoint, actContour.FirstElement.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create Triangle with 2 sides same length
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Triangle_Isoceseles(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Values.Length2 / 2)
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = CSng(0)
        Endpoint.Y = CSng(-(Values.Length2 / 2))
        Call actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(actContour.LastElement.Endpoint, actContour.FirstElement.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create right-angled Triangle with only Length1 and Length2 define Triangle 
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Triangle_Rightangled(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Values.Length2 / 2)
        End If

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Values.Length2 / 2)
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = Startpoint.X
        Endpoint.Y = CSng(-(Values.Length2 / 2))
        Call actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(actContour.LastElement.Endpoint, actContour.FirstElement.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a Triangle with all side same length and 3 rounded corners
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Triangle_SameSided_Rounded(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = (Values.Length1 / 2)
            Values.BottomLeft_Y = (Math.Sin(DegToRad(60)) * Values.Length1 / 2)
        End If

        '- drawing in northern direction
        Startpoint.X = CSng(-(Values.Length1 / 2))
        Startpoint.Y = CSng(Math.Sin(DegToRad(60)) * Values.Length1 / 2)
        Endpoint.X = CSng((Values.Length1 / 2))
        Endpoint.Y = Startpoint.Y
        Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        '- drawing in eastern direction
        Endpoint.X = CSng(0)
        Endpoint.Y = CSng(-(Math.Sin(DegToRad(60)) * Values.Length1))
        Call actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)

        '- drawing in western direction to first startpoint
        Call actContour.addLine(actContour.LastElement.Endpoint, actContour.FirstElement.Startpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' create a Star with Radius1 and Radius@
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Star(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)
        Dim dAngle As Double
        Dim dStepAngle As Double
        Dim i As Integer

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = CDbl(0)
            Values.BottomLeft_Y = CDbl(0)
        End If

        '- add first startPoint
        Startpoint.X = CSng(Values.Diameter1 / 2)
        Startpoint.Y = CSng(0)

        '- size of rotation step
        dStepAngle = CDbl(180 / Values.NbItems)
        dAngle = CDbl(0)

        '- for every step
        For i = 1 To Values.NbItems

            '- next startpoint
            dAngle += dStepAngle

            '- line to first endpoint
            Endpoint.X = CSng(Math.Cos(DegToRad(dAngle)) * (Values.Diameter2) / 2)
            Endpoint.Y = CSng(-(Math.Sin(DegToRad(dAngle)) * (Values.Diameter2) / 2))
            Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

            '- line to second startpoint
            If i < Values.NbItems Then
                dAngle += dStepAngle

                '- line to first endpoint
                Startpoint.X = CSng(Math.Cos(DegToRad(dAngle)) * (Values.Diameter1) / 2)
                Startpoint.Y = CSng(-(Math.Sin(DegToRad(dAngle)) * (Values.Diameter1) / 2))
                Call actContour.addLine(Endpoint, Startpoint, True, 0, 0, 0)
            End If
        Next

        '- ending line to first startpoint
        Call actContour.addLine(actContour.Elements.Last.Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

        '- define origin of shape
        If BottomLeft Then

            '- correct origin of shape
            For i = 0 To actContour.Elements.Count - 1
                ' BottomLeft_X becomes minus the smallest X and BottomLeft_Y the largest Y (both
                ' never below 0) over all element end points. A four-sided Polygon of Diameter1 20
                ' gives 10 and 10.
                If -actContour.Elements(i).Startpoint.X > Values.BottomLeft_X Then Values.BottomLeft_X = -actContour.Elements(i).Startpoint.X
                If -actContour.Elements(i).Endpoint.X > Values.BottomLeft_X Then Values.BottomLeft_X = -actContour.Elements(i).Endpoint.X

                If actContour.Elements(i).Startpoint.Y > Values.BottomLeft_Y Then Values.BottomLeft_Y = actContour.Elements(i).Startpoint.Y
                If actContour.Elements(i).Endpoint.Y > Values.BottomLeft_Y Then Values.BottomLeft_Y = actContour.Elements(i).Endpoint.Y
            Next i
        End If

    End Sub

    ''' <summary>
    ''' create a Polygon with Radius1 and Radius@
    ''' </summary>
    ''' <param name="actContour">contour to add shape data</param>
    ''' <param name="BottomLeft">reference point is BottomLeft</param>
    Private Sub Polygon(ByRef actContour As aContour, ByRef Values As DemoShapes.ShapeInfoClass, ByVal BottomLeft As Boolean)
        Dim dAngle As Double
        Dim dStepAngle As Double
        Dim i As Integer

        '- define origin of shape
        If BottomLeft Then
            Values.BottomLeft_X = CDbl(0)
            Values.BottomLeft_Y = CDbl(0)
        End If

        '- Endpoint is Startpoint
        Endpoint.X = CSng(Values.Diameter1 / 2)
        Endpoint.Y = CSng(0)

        '- size of rotation step
        dStepAngle = CDbl(360 / Values.NbItems)
        dAngle = CDbl(0)

        '- for every step
        For i = 1 To (Values.NbItems - 1)

            '- next startpoint
            Startpoint.X = Endpoint.X
            Startpoint.Y = Endpoint.Y

            '- next endpoint
            dAngle += dStepAngle
            Endpoint.X = CSng(Math.Cos(DegToRad(dAngle)) * (Values.Diameter1) / 2)
            Endpoint.Y = CSng(-(Math.Sin(DegToRad(dAngle)) * (Values.Diameter1) / 2))
            Call actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)
        Next

        '- ending line to first startpoint
        Call actContour.addLine(actContour.Elements.Last.Endpoint, actContour.Elements.First.Startpoint, True, 0, 0, 0)

        '- define origin of shape
        If BottomLeft Then

            '- correct origin of shape
            For i = 0 To actContour.Elements.Count - 1
                ' Same rule as in Star. The values start at 0, so BottomLeft_X only goes up to
                ' minus the smallest X and BottomLeft_Y only up to the largest Y found.
                If -actContour.Elements(i).Startpoint.X > Values.BottomLeft_X Then Values.BottomLeft_X = -actContour.Elements(i).Startpoint.X
                If -actContour.Elements(i).Endpoint.X > Values.BottomLeft_X Then Values.BottomLeft_X = -actContour.Elements(i).Endpoint.X

                If actContour.Elements(i).Startpoint.Y > Values.BottomLeft_Y Then Values.BottomLeft_Y = actContour.Elements(i).Startpoint.Y
                If actContour.Elements(i).Endpoint.Y > Values.BottomLeft_Y Then Values.BottomLeft_Y = actContour.Elements(i).Endpoint.Y
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Mirror all Profiles, write and add to working file
    ''' </summary>
    ''' <param name="actContour">Contour containing the Elements</param>
    Private Sub MirrorProvile(ByRef actContour As aContour)
        Dim Startpoint As PointF
        Dim Centerpoint As PointF
        Dim i As Integer

        ' Walks the original elements from last to first and appends one new element for each. It
        ' runs from the current last end point to that element's start point with Y negated.
        ' Appending leaves indices 0 to Count-1 in place, so the walk only visits original
        ' elements. Arcs keep their original radius, and Nothing entries are skipped.
        For i = (actContour.Elements.Count - 1) To 0 Step -1
            If actContour.Elements(i) IsNot Nothing Then
                If actContour.Elements(i).Type = ElementType.Line Then

                    '- readable name for points
                    Startpoint = New PointF(actContour.Elements(i).Startpoint.X, -actContour.Elements(i).Startpoint.Y)

                    Call actContour.addLine(actContour.LastElement.Endpoint, Startpoint, True, 0, 0, 0)

                ElseIf actContour.Elements(i).Type = ElementType.Arc Then

                    '- readable name for points
                    Startpoint = New PointF(actContour.Elements(i).Startpoint.X, -actContour.Elements(i).Startpoint.Y)
                    Centerpoint = New PointF(actContour.Elements(i).Centerpoint.X, -actContour.Elements(i).Centerpoint.Y)

                    Call actContour.AddArc3PtNC(actContour.LastElement.Endpoint, Startpoint, Centerpoint, actContour.Elements(i).Radius, True, 0, 0, 0, False)

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Place the Profile at given Origin and rotate about given Angle
    ''' </summary>
    ''' <param name="actContour">Contour to manipulate</param>
    ''' <param name="Values">Origin and Angle Value</param>
    Private Sub PlaceProfile(ByRef actContour As aContour, ByRef Values As ShapeInfoClass)

        '- test if single contour or multi contours
        If actContour.ElementCount <= 0 Then Exit Sub

        '- place origin of shape
        MoveProfileBottomLeft(actContour, Values)

        '- rotate shape around CenterZero
        RotateProfile(actContour, Values)

        '- Move Start of Element to defined origin
        MoveProfile(actContour, Values)

    End Sub

    ''' <summary>
    ''' Turn all elements about 0,0 by Values.RotAngle
    ''' </summary>
    ''' <param name="actContour">Contour to manipulate</param>
    ''' <param name="Values">Angle Value</param>
    Private Sub RotateProfile(ByRef actContour As aContour, ByRef Values As ShapeInfoClass)
        GraphCalc.RotateContour(actContour, CSng(Values.RotAngle))
    End Sub

    ''' <summary>
    ''' move Startpoint and Endpoint of all elements to demined Origin_X and Origin_Y Values
    ''' </summary>
    ''' <param name="actContour">Contour to manipulate</param>
    ''' <param name="Values">Origin Values to be place the Profile</param>
    Private Sub MoveProfile(ByRef actContour As aContour, ByRef Values As ShapeInfoClass)
        ' X is added but Y is subtracted, so a positive Origin_Y moves the profile toward negative
        ' Y. Origin (0, 0) leaves the contour untouched. Arcs move their centre and Rectangle by
        ' the same offset, and elements of any other type stay put.
        Dim i As Integer

        '- check if move is necessary
        If Values.Origin_X = 0 And Values.Origin_Y = 0 Then Exit Sub

        '- calculate positions
        For i = 0 To (actContour.Elements.Count - 1)
            If Not actContour.Elements(i) Is Nothing Then
                If actContour.Elements(i).Type = ElementType.Line Then
                    actContour.Elements(i).Startpoint.X += Values.Origin_X
                    actContour.Elements(i).Startpoint.Y -= Values.Origin_Y
                    actContour.Elements(i).Endpoint.X += Values.Origin_X
                    actContour.Elements(i).Endpoint.Y -= Values.Origin_Y

                ElseIf actContour.Elements(i).Type = ElementType.Arc Then
                    actContour.Elements(i).Startpoint.X += Values.Origin_X
                    actContour.Elements(i).Startpoint.Y -= Values.Origin_Y
                    actContour.Elements(i).Endpoint.X += Values.Origin_X
                    actContour.Elements(i).Endpoint.Y -= Values.Origin_Y
                    actContour.Elements(i).Centerpoint.X += Values.Origin_X
                    actContour.Elements(i).Centerpoint.Y -= Values.Origin_Y
                    actContour.Elements(i).Rectangle.Offset(New PointF(CSng(Values.Origin_X), CSng(-Values.Origin_Y)))

                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' move Startpoint and Endpoint of all elements to demined BottomLeft_X and BottomLeft_Y Values
    ''' </summary>
    ''' <param name="actContour">Contour to manipulate</param>
    ''' <param name="Values">BottomLeft Values to be place the Profile</param>
    Private Sub MoveProfileBottomLeft(ByRef actContour As aContour, ByRef Values As ShapeInfoClass)
        ' Same offset rule as MoveProfile, using the BottomLeft values. A 40 x 20 rectangle with
        ' BottomLeft (20, 10) turns its corner (-20, 10) into (0, 0).
        Dim i As Integer

        '- check if move is necessary
        If Values.BottomLeft_X = 0 And Values.BottomLeft_Y = 0 Then Exit Sub

        '- calculate positions
        For i = 0 To (actContour.Elements.Count - 1)
            If Not actContour.Elements(i) Is Nothing Then
                If actContour.Elements(i).Type = ElementType.Line Then
                    actContour.Elements(i).Startpoint.X += Values.BottomLeft_X
                    actContour.Elements(i).Startpoint.Y -= Values.BottomLeft_Y
                    actContour.Elements(i).Endpoint.X += Values.BottomLeft_X
                    actContour.Elements(i).Endpoint.Y -= Values.BottomLeft_Y

                ElseIf actContour.Elements(i).Type = ElementType.Arc Then
                    actContour.Elements(i).Startpoint.X += Values.BottomLeft_X
                    actContour.Elements(i).Startpoint.Y -= Values.BottomLeft_Y
                    actContour.Elements(i).Endpoint.X += Values.BottomLeft_X
                    actContour.Elements(i).Endpoint.Y -= Values.BottomLeft_Y
                    actContour.Elements(i).Centerpoint.X += Values.BottomLeft_X
                    actContour.Elements(i).Centerpoint.Y -= Values.BottomLeft_Y
                    actContour.Elements(i).Rectangle.Offset(New PointF(CSng(Values.BottomLeft_X), CSng(-Values.BottomLeft_Y)))

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Store Values of a Multiline of Shapes to CSV file
    ''' </summary>
    Public Class MultiShapeInfoClass
        Public Ident As String = ""                                 ' Ident character in first Column (can be left out)
        Public Name As String = ""                                  ' Name of OutputFile
        Private TmpValues As List(Of String)                        ' Values of Csv-Line
        Public Filepath As String                                   ' Filepath
        Public Shapes As New List(Of ShapeInfoClass)                ' list of toolshapes

        Public ReadOnly Property Filename() As String
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property FullFilename() As String
            Get
                ' Path.Combine with an empty Filepath returns Name alone.
                Return IO.Path.Combine(Me.Filepath, Me.Name)
            End Get
        End Property

        ''' <summary>
        ''' Add a new Shape-Item to the list
        ''' </summary>
        ''' <param name="csvString">all csv values</param>
        ''' <param name="Separator">Separator for csv Values</param>
        Public Sub AddShape(ByVal csvString As String, Optional ByVal Separator As String = ";")

            '- check next value or header
            If CheckInitValue(csvString, Separator) Then
                ' The line is split again by the ShapeInfoClass constructor.
                Shapes.Add(New ShapeInfoClass(csvString, Separator))
            End If
        End Sub

        Public Sub New(Optional ByVal Identifier As String = "",
                       Optional ByVal ShapeName As String = "",
                       Optional ByVal Outputpath As String = "")

            '- save Values
            Me.Ident = Identifier
            Me.Name = ShapeName
            Me.Filepath = Outputpath
        End Sub

        ''' <summary>
        ''' fill string collection with one row of csv String
        ''' </summary>
        ''' <param name="csvString">Stringline containing csv Stringline</param>
        ''' <param name="Separator">Separator for values</param>
        Public Function CheckNewItem(ByRef csvString As String, Optional ByVal Separator As String = ";") As Boolean

            Try

                '- only when not empty
                If Not (csvString.Trim = "") Then

                    '- split csv values
                    Me.TmpValues = csvString.Split(CChar(Separator)).ToList

                    ' True only for a non-empty line whose first field getIVal reads as negative,
                    ' the rows CheckInitValue takes as headers. Unlike CheckInitValue, it changes
                    ' no header fields. CChar keeps only the first character of Separator.
                    If getIVal(Me.TmpValues.First.Trim, 0) < 0 Then
                        '- is new shape item
                        Return True
                    End If
                End If

            Catch ex As Exception
                Call Reporting.ErrorReporting()
            End Try
            Return False
        End Function

        ''' <summary>
        ''' fill string collection with one row of csv String
        ''' </summary>
        ''' <param name="csvString">Stringline containing csv Stringline</param>
        ''' <param name="Separator">Separator for values</param>
        Private Function CheckInitValue(ByRef csvString As String, ByRef Separator As String) As Boolean
            Dim i As Integer = 0

            Try

                '- only when not empty
                If Not (csvString.Trim = "") Then

                    '- split csv values
                    Me.TmpValues = csvString.Split(CChar(Separator)).ToList

                    ' A negative first field marks a header row. Fields 1 to 3 set Ident, Name and
                    ' Filepath where present, and False keeps the row out of Shapes. For example,
                    ' "-1;X;Part" sets Ident "X" and Name "Part" and leaves Filepath unchanged.
                    ' Other non-empty rows return True; blank lines and errors return False.
                    If getIVal(Me.TmpValues.First.Trim, 0) < 0 Then
                        '- fill header data
                        i += 1
                        If TmpValues.Count > i Then Me.Ident = Me.TmpValues(i).Trim
                        i += 1
                        If TmpValues.Count > i Then Me.Name = Me.TmpValues(i).Trim
                        i += 1
                        If TmpValues.Count > i Then Me.Filepath = Me.TmpValues(i).Trim
                        Return False
                    Else
                        '- is new formatter item
                        Return True
                    End If
                End If

            Catch ex As Exception
                Call Reporting.ErrorReporting()
            End Try
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Store Values of a toolshade (rectangle, triangle ...)
    ''' </summary>
    Public Class ShapeInfoClass

        ''' <summary>
        ''' -1 means no type. DrawShapeToFile draws only values above 0, and DrawShape treats 1000
        ''' added to a type as the bottom-left reference.
        ''' </summary>
        Public ShapeType As Integer = -1                'Type of Shape
        Public Length1 As Double = 0                    'Length of first Side
        Public Length2 As Double = 0                    'Length of second Side
        Public Length3 As Double = 0                    'Length of third Side
        Public Length4 As Double = 0                    'Length of fourth Side
        Public Length5 As Double = 0                    'Length of fifth Side
        Public Angle1 As Double = 0                     'Puplish Angle 1
        Public Angle2 As Double = 0                     'Puplish Angle 2
        Public Diameter1 As Double = 0                  'Diameter of outer Circle
        Public Diameter2 As Double = 0                  'Diameter of first inner Circle
        Public Diameter3 As Double = 0                  'Diameter of second inner Circle
        Public Diameter4 As Double = 0                  'Diameter  of third inner Circle
        Public Diameter5 As Double = 0                  'Diameter of fourth inner Circle
        Public Radius1 As Double = 0                    'Radius of first Side
        Public Radius2 As Double = 0                    'Radius of second Side
        Public Radius3 As Double = 0                    'Radius of third Side
        Public Chamfer1 As Double = 0                   'Chamfer of first Side
        Public Chamfer2 As Double = 0                   'Chamfer of second Side
        Public Chamfer3 As Double = 0                   'Chamfer of third Side
        Public NbItems As Integer = 0                   'Number of Corners for drawing
        Public Origin_X As Double = 0                   'Center point X coordinate
        Public Origin_Y As Double = 0                   'Center point Y coordinate
        Public RotAngle As Double = 0                   'Angle of rotation
        ''' <summary>
        ''' Set by the drawing routines when the bottom-left reference is used, then applied by
        ''' MoveProfileBottomLeft.
        ''' </summary>
        Public BottomLeft_X As Double = 0               'distance from BottomLeft corner to contours origin X
        Public BottomLeft_Y As Double = 0               'distance from BottomLeft corner to contours origin Y
        Public csvValues As String = ""                 'Ccv Values
        Private csvListValues As New List(Of String)    ' List of all csv values

        Public Sub New()

        End Sub

        ''' <summary>
        ''' create new object with given csvValues
        ''' </summary>
        ''' <param name="CsvFileValues">Values for Shapes in csv notation</param>
        ''' <param name="Separator">Csv-Separator</param>
        Public Sub New(ByVal CsvFileValues As String, Optional ByVal Separator As String = ";")
            ' Columns are read by fixed position: 0 ShapeType, 1-5 Length1-5, 6-7 Angle1-2, 8-12
            ' Diameter1-5, 13-15 Radius1-3, 16-18 Chamfer1-3, 19 NbItems, 20-21 Origin_X and
            ' Origin_Y, 22 RotAngle. Missing trailing columns keep their defaults, and BottomLeft
            ' is never read from the text. An empty line leaves ShapeType at -1.
            Dim i As Integer = 0

            '- Save csv values
            Me.csvValues = CsvFileValues.Trim

            '- check if values are valid
            If Me.csvValues <> "" Then

                '- fill value list
                Me.csvListValues = Me.csvValues.Split(CChar(Separator)).ToList

                '- fill shape parameters
                If Me.csvListValues.Count > i Then Me.ShapeType = getIVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Length1 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Length2 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Length3 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Length4 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Length5 = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Angle1 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Angle2 = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Diameter1 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Diameter2 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Diameter3 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Diameter4 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Diameter5 = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Radius1 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Radius2 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Radius3 = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Chamfer1 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Chamfer2 = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Chamfer3 = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.NbItems = getIVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.Origin_X = getSVal(Me.csvListValues(i), 0)
                i += 1
                If Me.csvListValues.Count > i Then Me.Origin_Y = getSVal(Me.csvListValues(i), 0)
                i += 1

                If Me.csvListValues.Count > i Then Me.RotAngle = getSVal(Me.csvListValues(i), 0)
                i += 1
            End If
        End Sub

        ''' <summary>
        ''' take all values in this class and create a csv String
        ''' </summary>
        Public Sub createCsvValues()

            '- set values
            Me.csvValues = ""                                       ' Start empty
            ' "#0.00" writes at least one integer digit and exactly two decimals in the current
            ' culture; for example, 3.14159 becomes "3.14" and 0.5 becomes "0.50".
            Me.csvValues &= Me.ShapeType.ToString                   ' Type of Shape
            Me.csvValues &= Me.Length1.ToString("#0.00")            ' Length of first Side
            Me.csvValues &= Me.Length2.ToString("#0.00")            ' Length of second Side
            Me.csvValues &= Me.Length3.ToString("#0.00")            ' Length of third Side
            Me.csvValues &= Me.Length4.ToString("#0.00")            ' Length of fourth Side
            Me.csvValues &= Me.Length5.ToString("#0.00")            ' Length of fifth Side
            Me.csvValues &= Me.Angle1.ToString("#0.00")             ' Puplish Angle 1
            Me.csvValues &= Me.Angle2.ToString("#0.00")             ' Puplish Angle 2
            Me.csvValues &= Me.Diameter1.ToString("#0.00")          ' Diameter of outer Circle
            Me.csvValues &= Me.Diameter2.ToString("#0.00")          ' Diameter of first inner Circle
            Me.csvValues &= Me.Diameter3.ToString("#0.00")          ' Diameter of second inner Circle
            Me.csvValues &= Me.Diameter4.ToString("#0.00")          ' Diameter  of third inner Circle
            Me.csvValues &= Me.Diameter5.ToString("#0.00")          ' Diameter of fourth inner Circle
            Me.csvValues &= Me.Radius1.ToString("#0.00")            ' Radius of first Side
            Me.csvValues &= Me.Radius2.ToString("#0.00")            ' Radius of second Side
            Me.csvValues &= Me.Radius3.ToString("#0.00")            ' Radius of third Side
            Me.csvValues &= Me.Chamfer1.ToString("#0.00")           ' Chamfer of first Side
            Me.csvValues &= Me.Chamfer2.ToString("#0.00")           ' Chamfer of second Side
            Me.csvValues &= Me.Chamfer3.ToString("#0.00")           ' Chamfer of third Side
            Me.csvValues &= Me.NbItems.ToString                     ' Number of Corners for drawing
            Me.csvValues &= Me.Origin_X.ToString("#0.00")           ' Center point X coordinate
            Me.csvValues &= Me.Origin_Y.ToString("#0.00")           ' Center point Y coordinate
            Me.csvValues &= Me.RotAngle.ToString("#0.00")           ' Angle of rotation
        End Sub

    End Class

End Class
