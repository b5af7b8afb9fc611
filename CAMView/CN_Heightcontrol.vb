''' <summary>
''' Inserts, finds and removes height-control on/off command elements in the element lists of
''' contours. The public Set/Remove routines take a theContours collection and pick the contours to
''' edit: one contour by index, or all of them, optionally only those whose ToolType is in
''' CheckTools. They then hand each chosen aContour to a private worker that edits it in place. The
''' workers scan Elements by index and insert commands with addCommand, shorten elements with
''' SplitLine/SplitArc/SplitCircle or delete them with DelElement, adjusting the index after each
''' edit so the scan continues on the right element. Every routine reports errors through
''' Reporting.ErrorReporting and then resumes.
''' </summary>
Module CN_Heightcontrol

    ''' <summary>
    ''' Strips every Heightcontrol_On/Off command from the chosen contours; a ContourNumber of 0 or
    ''' more picks that single contour, while the default -1 walks all ContoursCount contours.
    ''' </summary>
    Public Sub RemoveHeightControl(ByRef PrepContours As theContours, Optional ByVal CheckTools As List(Of ToolsType) = Nothing, Optional ByVal ContourNumber As Integer = -1)
        ' Any runtime error jumps to the handler, which reports it and resumes at the statement
        ' after the failing one, so the loop keeps going rather than aborting.
        On Error GoTo ErrorHandler

        Dim i As Integer
        If ContourNumber >= 0 Then
            ' With no tool list every chosen contour is edited; with a list, only a contour whose
            ' ToolType the list contains.
            If IsNothing(CheckTools) Then
                Call Func_RemoveHeightcontrol(PrepContours.Contours(ContourNumber))
            Else
                If CheckTools.Contains(PrepContours.Contours(ContourNumber).ToolType) Then
                    Call Func_RemoveHeightcontrol(PrepContours.Contours(ContourNumber))
                End If
            End If
        Else
            For i = 0 To PrepContours.ContoursCount - 1
                If IsNothing(CheckTools) Then
                    Call Func_RemoveHeightcontrol(PrepContours.Contours(i))
                Else
                    If CheckTools.Contains(PrepContours.Contours(i).ToolType) Then
                        Call Func_RemoveHeightcontrol(PrepContours.Contours(i))
                    End If
                End If
            Next
        End If
        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        ' Resume Next re-enters the code right after the statement that raised, not at the start
        ' of the routine.
        Resume Next
    End Sub
    ''' <summary>
    ''' Scans the elements in order and returns True at the first command element whose CommandType
    ''' is Heightcontrol_On or Heightcontrol_Off; returns False for an empty contour or when no such
    ''' command exists.
    ''' </summary>
    Public Function ContainsHeightControl(ByRef [CheckContour] As aContour) As Boolean
        On Error GoTo ErrorHandler

        If [CheckContour].ElementCount <= 0 Then Return False

        Dim i As Integer = 0
        While i < [CheckContour].ElementCount
            If [CheckContour].Elements(i).Type = ElementType.Command Then
                If [CheckContour].Elements(i).CommandType = CommandsType.Heightcontrol_On Or [CheckContour].Elements(i).CommandType = CommandsType.Heightcontrol_Off Then
                    Return True
                End If
            End If
            i = i + 1
        End While
        Return False

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Applies Func_SetHeightcontrolActiveOnStartCut to the chosen contours; Length -1 turns height
    ''' control off right after the first cut element instead of after a fixed length.
    ''' </summary>
    Public Sub SetHeightcontrolActiveOnStartCut(ByRef PrepContours As theContours, Optional ByVal Length As Integer = -1, Optional ByVal CheckTools As List(Of ToolsType) = Nothing, Optional ByVal ContourNumber As Integer = -1)
        On Error GoTo ErrorHandler

        Dim i As Integer
        If ContourNumber >= 0 Then
            If IsNothing(CheckTools) Then
                Call Func_SetHeightcontrolActiveOnStartCut(PrepContours.Contours(ContourNumber), Length)
            Else
                If CheckTools.Contains(PrepContours.Contours(ContourNumber).ToolType) Then
                    Call Func_SetHeightcontrolActiveOnStartCut(PrepContours.Contours(ContourNumber), Length)
                End If
            End If
        Else
            For i = 0 To PrepContours.ContoursCount - 1
                If IsNothing(CheckTools) Then
                    Call Func_SetHeightcontrolActiveOnStartCut(PrepContours.Contours(i), Length)
                Else
                    If CheckTools.Contains(PrepContours.Contours(i).ToolType) Then
                        Call Func_SetHeightcontrolActiveOnStartCut(PrepContours.Contours(i), Length)
                    End If
                End If
            Next
        End If
        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Applies corner-based height control. The defaults mean a turn sharper than 60 between
    ''' consecutive geometric elements, on an element at least 50 long; DistanceFromCorner and
    ''' Length of -1 disable the pre-split and the off command.
    ''' </summary>
    Public Sub SetHeightcontrolAfterCorners(ByRef PrepContours As theContours, Optional ByVal Angle As Integer = 60, Optional ByVal Length As Integer = -1, Optional ByVal DistanceFromCorner As Integer = -1, Optional ByVal MinContourLength As Integer = 50, Optional ByVal CheckTools As List(Of ToolsType) = Nothing, Optional ByVal ContourNumber As Integer = -1)
        On Error GoTo ErrorHandler

        Dim i As Integer
        If ContourNumber >= 0 Then
            If IsNothing(CheckTools) Then
                Call Func_SetHeightcontrolAfterCorners(PrepContours.Contours(ContourNumber), Angle, Length, DistanceFromCorner, MinContourLength)
            Else
                If CheckTools.Contains(PrepContours.Contours(ContourNumber).ToolType) Then
                    Call Func_SetHeightcontrolAfterCorners(PrepContours.Contours(ContourNumber), Angle, Length, DistanceFromCorner, MinContourLength)
                End If
            End If
        Else
            For i = 0 To PrepContours.ContoursCount - 1
                If IsNothing(CheckTools) Then
                    Call Func_SetHeightcontrolAfterCorners(PrepContours.Contours(i), Angle, Length, DistanceFromCorner, MinContourLength)
                Else
                    If CheckTools.Contains(PrepContours.Contours(i).ToolType) Then
                        Call Func_SetHeightcontrolAfterCorners(PrepContours.Contours(i), Angle, Length, DistanceFromCorner, MinContourLength)
                    End If
                End If
            Next
        End If
        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Applies repeated on/off height-control pairs along long elements; the default
    ''' MinContourLength of -1 lets any element with a nonnegative length qualify.
    ''' </summary>
    Public Sub SetHeightcontrolAfterDistance(ByRef Prepcontours As theContours, ByVal Distance As Integer, ByVal Length As Integer, Optional ByVal MinContourLength As Integer = -1, Optional ByVal CheckTools As List(Of ToolsType) = Nothing, Optional ByVal Contournumber As Integer = -1)
        On Error GoTo ErrorHandler

        Dim i As Integer

        If Contournumber >= 0 Then
            If IsNothing(CheckTools) Then
                Call Func_SetHeightcontrolAfterDistance(Prepcontours.Contours(Contournumber), Distance, Length, MinContourLength)
            Else
                If CheckTools.Contains(Prepcontours.Contours(Contournumber).ToolType) Then
                    Call Func_SetHeightcontrolAfterDistance(Prepcontours.Contours(Contournumber), Distance, Length, MinContourLength)
                End If
            End If
        Else
            For i = 0 To Prepcontours.ContoursCount - 1
                If IsNothing(CheckTools) Then
                    Call Func_SetHeightcontrolAfterDistance(Prepcontours.Contours(i), Distance, Length, MinContourLength)
                Else
                    If CheckTools.Contains(Prepcontours.Contours(i).ToolType) Then
                        Call Func_SetHeightcontrolAfterDistance(Prepcontours.Contours(i), Distance, Length, MinContourLength)
                    End If
                End If
            Next
        End If

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Deletes every height-control command from one contour while keeping all other elements in
    ''' their order.
    ''' </summary>
    Private Sub Func_RemoveHeightcontrol(ByRef PrepContour As aContour)
        On Error GoTo ErrorHandler

        Dim i As Integer

        If PrepContour.ElementCount <= 0 Then Exit Sub

        i = 0
        While i < PrepContour.ElementCount
            If PrepContour.Elements(i).Type = ElementType.Command Then
                If PrepContour.Elements(i).CommandType = CommandsType.Heightcontrol_On Or PrepContour.Elements(i).CommandType = CommandsType.Heightcontrol_Off Then
                    PrepContour.DelElement(i)
                    ' DelElement shifts the following elements down one slot, so the index is
                    ' stepped back; together with the increment below it re-checks the same slot.
                    ' For example, with On at 2 and Off at 3, deleting 2 moves Off into 2, and it
                    ' is then found and deleted too.
                    i = i - 1
                End If
            End If
            i = i + 1
        End While

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Only the first Start_Cut command is handled: an On command goes right after it, and an Off
    ''' command goes after the first geometric element that follows, or after a piece of it when
    ''' Length is set.
    ''' </summary>
    Private Sub Func_SetHeightcontrolActiveOnStartCut(ByRef PrepContour As aContour, Optional ByVal Length As Integer = -1)
        On Error GoTo ErrorHandler

        If PrepContour.ElementCount <= 0 Then Exit Sub

        Dim i As Integer = 0
        While i < PrepContour.ElementCount
            If PrepContour.Elements(i).Type = ElementType.Command Then
                If PrepContour.Elements(i).CommandType = CommandsType.Start_Cut Then
                    ' The On command reuses the Start_Cut's start point and is inserted directly
                    ' behind it at index i + 1.
                    Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_On, "", i + 1)
                    Dim j As Integer
                    ' The scan begins at i + 1, which now holds the inserted On command; being a
                    ' command it is skipped, so j stops at the first Arc, Line or Circle.
                    For j = i + 1 To PrepContour.ElementCount - 1
                        If PrepContour.Elements(j).Type = ElementType.Arc Or PrepContour.Elements(j).Type = ElementType.Line Or PrepContour.Elements(j).Type = ElementType.Circle Then
                            ' With Length > 0, an element longer than Length is split with the
                            ' True flag, and the Off command goes after element j, which after a
                            ' successful split is the first piece. If the split returns False, no
                            ' Off command is added.
                            If Length > 0 Then
                                If PrepContour.Elements(j).Length > Length Then
                                    If PrepContour.Elements(j).Type = ElementType.Line Then
                                        If PrepContour.SplitLine(j, Length, True) Then
                                            Call PrepContour.addCommand(PrepContour.Elements(j).Endpoint, CommandsType.Heightcontrol_Off, "", j + 1)
                                        End If
                                    ElseIf PrepContour.Elements(j).Type = ElementType.Arc Then
                                        If PrepContour.SplitArc(j, Length, True) Then
                                            Call PrepContour.addCommand(PrepContour.Elements(j).Endpoint, CommandsType.Heightcontrol_Off, "", j + 1)
                                        End If
                                    ElseIf PrepContour.Elements(j).Type = ElementType.Circle Then
                                        If PrepContour.SplitCircle(j, Length, True) Then
                                            Call PrepContour.addCommand(PrepContour.Elements(j).Endpoint, CommandsType.Heightcontrol_Off, "", j + 1)
                                        End If
                                    End If
                                Else
                                    ' An element no longer than Length keeps its shape, and height
                                    ' control turns off at its end point.
                                    Call PrepContour.addCommand(PrepContour.Elements(j).Endpoint, CommandsType.Heightcontrol_Off, "", j + 1)
                                End If
                            Else
                                Call PrepContour.addCommand(PrepContour.Elements(j).Endpoint, CommandsType.Heightcontrol_Off, "", j + 1)
                            End If
                            Exit For
                        End If
                    Next

                    ' The routine returns after the first Start_Cut, so any later Start_Cut
                    ' commands in the contour are left unchanged.
                    Exit Sub
                End If
            End If
            i = i + 1
        End While

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Inserts a Heightcontrol_Off right after the first Start_Cut command, at the same start
    ''' point; contours without Start_Cut are left unchanged.
    ''' </summary>
    Public Sub DeactivateHeightcontrolOnStartCut(ByRef PrepContour As aContour)
        On Error GoTo ErrorHandler

        If PrepContour.ElementCount <= 0 Then Exit Sub

        Dim i As Integer = 0
        While i < PrepContour.ElementCount
            If PrepContour.Elements(i).Type = ElementType.Command Then
                If PrepContour.Elements(i).CommandType = CommandsType.Start_Cut Then
                    ' The Exit Sub keeps the off command to one, placed after the first Start_Cut
                    ' only.
                    Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i + 1)
                    Exit Sub
                End If
            End If
            i = i + 1
        End While

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Walks the contour backward from its last element to place a Heightcontrol_Off command
    ''' roughly Distance before the end; Distance 0 or less uses the last geometric element instead.
    ''' </summary>
    Public Sub DeactivateHeightcontrolBeforeEnd(ByRef PrepContour As aContour, Optional ByVal Distance As Single = 0)
        On Error GoTo ErrorHandler

        If PrepContour.ElementCount <= 0 Then Exit Sub

        Dim i As Integer = PrepContour.ElementCount - 1
        Dim Length As Single
        Dim TotalLength As Single
        Dim [Min] As Single
        Dim Val As Single
        Dim [Max] As Single

        TotalLength = 0
        ' The window runs from 0.8 to 1.3 times Distance; e.g. Distance 10 gives Min 8, Val 10 and
        ' Max 13. All three shrink by each element passed, so they measure what is still left to
        ' cover.
        Min = 0.8 * Distance
        Val = Distance
        [Max] = 1.3 * Distance

        ' Without a distance, the Off command is inserted just after the last Arc, Line or Circle,
        ' at index i + 1, carrying that element's start point.
        If Distance <= 0 Then
            While i >= 0
                If PrepContour.Elements(i).Type = ElementType.Arc Or PrepContour.Elements(i).Type = ElementType.Line Or PrepContour.Elements(i).Type = ElementType.Circle Then
                    Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i + 1)
                    Exit Sub
                End If
                i = i - 1
            End While
        Else
            ' Command elements add 0 to Length, so they leave Val, Min and Max unchanged while the
            ' walk passes them.
            While i >= 0
                Length = 0
                If PrepContour.Elements(i).Type = ElementType.Arc Or PrepContour.Elements(i).Type = ElementType.Line Or PrepContour.Elements(i).Type = ElementType.Circle Then
                    Length = PrepContour.Elements(i).Length
                    ' An element shorter than the remaining Min is passed over. Example: Distance
                    ' 10 with a last element of 5 leaves Val 5, Min 3 and Max 8 for the element
                    ' before it.
                    If Length >= Min Then
                        If Length <= [Max] Then
                            ' An element that fits inside the window is kept whole, and the Off
                            ' command goes in front of it.
                            Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i)
                        Else
                            If PrepContour.Elements(i).Type = ElementType.Line Then
                                ' A longer element is split using the remaining Val (5 in the
                                ' example above). The index moves to the second piece, and the Off
                                ' command is placed in front of it.
                                Call PrepContour.SplitLine(i, Val)
                                i = i + 1
                            ElseIf PrepContour.Elements(i).Type = ElementType.Arc Then
                                Call PrepContour.SplitArc(i, Val)
                                i = i + 1
                            ElseIf PrepContour.Elements(i).Type = ElementType.Circle Then
                                Call PrepContour.SplitCircle(i, Val)
                                i = i + 1
                            End If
                            Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i)
                        End If
                        Exit Sub
                    End If
                End If
                ' TotalLength and the three thresholds are updated only for elements that did not
                ' end the search.
                TotalLength = TotalLength + Length
                Val = Val - Length
                [Max] = [Max] - Length
                Min = Min - Length
                i = i - 1
            End While
        End If

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Turns height control on after sharp corners. LastOk holds the index of the previous
    ''' geometric element, and the angle between it and the current element is compared with Angle.
    ''' </summary>
    Private Sub Func_SetHeightcontrolAfterCorners(ByRef PrepContour As aContour, Optional ByVal Angle As Integer = 60, Optional ByVal Length As Integer = -1, Optional ByVal Distance As Integer = -1, Optional ByVal MinContourLength As Integer = 50)
        On Error GoTo ErrorHandler

        If PrepContour.ElementCount <= 0 Then Exit Sub

        Dim i As Integer = 0
        ' -1 marks that no geometric element has been seen yet, so the first element never counts
        ' as a corner.
        Dim LastOk As Integer = -1

        While i < PrepContour.ElementCount
            If PrepContour.Elements(i).Type = ElementType.Arc Or PrepContour.Elements(i).Type = ElementType.Line Or PrepContour.Elements(i).Type = ElementType.Circle Then
                If LastOk >= 0 Then
                    If PrepContour.Elements(i).Length >= MinContourLength Then
                        ' Elements shorter than MinContourLength are never treated as corners, but
                        ' they still become LastOk for the next comparison.
                        If Utils.GetAngleBetweenElements(PrepContour.Elements(LastOk), PrepContour.Elements(i)) > Angle Then
                            'Zeitpunkt gefunden, HC einschalten
                            'falls dieses später ausgeschaltet werden soll muss der Punkt dann berechnet werden
                            If Distance > 0 Then
                                ' With Distance > 0, the element is first split with the True
                                ' flag, and the index moves to the second piece, so height control
                                ' switches on only after that first part.
                                If PrepContour.Elements(i).Type = ElementType.Line Then
                                    Call PrepContour.SplitLine(i, Distance, True)
                                    i = i + 1
                                ElseIf PrepContour.Elements(i).Type = ElementType.Arc Then
                                    Call PrepContour.SplitArc(i, Distance, True)
                                    i = i + 1
                                ElseIf PrepContour.Elements(i).Type = ElementType.Circle Then
                                    Call PrepContour.SplitCircle(i, Distance, True)
                                    i = i + 1
                                End If
                            End If

                            ' Inserting the On command at i pushes the element to i + 1, so the
                            ' increment below points back at the element.
                            Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_On, "", i)

                            'Element so splitten dass ausgeschaltet werden kann
                            i = i + 1

                            ' With Length > 0 the element is split again, and an Off command goes
                            ' in front of its remaining piece. The index then ends on that piece,
                            ' so it is not scanned as a new corner.
                            If Length > 0 Then
                                If PrepContour.Elements(i).Type = ElementType.Line Then
                                    Call PrepContour.SplitLine(i, Length, True)
                                    i = i + 1
                                ElseIf PrepContour.Elements(i).Type = ElementType.Arc Then
                                    Call PrepContour.SplitArc(i, Length, True)
                                    i = i + 1
                                ElseIf PrepContour.Elements(i).Type = ElementType.Circle Then
                                    Call PrepContour.SplitCircle(i, Length, True)
                                    i = i + 1
                                End If
                                Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i)
                                i = i + 1
                            End If
                        End If
                    End If
                End If
                ' After any insertions, i points at the last geometric piece handled, and the next
                ' angle test is measured from that piece.
                LastOk = i
            End If
            i = i + 1
        End While

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Cuts long elements into repeated sections: skip Distance, turn height control on, keep it on
    ''' for Length, turn it off, then test the remainder again.
    ''' </summary>
    Private Sub Func_SetHeightcontrolAfterDistance(ByRef PrepContour As aContour, ByVal Distance As Integer, ByVal Length As Integer, ByVal MinContourLength As Integer)
        On Error GoTo ErrorHandler

        If PrepContour.ElementCount <= 0 Then Exit Sub
        ' Both values must be at least 1. Otherwise no split can shorten the element, and the loop
        ' below would never reach its end.
        If Distance < 1 Or Length < 1 Then Exit Sub

        Dim i As Integer = 0
        Dim LastWasHC As Boolean = False
        Dim LastOk As Integer = -1

        While i < PrepContour.ElementCount
            If PrepContour.Elements(i).Type = ElementType.Arc Or PrepContour.Elements(i).Type = ElementType.Line Or PrepContour.Elements(i).Type = ElementType.Circle Then
                If PrepContour.Elements(i).Length >= MinContourLength Then
                    ' The loop repeats while the piece at i is longer than Distance + 2 * Length;
                    ' e.g. Distance 100 and Length 20 need more than 140, so an element of 300
                    ' starts the loop.
                    While PrepContour.Elements(i).Length > Distance + Length * 2
                        'Zeitpunkt gefunden, HC einschalten
                        'falls dieses später ausgeschaltet werden soll muss der Punkt dann berechnet werden
                        If Distance > 0 Then
                            LastWasHC = False
                            If PrepContour.Elements(i).Type = ElementType.Line Then
                                If PrepContour.SplitLine(i, Distance, True) Then
                                    i = i + 1
                                End If
                            ElseIf PrepContour.Elements(i).Type = ElementType.Arc Then
                                If PrepContour.SplitArc(i, Distance, True) Then
                                    i = i + 1
                                End If
                            ElseIf PrepContour.Elements(i).Type = ElementType.Circle Then
                                If PrepContour.SplitCircle(i, Distance, True) Then
                                    i = i + 1
                                End If
                            End If
                        End If
                        ' The On command goes in front of the piece after the Distance split, or
                        ' in front of the unsplit element when the split returned False.
                        Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_On, "", i)
                        'Element so splitten dass ausgeschaltet werden kann
                        i = i + 1

                        ' The Length split marks where height control turns off; the Off command
                        ' goes in front of the remaining piece, and the index moves past it so the
                        ' While test checks that remainder.
                        If Length > 0 Then
                            If PrepContour.Elements(i).Type = ElementType.Line Then
                                If PrepContour.SplitLine(i, Length, True) Then
                                    i = i + 1
                                End If
                            ElseIf PrepContour.Elements(i).Type = ElementType.Arc Then
                                If PrepContour.SplitArc(i, Length, True) Then
                                    i = i + 1
                                End If
                            ElseIf PrepContour.Elements(i).Type = ElementType.Circle Then
                                If PrepContour.SplitCircle(i, Length, True) Then
                                    i = i + 1
                                End If
                            End If
                            Call PrepContour.addCommand(PrepContour.Elements(i).Startpoint, CommandsType.Heightcontrol_Off, "", i)
                            i = i + 1
                        End If
                    End While
                End If
            End If
            ' Once a remainder is no longer than Distance + 2 * Length, the scan moves on to the
            ' next element.
            i = i + 1
        End While

        Exit Sub

ErrorHandler:
        Call Reporting.ErrorReporting()
        Resume Next
    End Sub

End Module
