' ToolClass holds one tool's number, its kind flags (oxy, plasma, arc marker, text, drill), a
' suppression flag and per-run usage state. TorchListClass keeps these tools in a list keyed by
' tool number, which is compared after trimming and lower-casing. AddEntry returns the index of a
' matching entry or appends a new one. The Find methods return the indices of every entry of one
' kind, and the Check methods read the Supressed flag of the first entry of a kind. Those indices
' point into TorchList, so calling SortByToolNum afterwards makes them refer to different tools.
' Most methods send errors to ErrorReporting and then continue with the next statement.
Partial Module Vars
    Public Class ToolClass

        Public ToolNumber As String = ""
        Public Oxy As Boolean = False
        Public Plasma As Boolean = False
        Public ArcMarker As Boolean = False
        ''' <summary>
        ''' Starts at -1 and is set back to -1 by DeselectAll, together with HeadUsed.
        ''' </summary>
        Public ActDistance As Integer = -1
        ''' <summary>
        ''' Also starts at -1, but DeselectAll leaves it unchanged.
        ''' </summary>
        Public MinDistance As Integer = -1
        Public HeadUsed As Boolean = False

        Public TextTool As Boolean = False
        Public DrillTool As Boolean = False

        ''' <summary>
        ''' Read by the Check methods; only the first tool of each kind is consulted.
        ''' </summary>
        Public Supressed As Boolean = False
    End Class

    Public Class TorchListClass
        Public TorchList As List(Of ToolClass) = New List(Of ToolClass)

        ''' <summary>
        ''' Matches by trimmed, lower-cased number, so " T1" finds an existing "t1" and returns its
        ''' index. Otherwise it appends a new tool with the trimmed number, case kept, and returns
        ''' the last index.
        ''' </summary>
        Public Function AddEntry(ByVal ToolNumber As String) As Integer
            On Error GoTo errhand
            Dim result As Integer = -1
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).ToolNumber.Trim.ToLower = ToolNumber.Trim.ToLower Then
                        result = i
                        Exit For
                    End If
                Next
            End If
            ' A negative result means the loop found no match.
            If result < 0 Then
                Dim NewTool As New ToolClass
                NewTool.ToolNumber = ToolNumber.Trim
                TorchList.Add(NewTool)
                result = TorchList.Count - 1
            End If
            Return result
' An error jumps here and is reported, then Resume Next continues with the statement after the
' failing one instead of leaving the method.
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Matches the same way as the string overload. When no match exists, the passed instance
        ''' itself is stored. On a match the passed tool is not stored, and the existing entry keeps
        ''' its own flags.
        ''' </summary>
        Public Function AddEntry(ByVal Tool As ToolClass) As Integer
            On Error GoTo errhand
            Dim result As Integer = -1
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).ToolNumber.Trim.ToLower = Tool.ToolNumber.Trim.ToLower Then
                        result = i
                        Exit For
                    End If
                Next
            End If
            If result < 0 Then
                TorchList.Add(Tool)
                result = TorchList.Count - 1
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Bubble sort that repeats passes, swapping neighbours, until a full pass makes no swap.
        ''' It compares the raw ToolNumber strings without trimming or case folding, so "10" sorts
        ''' before "9".
        ''' </summary>
        Public Sub SortByToolNum(Optional ByVal Ascending As Boolean = True)
            On Error GoTo errhand
            Dim flag As Boolean = True
            ' With fewer than two entries there is nothing to order.
            If TorchList.Count > 1 Then
                While flag
                    ' Cleared at the start of each pass; any swap sets it again and forces another
                    ' pass.
                    flag = False
                    Dim i As Integer
                    For i = 0 To TorchList.Count - 2
                        If Ascending Then
                            If TorchList(i).ToolNumber > TorchList(i + 1).ToolNumber Then
                                flag = True
                                Dim mytool As New ToolClass
                                mytool = TorchList(i)
                                TorchList(i) = TorchList(i + 1)
                                TorchList(i + 1) = mytool
                            End If
                        Else
                            If TorchList(i).ToolNumber < TorchList(i + 1).ToolNumber Then
                                flag = True
                                Dim mytool As New ToolClass
                                mytool = TorchList(i)
                                TorchList(i) = TorchList(i + 1)
                                TorchList(i + 1) = mytool
                            End If
                        End If
                    Next
                End While
            End If
            Exit Sub
