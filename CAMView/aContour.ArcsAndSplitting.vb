Partial Public Class aContour

#Region "---------------- Arcs, reversing and splitting -------------"
    ''' <summary>
    ''' Arc around aCenter from aStart to aEnd the short way (CalcArc2Pt): the sweep stays within
    ''' 180 degrees and Radius takes the sweep's sign. Start and end on the same point give a full
    ''' circle of 360 degrees in the direction of the Radius passed in, as in AddArc3PtNC.
    ''' </summary>
    Public Sub addArc2Pt(ByVal aStart As PointF, ByVal aEnd As PointF, ByVal aCenter As PointF, ByVal Radius As Single, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing, Optional ByVal Startdepth As Single = Nothing)
        Dim Startang, Arcang As Single
        Dim Direction As Integer = If(Radius < 0, -1, 1)
        CalcArc2Pt(aStart, aEnd, aCenter, Radius, Startang, Arcang)
        If aStart = aEnd Then Arcang = 360 * Direction : Radius = Math.Abs(Radius) * Direction
        AddArcElement(aStart, aEnd, aCenter, Radius, Startang, Arcang, False, Depth, Linewidth, Startdepth)
    End Sub

    ''' <summary>
    ''' NC arc: the sign of Radius is the direction (positive turns to growing angles), so the
    ''' sweep may pass 180 degrees. The centre is first put on the chord's bisector (RecalcArc).
    ''' Start and end on the same point give a full circle of 360 degrees in that direction.
    ''' </summary>
    Public Sub AddArc3PtNC(ByVal aStart As PointF, ByVal aEnd As PointF, ByVal aCenter As PointF, ByVal Radius As Single, Optional ByVal Preview As Boolean = False, Optional ByVal Depth As Single = Nothing, Optional ByVal Linewidth As Single = Nothing, Optional ByVal Startdepth As Single = Nothing, Optional ByVal HighPrecision As Boolean = False)
        Dim Startang, Arcang As Single
        Dim Direction As Integer = 1
        If Radius < 0 Then Direction = -1

        RecalcArc(aStart, aEnd, Radius, aCenter, HighPrecision)
        ' RecalcArc returns a full circle's radius positive, so the direction is put back here.
        Radius = Math.Abs(Radius) * Direction
        CalcArc2PtNC(aStart, aEnd, aCenter, Radius, Startang, Arcang)
        If GraphCalc.IsEqualPoint(aStart, aEnd, If(HighPrecision, 0.005, 0.1)) Then Arcang = 360 * Direction
        AddArcElement(aStart, aEnd, aCenter, Radius, Startang, Arcang, Preview, Depth, Linewidth, Startdepth)
    End Sub

    Private Sub AddArcElement(ByVal aStart As PointF, ByVal aEnd As PointF, ByVal aCenter As PointF, ByVal Radius As Single, ByVal Startang As Single, ByVal Arcang As Single, ByVal Preview As Boolean, ByVal Depth As Single, ByVal Linewidth As Single, ByVal Startdepth As Single)
        On Error GoTo err_

        addArc(aCenter, Radius, Startang, Arcang, Preview, Depth, Linewidth, Startdepth)
        ' The given points are kept exactly, not recomputed from the angles.
        Elements(Elements.Count - 1).Startpoint = aStart
        Elements(Elements.Count - 1).Endpoint = aEnd
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Appends a copy of the element running the other way: start and end, start and end depth
    ''' and the curve points change places; arcs and circles turn their sweep and radius sign.
    ''' </summary>
    Public Sub AddReversedElement(ByVal ElementToAdd As aElement)
        On Error GoTo err_

        Dim Reversed As aElement = ElementToAdd.GetCopy
        Select Case ElementToAdd.Type
            Case ElementType.Line, ElementType.Arc, ElementType.Circle, ElementType.Bezier, ElementType.Bezierspline, ElementType.Curve
                Reversed.Startpoint = ElementToAdd.Endpoint
                Reversed.Endpoint = ElementToAdd.Startpoint
                Reversed.Startdepth = ElementToAdd.Depth
                Reversed.Depth = ElementToAdd.Startdepth
                If ElementToAdd.Type = ElementType.Arc Then Reversed.Startang = GetAng360(ElementToAdd.Startang + ElementToAdd.Arcang)
                If ElementToAdd.Type = ElementType.Arc Or ElementToAdd.Type = ElementType.Circle Then
                    Reversed.Arcang = -ElementToAdd.Arcang
                    Reversed.Radius = -ElementToAdd.Radius
                End If
                If Reversed.Curvepoints IsNot Nothing Then Array.Reverse(Reversed.Curvepoints)
        End Select
        Elements.Add(Reversed)
        AddHighlight(Reversed.Startpoint)
        AddHighlight(Reversed.Endpoint)

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    Public Function SplitLine(ByVal Index As Integer, ByVal Length As Single, Optional ByVal FromStart As Boolean = False) As Boolean
        Return SplitElement(Index, Length, FromStart, ElementType.Line)
    End Function

    Public Function SplitArc(ByVal Index As Integer, ByVal Length As Single, Optional ByVal FromStart As Boolean = False) As Boolean
        Return SplitElement(Index, Length, FromStart, ElementType.Arc)
    End Function

    Public Function SplitCircle(ByVal Index As Integer, ByVal Length As Single, Optional ByVal FromStart As Boolean = False) As Boolean
        Return SplitElement(Index, Length, FromStart, ElementType.Circle)
    End Function

    ''' <summary>
    ''' Splits element Index at Length from its start (FromStart) or from its end. The first piece
    ''' stays at Index, the second goes to Index + 1; a circle becomes two arcs. False when the
    ''' element is of another type or Length does not lie inside it.
    ''' </summary>
    Private Function SplitElement(ByVal Index As Integer, ByVal Length As Single, ByVal FromStart As Boolean, ByVal aType As ElementType) As Boolean
        Try
            Dim First As aElement = Elements(Index)
            Dim EltLength As Single = First.Length
            If First.Type <> aType Or Length <= 0 Or Length >= EltLength Then Return False
            If Not FromStart Then Length = EltLength - Length

            Dim Second As aElement = First.GetCopy
            Dim MidDepth As Single = First.Startdepth + (First.Depth - First.Startdepth) * Length / EltLength
            If aType = ElementType.Line Then
                Dim ptX, ptY As Double
                pluselt(Length, True, First.Startpoint.X, First.Startpoint.Y, First.Endpoint.X, First.Endpoint.Y, 0, 0, 0, ptX, ptY)
                First.Endpoint = New PointF(ptX, ptY)
            Else
                Dim Sweep As Single = First.Arcang * Length / EltLength
                First.Type = ElementType.Arc
                Second.Type = ElementType.Arc
                First.Startang = GetAng360(atan2b(First.Startpoint.X - First.Centerpoint.X, First.Startpoint.Y - First.Centerpoint.Y))
                Second.Startang = GetAng360(First.Startang + Sweep)
                Second.Arcang = First.Arcang - Sweep
                First.Arcang = Sweep
                First.Radius = Math.Abs(First.Radius) * Math.Sign(Sweep)
                Second.Radius = First.Radius
                First.Endpoint = New PointF(First.Centerpoint.X + Math.Cos(GetPiAngle(Second.Startang)) * Math.Abs(First.Radius), First.Centerpoint.Y + Math.Sin(GetPiAngle(Second.Startang)) * Math.Abs(First.Radius))
            End If
            Second.Startpoint = First.Endpoint
            First.Depth = MidDepth
            Second.Startdepth = MidDepth
            Elements.Insert(Index + 1, Second)

            RefreshHighlights()
            If ContourPath IsNot Nothing Then ContourPath.Reset()
            Return True
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Counterpart of delLastCurvePoint: appends a point to the last element's curve points, or
    ''' starts a curve when the last element is none.
    ''' </summary>
    Public Sub adCurvePoint(ByVal aPoint As PointF)
        On Error GoTo err_

        If ElementCount = 0 OrElse LastElement.Type <> ElementType.Curve Then
            addcurve(New PointF() {aPoint})
        Else
            ReDim Preserve Elements(Elements.Count - 1).Curvepoints(Elements(Elements.Count - 1).Curvepoints.Length)
            Elements(Elements.Count - 1).Curvepoints(Elements(Elements.Count - 1).Curvepoints.Length - 1) = aPoint
            Elements(Elements.Count - 1).Endpoint = aPoint
            AddHighlight(aPoint)
        End If

        If ContourPath IsNot Nothing Then ContourPath.Reset()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub
#End Region

End Class
