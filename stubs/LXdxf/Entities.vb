' Stand-in for the DXF library's entities (namespace LXdxf.Entities) that CAMView's DXFExport
' uses: Line, Circle, Arc, Text, LwPolyline, Polyline and Spline with their vertices, each with
' Layer and Color. Each entity writes itself into the ENTITIES section of DxfDocument.Save.
Imports LXdxf.Tables

Namespace LXdxf.Entities

    Public MustInherit Class EntityObject
        Public Layer As New Layer("0")
        Public Color As AciColor

        Friend MustOverride Sub Write(ByVal w As DxfWriter, ByVal owner As String)
    End Class

    Public Class Line
        Inherits EntityObject
        Public StartPoint, EndPoint As Vector2

        Public Sub New(ByVal startPoint As Vector2, ByVal endPoint As Vector2)
            Me.StartPoint = startPoint
            Me.EndPoint = endPoint
        End Sub

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            w.EntityHead("LINE", owner, Me)
            w.Code(100, "AcDbLine")
            w.Num(10, StartPoint.X) : w.Num(20, StartPoint.Y) : w.Num(30, 0)
            w.Num(11, EndPoint.X) : w.Num(21, EndPoint.Y) : w.Num(31, 0)
        End Sub
    End Class

    Public Class Circle
        Inherits EntityObject
        Public Center As Vector2
        Public Radius As Double

        Public Sub New(ByVal center As Vector2, ByVal radius As Double)
            Me.Center = center
            Me.Radius = radius
        End Sub

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            w.EntityHead("CIRCLE", owner, Me)
            w.Code(100, "AcDbCircle")
            w.Num(10, Center.X) : w.Num(20, Center.Y) : w.Num(30, 0) : w.Num(40, Radius)
        End Sub
    End Class

    ''' <summary>
    ''' Runs counter-clockwise from StartAngle to EndAngle, in degrees; both are written in 0-360.
    ''' </summary>
    Public Class Arc
        Inherits Circle
        Public StartAngle, EndAngle As Double

        Public Sub New(ByVal center As Vector2, ByVal radius As Double, ByVal startAngle As Double, ByVal endAngle As Double)
            MyBase.New(center, radius)
            Me.StartAngle = startAngle
            Me.EndAngle = endAngle
        End Sub

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            w.EntityHead("ARC", owner, Me)
            w.Code(100, "AcDbCircle")
            w.Num(10, Center.X) : w.Num(20, Center.Y) : w.Num(30, 0) : w.Num(40, Radius)
            w.Code(100, "AcDbArc")
            ' Both angles are folded into 0 to 360 before writing; for example, -90 becomes ((-90
            ' Mod 360) + 360) Mod 360 = 270.
            w.Num(50, ((StartAngle Mod 360) + 360) Mod 360) : w.Num(51, ((EndAngle Mod 360) + 360) Mod 360)
        End Sub
    End Class

    Public Class Text
        Inherits EntityObject
        Public Value As String
        Public Position As Vector2
        Public Height As Double
        Public Rotation As Double

        Public Sub New(ByVal value As String, ByVal position As Vector2, ByVal height As Double)
            Me.Value = value
            Me.Position = position
            Me.Height = height
        End Sub

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            w.EntityHead("TEXT", owner, Me)
            w.Code(100, "AcDbText")
            w.Num(10, Position.X) : w.Num(20, Position.Y) : w.Num(30, 0) : w.Num(40, Height)
            w.Code(1, Value) : w.Num(50, Rotation) : w.Code(7, "Standard")
            w.Code(100, "AcDbText")
        End Sub
    End Class

    Public Class LwPolylineVertex
        Public Position As Vector2
        Public Bulge As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal bulge As Double)
            Position = New Vector2(x, y)
            Me.Bulge = bulge
        End Sub
    End Class

    ''' <summary>
    ''' A vertex's bulge bends the segment to the next vertex: tan(sweep/4), positive counter-clockwise.
    ''' </summary>
    Public Class LwPolyline
        Inherits EntityObject
        Public ReadOnly Vertexes As New List(Of LwPolylineVertex)
        Public IsClosed As Boolean

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            w.EntityHead("LWPOLYLINE", owner, Me)
            w.Code(100, "AcDbPolyline")
            ' The constant width (43) is always 0, and no per-vertex widths or elevation are
            ' written, since LwPolylineVertex holds only Position and Bulge.
            w.Code(90, Vertexes.Count.ToString) : w.Code(70, If(IsClosed, "1", "0")) : w.Num(43, 0)
            For Each v As LwPolylineVertex In Vertexes
                w.Num(10, v.Position.X) : w.Num(20, v.Position.Y)
                If v.Bulge <> 0 Then w.Num(42, v.Bulge)
            Next
        End Sub
    End Class

    Public Class PolylineVertex
        Public X, Y, Z As Double

        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Class

    ''' <summary>
    ''' A 3D polyline: POLYLINE, one VERTEX per point, SEQEND.
    ''' </summary>
    Public Class Polyline
        Inherits EntityObject
        Public ReadOnly Vertexes As New List(Of PolylineVertex)

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            Dim h As String = w.EntityHead("POLYLINE", owner, Me)
            ' Flag 70 is always 8, a 3D polyline with no closed bit, because Polyline here has no
            ' IsClosed.
            w.Code(100, "AcDb3dPolyline") : w.Code(66, "1") : w.Num(10, 0) : w.Num(20, 0) : w.Num(30, 0) : w.Code(70, "8")
            For Each v As PolylineVertex In Vertexes
                w.EntityHead("VERTEX", h, Me)
                w.Code(100, "AcDbVertex") : w.Code(100, "AcDb3dPolylineVertex")
                w.Num(10, v.X) : w.Num(20, v.Y) : w.Num(30, v.Z) : w.Code(70, "32")
            Next
            w.EntityHead("SEQEND", h, Me)
        End Sub
    End Class

    Public Class SplineVertex
        Public Position As Vector2
        Public Weight As Double

        Public Sub New(ByVal position As Vector2, ByVal weight As Double)
            Me.Position = position
            Me.Weight = weight
        End Sub
    End Class

    ''' <summary>
    ''' A clamped B-spline of degree 3 (less with fewer than four control points) through the
    ''' given control points; four control points make a cubic Bezier.
    ''' </summary>
    Public Class Spline
        Inherits EntityObject
        Public ReadOnly ControlPoints As List(Of SplineVertex)
        Public IsClosed As Boolean

        Public Sub New(ByVal controlPoints As List(Of SplineVertex), ByVal closed As Boolean)
            Me.ControlPoints = controlPoints
            IsClosed = closed
        End Sub

        Friend Overrides Sub Write(ByVal w As DxfWriter, ByVal owner As String)
            Dim n As Integer = ControlPoints.Count
            Dim degree As Integer = Math.Min(3, n - 1)
            w.EntityHead("SPLINE", owner, Me)
            w.Code(100, "AcDbSpline")
            w.Num(210, 0) : w.Num(220, 0) : w.Num(230, 1)
            w.Code(70, If(IsClosed, "9", "8")) : w.Code(71, degree.ToString)
            w.Code(72, (n + degree + 1).ToString) : w.Code(73, n.ToString) : w.Code(74, "0")
            ' Clamped knots: degree+1 zeros, evenly spaced inner knots, degree+1 ones.
            For k As Integer = 0 To n + degree
                ' The knots come only from the control point count, uniform and clamped. For
                ' example, 5 points with degree 3 give 0,0,0,0,0.5,1,1,1,1.
                w.Num(40, Math.Min(1, Math.Max(0, (k - degree) / (n - degree))))
            Next
            For Each v As SplineVertex In ControlPoints
                w.Num(10, v.Position.X) : w.Num(20, v.Position.Y) : w.Num(30, 0)
            Next
            ' Weights are written only when some differ from 1.
            If ControlPoints.Exists(Function(v) v.Weight <> 1) Then ControlPoints.ForEach(Sub(v) w.Num(41, v.Weight))
        End Sub
    End Class

End Namespace