errhand:
            ErrorReporting()
            Resume Next
        End Sub

        ''' <summary>
        ''' Returns indices into TorchList, or an empty list when no tool has the Oxy flag.
        ''' </summary>
        Public Function FindOxyTools() As List(Of Integer)
            On Error GoTo errhand
            Dim result As New List(Of Integer)
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).Oxy Then result.Add(i)
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function FindPlasmaTools() As List(Of Integer)
            On Error GoTo errhand
            Dim result As New List(Of Integer)
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).Plasma Then result.Add(i)
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function FindArcMarkingTools() As List(Of Integer)
            On Error GoTo errhand
            Dim result As New List(Of Integer)
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).ArcMarker Then result.Add(i)
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function FindTextTools() As List(Of Integer)
            'This Function returns all Tools that are classified as Textmarking
            On Error GoTo errhand
            Dim result As New List(Of Integer)
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).TextTool Then result.Add(i)
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function FindDrillTools() As List(Of Integer)
            'This Function returns all Tools that are classified as Drilltools
            On Error GoTo errhand
            Dim result As New List(Of Integer)
            If TorchList.Count > 0 Then
                Dim i As Integer
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).DrillTool Then result.Add(i)
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Only the first oxy tool decides the result; Supressed flags on later oxy tools are
        ''' ignored.
        ''' </summary>
        Public Function CheckOxySupressed() As Boolean
            On Error GoTo errhand
            Dim i As Integer
            Dim result As Boolean = True '<- This value if no oxy head is in the torchlist
            If TorchList.Count > 0 Then
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).Oxy Then
                        result = TorchList(i).Supressed
                        Exit For
                    End If
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function CheckPlasmaSupressed() As Boolean
            On Error GoTo errhand
            Dim i As Integer
            Dim result As Boolean = True '<- This value if no plasma head is in the torchlist
            If TorchList.Count > 0 Then
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).Plasma Then
                        result = TorchList(i).Supressed
                        Exit For
                    End If
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Same rule as the oxy check, applied to the first tool flagged ArcMarker.
        ''' </summary>
        Public Function CheckArcMarkerSupressed() As Boolean
            On Error GoTo errhand
            Dim i As Integer
            Dim result As Boolean = True '<- This value if no arc marker head is in the torchlist
            If TorchList.Count > 0 Then
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).ArcMarker Then
                        result = TorchList(i).Supressed
                        Exit For
                    End If
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        Public Function CheckTextToolSupressed() As Boolean
            On Error GoTo errhand
            Dim i As Integer
            Dim result As Boolean = True '<- This value if no text tool is in the torchlist
            If TorchList.Count > 0 Then
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).TextTool Then
                        result = TorchList(i).Supressed
                        Exit For
                    End If
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Same rule, applied to the first tool flagged DrillTool.
        ''' </summary>
        Public Function CheckDrillToolSupressed() As Boolean
            On Error GoTo errhand
            Dim i As Integer
            Dim result As Boolean = True '<- This value if no drill tool is in the torchlist
            If TorchList.Count > 0 Then
                For i = 0 To TorchList.Count - 1
                    If TorchList(i).DrillTool Then
                        result = TorchList(i).Supressed
                        Exit For
                    End If
                Next
            End If
            Return result
errhand:
            ErrorReporting()
            Resume Next
        End Function

        ''' <summary>
        ''' Has no error handler. It clears only the per-run fields and keeps Supressed and
        ''' MinDistance.
        ''' </summary>
        Public Sub DeselectAll()
            For index As Integer = 0 To TorchList.Count - 1
                TorchList(index).HeadUsed = False
                TorchList(index).ActDistance = -1
            Next
        End Sub
    End Class
End Module
