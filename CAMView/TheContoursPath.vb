' Gathers GraphicsPath pieces into one ContourPath together with the colours, line width and
' optional gradient brush for drawing it; StoreRangeClass pairs a start and an end element index.
Option Explicit On
Imports System.Drawing.Drawing2D

Public Class StoreRangeClass
    Public StartElement As Integer
    Public EndElement As Integer
    Public Sub New(ByVal StartElt As Integer, ByVal EndElt As Integer)
        StartElement = StartElt
        EndElement = EndElt
    End Sub
End Class

Public Class TheContoursPath
    Public Linewidth As Single = 1
    Public ContourColor As System.Drawing.Color
    Public FillColor As System.Drawing.Color
    Public ElementCount As Integer
    Public ContourPath As New GraphicsPath
    Public aBrush As LinearGradientBrush = Nothing
    Public Sub New()
        ElementCount = 0
        ContourPath.Reset()
        aBrush = Nothing

    End Sub
    Public Sub AddPath(ByRef apath As GraphicsPath)
        ElementCount = ElementCount + 1

        ' False keeps each added figure unjoined; ElementCount counts calls, not figures.
        ContourPath.AddPath(apath, False)

    End Sub

End Class
