' Manages a list of CAM contours, each a sequence of geometric elements, and turns them into GDI+
' paths for drawing, hit-testing and shape analysis. Editing methods add, insert, swap, reverse,
' merge and delete contours by list index. getBox feeds every element's key points through
' GetMinMax into shared extreme fields to build a bounding box. UpdatePathes groups visible
' elements into shared paths by colour, fill and line width, while CreateItemPathes rebuilds each
' contour's own ContourPath, which CheckInsideOutside, FindbyOutline and FindbyContour rely on.
' DrawAll renders the grouped paths when any exist and otherwise draws each contour, recolouring
' one shared pen and two shared brushes as it goes.
Imports System.Drawing.Drawing2D
Partial Public Class theContours

    ''' <summary>
    ''' The list index is the contour number that every index-taking method uses, and it is what
    ''' CheckInsideOutside stores in IsPartOf, so reordering the list changes the meaning of those
    ''' stored numbers.
    ''' </summary>
    Public Contours As List(Of aContour)
    ''' <summary>
    ''' Written by getBox, zeroed by Clear, and assigned directly by GetCopy on the copy, which is
    ''' why it is a public field.
    ''' </summary>
    Public box As RectangleF
    Private boxValid As Boolean
    Private g As Graphics
    Private bm As Bitmap
    ''' <summary>
    ''' Running extremes written only by GetMinMax and read by getBox. They are never zeroed, so if
    ''' getBox finds no contributing element, the box is built from whatever these held before.
    ''' </summary>
    Private minx, maxx, miny, maxy As Single
    ''' <summary>
    ''' The pen and both brushes are shared by all drawing. DrawAll overwrites their colour and the
    ''' pen's width for each path or contour, so after a draw they hold the last item's values. The
    ''' caps set by SetCaps persist across draws.
    ''' </summary>
    Private ContourBrush As SolidBrush
    Private FillBrush As SolidBrush
    Private ContourPen As Pen
    Private DefaultColor As Color
    ''' <summary>
    ''' When true, DrawAll builds and caches a GraphicsPath per contour instead of drawing element
    ''' by element, and UpdatePathes only runs when this is set. addContour passes the value to each
    ''' new contour.
    ''' </summary>
    Private mySavePath As Boolean
    ''' <summary>
    ''' Grouped paths built by UpdatePathes. As soon as this list is non-empty, DrawAll draws only
    ''' these groups and ignores the per-contour branch, so Clear, StickContours and UpdatePathes
    ''' empty it before anything is rebuilt.
    ''' </summary>
    Private ContoursPaths As List(Of TheContoursPath)
    Private Type As ContoursType
    ''' <summary>
    ''' These are exposed through Object-typed properties but stored as String, so whatever is
    ''' assigned passes through Visual Basic's implicit conversion to String.
    ''' </summary>
    Private Identifier, aThickness, aMaterial, aPosition As String
    Public ShowOrigin As Boolean

    ''' <summary>
    ''' The pen and both brushes start in the default colour. SavePath becomes the caching switch
    ''' that addContour later hands to every new contour.
    ''' </summary>
    Public Sub New(ByVal aDefaultColor As Color, ByVal aType As ContoursType, Optional ByVal SavePath As Boolean = False)
        Contours = New List(Of aContour)
        ContoursPaths = New List(Of TheContoursPath)
        ContourPen = New Pen(aDefaultColor)
        ContourBrush = New SolidBrush(aDefaultColor)
        FillBrush = New SolidBrush(aDefaultColor)
        DefaultColor = aDefaultColor
        Type = aType
        mySavePath = SavePath
    End Sub

