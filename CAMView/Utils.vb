' Shared helpers for the CAMView form. They cover plane geometry (distances, angles, circles and
' arcs from points), loading a background picture, saving and reading a zipped .p2p project that
' holds a JPEG and a semicolon-separated contour text, exporting the drawing as an image,
' converting to machine coordinates, joining and reordering contours, and a licence-filtered open
' dialog that dispatches to the importers by the chosen filter label. All of them work on
' module-level state shared with the rest of the program: the contour collections, PBPicture,
' PBScale, PBOrigin, PBScalePosition, MachineOrigin and OriFilename. Errors go to ErrorReporting,
' either from a Catch or through On Error, where Resume Next carries on with the next statement.
' Number parsing depends on DecSeparator, which InitDecSep sets and which getSVal, getIVal and
' CheckSingleText refresh before use.
Option Explicit On

Imports System.IO
Imports System
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Math
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Imports System.Drawing.Bitmap
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Enum
Imports System.Management


Partial Module Utils

    ''' <summary>
    ''' The decimal separator of the current culture, as seen by CStr. Parsing helpers replace both
    ''' ',' and '.' in their input with this character before calling IsNumeric and CSng or CInt. It
    ''' stays unset until InitDecSep has run.
    ''' </summary>
    Private DecSeparator As Char


    ''' <summary>
    ''' Finds the separator by formatting the Single 0.5 with the culture-aware CStr and taking the
    ''' character after the leading zero. "0.5" gives '.' and "0,5" gives ','. Because it is cheap
    ''' and recomputed on each call, the parsing helpers call it every time rather than caching it
    ''' once.
    ''' </summary>
    Public Sub InitDecSep()
        Try
            ' Mid is 1-based, so position 2 is the character between "0" and "5".
            DecSeparator = Mid(CStr(0.5!), 2, 1)
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Euclidean distance between two integer points, for example (0,0) to (3,4) gives 5. The
    ''' coordinate differences are raised with ^, which yields Double, so large coordinates do not
    ''' overflow in the square. If an error occurs, Resume Next leaves retval at 0 and that value is
    ''' returned.
    ''' </summary>
    Public Function CalcLineLength(ByVal Startpoint As Point, ByVal Endpoint As Point) As Double
        On Error GoTo errhandler
        Dim retval As Double


        retval = Sqrt((Startpoint.X - Endpoint.X) ^ 2 + (Startpoint.Y - Endpoint.Y) ^ 2)

        Return retval
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' PointF variant of the same distance. OptimizeSequence and GetContourSurface use it on
    ''' element start and end points.
    ''' </summary>
    Public Function CalcLineLength(ByVal Startpoint As PointF, ByVal Endpoint As PointF) As Double
        On Error GoTo errhandler
        Dim retval As Double


        retval = Sqrt((Startpoint.X - Endpoint.X) ^ 2 + (Startpoint.Y - Endpoint.Y) ^ 2)

        Return retval
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Converts a sweep in degrees to an arc length: ArcAng / 180 * PI * Radius. A 90 degree arc of
    ''' radius 10 gives 15.708. The signs of both inputs carry through, so a negative radius or a
    ''' negative sweep alone gives a negative length.
    ''' </summary>
    Public Function CalcArcLength(ByVal Radius As Single, ByVal ArcAng As Single) As Single
        On Error GoTo errhandler
        Dim retval As Single

        retval = CSng(ArcAng / 180 * PI * Radius)

        Return retval

errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Older entry point that selects by a numeric type code. 1 loads a background image, 2 does
    ''' nothing, and 3 and every other value only show a message box. It overloads the
    ''' optional-parameter FileOpen function further down, and the argument types decide which one a
    ''' call reaches.
    ''' </summary>
    Public Sub FileOpen(ByVal Filename As String, ByVal Filetype As Integer)

        Try

            Select Case Filetype
                Case 1
                    OpenBackgroundImage(Filename)

                Case 2

                Case 3
                    MsgBox("D2G-Files sind noch nicht implementiert")
                Case Else
                    MsgBox("Nicht definierter Dateityp!")
            End Select
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Loads Filename as the background picture, records its name and then calls InitOripic. A load
    ''' failure is reported to the user and replaced by a 10 by 10 blank bitmap, so code that reads
    ''' PBPicture.Width, Height or GetBounds afterwards always finds an object.
    ''' </summary>
    Public Sub OpenBackgroundImage(ByVal Filename As String)

        ' The previous bitmap is disposed before the reference is replaced, which releases its
        ' GDI+ resources.
        If Not PBPicture Is Nothing Then PBPicture.Dispose()
        Try
            PBPicture = PicFromFile(Filename)
            ' PicFromFile returns Nothing on failure, so reading Width then throws, and a
            ' zero-width image raises error 99. Both cases end in the Catch below.
            If PBPicture.Width < 1 Then Err.Raise("99")

        Catch ex As Exception
            ErrorReporting()
            MsgBox("Die Datei konnte nicht geladen werden!")
            PBPicture = New Bitmap(10, 10)
        End Try

        Try
            Vars.Filename = Filename
            ' This block runs even when loading failed, so OriFilename is set to the bare file
            ' name without extension in either case. In this module a non-empty OriFilename is the
            ' test for "a picture was opened" in SaveAsPicture, SaveAsP2P and MoveOriginToCorner.
            OriFilename = IO.Path.GetFileNameWithoutExtension(Vars.Filename)
        Catch ex As Exception
            ErrorReporting()
        End Try

        InitOripic()

    End Sub

    ''' <summary>
    ''' Returns an in-memory copy of the image file, or Nothing when anything fails. Exceptions here
    ''' are swallowed without ErrorReporting, so the caller must check the result. Image.FromFile
    ''' keeps the file open until the image is disposed. Copying into a new Bitmap and disposing the
    ''' loaded image therefore releases the file while keeping the pixels.
    ''' </summary>
    Private Function PicFromFile(ByVal Pfad As String) As Image

        Dim Pic As Image = Nothing
        Dim hlpImage As Image

        Try
            hlpImage = Image.FromFile(Pfad)
            Dim newPic As New Bitmap(hlpImage)
            hlpImage.Dispose()
            Return newPic

        Catch ex As Exception

        End Try

        Return Pic
    End Function

    ''' <summary>
    ''' Draws the collections in a fixed order, and first is True only for the first collection
    ''' drawn. If all are empty the preview is still drawn with first True, so every call passes
    ''' True exactly once. Only the preview gets True as second argument.
    ''' </summary>
    Public Sub RefreshDrawings(Optional ByRef aImage As Image = Nothing, Optional ByVal doRefresh As Boolean = True, Optional ByVal first As Boolean = True)

        On Error GoTo errhandler

        ' The order of these tests decides which collection receives first = True. Grav comes
        ' first, then Punch, All and Laser, whichever has contours.
        If GravContours.ContoursCount > 0 Then
            GravContours.DrawAll(first, False, aImage)
            first = False
        End If

        If PunchContours.ContoursCount > 0 Then
            PunchContours.DrawAll(first, False, aImage)
            first = False
        End If

        If AllContours.ContoursCount > 0 Then
            AllContours.DrawAll(first, False, aImage)
            first = False
        End If

        If LaserContours.ContoursCount > 0 Then
            LaserContours.DrawAll(first, False, aImage)
            first = False
        End If

        If PreviewContour.ContoursCount > 0 Or first Then
            PreviewContour.DrawAll(first, True, aImage)
            first = False
        End If

        ' The preview block always sets first to False, so the "Or first" in this test and the
        ' next is never true. These two collections are drawn only when they hold contours.
        If CutoutContour.ContoursCount > 0 Or first Then
            CutoutContour.DrawAll(first, False, aImage)
            first = False
        End If

        If CNFileContours.ContoursCount > 0 Or first Then
            CNFileContours.DrawAll(first, False, aImage)
            first = False
        End If

        ' With doRefresh False, only the DrawAll calls run and PBDraw is not repainted here.
        If doRefresh Then
            CAMView.PBDraw.Refresh()
        End If

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Direction from the start point to the end point in degrees, in the range -180 to 180 as
    ''' returned by Atan2. For example, (0,0) to (0,1) gives 90 and (0,0) to (-1,0) gives 180.
    ''' </summary>
    Public Function CalcAngle(ByVal StartX As Single, ByVal Starty As Single, ByVal EndX As Single, ByVal EndY As Single) As Single
        Dim CalcAng As Single

        CalcAng = CSng(Math.Atan2(EndY - Starty, EndX - StartX) * 180 / Math.PI)

        Return CalcAng

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    Public Function CalcDist(ByVal StartX As Single, ByVal StartY As Single, ByVal EndX As Single, ByVal EndY As Single) As Single
        '--------------------------------------------------------------------------------
        ' Funktion zur Berechnung des Abstand zwischen 2 Punkten (x/y)
        '--------------------------------------------------------------------------------
        On Error GoTo errhandler
        Dim Dist As Single

        Dist = CSng(Sqrt((EndX - StartX) ^ 2 + (EndY - StartY) ^ 2))
        CalcDist = Dist

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Mixed-type overload with a Double start and a Single end. The Single values are widened for
    ''' the subtraction and only the final distance is narrowed to Single. The four overloads let
    ''' callers pass any mix of Single and Double coordinates without converting them.
    ''' </summary>
    Public Function CalcDist(ByVal StartX As Double, ByVal StartY As Double, ByVal EndX As Single, ByVal Endy As Single) As Single
        '--------------------------------------------------------------------------------
        ' Funktion zur Berechnung des Abstand zwischen 2 Punkten (x/y)
        '--------------------------------------------------------------------------------
        On Error GoTo errhandler
        Dim Dist As Single

        Dist = CSng(Sqrt((EndX - StartX) ^ 2 + (Endy - StartY) ^ 2))
        CalcDist = Dist

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    Public Function CalcDist(ByVal StartX As Single, ByVal StartY As Single, ByVal EndX As Double, ByVal Endy As Double) As Single
        '--------------------------------------------------------------------------------
        ' Funktion zur Berechnung des Abstand zwischen 2 Punkten (x/y)
        '--------------------------------------------------------------------------------
        On Error GoTo errhandler
        Dim Dist As Single

        Dist = CSng(Sqrt((EndX - StartX) ^ 2 + (Endy - StartY) ^ 2))
        CalcDist = Dist

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    Public Function CalcDist(ByVal StartX As Double, ByVal StartY As Double, ByVal EndX As Double, ByVal Endy As Double) As Single
        '--------------------------------------------------------------------------------
        ' Funktion zur Berechnung des Abstand zwischen 2 Punkten (x/y)
        '--------------------------------------------------------------------------------
        On Error GoTo errhandler
        Dim Dist As Single

        Dist = CSng(Sqrt((EndX - StartX) ^ 2 + (Endy - StartY) ^ 2))
        CalcDist = Dist

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Finds the circle through A, B and C as the intersection of the perpendicular bisectors of AB
    ''' and BC. Each bisector is passed as a two-point line from the chord midpoint to a point 100
    ''' units along the perpendicular. Only Anzahl and the first intersection DBX, DBY are read
    ''' back; the Points and InElement flags are ignored. The radius is the distance from the centre
    ''' to C. For A(0,0), B(2,0), C(2,2), the bisectors are x=1 and y=1, giving centre (1,1) and
    ''' Radius about 1.414.
    ''' </summary>
    Public Function CalcCirc3Pt(ByVal A As PointF, ByVal B As PointF, ByVal C As PointF, ByRef Centerpt As PointF, ByRef Radius As Single) As Boolean
        Dim v1m2 As PointF
        Dim v2m3 As PointF

        Dim Ta1 As Single
        Dim Ta2 As Single
        Dim Centerx As Single
        Dim Centery As Single
        Dim Anzahl As Integer
        Dim DBX As Double
        Dim DBY As Double
        Dim Pt1, Pt2 As PointF
        Dim Centerx1, Centery1 As Double

        Try
            v1m2 = New PointF(A.X + (B.X - A.X) / 2.0!, A.Y + (B.Y - A.Y) / 2.0!)
            v2m3 = New PointF(B.X + (C.X - B.X) / 2.0!, B.Y + (C.Y - B.Y) / 2.0!)
            ' A horizontal chord has a vertical bisector, so the second point is placed straight
            ' below the midpoint. A vertical chord has a horizontal bisector, so the second point
            ' is placed to its right. Only oblique chords need a slope, which keeps -1/Ta1 away
            ' from division by a zero slope.
            If B.Y = A.Y Then
                Pt1 = New PointF(v1m2.X, v1m2.Y - 100)
            ElseIf B.X = A.X Then
                Pt1 = New PointF(v1m2.X + 100, v1m2.Y)
            Else
                Ta1 = (B.Y - A.Y) / (B.X - A.X)
                Ta2 = -1 / Ta1
                ' Despite its name, Centerx here holds the y-intercept of the bisector, so Ta2 * x
                ' + Centerx yields the second point on it. Centery plays the same role for the
                ' second chord.
                Centerx = v1m2.Y - (Ta2 * v1m2.X)
                Pt1 = New PointF(v1m2.X + 100, Ta2 * (v1m2.X + 100) + Centerx)
            End If
            If B.Y = C.Y Then
                Pt2 = New PointF(v2m3.X, v2m3.Y - 100)
            ElseIf B.X = C.X Then
                Pt2 = New PointF(v2m3.X + 100, v2m3.Y)
            Else
                Ta1 = (C.Y - B.Y) / (C.X - B.X)
                Ta2 = -1 / Ta1
                Centery = v2m3.Y - (Ta2 * v2m3.X)
                Pt2 = New PointF(v2m3.X + 100, Ta2 * (v2m3.X + 100) + Centery)
            End If

            Dim el1, el2 As New aElement
            el1.Startpoint = v1m2
            el1.Endpoint = Pt1
            el2.Startpoint = v2m3
            el2.Endpoint = Pt2
            Dim Points(2) As Boolean
            Dim InElement(2) As Boolean

            GraphCalc.calc_intersections(el1, el2, Anzahl, Points, InElement, DBX, DBY, Centerx1, Centery1)

            ' When no intersection is reported, as with parallel bisectors, the function returns
            ' False and leaves Centerpt and Radius as they were passed in.
            If Anzahl > 0 Then
                Centerpt.X = CSng(DBX)
                Centerpt.Y = CSng(DBY)
                Radius = CSng(Sqrt((C.X - Centerpt.X) ^ 2 + (C.Y - Centerpt.Y) ^ 2))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ErrorReporting()
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Given A, B and an already known centre, computes the start angle of A and the short sweep to
    ''' B. The sweep is brought into the range -180 to 180, with -180 turned into +180. For start
    ''' 350 and end 10, 10 - 350 = -340 becomes +20. Centerpt is only read, not changed.
    ''' </summary>
    Public Sub CalcArc2Pt(ByVal A As PointF, ByVal B As PointF, ByRef Centerpt As PointF, ByRef Radius As Single, ByRef Startang As Single, ByRef Arcang As Single)
        On Error GoTo errhandler

        Startang = GraphCalc.GetAng360(GraphCalc.atan2b(A.X - Centerpt.X, A.Y - Centerpt.Y))
        Arcang = GraphCalc.GetAng360(GraphCalc.atan2b(B.X - Centerpt.X, B.Y - Centerpt.Y)) - Startang

        If Math.Abs(Arcang) > 180 Then
            If Arcang > 0 Then
                Arcang = Arcang - 360
            Else
                Arcang = Arcang + 360
            End If
        End If

        If Arcang = -180 Then Arcang = 180

        Radius = GraphCalc.GetDistance(A, Centerpt)
        ' GetDistance gives a positive length, so the radius is negated when the sweep is
        ' negative. Radius and Arcang thus always end up with the same sign, and CalcArcLength on
        ' them yields a positive length.
        If Arcang * Radius < 0 Then Radius = Radius * -1
        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Like CalcArc2Pt, except that the turning direction comes from the sign of the incoming
    ''' Radius instead of the shortest way. A positive Radius lifts the end angle above the start,
    ''' giving a sweep from 0 up to below 360. A negative one lowers it, giving a sweep from 0 down
    ''' to above -360. With start 350 and end 10, a positive Radius gives +20 and a negative one
    ''' gives -340. Equal angles give a sweep of 0, and Radius is not modified.
    ''' </summary>
    Public Sub CalcArc2PtNC(ByVal A As PointF, ByVal B As PointF, ByRef Centerpt As PointF, ByRef Radius As Single, ByRef Startang As Single, ByRef Arcang As Single)

        On Error GoTo errhandler

        Dim winkel As Single

        Startang = GraphCalc.GetAng360(GraphCalc.atan2b(A.X - Centerpt.X, A.Y - Centerpt.Y))
        winkel = GraphCalc.GetAng360(GraphCalc.atan2b(B.X - Centerpt.X, B.Y - Centerpt.Y))

        If Radius > 0 Then
            If winkel < Startang Then
                winkel = winkel + 360
            End If
        Else
            If winkel > Startang Then
                winkel = winkel - 360
            End If
        End If

        Arcang = winkel - Startang
        If Arcang > 180 Then
        End If
        If Arcang < -180 Then
        End If
        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The centre is sought on the perpendicular bisector of AB at distance Radius from A. Of two
    ''' candidates, a positive Radius takes the one left of the way from A to B (the short arc
    ''' turning to growing angles, as G3 with a positive R), a negative one the one right of it. When
    ''' no intersection is reported, Centerpt keeps the value passed in. The sweep then follows the
    ''' same rule as CalcArc2Pt.
    ''' </summary>
    Public Sub CalcArc2Pt_Radius(ByVal A As PointF, ByVal B As PointF, ByVal Radius As Single, ByRef Centerpt As PointF, ByRef Startang As Single, ByRef Arcang As Single)
        Dim Schnitt1X, Schnitt2X, Schnitt1Y, Schnitt2Y As Single
        On Error GoTo errhandler
        Dim Winkel As Single = 0
        Dim v1 As New PointF(A.X + (B.X - A.X) / 2, A.Y + (B.Y - A.Y) / 2)
        ' Angle of the vector from B to A, turned by 90 degrees. Its cosine and sine give the
        ' direction of the perpendicular bisector through the midpoint v1.
        Winkel = GraphCalc.GetAng360(GraphCalc.atan2b(A.X - B.X, A.Y - B.Y))
        Winkel = Winkel + 90
        Dim inCutCenter As Boolean, inElement As Boolean
        ' The bisector is cut with the circle of the given Radius around A. Every point on it at
        ' that distance is equally far from A and B, so each intersection is a possible centre.
        GraphCalc.Intersection_Line_Circle(v1.X, v1.Y, Math.Cos(GetPiAngle(Winkel)), Math.Sin(GetPiAngle(Winkel)), A.X, A.Y, Radius, Schnitt1X, Schnitt1Y, Schnitt2X, Schnitt2Y, inCutCenter, inElement)
        If inCutCenter Then
            If inElement Then
                Centerpt.X = Schnitt1X
                Centerpt.Y = Schnitt1Y
            Else
                ' The sign of the cross product (B-A) x (S1-A) tells which side of the chord the
                ' first intersection lies on. For A(0,0), B(2,0) and S1(1,1), it is 2*1 - 0*1 = 2
                ' > 0, so S1 is taken for a positive Radius and the second intersection for a
                ' negative one.
                If ((B.X - A.X) * (Schnitt1Y - A.Y) - (B.Y - A.Y) * (Schnitt1X - A.X) > 0) = (Radius > 0) Then
                    Centerpt.X = Schnitt1X
                    Centerpt.Y = Schnitt1Y
                Else
                    Centerpt.X = Schnitt2X
                    Centerpt.Y = Schnitt2Y
                End If
            End If
        End If
        Startang = GraphCalc.GetAng360(GraphCalc.atan2b(A.X - Centerpt.X, A.Y - Centerpt.Y))
        Arcang = GraphCalc.GetAng360(GraphCalc.atan2b(B.X - Centerpt.X, B.Y - Centerpt.Y)) - Startang

        If Math.Abs(Arcang) > 180 Then
            If Arcang > 0 Then
                Arcang = Arcang - 360
            Else
                Arcang = Arcang + 360
            End If
        End If

        If Arcang = -180 Then Arcang = 180

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds an arc from A through B to C. CalcCirc3Pt gives the centre, the short sweep from A to
    ''' C is computed as in CalcArc2Pt, and then a test decides whether B lies on that short arc or
    ''' the long one must be used. It returns False when no circle is found, when an exception
    ''' occurs, or when Radius exceeds 10000. That limit also rejects nearly collinear points, whose
    ''' circle grows very large.
    ''' </summary>
    Public Function CalcArc3Pt(ByVal A As PointF, ByVal B As PointF, ByVal C As PointF, ByRef Centerpt As PointF, ByRef Radius As Single, ByRef Startang As Single, ByRef Arcang As Single) As Boolean
        Dim ElementParam As aElement
        Dim IncutElement As aElement
        Dim Pts() As Boolean
        Dim CutPts() As Boolean
        Dim AnzSchnitt As Integer
        Dim Schnitt1X, Schnitt1Y, Schnitt2X, Schnitt2Y As Double
        Dim InC As Boolean
        Dim dx, dy As Double

        Try

            InC = CalcCirc3Pt(A, B, C, Centerpt, Radius)
            ' This test reads Radius before the result of CalcCirc3Pt is checked.
            If Radius > 10000 Then Return False

            If InC Then
                dx = A.X - Centerpt.X
                dy = A.Y - Centerpt.Y
                Startang = GraphCalc.GetAng360(GraphCalc.atan2b(A.X - Centerpt.X, A.Y - Centerpt.Y))
                Arcang = GraphCalc.GetAng360(GraphCalc.atan2b(C.X - Centerpt.X, C.Y - Centerpt.Y)) - Startang

                If Math.Abs(Arcang) > 180 Then
                    If Arcang > 0 Then
                        Arcang = Arcang - 360
                    Else
                        Arcang = Arcang + 360
                    End If
                End If

                ElementParam = New aElement
                IncutElement = New aElement
                ReDim Pts(3)
                ReDim CutPts(3)

                ' The test line starts at the centre and ends at the point that pluselt derives
                ' from the centre and B. It is intersected with the circle element spanning A to
                ' C, whose radius sign follows the current sweep.
                ElementParam.Type = ElementType.Line
                ElementParam.Startpoint = Centerpt
                pluselt(-5.0, False, Centerpt.X, Centerpt.Y, B.X, B.Y, 0.0, 0.0, 0.0, ElementParam.Endpoint.X, ElementParam.Endpoint.Y)
                IncutElement.Type = ElementType.Circle
                IncutElement.Startpoint = A
                IncutElement.Endpoint = C
                IncutElement.Centerpoint = Centerpt
                If Arcang > 0 Then
                    IncutElement.Radius = Radius
                Else
                    IncutElement.Radius = -Radius
                End If
                GraphCalc.calc_intersections(ElementParam, IncutElement, AnzSchnitt, Pts, CutPts, Schnitt1X, Schnitt1Y, Schnitt2X, Schnitt2Y)
                ' Only when both flags Pts(1) and Pts(2) are set does the short sweep stand.
                ' Otherwise it is replaced by its complement in the other direction, so +90
                ' becomes -270 and -60 becomes +300.
                If Pts(1) And Pts(2) Then
                Else
                    If Arcang > 0 Then
                        Arcang = Arcang - 360
                    Else
                        Arcang = Arcang + 360
                    End If
                End If
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ErrorReporting()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the union of the bounding boxes of the background picture and the contour
    ''' collections. It tracks the running minimum X and Y and maximum X2 and Y2. For picture bounds
    ''' (0,0,100,50) and a contour box (-10,5,30,80), the result is (-10,0,110,85). With nothing to
    ''' include, the box stays (0,0,0,0). PreviewContour and CutoutContour do not take part.
    ''' </summary>
    Public Function getTotalBox() As RectangleF
        On Error GoTo errhandler
        Dim TmpBox As RectangleF
        Dim TmpX, TmpY, TmpX2, tmpY2 As Single
        Dim CalcBox As Boolean

        TmpBox = New RectangleF(0, 0, 0, 0)
        ' CalcBox means "no box taken yet". The first source copies its edges, and each later one
        ' only widens them.
        CalcBox = True
        ' The picture bounds are included when the picture is visible, and also whenever the
        ' engraving collection has contours.
        If PBPictureVisible Or GravContours.ContoursCount > 0 Then
            TmpBox = PBPicture.GetBounds(GraphicsUnit.Pixel)
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
            End If
        End If

        If AllContours.ContoursCount > 0 Then
            TmpBox = AllContours.getBox
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
            End If
        End If

        If PunchContours.ContoursCount > 0 Then
            TmpBox = PunchContours.getBox
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
            End If

        End If

        If GravContours.ContoursCount > 0 Then
            TmpBox = GravContours.getBox
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
                CalcBox = False
            End If
        End If

        If LaserContours.ContoursCount > 0 Then
            TmpBox = LaserContours.getBox
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
                CalcBox = False
            End If
        End If

        If CNFileContours.ContoursCount > 0 Then
            TmpBox = CNFileContours.getBox
            If CalcBox Then
                TmpX = TmpBox.X
                TmpY = TmpBox.Y
                TmpX2 = TmpX + TmpBox.Width
                tmpY2 = TmpY + TmpBox.Height
                CalcBox = False
            Else
                If TmpX > TmpBox.X Then TmpX = TmpBox.X
                If TmpY > TmpBox.Y Then TmpY = TmpBox.Y
                If TmpX2 < TmpBox.X + TmpBox.Width Then TmpX2 = TmpBox.X + TmpBox.Width
                If tmpY2 < TmpBox.Y + TmpBox.Height Then tmpY2 = TmpBox.Y + TmpBox.Height
                CalcBox = False
            End If
        End If

        TmpBox.X = TmpX
        TmpBox.Y = TmpY
        TmpBox.Width = TmpX2 - TmpX
        TmpBox.Height = tmpY2 - TmpY
        Return TmpBox
        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Total element count over the All, Punch, Grav, Laser, Preview and CNFile collections;
    ''' CutoutContour is not counted. If an exception occurs, the partial sum reached so far is
    ''' returned.
    ''' </summary>
    Public Function getTotalElementCount() As Integer
        Dim i As Integer
        Dim CilCount As Integer

        Try

            CilCount = 0
            For i = 0 To AllContours.ContoursCount - 1
                CilCount = CilCount + AllContours.Contours(i).ElementCount
            Next i
            For i = 0 To PunchContours.ContoursCount - 1
                CilCount = CilCount + PunchContours.Contours(i).ElementCount
            Next i
            For i = 0 To GravContours.ContoursCount - 1
                CilCount = CilCount + GravContours.Contours(i).ElementCount
            Next i
            For i = 0 To LaserContours.ContoursCount - 1
                CilCount = CilCount + LaserContours.Contours(i).ElementCount
            Next i
            For i = 0 To PreviewContour.ContoursCount - 1
                CilCount = CilCount + PreviewContour.Contours(i).ElementCount
            Next i
            For i = 0 To CNFileContours.ContoursCount - 1
                CilCount = CilCount + CNFileContours.Contours(i).ElementCount
            Next i

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return CilCount
    End Function

    ''' <summary>
    ''' Counts contours in five collections. Unlike getTotalElementCount, it leaves out
    ''' PreviewContour as well as CutoutContour, so the two totals cover different sets.
    ''' </summary>
    Public Function getTotalContoursCount() As Integer
        Dim CilCount As Integer

        Try
            CilCount = 0
            CilCount = CilCount + AllContours.ContoursCount
            CilCount = CilCount + PunchContours.ContoursCount
            CilCount = CilCount + GravContours.ContoursCount
            CilCount = CilCount + LaserContours.ContoursCount
            CilCount = CilCount + CNFileContours.ContoursCount

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return CilCount
    End Function

    ''' <summary>
    ''' Temporarily changes the global scale, origin, scale position and PBDraw size, renders,
    ''' saves, then restores them and zooms back. Dorvetia renders into a fixed 3200 by 740 canvas
    ''' fitted to 1600 px width and 720 px height; otherwise a 20 % margin is added.
    ''' </summary>
    Public Sub SaveAsPicture(ByVal filename As String, Optional ByVal Scale As Double = 4, Optional ByVal Dorvetia As Boolean = False)
        On Error GoTo errhandler

        Dim Oldscale As Double
        Dim Oldorigin As PointF
        Dim OldScalePosition As Point
        Dim newwidth As Single
        Dim newheight As Single
        Dim PBDrawBounds As Rectangle
        Dim totalwidth As Integer
        Dim Format As ImageFormat
        Dim speicherbild As Bitmap
        Dim totalbox As RectangleF
        Dim alt_width As Single
        Dim alt_height As Single

        ' The scale, origin and scale position are copied so they can be restored after export.
        ' The scale position is kept as an integer Point, so CInt rounds fractional positions on
        ' restore.
        Oldscale = PBScale
        Oldorigin = New PointF(PBOrigin.X, PBOrigin.Y)
        OldScalePosition = New Point(CInt(PBScalePosition.X), CInt(PBScalePosition.Y))
        PBDrawBounds = New Rectangle(0, 0, 3200, 740)
        totalwidth = 1600

        PBScale = Scale

        totalbox = getTotalBox()

        ' When a picture has been opened, the box is widened to at least the picture size, so the
        ' exported image is never smaller than the background.
        If Not PBPicture Is Nothing And OriFilename <> "" Then
            If totalbox.Width < PBPicture.Width Then totalbox.Width = PBPicture.Width
            If totalbox.Height < PBPicture.Height Then totalbox.Height = PBPicture.Height
        End If

        If Dorvetia Then
            totalbox.Width = totalbox.Width + 0
            totalbox.Height = totalbox.Height + 0

            ' Worked case: a box 800 wide and 300 high gives scale 1600/800 = 2, and height 600
            ' fits within 720. A box 800 by 400 would be 800 high at scale 2, so the scale drops
            ' to 720/400 = 1.8.
            PBScale = CDbl(totalwidth / totalbox.Width)
            If CDbl(totalbox.Height * PBScale) > CDbl(PBDrawBounds.Height - 20) Then
                PBScale = (PBDrawBounds.Height - 20) / totalbox.Height
            End If
        Else
            totalbox.Width = CSng(totalbox.Width * 1.2)
            totalbox.Height = CSng(totalbox.Height * 1.2)
        End If

        ' Each output dimension is capped at 5261.1666 pixels by lowering the scale. A box 2000
        ' wide at scale 4 would be 8000 pixels, so the scale becomes 5261.1666/2000, about 2.63.
        ' The height check follows and can lower the scale further.
        If CDbl(totalbox.Width * PBScale) > 5261.166666666667 Then
            PBScale = 5261.166666666667 / CDbl(totalbox.Width)
        End If

        If CDbl(totalbox.Height * PBScale) > 5261.166666666667 Then
            PBScale = 5261.166666666667 / CDbl(totalbox.Height)
        End If

        newwidth = CSng(totalbox.Width * PBScale)
        newheight = CSng(totalbox.Height * PBScale)
        alt_width = CAMView.PBDraw.Width
        alt_height = CAMView.PBDraw.Height

        ' In this mode the canvas is the fixed 3200 by 740 rectangle, the origin is reset to
        ' (0,0), and the scale position is set so the box is centred horizontally and the canvas
        ' vertically.
        If Dorvetia Then
            PBSize.Width = PBDrawBounds.Width
            PBSize.Height = PBDrawBounds.Height
            PBScalePosition.X = -totalbox.Width / 2
            PBScalePosition.Y = -(PBDrawBounds.Height / 2) / PBScale
            PBOrigin.X = 0
            PBOrigin.Y = 0
            newwidth = PBDrawBounds.Width
            newheight = PBDrawBounds.Height
        End If

        ' PBDraw is resized and the zoom routine is called before PBDraw.Image is copied, so the
        ' copy is made with the export size and scale already in place.
        CAMView.PBDraw.Width = CInt(newwidth)
        CAMView.PBDraw.Height = CInt(newheight)

        If Dorvetia Then
            ZoomBestDorvetia()
        Else
            ZoomBest()
        End If
        speicherbild = New Bitmap(CAMView.PBDraw.Image)

        ' The format comes from the last four characters of the name, lower-cased. ".jpeg"
        ' therefore arrives as "jpeg" without the dot, while three-letter extensions keep their
        ' dot.
        Select Case LCase(Mid(filename, Len(filename) - 3))
            Case ".bmp"
                Format = ImageFormat.Bmp
            Case ".gif"
                Format = ImageFormat.Gif
            Case ".png"
                Format = ImageFormat.Png
                ' For PNG output every pure white pixel is made transparent, so a white background
                ' exports as transparent.
                speicherbild.MakeTransparent(Color.White)
            Case ".transparent"
                Format = ImageFormat.Png
                speicherbild.MakeTransparent(Color.White)
            Case "jpeg"
                Format = ImageFormat.Jpeg
            Case ".jpg"
                Format = ImageFormat.Jpeg
            Case ".ico"
                Format = ImageFormat.Icon
            Case ".tif"
                Format = ImageFormat.Tiff
            Case Else
                MsgBox("undefiniertes Dateiformat")
                Exit Sub
        End Select

        ' After saving, the bitmap is disposed. The saved scale, origin, position and control size
        ' are then put back and ZoomBest redraws the normal view.
        speicherbild.Save(filename, Format)
        speicherbild.Dispose()
        PBScale = Oldscale
        PBOrigin.X = Oldorigin.X
        PBOrigin.Y = Oldorigin.Y
        PBScalePosition.X = OldScalePosition.X
        PBScalePosition.Y = OldScalePosition.Y
        CAMView.PBDraw.Width = CInt(alt_width)
        CAMView.PBDraw.Height = CInt(alt_height)
        ZoomBest()

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns Filename if it does not exist, otherwise the first free name formed by inserting a
    ''' counter before the extension. Each attempt starts again from the original title, so a.jpeg
    ''' becomes a1.jpeg, then a2.jpeg, never a11.jpeg.
    ''' </summary>
    Private Function GetFileNewName(ByVal Filename As String) As String
        On Error GoTo errhandler
        Dim i As Integer = 1
        Dim strDir As String
        Dim strFiletitle As String
        Dim strExt As String

        strDir = Path.GetDirectoryName(Filename) & "\"
        strFiletitle = Path.GetFileNameWithoutExtension(Filename)
        strExt = Path.GetExtension(Filename)
        While System.IO.File.Exists(Filename)
            Filename = strDir & strFiletitle & i.ToString & strExt
            i = i + 1
        End While
        Return Filename
        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Writes a .p2p project as a zip archive next to filename, built with Zip.AddFileToZip. An
    ''' existing archive of that name is deleted first. When a picture was opened, Oripic is saved
    ''' as a JPEG in the TEMP directory and added. The contours are then written to a .contour text
    ''' file in TEMP and added as well.
    ''' </summary>
    Public Sub SaveAsP2P(ByVal filename As String)
        If File.Exists(Path.GetDirectoryName(filename) & "\" & Path.GetFileNameWithoutExtension(filename) & ".p2p") Then
            File.Delete(Path.GetDirectoryName(filename) & "\" & Path.GetFileNameWithoutExtension(filename) & ".p2p")
        End If
        Dim JPEGFile As String = Path.Combine(Environ("TEMP"), Path.GetFileNameWithoutExtension(filename) & ".jpeg")

        ' Without an opened picture, only the contour text goes into the archive.
        If OriFilename <> "" Then
            If File.Exists(JPEGFile) Then
                Try
                    File.Delete(JPEGFile)
                Catch ex As Exception
                    ErrorReporting()

                    ' If the old temporary JPEG cannot be deleted, a numbered free name is used
                    ' instead.
                    JPEGFile = GetFileNewName(JPEGFile)
                End Try
            End If
            Oripic.Save(JPEGFile)
            Zip.AddFileToZip(Path.GetDirectoryName(filename) & "\" & Path.GetFileNameWithoutExtension(filename) & ".p2p", JPEGFile, True)
        End If

        Try
            If File.Exists(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(filename) & ".contour") Then File.Delete(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(filename) & ".contour")

            Dim myWriter As New System.IO.StreamWriter(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(filename) & ".contour", False)
            myWriter.WriteLine("; Contour-Programm by RendaVan CamView")

            ' Section markers #1 to #4 tie each block to a collection: All, Punch, Laser, then
            ' Grav. ReadTheContourfile maps the same markers to the same collections, so the two
            ' must change together.
            myWriter.WriteLine("#1")
            DoTheOutput(AllContours, myWriter)
            myWriter.WriteLine("#2")
            DoTheOutput(PunchContours, myWriter)
            myWriter.WriteLine("#3")
            DoTheOutput(LaserContours, myWriter)
            myWriter.WriteLine("#4")
            DoTheOutput(GravContours, myWriter)
            myWriter.Close()
            myWriter = Nothing

            Zip.AddFileToZip(Path.GetDirectoryName(filename) & "\" & Path.GetFileNameWithoutExtension(filename) & ".p2p", Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(filename) & ".contour", True)

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Opens a .p2p archive. It checks the licence, extracts everything into TEMP, loads name.jpeg
    ''' as the background if present, and reads name.contour, or the older name.cont layout if only
    ''' that exists. CNFileContours is emptied first. ZoomBest runs afterwards even if reading
    ''' failed, but not when the licence check exits early.
    ''' </summary>
    Public Sub ReadP2PFile(ByVal Filename As String)

        Try

            If Licences(LicenceType.CAMVIEW_Import_P2P) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If
            InitDecSep()
            CNFileContours.Clear()
            Zip.ExtractZipFile(Filename, Environ("TEMP"))

            If System.IO.File.Exists(Path.Combine(Environ("TEMP"), Path.GetFileNameWithoutExtension(Filename) & ".jpeg")) Then
                OpenBackgroundImage(Path.Combine(Environ("TEMP"), Path.GetFileNameWithoutExtension(Filename) & ".jpeg"))
            End If

            If System.IO.File.Exists(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(Filename) & ".contour") Then
                ReadTheContourfile(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(Filename) & ".contour")
            Else
                If System.IO.File.Exists(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(Filename) & ".cont") Then
                    ReadTheOldContourfile(Environ("TEMP") & "\" & Path.GetFileNameWithoutExtension(Filename) & ".cont")
                End If
            End If


        Catch ex As Exception
            ErrorReporting()
        End Try

        ZoomBest()
    End Sub

    ''' <summary>
    ''' Clears the four target collections and then walks the file header by header. Lines before
    ''' the first #n header, such as the leading ';' comment, are read and skipped.
    ''' </summary>
    Private Sub ReadTheContourfile(ByVal Filename As String)

        Dim value As String

        Try
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            Dim myReader As IO.StreamReader = New IO.StreamReader(Filename)

            value = Trim(myReader.ReadLine)
            Do Until myReader.EndOfStream
                If value <> "" Then
                    Select Case value
                        Case "#1"
                            ReadContours(AllContours, myReader, value)
                        Case "#2"
                            ReadContours(PunchContours, myReader, value)
                        Case "#3"
                            ReadContours(LaserContours, myReader, value)
                        Case "#4"
                            ReadContours(GravContours, myReader, value)
                        Case Else

                    End Select
                End If

                ' ReadContours consumes lines up to the next header and hands that header back
                ' through value. A new line is read here only when value is not a header;
                ' otherwise the header just returned would be lost.
                If Mid(value, 1, 1) <> "#" Then
                    value = Trim(myReader.ReadLine)
                End If

            Loop

            myReader.Close()
            myReader.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Reads element lines for one section into contourToRead until a line starting with '#', which
    ''' it leaves in atxt for the caller. A line "999;argb;" starts a new contour. Every other line
    ''' has the layout written by DoTheOutput: type; depth; line width; start X; start Y; end X; end
    ''' Y; then fields that depend on the type. Each line has its own Try, so a malformed line is
    ''' reported and skipped and reading continues. Lines with fewer than two fields or a
    ''' non-numeric first field are ignored.
    ''' </summary>
    Private Sub ReadContours(ByRef contourToRead As theContours, ByRef InputStream As System.IO.StreamReader, ByRef atxt As String)
        Dim Cntnr As Integer
        Dim i As Integer
        Dim values() As String
        Dim Punkte() As PointF
        Dim zaehler As Integer
        Dim Punkte2() As PointF
        Dim zaehler2 As Integer
        Dim Color As Color

        Do Until InputStream.EndOfStream

            atxt = Trim(InputStream.ReadLine)
            If Mid(atxt, 1, 1) = "#" Then Exit Sub

            Try

                If atxt <> "" Then
                    values = Split(atxt, ";")

                    If UBound(values) < 1 Then
                    Else
                        If IsNumeric(values(0)) Then
                            If values(0) = "999" Then
                                'Contour
                                Cntnr = contourToRead.addContour(Color, Color)
                                ' The colour is stored as the signed ARGB integer from ToArgb.
                                ' Opaque red, for example, is written as -65536 and restored by
                                ' FromArgb.
                                contourToRead.Contours(Cntnr).ContourColor = Color.FromArgb(getIVal(values(1)))
                            Else
                                ' These type codes are the numeric ElementType values that
                                ' DoTheOutput writes with CInt(Type). Changing the enum values
                                ' would break reading existing files. Elements go to the contour
                                ' index held in Cntnr, which was set by the last 999 line and
                                ' starts at 0.
                                Select Case CInt(values(0))
                                    Case 2
                                        'Arc
                                        contourToRead.Contours(Cntnr).addArc(New PointF(getSVal(values(7)), getSVal(values(8))), getSVal(values(9)), getSVal(values(10)), getSVal(values(11)), False, getSVal(values(1)), getSVal(values(2)), 0)
                                    Case 5
                                        'Bezier
                                        ReDim Punkte(0)
                                        zaehler = 0

                                        ' Field 7 is the point count and the pairs start at field
                                        ' 8.
                                        For i = 1 To CInt(getSVal(values(7)))
                                            ReDim Preserve Punkte(i - 1)
                                            ' With a count of 4, points are read from fields 8 to
                                            ' 15. Only the first four points are used: point 0 and
                                            ' point 3 are passed first, then points 1 and 2.
                                            Punkte(i - 1) = New PointF(getSVal(values(8 + zaehler)), getSVal(values(9 + zaehler)))
                                            zaehler = zaehler + 2
                                        Next

                                        If Punkte.Length >= 4 Then
                                            If zaehler > 0 Then

                                                contourToRead.Contours(Cntnr).addBezier(Punkte(0), Punkte(3), Punkte(1), Punkte(2), False, getSVal(values(1)), getSVal(values(2)))

                                            End If
                                        End If

                                    Case 7
                                        'BezierSpline
                                        ReDim Punkte2(0)
                                        zaehler2 = 0

                                        For i = 1 To CInt(getSVal(values(7)))
                                            ReDim Preserve Punkte2(i - 1)
                                            ' Creating a Point with CInt rounds these coordinates
                                            ' to whole numbers before they are stored as PointF.
                                            Punkte2(i - 1) = New Point(CInt(getSVal(values(8 + zaehler2))), CInt(getSVal(values(9 + zaehler2))))
                                            zaehler2 = zaehler2 + 2
                                        Next

                                        If Punkte2.Length >= 4 Then
                                        End If


                                    Case 4
                                        'Circle
                                        contourToRead.Contours(Cntnr).addCircle(New PointF(getSVal(values(7)), getSVal(values(8))), CSng(getSVal(values(9))), New PointF(getSVal(values(3)), getSVal(values(4))), False, getSVal(values(1)), getSVal(values(2)))

                                    Case 6
                                        'Curve
                                        ReDim Punkte2(0)
                                        zaehler2 = 0

                                        For i = 1 To CInt(getSVal(values(7)))
                                            ReDim Preserve Punkte2(i - 1)
                                            Punkte2(i - 1) = New Point(CInt(getSVal(values(8 + zaehler2))), CInt(getSVal(values(9 + zaehler2))))
                                            zaehler2 = zaehler2 + 2
                                        Next

                                        If zaehler2 > 0 Then
                                            contourToRead.Contours(Cntnr).addcurve(Punkte2, getSVal(values(1)), getSVal(values(2)))
                                        End If
                                    Case 1
                                        'Line
                                        contourToRead.Contours(Cntnr).addLine(New PointF(getSVal(values(3)), getSVal(values(4))), New PointF(getSVal(values(5)), getSVal(values(6))), False, getSVal(values(1)), getSVal(values(2)), 0)
                                    Case 0
                                        'Point
                                        contourToRead.Contours(Cntnr).addPoint(New PointF(getSVal(values(3)), getSVal(values(4))))
                                    Case 3
                                        'Rectangle
                                        contourToRead.Contours(Cntnr).addRectangle(New PointF(getSVal(values(3)), getSVal(values(4))), New PointF(getSVal(values(5)), getSVal(values(6))), False, getSVal(values(1)), getSVal(values(2)))
                                    Case Else
                                End Select
                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                ErrorReporting()
            End Try
        Loop

    End Sub

    ''' <summary>
    ''' Same header walk as ReadTheContourfile, but for the older layout. It delegates each section
    ''' to ReadOldContours and uses the same rule about when to read the next line.
    ''' </summary>
    Private Sub ReadTheOldContourfile(ByVal Filename As String)

        Dim value As String

        Try
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            Dim myReader As IO.StreamReader = New IO.StreamReader(Filename)

            value = Trim(myReader.ReadLine)
            Do Until myReader.EndOfStream
                If value <> "" Then
                    Select Case value
                        Case "#1"
                            ReadOldContours(AllContours, myReader, value)
                        Case "#2"
                            ReadOldContours(PunchContours, myReader, value)
                        Case "#3"
                            ReadOldContours(LaserContours, myReader, value)
                        Case "#4"
                            ReadOldContours(GravContours, myReader, value)
                        Case Else

                    End Select
                End If

                If Mid(value, 1, 1) <> "#" Then
                    value = Trim(myReader.ReadLine)
                End If

            Loop

            myReader.Close()
            myReader.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Parser for the older element layout, which has no depth or line width column. Field 1 is
    ''' passed both as a Boolean (nonzero is True) and as a number. Points start at field 2, centres
    ''' at field 6, radius and angles follow, and a curve's point count is in field 6 with pairs
    ''' from field 7. Contour colour is not read, and Bezier lines are ignored. Unlike ReadContours,
    ''' it reads its first line before the loop and stops at a header or at the end of the stream.
    ''' </summary>
    Private Sub ReadOldContours(ByRef contourToRead As theContours, ByRef InputStream As System.IO.StreamReader, ByRef atxt As String)
        Dim Cntnr As Integer
        Dim values() As String
        Dim Punkte() As PointF
        Dim zaehler As Integer
        Dim Color As Color


        atxt = Trim(InputStream.ReadLine)

        Do While Mid(atxt, 1, 1) <> "#"

            Try
                If atxt <> "" Then
                    values = Split(atxt, ";")
                    If UBound(values) < 1 Then
                    Else
                        If IsNumeric(values(0)) Then
                            If values(0) = "999" Then
                                'Contour
                                Cntnr = contourToRead.addContour(Color, Color)
                            Else
                                Select Case CInt(values(0))
                                    Case 2
                                        'Arc
                                        contourToRead.Contours(Cntnr).addArc(New PointF(getSVal(values(6)), getSVal(values(7))), getSVal(values(8)), getSVal(values(9)), getSVal(values(10)), CBool(getSVal(values(1))), getSVal(values(1)), 0, 0)
                                    Case 5
                                        'Bezier
                                    Case 4
                                        'Circle
                                        contourToRead.Contours(Cntnr).addCircle(New PointF(getSVal(values(6)), getSVal(values(7))), CDbl(getSVal(values(8))), CBool(getSVal(values(1))), getSVal(values(1)), 0)
                                    Case 6
                                        'Curve
                                        ReDim Punkte(0)
                                        zaehler = 0

                                        For i As Integer = 1 To getSVal(values(6))
                                            ReDim Preserve Punkte(i - 1)
                                            Punkte(i - 1) = New Point(getSVal(values(7 + zaehler)), getSVal(values(8 + zaehler)))
                                            zaehler = zaehler + 2
                                        Next

                                        If zaehler > 0 Then

                                            contourToRead.Contours(Cntnr).addcurve(Punkte, getSVal(values(1)), getSVal(values(1)))
                                        End If
                                    Case 1
                                        'Line
                                        contourToRead.Contours(Cntnr).addLine(New PointF(getSVal(values(2)), getSVal(values(3))), New PointF(getSVal(values(4)), getSVal(values(5))), CBool(getSVal(values(1))), getSVal(values(1)), 0, 0)
                                    Case 0
                                        'Point
                                        contourToRead.Contours(Cntnr).addPoint(New PointF(getSVal(values(2)), getSVal(values(3))))
                                    Case 3
                                        'Rectangle
                                        contourToRead.Contours(Cntnr).addRectangle(New PointF(getSVal(values(2)), getSVal(values(3))), New PointF(getSVal(values(4)), getSVal(values(5))), CBool(getSVal(values(1))), getSVal(values(1)), 0)
                                End Select
                            End If
                        End If
                    End If

                End If


            Catch ex As Exception
                ErrorReporting()
            End Try

            ' The end-of-stream check comes before the next read, so the last line is processed
            ' and ReadLine is not called past the end.
            If InputStream.EndOfStream Then Exit Do
            atxt = Trim(InputStream.ReadLine)
        Loop


    End Sub

    ''' <summary>
    ''' Parses a number written with either ',' or '.' as the decimal mark by turning both into the
    ''' current separator. Non-numeric input returns aDefault. A thousands separator breaks this:
    ''' "1,234.5" becomes "1.234.5" in a '.' culture, which is not numeric, so aDefault comes back.
    ''' </summary>
    Public Function getSVal(ByVal number As String, Optional ByVal aDefault As Single = 0) As Single
        On Error GoTo errhandler
        Dim retval As String

        InitDecSep()
        retval = Replace(Replace(number, ",", DecSeparator), ".", DecSeparator)
        If IsNumeric(retval) Then
            Return CSng(retval)
        Else
            Return aDefault
        End If
        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Same normalisation as getSVal, but CInt rounds to the nearest integer and sends halves to
    ''' the even neighbour: "2.5" gives 2 and "3.5" gives 4. This is how colour values are read
    ''' back.
    ''' </summary>
    Public Function getIVal(ByVal number As String, Optional ByVal aDefault As Integer = 0) As Integer
        On Error GoTo errhandler
        Dim retval As String

        InitDecSep()
        retval = Replace(Replace(number, ",", DecSeparator), ".", DecSeparator)
        If IsNumeric(retval) Then
            Return CInt(retval)
        Else
            Return aDefault
        End If
        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function


    ''' <summary>
    ''' Writes one collection in the layout that ReadContours expects, with every field followed by
    ''' ';'. Numbers are written with the culture's formatting, which getSVal accepts with either
    ''' decimal mark. An empty collection writes nothing, leaving its #n marker with no lines under
    ''' it.
    ''' </summary>
    Private Sub DoTheOutput(ByRef ContoursToDo As theContours, ByVal output As System.IO.StreamWriter)
        Dim i As Integer
        Dim j As Integer
        Dim ptx As PointF

        On Error GoTo errhandler
        If ContoursToDo.ContoursCount = 0 Then Exit Sub

        For i = 0 To ContoursToDo.ContoursCount - 1

            output.Write("999;")
            output.Write(ContoursToDo.Contours(i).ContourColor.ToArgb)
            output.WriteLine(";")

            For j = 0 To ContoursToDo.Contours(i).ElementCount - 1

                output.Write(CInt(ContoursToDo.Contours(i).Elements(j).Type))
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).Depth)
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).LineWidth)
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).Startpoint.X)
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).Startpoint.Y)
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).Endpoint.X)
                output.Write(";")
                output.Write(ContoursToDo.Contours(i).Elements(j).Endpoint.Y)
                output.Write(";")

                ' VB Select Case does not fall through, so the empty Line and Point cases add no
                ' fields beyond the common seven. Arc adds centre, radius, start angle and sweep,
                ' which are fields 7 to 11 on reading. The curve types add a count and then X;Y
                ' pairs. Circle adds centre and radius. Rectangle adds width and height.
                Select Case CInt(ContoursToDo.Contours(i).Elements(j).Type)
                    Case ElementType.Arc
                        output.Write(ContoursToDo.Contours(i).Elements(j).Centerpoint.X)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Centerpoint.Y)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Radius)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Startang)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Arcang)
                        output.Write(";")
                    Case ElementType.Bezier
                        output.Write(ContoursToDo.Contours(i).Elements(j).Curvepoints.Count)
                        output.Write(";")
                        For Each ptx In ContoursToDo.Contours(i).Elements(j).Curvepoints
                            output.Write(ptx.X)
                            output.Write(";")
                            output.Write(ptx.Y)
                            output.Write(";")
                        Next
                    Case ElementType.Bezierspline
                        output.Write(ContoursToDo.Contours(i).Elements(j).Curvepoints.Count)
                        output.Write(";")
                        For Each ptx In ContoursToDo.Contours(i).Elements(j).Curvepoints
                            output.Write(ptx.X)
                            output.Write(";")
                            output.Write(ptx.Y)
                            output.Write(";")
                        Next
                    Case ElementType.Circle
                        output.Write(ContoursToDo.Contours(i).Elements(j).Centerpoint.X)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Centerpoint.Y)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Radius)
                        output.Write(";")
                    Case ElementType.curve
                        output.Write(ContoursToDo.Contours(i).Elements(j).Curvepoints.Count)
                        output.Write(";")
                        For Each ptx In ContoursToDo.Contours(i).Elements(j).Curvepoints
                            output.Write(ptx.X)
                            output.Write(";")
                            output.Write(ptx.Y)
                            output.Write(";")
                        Next
                    Case ElementType.Line
                    Case ElementType.Point
                    Case ElementType.Rectangle
                        output.Write(ContoursToDo.Contours(i).Elements(j).Rectangle.Width)
                        output.Write(";")
                        output.Write(ContoursToDo.Contours(i).Elements(j).Rectangle.Height)
                        output.Write(";")
                End Select
                ' Every element line ends with ';', so Split on reading yields one extra empty
                ' field at the end.
                output.WriteLine()
            Next

        Next

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Validates the text of any control with a Text property, reached by late binding, and
    ''' rewrites it in place. The decimal mark is normalised first. Non-numeric text is replaced by
    ''' DefaultValue and the function returns False. Numeric text returns True and is rounded when
    ''' Digits is 0 or more, so "3,14159" with Digits 2 becomes 3.14 written with the current
    ''' culture's separator.
    ''' </summary>
    Public Function CheckSingleText(ByVal sender As Object, Optional ByVal DefaultValue As Single = 0, Optional ByVal Digits As Integer = -1) As Boolean
        On Error GoTo errhandler
        Dim retval As Boolean


        InitDecSep()
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            If Digits >= 0 Then
                sender.text = Math.Round(DefaultValue, Digits).ToString
            Else
                sender.Text = DefaultValue.ToString
            End If
            retval = False
        Else
            If Digits >= 0 Then sender.text = Math.Round(CSng(sender.text), Digits).ToString
            retval = True
        End If

        Return retval
        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Integer variant. It does not call InitDecSep, so it uses DecSeparator as set by the last
    ''' call to one of the other helpers. CInt rounds halves to even, turning "2.5" into "2".
    ''' </summary>
    Public Sub CheckIntText(ByVal sender As Object, Optional ByVal DefaultValue As Integer = 0)
        On Error GoTo errhandler

        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.Text = DefaultValue.ToString
        Else
            sender.text = CInt(sender.text).ToString
        End If

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Degrees to radians: 180 gives PI and 90 gives about 1.5708. DegToRad below computes the same
    ''' value.
    ''' </summary>
    Public Function GetPiAngle(ByVal Angle As Double) As Double
        Return PI / 180 * Angle
    End Function

    Public Function DegToRad(ByVal Angle As Double) As Double
        Return (PI / 180) * Angle
    End Function

    ''' <summary>
    ''' Radians to degrees: PI gives 180.
    ''' </summary>
    Public Function RadToDeg(ByVal Rad As Double) As Double
        Return Rad / PI * 180
    End Function

    ''' <summary>
    ''' Returns True and sets NumCutout to the first cutout containing the position, judged by each
    ''' cutout's first element. A nonzero radius means a circle: the distance is rounded to one
    ''' decimal, so (3, 4.04) against radius 5 around (0,0) gives 5.0016, rounded to 5.0, which
    ''' counts as inside. Otherwise the Startpoint to Endpoint rectangle is tested inclusively,
    ''' which matches only when Start is the smaller corner on both axes. NumCutout is left
    ''' unchanged when nothing matches.
    ''' </summary>
    Public Function CheckPosInCutout(ByVal PosX As Single, ByVal PosY As Single, Optional ByRef NumCutout As Integer = -1) As Boolean
        Dim i As Integer

        Try

            If CutoutContour.ContoursCount > 0 Then

                For i = 0 To CutoutContour.ContoursCount - 1

                    If Math.Abs(CutoutContour.Contours(i).Elements(0).Radius) > 0 Then
                        If Math.Round(CalcDist(PosX, PosY, CutoutContour.Contours(i).Elements(0).Centerpoint.X, CutoutContour.Contours(i).Elements(0).Centerpoint.Y), 1) <= Math.Abs(CutoutContour.Contours(i).Elements(0).Radius) Then
                            NumCutout = i
                            Return True
                        End If
                    Else
                        If PosX >= CutoutContour.Contours(i).Elements(0).Startpoint.X Then
                            If PosX <= CutoutContour.Contours(i).Elements(0).Endpoint.X Then
                                If PosY >= CutoutContour.Contours(i).Elements(0).Startpoint.Y Then
                                    If PosY <= CutoutContour.Contours(i).Elements(0).Endpoint.Y Then
                                        NumCutout = i
                                        Return True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next i

            End If

        Catch ex As Exception
            ErrorReporting()
        End Try


        Return False
    End Function

    ''' <summary>
    ''' Places MachineOrigin at the chosen corner, edge centre or middle of the background picture.
    ''' Y values for lower positions are stored negative: a 400 by 300 picture with BottomRight
    ''' gives (400, -300). GetMachinePosition_Y therefore adds MachineOrigin.Y instead of
    ''' subtracting it. Nothing happens when no picture was opened, and FreePosition resets the
    ''' origin to (0,0).
    ''' </summary>
    Public Sub MoveOriginToCorner()


        Try

            If OriFilename = "" Then Exit Sub

            Select Case MachineOriginPosition
                Case OriginPosition.TopLeft
                    MachineOrigin.X = 0
                    MachineOrigin.Y = 0
                Case OriginPosition.TopCenter
                    MachineOrigin.X = PBPicture.Width / 2
                    MachineOrigin.Y = 0
                Case OriginPosition.TopRight
                    MachineOrigin.X = PBPicture.Width
                    MachineOrigin.Y = 0
                Case OriginPosition.CenterLeft
                    MachineOrigin.X = 0
                    MachineOrigin.Y = -PBPicture.Height / 2
                Case OriginPosition.CenterCenter
                    MachineOrigin.X = PBPicture.Width / 2
                    MachineOrigin.Y = -PBPicture.Height / 2
                Case OriginPosition.CenterRight
                    MachineOrigin.X = PBPicture.Width
                    MachineOrigin.Y = -PBPicture.Height / 2
                Case OriginPosition.BottomLeft
                    MachineOrigin.X = 0
                    MachineOrigin.Y = -PBPicture.Height
                Case OriginPosition.BottomCenter
                    MachineOrigin.X = PBPicture.Width / 2
                    MachineOrigin.Y = -PBPicture.Height
                Case OriginPosition.BottomRight
                    MachineOrigin.X = PBPicture.Width
                    MachineOrigin.Y = -PBPicture.Height
                Case OriginPosition.FreePosition
                    MachineOrigin.X = 0
                    MachineOrigin.Y = 0
            End Select

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Converts a drawing X into a machine X by shifting by the origin and applying the axis
    ''' direction, with optional rounding to exactness digits. With origin X 400 and direction -1, X
    ''' 100 becomes 300. Errors return 0.
    ''' </summary>
    Public Function GetMachinePosition_X(ByVal XPosition As Single, Optional ByVal exactness As Integer = -1) As Single
        Dim retval As Single

        retval = 0

        Try

            retval = CSng((XPosition - MachineOrigin.X) * X_Axis_Direction)
            If exactness >= 0 Then retval = CSng(Math.Round(retval, exactness))

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' The origin Y is added because MoveOriginToCorner stores it negated. With origin Y -300 and
    ''' direction 1, Y 100 becomes -200.
    ''' </summary>
    Public Function GetMachinePosition_Y(ByVal YPosition As Single, Optional ByVal exactness As Integer = -1) As Single
        Dim retval As Single

        retval = 0

        Try

            retval = CSng((YPosition + MachineOrigin.Y) * Y_Axis_Direction)
            If exactness >= 0 Then retval = CSng(Math.Round(retval, exactness))

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Only the axis direction is applied and no origin shift, so a distance or offset converts
    ''' correctly.
    ''' </summary>
    Public Function GetRelativeMachinePosition_X(ByVal XPosition As Single, Optional ByVal exactness As Integer = -1) As Single
        Dim retval As Single

        retval = 0

        Try


            retval = CSng(XPosition * X_Axis_Direction)
            If exactness >= 0 Then retval = CSng(Math.Round(retval, exactness))

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return retval
    End Function

    Public Function GetRelativeMachinePosition_Y(ByVal YPosition As Single, Optional ByVal exactness As Integer = -1) As Single
        Dim retval As Single

        retval = 0

        Try

            retval = CSng(YPosition * Y_Axis_Direction)
            If exactness >= 0 Then retval = CSng(Math.Round(retval, exactness))

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Formats the value and then replaces both '.' and ',' with DecSep. Any group separator
    ''' produced by Format is replaced too: 1234.5 with "N2" in an English culture gives "1,234.50",
    ''' which becomes "1,234,50" with the default ','.
    ''' </summary>
    Public Function GetPositionString(ByVal Position As Single, Optional ByVal DecSep As Char = ","c, Optional ByVal Format As String = "") As String
        If Format <> "" Then
            Return Replace(Replace(Position.ToString(Format), ".", CStr(DecSep)), ",", CStr(DecSep))
        Else
            Return Replace(Replace(Position.ToString, ".", CStr(DecSep)), ",", CStr(DecSep))
        End If
    End Function

    ''' <summary>
    ''' Joins contours of the same ToolType whose open ends lie within MaxDist of each other. For
    ''' each pair (i, j) with j after i, it tests end-to-start, end-to-end, start-to-end and
    ''' start-to-start in that order and acts on the first match. The matching end of j is first
    ''' snapped onto i's point, and then the elements are moved into i. Merged contours are emptied
    ''' but stay in the collection; the ElementCount &gt; 0 test skips them from then on.
    ''' </summary>
    Public Sub StickTexts(ByRef Contours As theContours, ByVal MaxDist As Single)
        Dim i, j, n As Integer

        On Error GoTo errhandler
        If Contours.ContoursCount <= 1 Then Exit Sub

        CAMView.lblStatus.Text = "Stick Texts"
        CAMView.lblStatus.Refresh()
        CAMView.ProgressBar.Maximum = Contours.ContoursCount
        CAMView.ProgressBar.Value = 0

        For i = 0 To Contours.ContoursCount - 2

            CAMView.ProgressBar.Value = i

            For j = i + 1 To Contours.ContoursCount - 1

                If Contours.Contours(i).ElementCount > 0 And Contours.Contours(j).ElementCount > 0 Then

                    If Contours.Contours(i).ToolType = Contours.Contours(j).ToolType Then
                        If GraphCalc.IsEqualPoint(Contours.Contours(i).LastElement.Endpoint, Contours.Contours(j).FirstElement.Startpoint, MaxDist) Then
                            Contours.Contours(j).FirstElement.Startpoint.X = Contours.Contours(i).LastElement.Endpoint.X
                            Contours.Contours(j).FirstElement.Startpoint.Y = Contours.Contours(i).LastElement.Endpoint.Y

                            ' End of i meets start of j: j's elements are appended to i in their
                            ' own order.
                            For n = 0 To Contours.Contours(j).ElementCount - 1
                                Contours.Contours(i).AddElement(Contours.Contours(j).Elements(n).GetCopy, -1)
                            Next

                            Do While Contours.Contours(j).ElementCount > 0
                                Contours.Contours(j).delLastElement(Contours.Contours(j).ElementCount)
                            Loop
                        Else
                            If GraphCalc.IsEqualPoint(Contours.Contours(i).LastElement.Endpoint, Contours.Contours(j).LastElement.Endpoint, MaxDist) Then
                                Contours.Contours(j).LastElement.Endpoint.X = Contours.Contours(i).LastElement.Endpoint.X
                                Contours.Contours(j).LastElement.Endpoint.Y = Contours.Contours(i).LastElement.Endpoint.Y

                                ' End of i meets end of j: j is appended backwards, from its last
                                ' element to its first, through AddReversedElement.
                                For n = 0 To Contours.Contours(j).ElementCount - 1
                                    Contours.Contours(i).AddReversedElement(Contours.Contours(j).Elements(Contours.Contours(j).ElementCount - n - 1).GetCopy)
                                Next

                                Do While Contours.Contours(j).ElementCount > 0
                                    Contours.Contours(j).delLastElement(Contours.Contours(j).ElementCount)
                                Loop
                            Else
                                If GraphCalc.IsEqualPoint(Contours.Contours(i).FirstElement.Startpoint, Contours.Contours(j).LastElement.Endpoint, MaxDist) Then

                                    Contours.Contours(j).LastElement.Endpoint.X = Contours.Contours(i).FirstElement.Startpoint.X
                                    Contours.Contours(j).LastElement.Endpoint.Y = Contours.Contours(i).FirstElement.Startpoint.Y
                                    ' Start of i meets end of j: j is followed by i and the whole
                                    ' chain is copied back into i in reverse. i ends up holding
                                    ' the joined path running from i's far end to j's start.
                                    For n = 0 To Contours.Contours(i).ElementCount - 1
                                        Contours.Contours(j).AddElement(Contours.Contours(i).Elements(n).GetCopy, -1)
                                    Next
                                    Do While Contours.Contours(i).ElementCount > 0
                                        Contours.Contours(i).delLastElement(Contours.Contours(i).ElementCount)
                                    Loop
                                    For n = 0 To Contours.Contours(j).ElementCount - 1
                                        Contours.Contours(i).AddReversedElement(Contours.Contours(j).Elements(Contours.Contours(j).ElementCount - n - 1).GetCopy)
                                    Next
                                    Do While Contours.Contours(j).ElementCount > 0
                                        Contours.Contours(j).delLastElement(Contours.Contours(j).ElementCount)
                                    Loop
                                Else
                                    If GraphCalc.IsEqualPoint(Contours.Contours(i).FirstElement.Startpoint, Contours.Contours(j).FirstElement.Startpoint, MaxDist) Then

                                        Contours.Contours(j).FirstElement.Startpoint.X = Contours.Contours(i).FirstElement.Startpoint.X
                                        Contours.Contours(j).FirstElement.Startpoint.Y = Contours.Contours(i).FirstElement.Startpoint.Y

                                        ' Start of i meets start of j: i is reversed so that its
                                        ' old start becomes its end, and then j is appended in
                                        ' order.
                                        Contours.ReverseContour(i)

                                        For n = 0 To Contours.Contours(j).ElementCount - 1
                                            Contours.Contours(i).AddElement(Contours.Contours(j).Elements(n).GetCopy, -1)
                                        Next
                                        Do While Contours.Contours(j).ElementCount > 0
                                            Contours.Contours(j).delLastElement(Contours.Contours(j).ElementCount)
                                        Loop
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If


            Next

        Next

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        CAMView.lblStatus.Refresh()

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Greedy nearest-neighbour ordering to shorten travel between contours. For each position i,
    ''' it finds among the later, unchecked contours the one whose start or end lies nearest the end
    ''' of contour i. That contour is swapped into i+1 and reversed if its end was the nearer one.
    ''' When both ends are equally near, the reversed choice wins. Example: contour 0 ends at
    ''' (10,0); a candidate starting at (11,0) is 1 away and beats one ending at (10,2), which is 2
    ''' away, and is taken unreversed.
    ''' </summary>
    Public Sub OptimizeSequence(ByRef Contours As theContours)
        Dim i, j, mincont As Integer
        Dim d1, d2, minlen As Double
        Dim rev As Boolean
        Dim d11 As Double
        Dim d12 As Double

        On Error GoTo errhandler
        If Contours.ContoursCount <= 1 Then Exit Sub

        CAMView.lblStatus.Text = "Sequenzoptimierung"
        CAMView.lblStatus.Refresh()
        CAMView.ProgressBar.Maximum = Contours.ContoursCount
        CAMView.ProgressBar.Value = 0

        'Für alle Konturen Checked auf false setzen
        For i = 0 To Contours.ContoursCount - 1
            Contours.Contours(i).Checked = False
        Next

        For i = 0 To Contours.ContoursCount - 2
            CAMView.lblStatus.Text = "Sequenzoptimierung Contour" & (i + 1).ToString & " von " & (Contours.ContoursCount).ToString
            mincont = -1
            minlen = -1
            rev = False
            For j = i + 1 To Contours.ContoursCount - 1
                If j <> i And Not Contours.Contours(j).Checked Then
                    d1 = CalcLineLength(Contours.Contours(i).LastElement.Endpoint, Contours.Contours(j).FirstElement.Startpoint)
                    d2 = CalcLineLength(Contours.Contours(i).LastElement.Endpoint, Contours.Contours(j).LastElement.Endpoint)
                    If d1 < d2 Then
                        ' mincont > 0 means "a candidate was found". This works because j starts
                        ' at i+1, which is at least 1, so no real candidate index is 0.
                        If mincont > 0 Then
                            If d1 < minlen Then
                                mincont = j
                                minlen = d1
                                rev = False
                            End If
                        Else
                            mincont = j
                            minlen = d1
                            rev = False
                        End If
                    Else
                        If mincont > 0 Then
                            If d2 < minlen Then
                                mincont = j
                                minlen = d2
                                rev = True
                            End If
                        Else
                            mincont = j
                            minlen = d2
                            rev = True
                        End If
                    End If
                End If
            Next
            If mincont > 0 Then
                If mincont <> (i + 1) Then Contours.ExchangeContours(i + 1, mincont)
                Contours.Contours(i + 1).Checked = True
                If rev Then Contours.ReverseContour(i + 1)
            End If

            ' Only the first contour is oriented afterwards. It is reversed when its start lies
            ' closer to the second contour's start than its end does.
            If i = 0 Then
                d11 = CalcLineLength(Contours.Contours(i).FirstElement.Startpoint, Contours.Contours(i + 1).FirstElement.Startpoint)
                d12 = CalcLineLength(Contours.Contours(i).LastElement.Endpoint, Contours.Contours(i + 1).FirstElement.Startpoint)
                If d11 < d12 Then
                    Contours.ReverseContour(i)
                End If
            End If
            CAMView.ProgressBar.Value = i + 1
        Next
        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0


        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Uses reflection to look for a public method with the given name, not a property. It returns
    ''' True only if GetType().GetMethod finds one.
    ''' </summary>
    Public Function checkProperty(ByVal objectt As Object, ByVal propertyy As String) As Boolean

        Dim aT As Type = objectt.GetType

        Return Not aT.GetMethod(propertyy) Is Nothing

    End Function

    ''' <summary>
    ''' Sums the path length of a contour: arcs through CalcArcLength, circles as 2 * PI * Radius,
    ''' and lines as their length. Other element types add nothing. A 10-unit line and a 90 degree
    ''' arc of radius 5 give 10 + 7.854 = 17.854.
    ''' </summary>
    Public Function GetContourSurface(ByRef Contour As aContour) As Single
        Dim i As Integer
        Dim retval As Single

        Try

            If Contour.ElementCount > 0 Then
                For i = 0 To Contour.ElementCount - 1

                    If Contour.Elements(i).Type = ElementType.Arc Then
                        retval = retval + CalcArcLength(Contour.Elements(i).Radius, Contour.Elements(i).Arcang)
                    ElseIf Contour.Elements(i).Type = ElementType.Circle Then
                        retval = CSng(retval + Contour.Elements(i).Radius * 2 * PI)
                    ElseIf Contour.Elements(i).Type = ElementType.Line Then
                        retval = retval + CalcLineLength(Contour.Elements(i).Startpoint, Contour.Elements(i).Endpoint)
                    End If
                Next
            End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Radius of a circle whose circumference equals the given length: 31.4159 gives 5. Combined
    ''' with GetContourSurface, it yields a replacement circle of equal perimeter.
    ''' </summary>
    Public Function CalcRadiusFromSurface(ByVal surface As Single) As Single
        Dim replsurfrad As Single

        Try

            replsurfrad = CSng(surface / (2 * Pi))

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return replsurfrad
    End Function

    ''' <summary>
    ''' Returns True with a copy of the element for the first Circle found. It also returns True for
    ''' a run of consecutive arcs with the same radius and centre whose absolute sweeps add up to at
    ''' least 340 degrees, returning a copy of the run's first arc. Four 90 degree arcs of radius 10
    ''' around one centre total 360 and qualify.
    ''' </summary>
    Public Function ContainsFullCircle(ByRef Contour As aContour, ByRef RetElement As aElement) As Boolean
        Dim i As Integer
        Dim radiussum As Single
        Dim FullCircle As Boolean
        Dim radiusval, ArcVal As Single
        Dim MidPt As PointF
        Dim CPtr As Integer

        ContainsFullCircle = False
        FullCircle = False
        radiusval = -1
        ArcVal = -1
        radiussum = 0

        Try

            If Contour.ElementCount > 0 Then
                For i = 0 To Contour.ElementCount - 1

                    If Contour.Elements(i).Type = ElementType.Arc Then
                        radiusval = Math.Abs(Contour.Elements(i).Radius)

                        ' A new run starts when none is active (ArcVal is -1 at the start and
                        ' after any non-arc) or when this radius exceeds the current one by more
                        ' than 0.15. An arc that neither starts a run nor passes equalLength with
                        ' tolerance 0.1 ends the search with False.
                        If ArcVal <= 0 Or ArcVal < radiusval - 0.15 Then
                            ArcVal = radiusval
                            FullCircle = True
                            radiussum = Math.Abs(Contour.Elements(i).Arcang)
                            MidPt = Contour.Elements(i).Centerpoint
                            CPtr = i
                        Else
                            If equalLength(ArcVal, Math.Abs(Contour.Elements(i).Radius), 0.1) Then
                                If IsEqualPoint(MidPt, Contour.Elements(i).Centerpoint, 0.2) Then
                                    FullCircle = True
                                    radiussum = radiussum + Math.Abs(Contour.Elements(i).Arcang)
                                Else
                                    ' A same-radius arc with a different centre does not extend
                                    ' the sum, but if the run so far already reaches 340 degrees,
                                    ' that run is returned.
                                    If radiussum >= 340 Then
                                        RetElement = Contour.Elements(CPtr).GetCopy
                                        ContainsFullCircle = True
                                        Exit Function
                                    End If
                                End If
                            Else
                                Return False
                            End If

                        End If

                    Else

                        If Contour.Elements(i).Type = ElementType.Circle Then
                            RetElement = Contour.Elements(i).GetCopy
                            Return True
                        Else
                            If radiussum >= 340 Then
                                RetElement = Contour.Elements(CPtr).GetCopy
                                Return True
                            End If
                            ArcVal = -1
                        End If
                    End If

                Next

                If radiussum >= 340 Then
                    RetElement = Contour.Elements(CPtr).GetCopy
                    Return True
                End If

            End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return ContainsFullCircle
    End Function

    ''' <summary>
    ''' Collects the indexes of text elements that carry a code in braces, appending them to the
    ''' caller's list without clearing it. The text from the first '{' has its braces removed and is
    ''' cut at '|'. It is trimmed and lower-cased, must start with b, s or g, and its part after the
    ''' first '-' must be numeric. "Hole {B-8.5|x}" reduces to "b-8.5" and then 8.5, so it matches.
    ''' "{B-8}abc" reduces to "8abc", which is not numeric, so it does not.
    ''' </summary>
    Public Function ContainsDrillText(ByRef Contour As aContour, ByRef RetElement As List(Of Integer)) As Boolean
        Dim i As Integer

        ContainsDrillText = False

        Try
            Dim txt As String
            If Contour.ElementCount > 0 Then
                For i = 0 To Contour.ElementCount - 1

                    If Contour.Elements(i).Type = ElementType.Text Then
                        txt = Contour.Elements(i).Text
                        If txt.Contains("{") Then
                            If txt.Contains("}") Then

                                txt = txt.Substring(txt.IndexOf("{"))
                                txt = txt.Replace("{", "").Replace("}", "")

                                If txt.Contains("|") Then txt = txt.Split("|").First.Trim

                                txt = Trim(txt).ToLower

                                If txt.StartsWith("b") Or txt.StartsWith("s") Or txt.StartsWith("g") Then
                                    If txt.Contains("-") Then
                                        txt = Split(txt, "-")(1)
                                        ' -999999 serves as the failure value of getSVal; only a
                                        ' successful parse, giving any other value, counts.
                                        If getSVal(txt, -999999) <> -999999 Then

                                            ContainsDrillText = True
                                            RetElement.Add(i)

                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If


                Next

            End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return ContainsDrillText
    End Function


    ''' <summary>
    ''' Stricter than ContainsFullCircle: every arc must share the radius and centre of the first
    ''' arc within 0.1, and together they must sweep at least 340 degrees. Reaching a Circle element
    ''' returns True at once. Lines, curves, rectangles and Bezier types return False. Other types,
    ''' such as points and text, are skipped. An empty contour returns False.
    ''' </summary>
    Public Function IsFullCircle(ByRef Contour As aContour) As Boolean
        Dim i As Integer

        Dim radiussum As Single
        Dim FullCircle As Boolean
        Dim radiusval As Single
        Dim MidPt As PointF

        IsFullCircle = False
        FullCircle = False
        radiusval = -1
        radiussum = 0

        Try

            If Contour.ElementCount > 0 Then
                For i = 0 To Contour.ElementCount - 1

                    If Contour.Elements(i).Type = ElementType.Arc Then
                        If radiusval <= 0 Then
                            radiusval = Math.Abs(Contour.Elements(i).Radius)
                            FullCircle = True
                            radiussum = radiussum + Math.Abs(Contour.Elements(i).Arcang)
                            MidPt = Contour.Elements(i).Centerpoint
                        Else
                            If equalLength(radiusval, Math.Abs(Contour.Elements(i).Radius), 0.1) Then
                                If IsEqualPoint(MidPt, Contour.Elements(i).Centerpoint, 0.1) Then
                                    FullCircle = True
                                    radiussum = radiussum + Math.Abs(Contour.Elements(i).Arcang)
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End If
                    Else

                        If Contour.Elements(i).Type = ElementType.Circle Then
                            Return True
                        End If
                        If Contour.Elements(i).Type = ElementType.Line Or Contour.Elements(i).Type = ElementType.curve Or Contour.Elements(i).Type = ElementType.Rectangle Or Contour.Elements(i).Type = ElementType.Bezier Or Contour.Elements(i).Type = ElementType.Bezierspline Then
                            Return False
                        End If
                    End If

                Next

                If FullCircle And radiussum >= 340 Then
                    Return True
                End If

            End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return IsFullCircle
    End Function

    Public Function GetAngleBetweenElements(ByRef FirstElement As aElement, ByRef LastElement As aElement) As Single
        Dim fAngle As Single
        On Error GoTo errhandler

        ' The angle is the difference between FirstElement's direction at its end and
        ' LastElement's direction at its start, passed through GetAng360. The loop then subtracts
        ' 180 until it is at most 180, so 270 becomes 90.
        fAngle = CSng(GetAng360(FirstElement.GetDirectionEnd - LastElement.GetDirection))

        Do Until fAngle <= 180
            fAngle = fAngle - 180
        Loop

        Return fAngle


        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Shows the open dialog with one filter per licensed importer, plus image files when WithImage
    ''' is set. It returns the lower-cased label of the chosen filter. With ReadFile True it also
    ''' reads the file through ReadGeoFile. Cancel, or an empty file name, returns "". The chosen
    ''' path is returned through aFilename.
    ''' </summary>
    Public Function FileOpen(Optional ByVal WithImage As Boolean = True, Optional ByVal ReadFile As Boolean = True, Optional ByRef aFilename As String = "", Optional DefaultSource As String = "") As String
        'Per unique FileOpenDialog Öffnen
        On Error GoTo errhandler
        Dim result As DialogResult
        Dim filename As String = ""
        Dim Filetype As String

        CAMView.FileOpen.FileName = ""
        CAMView.FileOpen.Filter = ""

        CAMView.FileOpen.InitialDirectory = DefaultSource


        Filetype = ""

        ' Each entry adds "Label|patterns", with '|' between entries. The labels must match,
        ' lower-cased, the Case strings in ReadGeoFile, because the dispatch goes by label and not
        ' by extension. That is also why two importers can share a pattern such as *.CNC or *.csv.
        If Licences(LicenceType.CAMVIEW_Import_P2P) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Pic2Plate|*.p2p"
        End If

        If Licences(LicenceType.CAMVIEW_Import_INI) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Act-Ini|*.ini"
        End If

        If Licences(LicenceType.CAMVIEW_Import_MicrostepDIN) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Microstep-Din|*.CNC"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabDIN) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "ESAB-Din|*.MPG"
        End If

        If Licences(LicenceType.CAMVIEW_Import_TrumpfLST) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Trumpf|*.LST"
        End If

        If Licences(LicenceType.CAMVIEW_Import_Morbidelli) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Morbidelli|*.XXL"
        End If

        If Licences(LicenceType.CAMVIEW_Import_Kimla) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Kimla|*.NC"
        End If

        If Licences(LicenceType.CAMVIEW_Import_Multicam) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Multicam|*.CNC"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_1) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_1|*.MPG;*.LOS"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_2) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_2|*.MPG;*.LOS"
        End If
        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_3) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_3|*.ESI;*.LOS"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_4) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_4|*.ESI;*.MPG;*.LOS"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_5) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_5|*.ESI;*.MPG;*.LOS;*.DAT"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_6) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_6|*.ESI;*.MPG;*.LOS;*.DAT"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_7) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_7|*.ESI;*.MPG;*.LOS;*.DAT"
        End If

        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_8) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_8|*.ESI;*.MPG;*.LOS;*.DAT"
        End If
        If Licences(LicenceType.CAMVIEW_Import_EsabEssi_9) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "EsabEssi_9|*.ESI;*.MPG;*.LOS;*.DAT"
        End If

        If Licences(LicenceType.CAMVIEW_Import_MesserDin) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Messer-Din|*.txt;*.din;*.cnc;*.prg"
        End If

        If Licences(LicenceType.CAMVIEW_Import_DorveTia_CSV) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "DorveTia-CSV|*.csv"
        End If

        If Licences(LicenceType.CAMVIEW_Import_Demo_CSV) Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "DemoShapes-CSV|*.csv"
        End If

        If WithImage Then
            If Filetype <> "" Then Filetype = Filetype & "|"
            Filetype = Filetype & "Bilddateien|*.jpg;*.png;*.jpeg;*.gif;*.bmp;*.emf;*.tif"
        End If

        CAMView.FileOpen.Filter = Filetype
        result = CAMView.FileOpen.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            ' FilterIndex is 1-based and each filter occupies two elements after the split, so the
            ' label sits at index 2 * FilterIndex - 2. With "A|*.a|B|*.b" and FilterIndex 2,
            ' element 2 gives "b".
            filename = LCase(Split(CAMView.FileOpen.Filter, "|")((CAMView.FileOpen.FilterIndex * 2) - 2))
            CursorTypes.SetCursor(EnumCursorTypes.Busy)
            If CAMView.FileOpen.FileName = "" Then
                Return ""
            End If

            aFilename = CAMView.FileOpen.FileName
            If Not ReadFile Then Return filename
            ReadGeoFile(CAMView.FileOpen.FileName, filename)
            Return filename

        End If
        Return filename

        Exit Function
errhandler: : Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Dispatches to an importer by the lower-cased filter label that FileOpen returns. Any label
    ''' without its own case, including the image filter, loads the file as a background picture.
    ''' </summary>
    Public Sub ReadGeoFile(ByVal Filename As String, ByVal Filetype As String)
        On Error GoTo errhandler
        CursorTypes.SetCursor(EnumCursorTypes.Busy)

        Select Case LCase(Filetype)

            Case "pic2plate"
                CAMView.ClearControl("FileOpen")
                ReadP2PFile(Filename)

            Case "act-ini"
                CAMView.ShowIniProperties()
                AlmaIni.ReadIniFile(Filename)

            Case "trumpf"
                CAMView.ShowIniProperties()
                TrumpfLST.ReadTrumpfLSTFile(Filename)

            Case "esab-din"
                EsabDin.ReadEsabDinFile(Filename)

            Case "microstep-din"
                MicrostepDIN.ReadMicrostepDinFile(Filename)

            Case "morbidelli"
                MorbidelliXXL.ReadMorbidelliFile(Filename)

            Case "kimla"
                CAMView.ShowIniProperties()
                Kimla.ReadKimlaFile(Filename)

            Case "multicam"
                Multicam.ReadMulticamFile(Filename)

            Case "esabessi_1"
                EsabEssi1.ReadEsabEssi(Filename)
            Case "esabessi_2"
                EsabEssi2.ReadEsabEssi(Filename)
            Case "esabessi_3"
                EsabEssi3.ReadEsabEssi(Filename)
            Case "esabessi_4"
                EsabEssi4.ReadEsabEssi(Filename)
            Case "esabessi_5"
                EsabEssi5.ReadEsabEssi(Filename)
            Case "esabessi_6"
                EsabEssi6.ReadEsabEssi(Filename)
            Case "esabessi_7"
                EsabEssi7.ReadEsabEssi(Filename)
            Case "esabessi_8"
                EsabEssi8.ReadEsabEssi(Filename)
            Case "esabessi_9"
                EsabEssi9.ReadEsabEssi(Filename)

            Case "messer-din"
                MesserDIN.ReadMesserDinFile(Filename)

            Case "dorvetia-csv"
                DorveTia_CSV.ReadCSVFile(Filename, "")

            Case "demoshapes-csv"
                DemoShapes_CSV.ReadCSVFile(Filename, "")

            Case Else
                CAMView.ClearControl("FileOpen")
                OpenBackgroundImage(Filename)

        End Select

        ' The status text and OriFilename are taken from the dialog's FileName, not from the
        ' Filename argument, so the dialog must have been used first. This overwrites the bare
        ' name that OpenBackgroundImage stored with the full path.
        CursorTypes.SetCursor(EnumCursorTypes.Standard)
        CAMView.lblInfo.Text = IO.Path.GetFileName(CAMView.FileOpen.FileName)
        OriFilename = CAMView.FileOpen.FileName

        Exit Sub
errhandler: : Call ErrorReporting()
        Resume Next
    End Sub

End Module
