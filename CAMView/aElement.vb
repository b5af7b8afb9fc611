' Describes one drawing element (a line, arc, circle or another type) by its points, angles and
' depths, and derives its direction, length and midpoint from them. Direction is a cached field
' filled on first read by GetDirection, and for lines also by GetDirectionEnd. GetCopy copies the
' geometry and settings but leaves Direction at -1 and Highlights unset, so the copy recomputes
' its direction. HighlightClass can copy itself; MultiColorSteps pairs a colour with a step.
Option Explicit On


Public Class aElement
    Public Centerpoint As System.Drawing.PointF
    Public Radius As Single
    Public Rectangle As System.Drawing.RectangleF
    Public Startpoint As System.Drawing.PointF
    Public Endpoint As System.Drawing.PointF
    Public Startang As Single
    Public Arcang As Single
    Public Curvepoints() As System.Drawing.PointF
    Public HighlightCount As Integer
    Public Highlights() As HighlightClass
    Public Type As ElementType
    Public Depth As Single
    Public Startdepth As Single
    Public LineWidth As Single
    ''' <summary>
    ''' -1 means the direction has not been computed yet.
    ''' </summary>
    Public Direction As Double = -1
    Public Text As String
    Public TextHeight As Single
    Public CommandType As CommandsType

    Public Function GetCopy() As aElement
        Dim mypoint As New aElement
        Dim c As Integer

        mypoint.Centerpoint = Centerpoint
        mypoint.Radius = Radius
        mypoint.Rectangle = Rectangle
        mypoint.Startpoint = Startpoint
        mypoint.Endpoint = Endpoint
        mypoint.Startang = Startang
        mypoint.Arcang = Arcang

        ' The points go into a new array, so the copy shares no array with the source; an
        ' exception here is caught, and the remaining fields are still copied.
        Try
            If IsNothing(Curvepoints) = False Then
                If Curvepoints.Count > 0 Then

                    ReDim mypoint.Curvepoints(Curvepoints.Count - 1)
                    For c = 0 To Curvepoints.Count - 1
                        mypoint.Curvepoints(c) = Curvepoints(c)
                    Next

                End If
            End If
        Catch ex As Exception

        End Try

        mypoint.Type = Type
        mypoint.Depth = Depth
        mypoint.Startdepth = Startdepth
        mypoint.LineWidth = LineWidth
        mypoint.Text = Text
        mypoint.TextHeight = TextHeight
        mypoint.CommandType = CommandType

        Return mypoint
    End Function

    Public ReadOnly Property isHorizontal() As Boolean

        Get
            ' True only for lines whose start and end Y agree within the 0.01 tolerance passed to
            ' equalLength; every other type gives False.
            If Type = ElementType.Line And equalLength(Startpoint.Y, Endpoint.Y, 0.01) Then
                Return True
            Else
                Return False
            End If

        End Get

    End Property

    Public ReadOnly Property isVertical() As Boolean

        Get
            If Type = ElementType.Line And equalLength(Startpoint.X, Endpoint.X, 0.01) Then
                Return True
            Else
                Return False
            End If

        End Get

    End Property

    Public ReadOnly Property GetDirection() As Double
        Get
            ' A negative Direction means "not yet computed". The result is cached in Direction,
            ' and for lines GetDirectionEnd writes the same field. After either property is read,
            ' both return that cached value for lines until Direction is set negative again. For
            ' arcs GetDirectionEnd computes the exit tangent each time and leaves Direction alone.
            If Direction < 0 Then
                If Type = ElementType.Line Then


                    ' X values within 0.001 give 90 when Y increases and 270 otherwise; other
                    ' lines use atan2 of the start-to-end vector, so (0,0) to (1,1) gives 45 and
                    ' (0,0) to (-1,0) gives 180.
                    If Math.Abs(Startpoint.X - Endpoint.X) < 0.001 Then
                        If Startpoint.Y < Endpoint.Y Then
                            Direction = 90
                        Else
                            Direction = 270
                        End If
                    Else
                        Direction = GetAng360(RadToDeg(Math.atan2(DistanceY_Start_to_End, DistanceX_Start_to_End)))
                    End If


                ElseIf Type = ElementType.Arc Then
                    'here we calculate the entry direction
                    Direction = RadToDeg(Math.atan2(DistanceY_Start_to_Center, DistanceX_Start_to_Center))
                    ' The atan2 gives the angle of the radius from Centerpoint to Startpoint;
                    ' adding or subtracting 90 turns it into the tangent, the sign of Radius
                    ' choosing the sense. Centre (0,0), start (1,0), positive Radius: 0 + 90 = 90.
                    If Radius > 0 Then
                        Direction = Direction + 90
                    Else
                        Direction = Direction - 90
                    End If
                    Direction = GetAng360(Direction)

                Else
                    ' Other types return 0 without caching, so Direction stays negative.
                    Return 0
                End If

            End If
            Return Direction
        End Get
    End Property

    Public ReadOnly Property GetDirectionEnd() As Double
        Get
            ' A line's end direction equals its start direction, so lines share the cached value;
            ' arcs always compute their exit tangent below.
            If Direction < 0 Or Type = ElementType.Arc Then
                If Type = ElementType.Line Then


                    If Math.Abs(Startpoint.X - Endpoint.X) < 0.001 Then
                        If Startpoint.Y < Endpoint.Y Then
                            Direction = 90
                        Else
                            Direction = 270
                        End If
                    Else
                        Direction = GetAng360(RadToDeg(Math.atan2(DistanceY_Start_to_End, DistanceX_Start_to_End)))
                    End If


                ElseIf Type = ElementType.Arc Then
                    'here we calculate the exit direction
                    Dim ExitDirection As Double = RadToDeg(Math.atan2(DistanceY_End_to_Center, DistanceX_End_to_Center))
                    ' Same rule at Endpoint: centre (0,0), end (0,1), positive Radius gives 90 +
                    ' 90 = 180.
                    If Radius > 0 Then
                        ExitDirection = ExitDirection + 90
                    Else
                        ExitDirection = ExitDirection - 90
                    End If
                    Return GetAng360(ExitDirection)

                Else
                    Return 0
                End If

            End If
            Return Direction
        End Get
    End Property

    Public ReadOnly Property DistanceX_Start_to_End() As Single
        Get
            DistanceX_Start_to_End = Endpoint.X - Startpoint.X
        End Get
    End Property

    Public ReadOnly Property DistanceY_Start_to_End() As Single
        Get
            DistanceY_Start_to_End = Endpoint.Y - Startpoint.Y
        End Get
    End Property

    ''' <summary>
    ''' These center-relative values are point minus Centerpoint, the vector from the centre to the
    ''' point, as the atan2 calls need.
    ''' </summary>
    Public ReadOnly Property DistanceY_Start_to_Center() As Single
        Get
            DistanceY_Start_to_Center = Startpoint.Y - Centerpoint.Y
        End Get
    End Property

    Public ReadOnly Property DistanceX_Start_to_Center() As Single
        Get
            DistanceX_Start_to_Center = Startpoint.X - Centerpoint.X
        End Get
    End Property

    Public ReadOnly Property DistanceY_End_to_Center() As Single
        Get
            DistanceY_End_to_Center = Endpoint.Y - Centerpoint.Y
        End Get
    End Property

    Public ReadOnly Property DistanceX_End_to_Center() As Single
        Get
            DistanceX_End_to_Center = Endpoint.X - Centerpoint.X
        End Get
    End Property

    ReadOnly Property Length() As Single
        Get
            If Type = ElementType.Line Then
                ' Distance between the endpoints: (0,0) to (3,4) gives 5.
                Return CSng(Math.Abs(Math.Sqrt(Math.pow(Math.Abs(DistanceX_Start_to_End), 2) + Math.pow(Math.Abs(DistanceY_Start_to_End), 2))))
            ElseIf Type = ElementType.Arc Then
                ' Abs keeps the result non-negative whatever the signs of Radius and Arcang; a
                ' circle counts as a 360-degree arc.
                Return CSng(Math.Abs(Utils.CalcArcLength(Radius, Arcang)))
            ElseIf Type = ElementType.Circle Then
                Return CSng(Math.Abs(Utils.CalcArcLength(Radius, 360)))
            Else
                Return 0
            End If
        End Get
    End Property

    ReadOnly Property GetMidPoint() As PointF
        Get
            If Type = ElementType.Line Then
                ' Start plus half the start-to-end vector: (0,0) to (4,2) gives (2,1).
                Return New PointF(Startpoint.X + DistanceX_Start_to_End / 2, Startpoint.Y + DistanceY_Start_to_End / 2)
            End If
        End Get
    End Property

End Class
Public Class HighlightClass
    Public Position As PointF
    Public Visible As Boolean
    ''' <summary>
    ''' Returns a new instance with the same Position and Visible.
    ''' </summary>
    Public Function getCopy() As HighlightClass
        Dim hlclass As New HighlightClass
        hlclass.Position = Position
        hlclass.Visible = Visible
        Return hlclass
    End Function
End Class

Public Class MultiColorSteps
    Public aColor As System.Drawing.Color
    Public aStep As Double
    Public Sub New(ByVal myColor As System.Drawing.Color, ByVal myStep As Double)
        aColor = myColor
        aStep = myStep
    End Sub
End Class