#Region "Properties"
    ReadOnly Property ContoursCount As Integer
        Get
            ContoursCount = Contours.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing on an empty list. StickContours uses this right after Insertcontour, when at
    ''' least one contour is known to exist.
    ''' </summary>
    ReadOnly Property LastContour As aContour
        Get
            If ContoursCount > 0 Then LastContour = Contours(ContoursCount - 1) Else LastContour = Nothing
        End Get
    End Property

    ReadOnly Property FirstContour As aContour
        Get
            If ContoursCount > 0 Then FirstContour = Contours(0) Else FirstContour = Nothing
        End Get
    End Property

    Property Id As Object
        Get
            Return Identifier
        End Get
        Set(ByVal value As Object)
            Identifier = value
        End Set
    End Property

    Property Thickness As Object
        Get
            Return aThickness
        End Get
        Set(ByVal value As Object)
            aThickness = value
        End Set
    End Property

    Property Material As Object
        Get
            Return aMaterial
        End Get
        Set(ByVal value As Object)
            aMaterial = value
        End Set
    End Property

    Property Position As Object
        Get
            Return aPosition
        End Get
        Set(ByVal value As Object)
            aPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Object wrapper over the ContoursType field. GetCopy sets the copy's type through it.
    ''' </summary>
    Property aType As Object
        Get
            Return Type
        End Get
        Set(ByVal value As Object)
            Type = value
        End Set
    End Property

    ''' <summary>
    ''' Object wrapper over mySavePath. Callers such as UpdatePathes and CheckInsideOutside test it
    ''' as a Boolean, which depends on late-bound conversion of the stored value.
    ''' </summary>
    Property Savepath As Object
        Get
            Return mySavePath
        End Get
        Set(ByVal value As Object)
            mySavePath = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Asks each contour to convert itself to lines at the given precision. The value is passed on
    ''' unchanged, and an empty list does nothing.
    ''' </summary>
    Sub ConvertAllToLines(Optional ByVal Precision As Single = 1)
        If ContoursCount > 0 Then
            For n As Integer = 0 To Me.ContoursCount - 1
                Contours(n).ConvertToLines(Precision)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Changes the caps only on the shared pen, so they apply to every outline DrawAll draws
    ''' afterwards. Any error is reported and execution carries on with the next statement.
    ''' </summary>
    Public Sub SetCaps(ByVal StartCap As System.Drawing.Drawing2D.LineCap, ByVal EndCap As System.Drawing.Drawing2D.LineCap)
        On Error GoTo ErrorHandler

        ContourPen.StartCap = StartCap
        ContourPen.EndCap = EndCap

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The getter is public but the setter is private, so the default colour can only be fixed
    ''' through the constructor.
    ''' </summary>
    Property _DefaultColor As Color
        Get
            Return DefaultColor
        End Get
        Private Set(ByVal value As Color)
            DefaultColor = value
        End Set
    End Property

    ''' <summary>
    ''' Zeroes box, then feeds the key points of every element of every contour into GetMinMax.
    ''' Circles, arcs and rectangles add both corners of their bounding Rectangle, so an arc counts
    ''' its whole ellipse rectangle. Curves add every control point, lines add both ends, and points
    ''' and text add only Startpoint. Other element types add nothing. Example: a line from (0,0) to
    ''' (10,5) plus a circle with rectangle (2,-3,4,4) gives minx 0, miny -3, maxx 10, maxy 5, so
    ''' box becomes (0,-3,10,8).
    ''' </summary>
    Public Function getBox() As RectangleF
        box.X = 0
        box.Y = 0
        box.Width = 0
        box.Height = 0

        ' True only until the first point has been fed, so that point seeds all four extremes
        ' instead of being compared against stale values.
        Dim first As Boolean = True
        Try
            For cnr As Integer = 1 To ContoursCount
                For n As Integer = 1 To Contours(cnr - 1).ElementCount
                    Select Case Contours(cnr - 1).Elements(n - 1).Type
                        Case ElementType.Circle
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X, Contours(cnr - 1).Elements(n - 1).Rectangle.Y, first)
                            ' Cleared straight after the seeding call, so the second corner and
                            ' every later point only widen the extremes.
                            first = False
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X + Contours(cnr - 1).Elements(n - 1).Rectangle.Width, Contours(cnr - 1).Elements(n - 1).Rectangle.Y + Contours(cnr - 1).Elements(n - 1).Rectangle.Height, first)
                        Case ElementType.Arc
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X, Contours(cnr - 1).Elements(n - 1).Rectangle.Y, first)
                            first = False
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X + Contours(cnr - 1).Elements(n - 1).Rectangle.Width, Contours(cnr - 1).Elements(n - 1).Rectangle.Y + Contours(cnr - 1).Elements(n - 1).Rectangle.Height, first)
                        Case ElementType.Curve
                            For m As Integer = 0 To Contours(cnr - 1).Elements(n - 1).Curvepoints.Length - 1
                                GetMinMax(Contours(cnr - 1).Elements(n - 1).Curvepoints(m).X, Contours(cnr - 1).Elements(n - 1).Curvepoints(m).Y, first)
                                first = False
                            Next
                        Case ElementType.Line
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Startpoint.X, Contours(cnr - 1).Elements(n - 1).Startpoint.Y, first)
                            first = False
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Endpoint.X, Contours(cnr - 1).Elements(n - 1).Endpoint.Y, first)
                        Case ElementType.Point
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Startpoint.X, Contours(cnr - 1).Elements(n - 1).Startpoint.Y, first)
                            first = False
                        Case ElementType.Rectangle
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X, Contours(cnr - 1).Elements(n - 1).Rectangle.Y, first)
                            first = False
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Rectangle.X + Contours(cnr - 1).Elements(n - 1).Rectangle.Width, Contours(cnr - 1).Elements(n - 1).Rectangle.Y + Contours(cnr - 1).Elements(n - 1).Rectangle.Height, first)
                        Case ElementType.Text
                            GetMinMax(Contours(cnr - 1).Elements(n - 1).Startpoint.X, Contours(cnr - 1).Elements(n - 1).Startpoint.Y, first)
                            first = False
                    End Select

                Next
            Next

            ' Width and height are the spans of the extremes, so a single point gives a zero-sized
            ' box located at that point.
            box.X = minx
            box.Y = miny
            box.Width = maxx - minx
            box.Height = maxy - miny
        Catch ex As Exception
            ' An exception inside the loop skips the assignments above, so the box returned stays
            ' all zeros.
            ErrorReporting()
        End Try
        Return box
    End Function

    ''' <summary>
    ''' Resets all four extremes to (x,y) when first is True. Otherwise it widens them, so the order
    ''' in which points arrive does not change the result.
    ''' </summary>
    Private Sub GetMinMax(ByVal x As Single, ByVal y As Single, Optional ByVal first As Boolean = False)
        If first Then
            minx = x
            miny = y
            maxx = x
            maxy = y
        Else
            If x < minx Then minx = x
            If x > maxx Then maxx = x
            If y < miny Then miny = y
            If y > maxy Then maxy = y
        End If
    End Sub

    ''' <summary>
    ''' Builds an independent copy of this set. Each contour is copied through its own GetCopy, and
    ''' the pen and brushes are cloned so recolouring during a draw of one set does not alter the
    ''' other. The copy is always typed tmpContour. Its grouped paths start empty, and Id,
    ''' Thickness, Material and Position are not carried over.
    ''' </summary>
    Public Function GetCopy() As theContours
        Dim ACopy As New theContours(Me.DefaultColor, ContoursType.tmpContour, False)
        Dim n As Integer
        ' Clear also zeroes the copy's box before it is overwritten below.
        ACopy.Clear()
        ACopy.aType = ContoursType.tmpContour ' We have make a copy but it is still a contour, not a replacing contour
        ' getBox runs on this instance, so it also overwrites this instance's own box field as a
        ' side effect.
        ACopy.box = getBox()
        ACopy.boxValid = False
        ACopy.ContourBrush = ContourBrush.Clone
        ACopy.ContourPen = ContourPen.Clone
        ACopy.ContourBrush = ContourBrush.Clone

        For n = 0 To ContoursCount - 1
            ACopy.Contours.Add(Contours(n).GetCopy)
        Next

        ACopy.FillBrush = FillBrush.Clone
        ' Set after the contours are added, so it only affects contours added to the copy later,
        ' not the copied ones.
        ACopy.Savepath = Savepath

        Return ACopy
    End Function

    ''' <summary>
    ''' Omitting LineColor leaves the default Color value, which equals Nothing, so DefaultColor is
    ''' used instead. FillColor is left at that default, and DrawAll treats it as no fill. Returns
    ''' the new contour's index, or -1 when adding failed.
    ''' </summary>
    Public Function addContour(Optional ByVal LineColor As Color = Nothing, Optional ByVal FillColor As Color = Nothing) As Integer
        Try
            boxValid = False
            If LineColor = Nothing Then LineColor = DefaultColor
            Contours.Add(New aContour(LineColor, FillColor, Savepath))
            Return ContoursCount - 1
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Reverses the element order of one contour. The contour is copied first, then delLastElement
    ''' is called with its full element count, and the copy's elements are re-added from last to
    ''' first through AddReversedElement. Working from the copy keeps the original elements
    ''' available while the live contour is rebuilt. Afterwards the contour's Startdepth is taken
    ''' from its new first element. An invalid index or an empty result is reported through
    ''' ErrorReporting.
    ''' </summary>
    Public Sub ReverseContour(ByVal Contournumber As Integer)
        Dim tmpContour As aContour
        Dim n As Integer
        Try
            tmpContour = Contours(Contournumber).GetCopy
            Contours(Contournumber).delLastElement(Contours(Contournumber).ElementCount)
            For n = tmpContour.ElementCount - 1 To 0 Step -1
                Contours(Contournumber).AddReversedElement(tmpContour.Elements.Item(n))
            Next
            Contours(Contournumber).Startdepth = Contours(Contournumber).FirstElement.Startdepth
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Public Sub Insertcontour(ByVal tmpContour As aContour)
        Try
            ' addContour creates an appended slot with the source colours. That slot is then
            ' replaced by a full copy, and the copy's MultiFillColors is assigned from the source.
            Dim Index As Integer = addContour(tmpContour.ContourColor, tmpContour.FillColor)
            Contours.Item(Index) = tmpContour.GetCopy
            Contours.Item(Index).MultiFillColors = tmpContour.MultiFillColors
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' List.Insert accepts indices from 0 to ContoursCount inclusive; anything else is reported.
    ''' Unlike the appending overload, MultiFillColors is not reassigned here.
    ''' </summary>
    Public Sub Insertcontour(ByVal tmpContour As aContour, ByVal Index As Integer)
        Try
            Contours.Insert(Index, tmpContour.GetCopy)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Both indices must be valid. An invalid one fails on the first read that touches it, before
    ''' any slot is written, so the list stays unchanged. Equal indices also leave it unchanged.
    ''' </summary>
    Public Sub ExchangeContours(ByVal CtrNumberA As Integer, ByVal CtrNumberB As Integer)
        Dim tmpContour As aContour
        Try
            tmpContour = Contours.Item(CtrNumberA)
            Contours.Item(CtrNumberA) = Contours.Item(CtrNumberB)
            Contours.Item(CtrNumberB) = tmpContour
            tmpContour = Nothing
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Removes count contours from the end with RemoveRange(ContoursCount - count, count). A count
    ''' of 0 does nothing. A count larger than ContoursCount gives a negative start index, which
    ''' throws and is reported with nothing removed. StickContours passes ContoursCount to empty the
    ''' list.
    ''' </summary>
    Public Sub DeleteLastContour(Optional ByVal count As Integer = 1)
        Try
            Contours.RemoveRange(ContoursCount - count, count)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Regroups every element of every visible contour into ContoursPaths, one group per
    ''' combination of contour colour, fill colour and element line width, so DrawAll can draw each
    ''' group with a single pen setup. Example: two red unfilled contours with width 1 and a third
    ''' red unfilled contour with width 2 end up in two groups. Nothing happens unless Savepath is
    ''' set. Each element starts its own figure inside its group.
    ''' </summary>
    Public Sub UpdatePathes()
        Dim ThePathIndex As Integer
        Dim FoundPath As Boolean
        Dim FillColor As Color
        Dim ContourColor As Color

        Dim First, FirstSub As Boolean

        If Not Savepath Then Return

        Dim ThePoint As Drawing.Point
        Dim Ang As Double
        Dim theContourPathr As New GraphicsPath
        Dim NewContourPath As TheContoursPath
        Dim theFormat = StringFormat.GenericDefault

        ThePoint = New Drawing.Point
        Ang = PBScale

        Dim theMatrix As New Matrix

        theFormat.LineAlignment = StringAlignment.Far
        theFormat.Alignment = StringAlignment.Near

        On Error GoTo ErrorHandler

        ' Emptied before rebuilding so groups reflect only the current contours. With no contours
        ' the list is left empty, which makes DrawAll fall back to drawing per contour.
        ContoursPaths.Clear()

        If ContoursCount < 1 Then Exit Sub

        For n As Integer = 0 To Me.ContoursCount - 1
            For p As Integer = 0 To Contours(n).ElementCount - 1
                ' Tested per element, so an invisible contour contributes nothing to any group.
                If Contours(n).Visible Then
                    FoundPath = False
                    If ContoursPaths.Count > 0 Then
                        For ContourPathCount As Integer = 1 To ContoursPaths.Count
                            If ContoursPaths.Item(ContourPathCount - 1).ContourColor.Equals(Contours(n).ContourColor) Then
                                ' Fills match only when both are empty or both are equal. A group
                                ' without fill therefore never takes a filled contour, and the
                                ' reverse also holds.
                                If ContoursPaths.Item(ContourPathCount - 1).FillColor = Nothing Then
                                    If Contours(n).FillColor = Nothing Then FoundPath = True
                                Else
                                    If ContoursPaths.Item(ContourPathCount - 1).FillColor.Equals(Contours(n).FillColor) Then
                                        FoundPath = True
                                    End If
                                End If

                                ' Line width is compared per element, so a contour whose elements
                                ' have different widths is spread over several groups.
                                If FoundPath Then
                                    FoundPath = False
                                    If ContoursPaths.Item(ContourPathCount - 1).Linewidth = Contours(n).Elements(p).LineWidth Then
                                        FoundPath = True
                                    End If
                                End If
                            End If

                            If FoundPath Then
                                ThePathIndex = ContourPathCount - 1
                                ' The jump leaves the search at the first matching group, so
                                ' earlier groups take priority and no duplicates are created.
                                GoTo AddToContoursPath
                            End If
                        Next
                    End If

AddToContoursPath:
                    If Not FoundPath Then
                        ' There is no Path for that
                        NewContourPath = New TheContoursPath
                        NewContourPath.FillColor = Contours(n).FillColor
                        NewContourPath.ContourColor = Contours(n).ContourColor
                        NewContourPath.Linewidth = Contours(n).Elements(p).LineWidth
                        ContoursPaths.Add(NewContourPath)
                        ThePathIndex = ContoursPaths.Count - 1
                    End If

                    ' StartFigure before each element keeps elements of the same group from being
                    ' joined into one connected outline.
                    Select Case Contours(n).Elements(p).Type
                        Case ElementType.Circle
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddEllipse(Contours(n).Elements(p).Rectangle)
                        Case ElementType.Arc
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddArc(Contours(n).Elements(p).Rectangle, Contours(n).Elements(p).Startang, Contours(n).Elements(p).Arcang)
                        Case ElementType.Curve
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddCurve(Contours(n).Elements(p).Curvepoints)
                        ' Bezierspline and Point elements are skipped, so they never appear in the
                        ' grouped drawing.
                        Case ElementType.Bezierspline  ' these Elementtypes will never get a path
                        Case ElementType.Line
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddLine(Contours(n).Elements(p).Startpoint, Contours(n).Elements(p).Endpoint)
                        Case ElementType.Rectangle
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddRectangle(Contours(n).Elements(p).Rectangle)
                        Case ElementType.Point ''' We will not appand points to the pathes
                        Case ElementType.Bezier
                            ContoursPaths.Item(ThePathIndex).ContourPath.StartFigure()
                            ContoursPaths.Item(ThePathIndex).ContourPath.AddBezier(Contours(n).Elements(p).Curvepoints(0), Contours(n).Elements(p).Curvepoints(1), Contours(n).Elements(p).Curvepoints(2), Contours(n).Elements(p).Curvepoints(3))
                        Case ElementType.Text
                            ' Text becomes a glyph outline in Ini_FontFamily with regular style
                            ' and height TextHeight, laid out at Startpoint with far line
                            ' alignment and near alignment. It is then rotated by minus Startang
                            ' about Startpoint and handed to the group's own AddPath.
                            theContourPathr = New GraphicsPath
                            theContourPathr.StartFigure()
                            theContourPathr.AddString(Contours(n).Elements(p).Text, Ini_FontFamily, 0, Contours(n).Elements(p).TextHeight, Contours(n).Elements(p).Startpoint, theFormat)
                            theMatrix = New Matrix
                            theMatrix.RotateAt(-Contours(n).Elements(p).Startang, Contours(n).Elements(p).Startpoint)
                            theContourPathr.Transform(theMatrix)
                            ContoursPaths.Item(ThePathIndex).AddPath(theContourPathr)
                    End Select
                End If
            Next
        Next
        Exit Sub
