Partial Module Utils

    ''' <summary>
    ''' Centre and radius of the contour's largest arc or circle, in a new element. The radius is
    ''' returned positive; it is 0 when the contour holds no arc or circle.
    ''' </summary>
    Public Function GetMaxRadiusCenterpointInContour(ByRef Contour As aContour) As aElement
        Dim RetElement As New aElement
        RetElement.Radius = 0
        Try
            For i As Integer = 0 To Contour.ElementCount - 1
                If Contour.Elements(i).Type = ElementType.Arc Or Contour.Elements(i).Type = ElementType.Circle Then
                    If Math.Abs(Contour.Elements(i).Radius) > RetElement.Radius Then
                        RetElement.Radius = Math.Abs(Contour.Elements(i).Radius)
                        RetElement.Centerpoint = Contour.Elements(i).Centerpoint
                    End If
                End If
            Next
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return RetElement
    End Function

End Module
