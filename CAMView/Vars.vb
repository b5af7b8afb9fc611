' Keeps the user-defined colour list. ColorDefinitionClass holds a colour with its tolerance and
' line width. ColorDefinitionList stores these in an array whose used length is NB_Colors. Add
' skips colours already present, while ModTolerance, ModLineWidth and Remove take a 1-based
' selection.
Partial Module Vars
    Public Class ColorDefinitionClass
        Public myColor As New Color
        Public Tolerance As Integer = 1
        Public Width As Single = 0.0F

        Public Sub New()
            'Nothing to do here
        End Sub

        Public Sub New(acolor As Color)
            myColor = acolor
        End Sub

        Public Sub New(aTolerance As Integer)
            Tolerance = aTolerance
        End Sub

        Public Sub New(acolor As Color, aTolerance As Integer)
            myColor = acolor
            Tolerance = aTolerance
        End Sub
    End Class

    Public Class ColorDefinitionList
        Public NB_Colors As Integer = 0
        Public TheColors() As ColorDefinitionClass

        ''' <summary>
        ''' Scratch fields reused by Add and Remove on the same instance.
        ''' </summary>
        Private Dim i As Integer
        Private Dim ffound As Boolean

        Public Sub New()
            'Nothing to do here
        End Sub

        Public Sub Add(aColor As Color, Optional Tolerance As Integer = 1, Optional LineWidth As Single = -1.0F)
            ffound = False
            ' Color.Equals also compares whether a colour is a named colour, so an ARGB black is
            ' not equal to Color.Black; replacing it with the named colour lets repeated blacks be
            ' recognised as duplicates.
            If aColor.GetBrightness = 0 Then
                If aColor.R + aColor.B + aColor.G > 384 Then
                    aColor = Color.White
                Else
                    aColor = Color.Black
                End If
            End If
            For i = 1 To NB_Colors
                If TheColors(i - 1).myColor.Equals(aColor) Then
                    ffound = True
                    Exit For
                End If
            Next
            If Not ffound Then
                NB_Colors = NB_Colors + 1
                ' Grows the array by exactly one slot and keeps the earlier entries.
                ReDim Preserve TheColors(NB_Colors - 1)
                TheColors(NB_Colors - 1) = New ColorDefinitionClass(aColor, Tolerance)
                ' Add's default width is -1, unlike the 0 that ColorDefinitionClass starts with.
                TheColors(NB_Colors - 1).Width = LineWidth
            End If
        End Sub

        Public Sub ModTolerance(Selection As Integer, Tolerance As Integer)
            ' A selection above NB_Colors is ignored.
            If Selection <= NB_Colors Then TheColors(Selection - 1).Tolerance = Tolerance
        End Sub

        Public Sub ModLineWidth(Selection As Integer, Linewidth As Single)
            If Selection <= NB_Colors Then TheColors(Selection - 1).Width = Linewidth
        End Sub

        ''' <summary>
        ''' Shifts the values of later entries down one slot, then shortens the count without
        ''' shrinking the array. With 3 colours, Remove(2) copies entry 3 into slot 2 and leaves
        ''' NB_Colors at 2.
        ''' </summary>
        Public Sub Remove(Selection As Integer)
            If Selection <= NB_Colors Then
                If NB_Colors > 1 Then
                    If Selection < NB_Colors Then
                        For i = Selection To NB_Colors - 1
                            TheColors(i - 1).myColor = TheColors(i).myColor
                            TheColors(i - 1).Tolerance = TheColors(i).Tolerance
                            TheColors(i - 1).Width = TheColors(i).Width
                        Next
                    End If
                End If
                NB_Colors = NB_Colors - 1
            End If
        End Sub
    End Class
End Module