' Each failing statement is reported and execution resumes with the next one. For example, a
' Bezier with fewer than four points loses only its own addition.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds every contour's own ContourPath from its elements, whether or not the contour is
    ''' visible, and clears its Checked flag, which CheckInsideOutside relies on. The Closed flag
    ''' tracks whether a figure is already open. Consecutive arcs, curves, lines and Beziers are
    ''' added without StartFigure, so GDI+ joins them into one outline that can be filled and used
    ''' for inside tests. Circles and text clear the flag, so the next segment opens a new figure.
    ''' </summary>
    Public Sub CreateItemPathes()
        On Error GoTo ErrorHandler

        Dim aMatrix As Matrix
        Dim TheGraphicsPath As GraphicsPath
        Dim theFormat = StringFormat.GenericDefault
        theFormat.LineAlignment = StringAlignment.Far
        theFormat.Alignment = StringAlignment.Near

        Dim Closed As Boolean = False

        For n As Integer = 0 To ContoursCount - 1
            ' Reset empties the path, so the first segment added afterwards opens a figure anyway,
            ' even though Closed keeps its value from the previous contour.
            Contours(n).ContourPath.Reset()

            Contours(n).Checked = False
            For p As Integer = 0 To Contours(n).ElementCount - 1
                Select Case Contours(n).Elements(p).Type
                    Case ElementType.Circle
                        Contours(n).ContourPath.StartFigure()
                        Contours(n).ContourPath.AddEllipse(Contours(n).Elements(p).Rectangle)
                        Closed = False
                    Case ElementType.Arc
                        If Not Closed Then Contours(n).ContourPath.StartFigure()
                        Closed = True
                        Contours(n).ContourPath.AddArc(Contours(n).Elements(p).Rectangle, Contours(n).Elements(p).Startang, Contours(n).Elements(p).Arcang)
                    Case ElementType.Curve
                        If Not Closed Then Contours(n).ContourPath.StartFigure()
                        Closed = True
                        Contours(n).ContourPath.AddCurve(Contours(n).Elements(p).Curvepoints)
                    ' Bezierspline and Point elements add nothing here. Drill and Command elements
                    ' are not handled at all, so they are absent from the path used for
                    ' hit-testing.
                    Case ElementType.Bezierspline  ' these Elementtypes will never get a path
                    Case ElementType.Line
                        If Not Closed Then Contours(n).ContourPath.StartFigure()
                        Closed = True
                        Contours(n).ContourPath.AddLine(Contours(n).Elements(p).Startpoint, Contours(n).Elements(p).Endpoint)
                    Case ElementType.Rectangle
                        Contours(n).ContourPath.StartFigure()
                        Closed = True
                        Contours(n).ContourPath.AddRectangle(Contours(n).Elements(p).Rectangle)
                    Case ElementType.Point ''' We will not appand points to the pathes
                    Case ElementType.Bezier
                        If Not Closed Then Contours(n).ContourPath.StartFigure()
                        Closed = True
                        Contours(n).ContourPath.AddBezier(Contours(n).Elements(p).Curvepoints(0), Contours(n).Elements(p).Curvepoints(1), Contours(n).Elements(p).Curvepoints(2), Contours(n).Elements(p).Curvepoints(3))
                    Case ElementType.Text
                        Closed = False
                        TheGraphicsPath = New GraphicsPath
                        ' Same glyph conversion and rotation as in UpdatePathes. The text is
                        ' appended without connecting it to the previous figure.
                        TheGraphicsPath.AddString(Contours(n).Elements(p).Text, Ini_FontFamily, 0, Contours(n).Elements(p).TextHeight, Contours(n).Elements(p).Startpoint, theFormat)
                        aMatrix = New Matrix
                        aMatrix.RotateAt(-Contours(n).Elements(p).Startang, Contours(n).Elements(p).Startpoint)
                        TheGraphicsPath.Transform(aMatrix)
                        Contours(n).ContourPath.AddPath(TheGraphicsPath, False)
                End Select
            Next
        Next
        Exit Sub
