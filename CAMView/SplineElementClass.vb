''' <summary>
''' One piece of a spline conversion: an index range of points, its element kind and arc geometry.
''' GetCopy copies all these value fields.
''' </summary>
Public Class SplineElementClass
    Public Startpoint As Integer
    Public Endpoint As Integer
    Public Maximum As Integer
    Public Type As ElementType
    Public Radius As Single
    Public Centerpoint As PointF
    Public Sequence As Integer
    Public Startang As Single
    Public Arcang As Single

    Public Function GetCopy() As SplineElementClass
        Return CType(MemberwiseClone(), SplineElementClass)
    End Function
End Class
