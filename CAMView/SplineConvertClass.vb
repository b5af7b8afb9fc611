''' <summary>
''' Working list of ConvertBezierToArcs: each element spans an index range of the flattened
''' points and ends up as a line or an arc.
''' </summary>
Public Class SplineConvertClass
    Public Elements As New List(Of SplineElementClass)

    Public ReadOnly Property ElementsCount As Integer
        Get
            Return Elements.Count
        End Get
    End Property

    Public Sub Clear()
        Elements.Clear()
    End Sub

    ''' <summary>Appends an empty element and returns its index.</summary>
    Public Function Addelement() As Integer
        Elements.Add(New SplineElementClass)
        Return Elements.Count - 1
    End Function

    ''' <summary>
    ''' Inserts a copy of element Index at Index, so Index and Index + 1 hold the same values.
    ''' Index = ElementsCount appends a copy of the last element.
    ''' </summary>
    Public Sub InsertElement(ByVal Index As Integer)
        Elements.Insert(Index, Elements(Math.Min(Index, Elements.Count - 1)).GetCopy)
    End Sub
End Class