' Errors are reported and the rebuild continues with the next statement, so one bad element does
' not stop the remaining contours.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Joins contours whose ends meet into longer contours, then replaces the whole list. The first
    ''' pass walks forward. Each unchecked, non-empty contour n is copied, and every later unchecked
    ''' contour with the same contour and fill colour whose first start point lies within 0.01 of
    ''' n's last end point has its elements appended to the copy. The second pass walks that result
    ''' backwards and appends earlier contours whose start meets the later one's end, this time
    ''' without the colour test. Empty contours are dropped.
    ''' </summary>
    Public Sub StickContours()
        On Error GoTo ErrorHandler
        Dim Changes As Boolean = False

        ' With fewer than two contours nothing changes, not even the Checked flags or paths.
        If ContoursCount < 2 Then Exit Sub 'Do nothing if there is no or just one contour

        Dim tmpContours As New theContours(Me.DefaultColor, Me.Type, Me.Savepath)
        ' Checked marks contours already absorbed into another. Paths are reset here because the
        ' list is about to be rebuilt.
        For n As Integer = 0 To ContoursCount - 1
            Contours(n).Checked = False
            Contours(n).ContourPath.Reset()
        Next
        ContoursPaths.Clear()

        For n As Integer = 0 To ContoursCount - 1
            If Not Contours(n).Checked Then
                If Contours(n).ElementCount > 0 Then
                    tmpContours.Insertcontour(Contours(n).GetCopy)
                    If n < ContoursCount - 1 Then
                        For m As Integer = n + 1 To ContoursCount - 1

                            ' If they belong together
                            ' we check if the contourcolor and the FillColor
                            ' are the same to avoid a mixture of morphcuts and solids
                            If Not Contours(m).Checked Then
                                If Contours(m).ElementCount > 0 Then
                                    If Contours(n).ContourColor = Contours(m).ContourColor And Contours(n).FillColor = Contours(m).FillColor Then
                                        ' The end point is read from the original contour n, not
                                        ' from the growing copy. A chain A then B then C therefore
                                        ' only attaches C in this pass if C starts where A ends.
                                        If IsEqualPoint(Contours(m).FirstElement.Startpoint, Contours(n).LastElement.Endpoint, 0.01) Then
                                            For q As Integer = 0 To Contours(m).ElementCount - 1
                                                tmpContours.LastContour.AddElement(Contours(m).Elements.Item(q), -1)
                                            Next
                                            Changes = True
                                            Contours(m).Checked = True
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next

        Dim tmpContours2 As New theContours(Me.DefaultColor, Me.Type, Me.Savepath)
        For n As Integer = 0 To tmpContours.ContoursCount - 1
            tmpContours.Contours(n).Checked = False
        Next

        ' Walking from the last contour down means tmpContours2 receives contours in reverse
        ' order, and that order is what replaces the original list.
        For n As Integer = tmpContours.ContoursCount - 1 To 0 Step -1
            If Not tmpContours.Contours(n).Checked Then
                ' Insertcontour appends a copy, so LastContour on the next lines is that copy, and
                ' appended elements do not touch tmpContours.
                tmpContours2.Insertcontour(tmpContours.Contours(n))
                If n > 0 Then
                    For m As Integer = n - 1 To 0 Step -1
                        If IsEqualPoint(tmpContours.Contours(m).FirstElement.Startpoint, tmpContours.Contours(n).LastElement.Endpoint, 0.01) Then
                            For q As Integer = 0 To tmpContours.Contours(m).ElementCount - 1
                                tmpContours2.LastContour.AddElement(tmpContours.Contours(m).Elements.Item(q), -1)
                            Next
                            Changes = True
                            tmpContours.Contours(m).Checked = True
                        End If
                    Next
                End If
            End If
        Next

        ' All original contours are removed and replaced by copies of the merged result.
        DeleteLastContour(ContoursCount)

        For n As Integer = 0 To tmpContours2.ContoursCount - 1
            Insertcontour(tmpContours2.Contours(n).GetCopy)
        Next

        tmpContours.Clear()
        tmpContours2.Clear()
        tmpContours = Nothing
        tmpContours2 = Nothing

        ' Grouped paths are rebuilt from the merged contours. This does nothing unless Savepath is
        ' set.
        UpdatePathes()

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Classifies contours as outside or inside. It rebuilds per-contour paths, which clears every
    ''' Checked flag, and calls RefreshDrawings with Savepath forced on, then restores Savepath on
    ''' every exit. Each round picks the unchecked, not-yet-defined contour with the largest path
    ''' bounds area and marks it Outside. Each other undefined contour whose bounds intersect it,
    ''' and one of whose element start points lies inside its region, becomes Inside with IsPartOf
    ''' set to that index. Rounds repeat until no candidate remains. Example: contour 0 with bounds
    ''' 100x50 and contour 1 with bounds 20x20 inside it gives 0 Outside and 1 Inside with IsPartOf
    ''' 0.
    ''' </summary>
    Public Sub CheckInsideOutside()

        Dim MaxArea As RectangleF
        Dim AreaIndex As Integer

        Dim CheckFinished As Boolean = False


        On Error GoTo ErrorHandler

        CreateItemPathes()

        MaxArea = New RectangleF(0, 0, 0, 0)

        ' The original value is kept so every exit path can put it back.
        Dim theSavepath As Boolean = Savepath
        Savepath = True
        Dim tmpContour As Image = Nothing
        RefreshDrawings(tmpContour, True, True)

        Dim n As Integer = 0

        ' Restores Savepath before leaving when there are no contours.
        If ContoursCount < 1 Then Savepath = theSavepath : Exit Sub

        If ContoursCount = 1 Then
            ' A lone contour is marked Outside directly. The loop below then finds no candidate
            ' and ends.
            Contours(0).IsOutside = OutsideType.Outside
        End If

        While Not CheckFinished
            AreaIndex = -1
            MaxArea = New RectangleF(0, 0, 0, 0)

            For n = 0 To ContoursCount - 1
                ' Only NotDefined contours are considered. Classifications left from earlier calls
                ' are never revisited because IsOutside is not reset here.
                If Not Contours(n).Checked And Contours(n).IsOutside = OutsideType.NotDefined Then
                    ' A path with at most one point has no usable area or region, so it is
                    ' excluded and stays NotDefined.
                    If Contours(n).ContourPath.PointCount <= 1 Then
                        Contours(n).Checked = True
                        GoTo NextContour
                    End If

                    ' The absolutly biggest contour should be outside
                    ' So we check the contour with the biggest area
                    Dim TestArea As RectangleF = Contours(n).ContourPath.GetBounds
                    ' The comparison is strict and MaxArea starts at zero, so contours with
                    ' zero-area bounds, such as a single horizontal line, are never picked. If
                    ' only such contours remain, the loop ends with them still NotDefined.
                    If (TestArea.Size.Width * TestArea.Size.Height) > (MaxArea.Size.Width * MaxArea.Size.Height) Then
                        AreaIndex = n
                        MaxArea = TestArea
                    End If
                End If
NextContour:
            Next

            ' No candidate left means every classifiable contour has been handled.
            If AreaIndex < 0 Then
                CheckFinished = True
                Exit While
            End If

            Contours(AreaIndex).Checked = True
            Contours(AreaIndex).IsOutside = OutsideType.Outside
            Dim theRegion As Region = Nothing
            For n = 0 To ContoursCount - 1
                If Not Contours(n).Checked And Contours(n).IsOutside = OutsideType.NotDefined Then
                    ' The bounds check is a cheap filter before building a Region for the exact
                    ' inside test. A contour nested two levels deep is also inside the outer
                    ' region, so it gets IsPartOf of the outer contour.
                    If MaxArea.IntersectsWith(Contours(n).ContourPath.GetBounds) Then
                        theRegion = New Region(Contours(AreaIndex).ContourPath)
                        For p As Integer = 0 To Contours(n).ElementCount - 1
                            ' A single element start point inside the region is enough to classify
                            ' the whole contour as Inside.
                            If theRegion.IsVisible(Contours(n).Elements(p).Startpoint) Then
                                Contours(n).IsOutside = OutsideType.Inside
                                Contours(n).IsPartOf = AreaIndex
                                Contours(n).Checked = True
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End While

        Savepath = theSavepath
        Exit Sub

' Any error reports, restores Savepath and ends the method. It does not resume, so the
' classification may stop partway.
ErrorHandler:
        ErrorReporting()
        Savepath = theSavepath
    End Sub


    ''' <summary>
    ''' Renders all contours either onto aImage, with origin (0,0), or onto CAMView.PBDraw.Image.
    ''' Model coordinates are scaled by PBScale and shifted by ThePoint. Grouped paths are drawn
    ''' when any exist. Otherwise each visible contour is drawn from its cached ContourPath when
    ''' mySavePath is set, or element by element when it is not. Clear paints the target white first
    ''' and enables the origin markers.
    ''' </summary>
    Public Sub DrawAll(Optional ByVal Clear As Boolean = True, Optional ByVal showPoints As Boolean = False, Optional ByRef aImage As Image = Nothing)

        Dim ItemCounter As Integer
        Dim PenWith As Single
        Dim ThePoint As Drawing.Point
        Dim Ang As Double
        Dim theGraphicsPath As GraphicsPath
        Dim theMatrix As Matrix
        Dim theFormat = StringFormat.GenericDefault
        Dim Rc As RectangleF
        Dim theCircle As RectangleF
        Dim points() As PointF
        theGraphicsPath = New GraphicsPath
        ThePoint = New Drawing.Point
        ' PBScale is captured here and written back at the end, so the scale is the same after the
        ' call as before it.
        Ang = PBScale

        theMatrix = New Matrix

        theFormat.LineAlignment = StringAlignment.Far
        theFormat.Alignment = StringAlignment.Near

        On Error GoTo ErrorHandler

        ' Screen origin is PBOrigin minus the scaled scroll position. Example: PBOrigin (400,300),
        ' PBScalePosition (10,5) and PBScale 2 give ThePoint (380,290), so model point (1,1) lands
        ' at (382,292).
        ThePoint.X = CInt(PBOrigin.X - PBScalePosition.X * PBScale)
        ThePoint.Y = CInt(PBOrigin.Y - PBScalePosition.Y * PBScale)

        ReInitDrawpad()

        If aImage IsNot Nothing Then
            ' g is the field reused only during this call, and it is disposed at the end of the
            ' method.
            g = Graphics.FromImage(aImage)
            ThePoint.X = 0
            ThePoint.Y = 0
        Else
            g = Graphics.FromImage(CAMView.PBDraw.Image)
        End If
        g.SmoothingMode = SmoothingMode.HighQuality

        If Clear Then
            If aImage IsNot Nothing Then
                g.FillRectangle(Brushes.White, New Rectangle(0, 0, aImage.Width, aImage.Height))
            Else
                g.FillRectangle(Brushes.White, New Rectangle(0, 0, CAMView.PBDraw.Width, CAMView.PBDraw.Height))
                ' Only the picture box target gets its background image, drawn unscaled at the
                ' top-left after the white fill.
                g.DrawImageUnscaled(CAMView.PBDraw.BackgroundImage, New Point(0, 0))
            End If
        End If

        ' A non-empty ContoursPaths takes over the whole drawing, so stale groups hide any contour
        ' changes made since UpdatePathes ran.
        If ContoursPaths.Count > 0 Then
            For p As Integer = 0 To ContoursPaths.Count - 1

                ContourBrush.Color = ContoursPaths.Item(p).ContourColor
                FillBrush.Color = ContoursPaths.Item(p).FillColor
                ContourPen.Color = ContoursPaths.Item(p).ContourColor
                ' Pen width is the group's line width in model units times the scale, with no
                ' minimum in this branch. Very thin lines therefore stay as thin as GDI+ allows.
                ContourPen.Width = ContoursPaths.Item(p).Linewidth * PBScale

                theGraphicsPath.Reset()
                ' Each group's path is copied into a scratch path before the transform, so the
                ' stored path stays in model coordinates for the next draw.
                theGraphicsPath.AddPath(ContoursPaths.Item(p).ContourPath, False)

                theMatrix = New Matrix
                ' Translate is applied before Scale, and GDI+ prepends by default, so each point
                ' is scaled first and then shifted: screen = model * PBScale + ThePoint.
                theMatrix.Translate(ThePoint.X, ThePoint.Y)
                theMatrix.Scale(PBScale, PBScale)
                theGraphicsPath.Transform(theMatrix)

                ' Unfilled groups get only an outline. Filled groups with their own brush get the
                ' fill plus an outline. Filled groups without a brush are filled with FillBrush
                ' and get no outline.
                If ContoursPaths.Item(p).FillColor = Nothing Then
                    g.DrawPath(ContourPen, theGraphicsPath)
                Else
                    If ContoursPaths.Item(p).aBrush IsNot Nothing Then
                        g.FillPath(ContoursPaths.Item(p).aBrush, theGraphicsPath)
                        g.DrawPath(ContourPen, theGraphicsPath)
                    Else
                        g.FillPath(FillBrush, theGraphicsPath) 'Draw Filling
                    End If
                End If
            Next
        Else

            For ItemCounter = 0 To ContoursCount - 1
                If Contours.Item(ItemCounter).Visible Then 'Draw only elements that are visible
                    ContourBrush.Color = Contours.Item(ItemCounter).ContourColor
                    FillBrush.Color = Contours.Item(ItemCounter).FillColor
                    ContourPen.Color = Contours.Item(ItemCounter).ContourColor

                    ' In this branch each contour's path is built once and cached. It is rebuilt
                    ' only when its PointCount is 0, so element edits made after the first draw
                    ' stay invisible until something resets the path, such as CreateItemPathes or
                    ' StickContours.
                    If mySavePath Then ' If we use Pathes, we will use the theGraphicsPath to draw
                        If Contours(ItemCounter).ContourPath Is Nothing Then Contours(ItemCounter).ContourPath = New GraphicsPath

                        ' Elements are added without StartFigure, so consecutive elements join
                        ' into one figure, which lets a closed outline be filled.
                        If Contours(ItemCounter).ContourPath.PointCount = 0 Then
                            For p As Integer = 0 To Contours(ItemCounter).ElementCount - 1
                                ContourPen.Width = Contours(ItemCounter).Elements(p).LineWidth * PBScale
                                If ContourPen.Width < 1 Then ContourPen.Width = 1

                                Select Case Contours(ItemCounter).Elements(p).Type
                                    Case ElementType.Circle
                                        Contours(ItemCounter).ContourPath.AddEllipse(Contours(ItemCounter).Elements(p).Rectangle)
                                    Case ElementType.Arc
                                        Contours(ItemCounter).ContourPath.AddArc(Contours(ItemCounter).Elements(p).Rectangle, Contours(ItemCounter).Elements(p).Startang, Contours(ItemCounter).Elements(p).Arcang)
                                    Case ElementType.Curve
                                        Contours(ItemCounter).ContourPath.AddCurve(Contours(ItemCounter).Elements(p).Curvepoints)
                                    Case ElementType.Bezierspline  ' these Elementtypes will never get a path
                                    Case ElementType.Line
                                        Contours(ItemCounter).ContourPath.AddLine(Contours(ItemCounter).Elements(p).Startpoint, Contours(ItemCounter).Elements(p).Endpoint)
                                    Case ElementType.Rectangle
                                        Contours(ItemCounter).ContourPath.AddRectangle(Contours(ItemCounter).Elements(p).Rectangle)
                                    Case ElementType.Point
                                        ' Point markers are 6 model units wide here and so grow
                                        ' with the scale. Whether they appear depends on
                                        ' showPoints at the time the path is built, not at later
                                        ' draws.
                                        If showPoints Then
                                            theCircle.X = Contours(ItemCounter).Elements(p).Startpoint.X - 3
                                            theCircle.Y = Contours(ItemCounter).Elements(p).Startpoint.Y - 3
                                            theCircle.Width = 6
                                            theCircle.Height = 6
                                            Contours(ItemCounter).ContourPath.AddEllipse(theCircle)
                                        End If
                                    Case ElementType.Drill
                                        ' Drills with a radius below 3 get a fixed 6-unit marker.
                                        ' Larger ones get a circle and square of their true
                                        ' diameter.
                                        If Contours(ItemCounter).Elements(p).Radius < 3 Then
                                            theCircle.X = Contours(ItemCounter).Elements(p).Centerpoint.X - 3
                                            theCircle.Y = Contours(ItemCounter).Elements(p).Centerpoint.Y - 3
                                            theCircle.Width = 6
                                            theCircle.Height = 6
                                        Else
                                            theCircle.X = Contours(ItemCounter).Elements(p).Centerpoint.X - Contours(ItemCounter).Elements(p).Radius
                                            theCircle.Y = Contours(ItemCounter).Elements(p).Centerpoint.Y - Contours(ItemCounter).Elements(p).Radius
                                            theCircle.Width = Contours(ItemCounter).Elements(p).Radius * 2
                                            theCircle.Height = Contours(ItemCounter).Elements(p).Radius * 2
                                        End If
                                        Contours(ItemCounter).ContourPath.AddEllipse(theCircle)
                                        Contours(ItemCounter).ContourPath.AddRectangle(theCircle)
                                    Case ElementType.Bezier
                                        Contours(ItemCounter).ContourPath.AddBezier(Contours(ItemCounter).Elements(p).Curvepoints(0), Contours(ItemCounter).Elements(p).Curvepoints(1), Contours(ItemCounter).Elements(p).Curvepoints(2), Contours(ItemCounter).Elements(p).Curvepoints(3))
                                    Case ElementType.Text
                                        theGraphicsPath = New GraphicsPath
                                        theGraphicsPath.AddString(Contours(ItemCounter).Elements(p).Text, Ini_FontFamily, 0, Contours(ItemCounter).Elements(p).TextHeight, Contours(ItemCounter).Elements(p).Startpoint, theFormat)
                                        theMatrix = New Matrix
                                        theMatrix.RotateAt(-Contours(ItemCounter).Elements(p).Startang, Contours(ItemCounter).Elements(p).Startpoint)
                                        theGraphicsPath.Transform(theMatrix)
                                        Contours(ItemCounter).ContourPath.AddPath(theGraphicsPath, False)
                                    Case ElementType.Command
                                        ' Both piercing command types draw the same centred star
                                        ' marker. Other command types add nothing to the path.
                                        If Contours(ItemCounter).Elements(p).CommandType = CommandsType.Do_Piercing Then
                                            theGraphicsPath = New GraphicsPath
                                            theGraphicsPath.AddString("*", Ini_FontFamily, 0, 10.0F, Contours(ItemCounter).Elements(p).Startpoint, theFormat)
                                            Rc = theGraphicsPath.GetBounds
                                            theMatrix = New Matrix
                                            ' Shifts the glyph so its bounds centre sits on
                                            ' Startpoint. Example: bounds (98,95,6,8) have centre
                                            ' (101,99), so with Startpoint (100,100) the glyph
                                            ' moves by (-1,+1).
                                            theMatrix.Translate(Contours(ItemCounter).Elements(p).Startpoint.X - (Rc.X + Rc.Width / 2), Contours(ItemCounter).Elements(p).Startpoint.Y - (Rc.Y + Rc.Height / 2))
                                            theGraphicsPath.Transform(theMatrix)
                                            Contours(ItemCounter).ContourPath.AddPath(theGraphicsPath, False)
                                        ElseIf Contours(ItemCounter).Elements(p).CommandType = CommandsType.Do_PlasmaPiercing Then
                                            theGraphicsPath = New GraphicsPath
                                            theGraphicsPath.AddString("*", Ini_FontFamily, 0, 10.0F, Contours(ItemCounter).Elements(p).Startpoint, theFormat)
                                            Rc = theGraphicsPath.GetBounds
                                            theMatrix = New Matrix
                                            theMatrix.Translate(Contours(ItemCounter).Elements(p).Startpoint.X - (Rc.X + Rc.Width / 2), Contours(ItemCounter).Elements(p).Startpoint.Y - (Rc.Y + Rc.Height / 2))
                                            theGraphicsPath.Transform(theMatrix)
                                            Contours(ItemCounter).ContourPath.AddPath(theGraphicsPath, False)
                                        End If

                                End Select
                            Next
                        End If

                        If Contours.Item(ItemCounter).ElementCount > 0 Then
                            ' The whole contour is drawn with the last element's width, with a
                            ' floor of 1 pixel. The per-element widths set while building the path
                            ' do not matter for the draw.
                            ContourPen.Width = Contours(ItemCounter).LastElement.LineWidth * PBScale
                            If ContourPen.Width < 1 Then ContourPen.Width = 1
                            If Contours.Item(ItemCounter).ContourPath.PathData.Points.Length > 0 Then
                                theGraphicsPath.Reset()
                                theGraphicsPath.AddPath(Contours.Item(ItemCounter).ContourPath, False)

                                theMatrix = New Matrix
                                theMatrix.Translate(ThePoint.X, ThePoint.Y)
                                theMatrix.Scale(PBScale, PBScale)
                                theGraphicsPath.Transform(theMatrix)

                                ' A MultiFillColors list with entries selects a striped texture
                                ' fill matched to the transformed bounds. No list, or an empty
                                ' one, falls back to FillBrush or outline only, depending on
                                ' FillColor.
                                If Contours.Item(ItemCounter).MultiFillColors Is Nothing Then
                                    If Contours.Item(ItemCounter).FillColor = Nothing Then
                                        g.DrawPath(ContourPen, theGraphicsPath)
                                    Else
                                        g.FillPath(FillBrush, theGraphicsPath) 'Draw Filling
                                        g.DrawPath(ContourPen, theGraphicsPath)
                                    End If
                                Else
                                    If Contours.Item(ItemCounter).MultiFillColors.Count > 0 Then
                                        Using aTextureBrush As TextureBrush = GetTexureBrush(theGraphicsPath.GetBounds.Width, theGraphicsPath.GetBounds.Height, Contours.Item(ItemCounter).MultiFillColors, Contours.Item(ItemCounter).FillColorAngle, theGraphicsPath.GetBounds.X, theGraphicsPath.GetBounds.Y)
                                            g.FillPath(aTextureBrush, theGraphicsPath)   'Draw the textured filling
                                        End Using
                                        g.DrawPath(ContourPen, theGraphicsPath)
                                    Else
                                        If Contours.Item(ItemCounter).FillColor = Nothing Then
                                            g.DrawPath(ContourPen, theGraphicsPath)
                                        Else
                                            g.FillPath(FillBrush, theGraphicsPath)   'Draw Filling
                                            g.DrawPath(ContourPen, theGraphicsPath)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Immediate mode converts each element to screen coordinates itself and
                        ' builds no paths, so every scale change redraws correctly.
                        For p As Integer = 0 To Contours(ItemCounter).ElementCount - 1
                            ' We Redraw everythimg if ore scale changes
                            ContourPen.Width = Contours(ItemCounter).Elements(p).LineWidth * PBScale
                            Select Case Contours(ItemCounter).Elements(p).Type
                                Case ElementType.Circle
                                    Rc = Contours(ItemCounter).Elements(p).Rectangle
                                    Rc.X = Rc.X * PBScale
                                    Rc.Y = Rc.Y * PBScale
                                    Rc.Width = Rc.Width * PBScale
                                    Rc.Height = Rc.Height * PBScale
                                    Rc.Offset(ThePoint)
                                    ' Filled circles and rectangles are only filled here. Unlike
                                    ' the path branch, they get no outline.
                                    If Contours(ItemCounter).FillColor = Nothing Then
                                        g.DrawEllipse(ContourPen, Rc)
                                    Else
                                        g.FillEllipse(FillBrush, Rc)
                                    End If
                                Case ElementType.Arc
                                    Rc = Contours(ItemCounter).Elements(p).Rectangle
                                    Rc.X = Rc.X * PBScale
                                    Rc.Y = Rc.Y * PBScale
                                    Rc.Width = Rc.Width * PBScale
                                    Rc.Height = Rc.Height * PBScale
                                    Rc.Offset(ThePoint)
                                    g.DrawArc(ContourPen, Rc, Contours(ItemCounter).Elements(p).Startang, Contours(ItemCounter).Elements(p).Arcang)
                                Case ElementType.Curve
                                    ReDim points(Contours(ItemCounter).Elements(p).Curvepoints.Length - 1)
                                    For n As Integer = 0 To Contours(ItemCounter).Elements(p).Curvepoints.Length - 1
                                        points(n) = Contours(ItemCounter).Elements(p).Curvepoints(n)
                                        points(n).X = points(n).X * PBScale + ThePoint.X
                                        points(n).Y = points(n).Y * PBScale + ThePoint.Y
                                        If showPoints Then
                                            theCircle.X = points(n).X - 3
                                            theCircle.Y = points(n).Y - 3
                                            theCircle.Width = 6
                                            theCircle.Height = 6

                                            g.FillEllipse(Brushes.YellowGreen, theCircle)
                                        End If
                                    Next
                                    g.DrawCurve(ContourPen, points)
                                Case ElementType.Bezierspline  ' these Elementtypes will never get a path, so we only draw a marker
                                    ReDim points(Contours(ItemCounter).Elements(p).Curvepoints.Length - 1)
                                    For n As Integer = 0 To Contours(ItemCounter).Elements(p).Curvepoints.Length - 1
                                        points(n) = Contours(ItemCounter).Elements(p).Curvepoints(n)
                                        points(n).X = points(n).X * PBScale + ThePoint.X
                                        points(n).Y = points(n).Y * PBScale + ThePoint.Y
                                        If showPoints Then
                                            theCircle.X = points(n).X - 3
                                            theCircle.Y = points(n).Y - 3
                                            theCircle.Width = 6
                                            theCircle.Height = 6

                                            g.FillEllipse(Brushes.YellowGreen, theCircle)
                                        End If
                                    Next
                                    ' DrawBeziers needs 3k+1 points (4, 7, 10, and so on), so the
                                    ' Bezierspline control point count must follow that rule.
                                    g.DrawBeziers(ContourPen, points)

                                Case ElementType.Bezier
                                    ReDim points(Contours(ItemCounter).Elements(p).Curvepoints.Length - 1)
                                    For n As Integer = 0 To Contours(ItemCounter).Elements(p).Curvepoints.Length - 1
                                        points(n) = Contours(ItemCounter).Elements(p).Curvepoints(n)
                                        points(n).X = points(n).X * PBScale + ThePoint.X
                                        points(n).Y = points(n).Y * PBScale + ThePoint.Y
                                    Next
                                    ' Only the first four control points are used.
                                    g.DrawBezier(ContourPen, points(0), points(1), points(2), points(3))

                                Case ElementType.Line
                                    ReDim points(2)
                                    points(0).X = Contours(ItemCounter).Elements(p).Startpoint.X * PBScale + ThePoint.X
                                    points(0).Y = Contours(ItemCounter).Elements(p).Startpoint.Y * PBScale + ThePoint.Y
                                    points(1).X = Contours(ItemCounter).Elements(p).Endpoint.X * PBScale + ThePoint.X
                                    points(1).Y = Contours(ItemCounter).Elements(p).Endpoint.Y * PBScale + ThePoint.Y
                                    g.DrawLine(ContourPen, points(0), points(1))
                                Case ElementType.Rectangle
                                    Rc = Contours(ItemCounter).Elements(p).Rectangle
                                    Rc.X = Rc.X * PBScale
                                    Rc.Y = Rc.Y * PBScale
                                    Rc.Width = Rc.Width * PBScale
                                    Rc.Height = Rc.Height * PBScale
                                    Rc.Offset(ThePoint)
                                    If Contours(ItemCounter).FillColor = Nothing Then
                                        g.DrawRectangle(ContourPen, Rc.X, Rc.Y, Rc.Width, Rc.Height)
                                    Else
                                        g.FillRectangle(FillBrush, Rc.X, Rc.Y, Rc.Width, Rc.Height)
                                    End If
                                Case ElementType.Point
                                    ' Here the point marker is a fixed 6-pixel screen dot, unlike
                                    ' the model-sized marker in the path branch.
                                    If showPoints Then
                                        Rc.X = Contours(ItemCounter).Elements(p).Startpoint.X * PBScale + ThePoint.X - 3
                                        Rc.Y = Contours(ItemCounter).Elements(p).Startpoint.Y * PBScale + ThePoint.Y - 3
                                        Rc.Width = 6
                                        Rc.Height = 6
                                        g.FillEllipse(Brushes.YellowGreen, Rc)
                                    End If
                                Case ElementType.Drill
                                    If Contours(ItemCounter).Elements(p).Radius < 3 Then
                                        Rc.X = Contours(ItemCounter).Elements(p).Centerpoint.X * PBScale + ThePoint.X - 3
                                        Rc.Y = Contours(ItemCounter).Elements(p).Centerpoint.Y * PBScale + ThePoint.Y - 3
                                        Rc.Width = 6
                                        Rc.Height = 6
                                    Else
                                        Rc.X = (Contours(ItemCounter).Elements(p).Centerpoint.X - Contours(ItemCounter).Elements(p).Radius) * PBScale + ThePoint.X
                                        Rc.Y = (Contours(ItemCounter).Elements(p).Centerpoint.Y - Contours(ItemCounter).Elements(p).Radius) * PBScale + ThePoint.Y
                                        Rc.Width = Contours(ItemCounter).Elements(p).Radius * 2 * PBScale
                                        Rc.Height = Contours(ItemCounter).Elements(p).Radius * 2 * PBScale
                                    End If
                                    g.DrawEllipse(ContourPen, Rc)
                                    g.DrawRectangle(ContourPen, Rc.X, Rc.Y, Rc.Width, Rc.Height)
                                Case ElementType.Text
                                    ReDim points(1)
                                    points(0).X = Contours(ItemCounter).Elements(p).Startpoint.X * PBScale + ThePoint.X
                                    points(0).Y = Contours(ItemCounter).Elements(p).Startpoint.Y * PBScale + ThePoint.Y

                                    ' Text is drawn in black at TextHeight times the scale, with
                                    ' its top-left at the scaled Startpoint, and it is not rotated
                                    ' by Startang.
                                    Using aFont As New Font(Ini_FontFamily, CSng(Contours(ItemCounter).Elements(p).TextHeight * PBScale))
                                        g.DrawString(Contours(ItemCounter).Elements(p).Text, aFont, Brushes.Black, points(0))
                                    End Using

                                Case ElementType.Command
                            End Select
                        Next
                    End If
                End If
            Next
        End If

        ' Origin markers are drawn only on a cleared draw, so an overlay draw with Clear False
        ' never doubles them.
        If Clear Then
            If ShowPBOrigin Then
                theGraphicsPath = New GraphicsPath
                theGraphicsPath.AddLine(ThePoint.X - 20, ThePoint.Y, ThePoint.X + 20, ThePoint.Y)
                theGraphicsPath.StartFigure()
                theGraphicsPath.AddLine(ThePoint.X, ThePoint.Y - 20, ThePoint.X, ThePoint.Y + 20)
                theGraphicsPath.StartFigure()
                theGraphicsPath.AddString("X", FontFamily.GenericSansSerif, 1, 10, New Point(ThePoint.X + 40, ThePoint.Y - 5), StringFormat.GenericDefault)
                theGraphicsPath.StartFigure()
                theGraphicsPath.AddString("y", FontFamily.GenericSansSerif, 1, 10, New Point(ThePoint.X - 5, ThePoint.Y - 40), StringFormat.GenericDefault)
                g.DrawPath(Pens.Red, theGraphicsPath)

                ' The machine origin marker subtracts the scaled Y offset, so positive machine Y
                ' appears above the drawing origin.
                If MachineOrigin.X <> 0 Or MachineOrigin.Y <> 0 Then
                    theGraphicsPath = New GraphicsPath
                    theGraphicsPath.AddLine(CSng(ThePoint.X + MachineOrigin.X * PBScale - 20), CSng(ThePoint.Y - MachineOrigin.Y * PBScale), CSng(ThePoint.X + MachineOrigin.X * PBScale + 20), CSng(ThePoint.Y - MachineOrigin.Y * PBScale))
                    theGraphicsPath.StartFigure()
                    theGraphicsPath.AddLine(CSng(ThePoint.X + MachineOrigin.X * PBScale), CSng(ThePoint.Y - MachineOrigin.Y * PBScale - 20), CSng(ThePoint.X + MachineOrigin.X * PBScale), CSng(ThePoint.Y - MachineOrigin.Y * PBScale + 20))
                    theGraphicsPath.StartFigure()
                    theGraphicsPath.AddString("X-Mach", FontFamily.GenericSansSerif, 1, 10, New Point(ThePoint.X + MachineOrigin.X * PBScale + 40, ThePoint.Y - MachineOrigin.Y * PBScale - 5), StringFormat.GenericDefault)
                    theGraphicsPath.StartFigure()
                    theGraphicsPath.AddString("Y-Mach", FontFamily.GenericSansSerif, 1, 10, New Point(ThePoint.X + MachineOrigin.X * PBScale - 5, ThePoint.Y - MachineOrigin.Y * PBScale - 40), StringFormat.GenericDefault)
                    g.DrawPath(Pens.Orange, theGraphicsPath)
                End If

            End If

        End If

        ' PBScale is written back to the value read on entry.
        g.Dispose()
        theGraphicsPath.Dispose()
        PBScale = Ang

        Exit Sub
' Each failing statement is reported and drawing resumes with the next one, so a bad element does
' not blank the rest of the picture.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Empties contours and grouped paths and zeroes box. The extreme fields, pens, brushes and
    ''' properties are left as they are.
    ''' </summary>
    Public Sub Clear()
        On Error GoTo ErrorHandler
        Contours.Clear()
        ContoursPaths.Clear()
        With box
            .X = 0
            .Y = 0
            .Width = 0
            .Height = 0
        End With
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Snaps PosX and PosY to a nearby target and returns True when one is found. The tolerance is
    ''' 10 screen pixels converted to model units, so at PBScale 2 a target must lie strictly within
    ''' 5 units on both axes. The model origin (0,0) is checked first, then each contour's
    ''' highlights in list order, and the first hit wins. The cursor is switched to CrossSelect on a
    ''' hit and to Cross otherwise.
    ''' </summary>
    Public Function ShowHighlights(ByRef PosX As Single, ByRef PosY As Single, Optional ByVal Preview As Boolean = False) As Boolean
        Dim HLC As Byte = 1 ' highlightcount
        Dim ActContour As Integer
        Dim ActHighlightElement As Integer
        On Error GoTo ErrorHandler

        ' In preview mode each contour's last highlight is excluded from the search.
        If Preview Then HLC = 2

        If 0 > PosX - 10 / PBScale And 0 < PosX + 10 / PBScale And 0 > PosY - 10 / PBScale And 0 < PosY + 10 / PBScale Then
            If PBCursor <> EnumCursorTypes.CrossSelect Then CursorTypes.SetCursor(EnumCursorTypes.CrossSelect)
            PosX = 0
            PosY = 0
            Return True
        End If

        For ActContour = 0 To ContoursCount - 1
            For ActHighlightElement = 0 To Contours(ActContour).HighlightCount - HLC
                If Contours(ActContour).Highlights(ActHighlightElement).Position.X > PosX - 10 / PBScale And Contours(ActContour).Highlights(ActHighlightElement).Position.X < PosX + 10 / PBScale And Contours(ActContour).Highlights(ActHighlightElement).Position.Y > PosY - 10 / PBScale And Contours(ActContour).Highlights(ActHighlightElement).Position.Y < PosY + 10 / PBScale Then
                    If PBCursor <> EnumCursorTypes.CrossSelect Then CursorTypes.SetCursor(EnumCursorTypes.CrossSelect)
                    PosX = Contours(ActContour).Highlights(ActHighlightElement).Position.X
                    PosY = Contours(ActContour).Highlights(ActHighlightElement).Position.Y
                    Return True
                End If
            Next
        Next

        If PBCursor <> EnumCursorTypes.Cross Then CursorTypes.SetCursor(EnumCursorTypes.Cross)
        Return False
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the index of the first contour whose outline lies under the point when stroked with
    ''' a pen 6/PBScale model units wide, which is about 6 screen pixels, or -1 if none does. It
    ''' tests the cached per-contour paths, so those must be built first. The coordinates are passed
    ''' ByRef but are not changed.
    ''' </summary>
    Public Function FindbyOutline(ByRef Posx As Single, ByRef PosY As Single) As Integer
        For ContourNumber As Integer = 0 To ContoursCount - 1
            Using HitPen As New Pen(Color.Black, CSng(6 / PBScale))
                If Contours(ContourNumber).ContourPath.IsOutlineVisible(Posx, PosY, HitPen) Then Return ContourNumber
            End Using
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Returns the first contour in list order whose filled path contains the point, or -1. With
    ''' nested contours, whichever has the lower index wins.
    ''' </summary>
    Public Function FindbyContour(ByRef Posx As Single, ByRef PosY As Single) As Integer
        For ContourNumber As Integer = 0 To ContoursCount - 1
            If Contours(ContourNumber).ContourPath.IsVisible(Posx, PosY) Then Return ContourNumber
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Relabels every contour carrying Oriflag with NewFlag, leaving other flags untouched.
    ''' DeleteMarkedContours then removes contours by flag.
    ''' </summary>
    Public Sub ModDelFlag(ByVal Oriflag As Integer, ByVal NewFlag As Integer)
        Try
            For n As Integer = 0 To ContoursCount - 1
                If Contours(n).DelFlag = Oriflag Then Contours(n).DelFlag = NewFlag
            Next
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Walks from the end so RemoveAt never shifts a contour that has not been visited yet.
    ''' Example: flags [1,2,1] with DelFlag 1 remove index 2 and then index 0, leaving the contour
    ''' with flag 2.
    ''' </summary>
    Public Sub DeleteMarkedContours(ByVal DelFlag As Integer)
        Try
            For n As Integer = ContoursCount - 1 To 0 Step -1
                If Contours(n).DelFlag = DelFlag Then Contours.RemoveAt(n)
            Next
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a striped texture for multi-colour fills. Each colour step is painted from the left
    ''' edge out to mW times its aStep, in list order, so later steps cover earlier ones. For
    ''' example, with mW 200 and steps 1 then 0.5, red then blue would show blue over 0 to 100 and
    ''' red beyond. The bitmap is then rotated to the angle's quadrant and offset to the path's
    ''' top-left. Width and height arrive rounded to Integer and must be at least 1 for the Bitmap
    ''' constructor.
    ''' </summary>
    Private Function GetTexureBrush(ByVal Width As Integer, ByVal Height As Integer, ByVal ColorSteps As List(Of MultiColorSteps), ByVal Angle As Single, ByVal MoveX As Single, ByVal MoveY As Single) As TextureBrush
        Dim MColor As Brush
        Dim OneColor As MultiColorSteps
        Dim mH As Integer
        Dim mW As Integer

        Angle = GetAng360(Angle)

        ' For near-vertical angles the bitmap is made with swapped sides, so after the quarter
        ' turn below it again matches Width by Height.
        If Angle >= 45 And Angle < 135 Then
            mW = Height
            mH = Width
        ElseIf Angle > 225 And Angle < 315 Then
            mW = Height
            mH = Width
        Else
            mW = Width
            mH = Height
        End If

        Dim theBitmap As New Bitmap(mW, mH)
        Dim g As Graphics = Graphics.FromImage(theBitmap)
        MColor = New SolidBrush(Color.Silver)

        For Each OneColor In ColorSteps

            MColor.Dispose()
            MColor = New SolidBrush(OneColor.aColor)

            g.FillRectangle(MColor, New Rectangle(0, 0, mW * OneColor.aStep, mH))

        Next

        ' Angles from 45 up to 135 turn 270 degrees, above 225 up to 315 turn 90, and from 135 up
        ' to 225 turn 180. An angle of exactly 225 or 315 matches none of these and keeps the
        ' unrotated stripes.
        If Angle >= 45 And Angle < 135 Then
            theBitmap.RotateFlip(RotateFlipType.Rotate270FlipNone)
        ElseIf Angle > 225 And Angle < 315 Then
            theBitmap.RotateFlip(RotateFlipType.Rotate90FlipNone)
        ElseIf Angle >= 135 And Angle < 225 Then
            theBitmap.RotateFlip(RotateFlipType.Rotate180FlipNone)
        End If

        g.Dispose()
        MColor.Dispose()

        GetTexureBrush = New TextureBrush(theBitmap)

        theBitmap.Dispose()

        ' Moves the texture origin to the path bounds' top-left, so the stripes start at the
        ' shape's edge instead of at the image origin.
        GetTexureBrush.TranslateTransform(MoveX, MoveY)
    End Function

End Class
