' Detects colour boundaries in the shared picture Vars.PBPicture and marks them as contours for
' drawing. The constructor creates the Tracing dataset and calls Init, which empties it and
' creates fresh working tables before FindContours runs. FindContours records each pixel that
' differs from its right or lower neighbour in TracingDT, keyed by its coordinates. It then adds
' one small circle contour to AllContours for each row whose State is 0, and redraws.
' FindNextPosition looks rows up by the same key, and each routine reports errors through
' ErrorReporting and resumes at the next statement.
Imports CAMView.Size_definition

Public Class Tracing_Functions
    ''' <summary>
    ''' Typed dataset created once in New and emptied on each call to Init.
    ''' </summary>
    Dim TracingDB As Tracing
    Dim TracingTable As DataTable
    Dim adbRow As DataRow
    Dim TmpTable As Tracing.TracingDataTable
    Dim CtrsTable As DataTable
    ''' <summary>
    ''' Collects the boundary pixels found by FindContours, one row per AddPosition call, with key
    ''' 100000*(X+1)+Y+1.
    ''' </summary>
    Dim TracingDT As Tracing.TracingDataTable
    Dim CtrNr As Integer


    ''' <summary>
    ''' AcceptChanges after Clear leaves the dataset with no pending deleted rows; the working
    ''' tables are then built new and the contour counter starts again at zero.
    ''' </summary>
    Sub Init()
        On Error GoTo ErrorHandler

        TracingDB.Clear()
        TracingDB.AcceptChanges()
        TracingTable = TracingDB.Tables("Tracing")
        TmpTable = CType(TracingDB.Tables("Temp"), Tracing.TracingDataTable)
        TracingDT = New Tracing.TracingDataTable
        TmpTable = New Tracing.TracingDataTable
        CtrNr = 0
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        ' Resume Next carries on with the statement after the one that failed, so the rest of Init
        ' still runs.
        Resume Next
    End Sub
    Dim dbRows() As System.Data.DataRow
#Region " New "
    Public Sub New()
        On Error GoTo ErrorHandler

        TracingDB = New Tracing
        Init()

        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub
#End Region

    ''' <summary>
    ''' The borders are pixel margins left out of the scan on each side.
    ''' </summary>
    Public Sub FindContours(Optional ByVal BorderLeft As Integer = 0, Optional ByVal BorderRight As Integer = 0, Optional ByVal BorderTop As Integer = 0, Optional ByVal BorderBottom As Integer = 0)
        Dim X As Integer, Y As Integer, Key As Integer, StartTime As DateTime
        Dim PointColor As Color
        Dim newContNo As Integer
        Dim Col0, Col1 As Color
        Dim tmppt As PointF

        StartTime = Now
        On Error GoTo ErrorHandler
        My.Forms.CAMView.lblStatus.Text = "Vorbereitung"
        My.Forms.CAMView.ProgressBar.Value = 0
        ' The value later set is X+1, at most Width-BorderRight, so it stays within this maximum.
        My.Forms.CAMView.ProgressBar.Maximum = PBPicture.Width + 1
        My.Forms.CAMView.lblStatus.Refresh()

        TracingDT.Clear()
        TmpTable.Clear()

        My.Forms.CAMView.lblStatus.Text = "Konturerkennung"
        If Vars.PBPicture Is Nothing Then
            Exit Sub
        End If
        ' At least three pixels must remain between the borders; for example, width 10 with
        ' borders 3 and 4 passes and scans X from 3 to 5.
        If Vars.PBPicture.Width < BorderLeft + BorderRight + 3 Then
            Exit Sub
        End If
        If Vars.PBPicture.Height < BorderBottom + BorderTop + 3 Then
            Exit Sub
        End If
        My.Forms.CAMView.ProgressBar.Value = 0
        My.Forms.CAMView.lblStatus.Refresh()

        'Test vertical lines (y is increasing)
        For X = BorderLeft To PBPicture.Width - 1 - BorderRight
            'Update progressbar
            My.Forms.CAMView.ProgressBar.Value = X + 1

            ' A right neighbour exists only when X is below the last column.
            If X < PBPicture.Width - 1 Then
                For Y = BorderTop To PBPicture.Height - 1 - BorderBottom
                    If X < PBPicture.Width - 1 Then
                        Col0 = Vars.PBPicture.GetPixel(X, Y)
                        Col1 = Vars.PBPicture.GetPixel(X + 1, Y)
                        If Col0.ToArgb <> Col1.ToArgb Then
                            ' Both pixels of a differing pair are stored with State 0; for
                            ' example, pixel (3,7) gets key 100000*4+7+1 = 400008, which stays
                            ' distinct per pixel while Y+1 is below 100000.
                            TracingDT.AddPosition(100000 * (X + 1) + Y + 1, X, Y, Vars.PBPicture.GetPixel(X, Y).ToArgb, 0)
                            TracingDT.AddPosition(100000 * (X + 2) + Y + 1, X + 1, Y, Vars.PBPicture.GetPixel(X + 1, Y).ToArgb, 0)
                        End If
                    End If
                Next
            End If

            ' Y stops one row early so that Y+1 is still inside the picture.
            For Y = BorderTop To PBPicture.Height - 2 - BorderBottom
                Col0 = Vars.PBPicture.GetPixel(X, Y)
                Col1 = Vars.PBPicture.GetPixel(X, Y + 1)
                If Col0.ToArgb <> Col1.ToArgb Then
                    TracingDT.AddPosition(100000 * (X + 1) + Y + 1, X, Y, Vars.PBPicture.GetPixel(X, Y).ToArgb, 0)
                    TracingDT.AddPosition(100000 * (X + 1) + Y + 2, X, Y + 1, Vars.PBPicture.GetPixel(X, Y + 1).ToArgb, 0)
                End If
            Next
        Next

        My.Forms.CAMView.lblStatus.Text = "Sequenzbildung"

        My.Forms.CAMView.ProgressBar.Maximum = TracingDT.Rows.Count + 1
        For X = 0 To TracingDT.Rows.Count - 1
            My.Forms.CAMView.ProgressBar.Value = X + 1
            If TracingDT.Rows(X).Item("State") = 0 Then
                ' Rows still in State 0 are copied into TmpTable.
                TmpTable.ImportRow(TracingDT.Rows(X))
                Y = X
                Key = 100000 * (TracingDT.Rows(Y).Item("X") + 1) + TracingDT.Rows(Y).Item("Y") + 1
                adbRow = TracingDT.Rows.Find(Key)
                If adbRow Is Nothing Then 'No Previous point

                ElseIf adbRow.Item("State") = 0 Then 'Previous point (Left)

                End If
            End If
        Next
        My.Forms.CAMView.ProgressBar.Value = 0
        ' Shows the point count and the whole seconds elapsed since StartTime.
        MsgBox("Test: " & TracingDT.NbPoints.ToString & " in " & DateDiff(DateInterval.Second, StartTime, Now).ToString)
        For X = 0 To TracingDT.Rows.Count - 1
            If TracingDT.Rows(X).Item("State") = 0 Then
                ' Each State 0 point gets its own contour, coloured from the ARGB value stored
                ' when it was added.
                newContNo = AllContours.addContour(Color.FromArgb(TracingDT.Rows(X).Item("Color")), PointColor)
                With AllContours.Contours(newContNo)
                    tmppt = New PointF(TracingDT.Rows(X).Item("X"), TracingDT.Rows(X).Item("Y"))
                    ' Marks the pixel with a circle of radius 0.2 centred on its coordinates.
                    .addCircle(tmppt, 0.2, True)
                End With
            End If
        Next
        RefreshDrawings(Nothing, True, True)
        My.Forms.CAMView.lblStatus.Text = ""
        My.Forms.CAMView.ProgressBar.Value = 0
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns the candidate rows as an array, or Nothing when no row matches.
    ''' </summary>
    Private Function FindNextPosition(ByVal BaseElt As DataRow, Optional ByVal LastDirection As Byte = 3) As DataRow()
        On Error GoTo ErrorHandler
        Dim PossibleElts() As DataRow = Nothing
        Dim EltCount As Integer
        EltCount = -1

        Dim aRow As DataRow
        Dim Key As Integer = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1

        aRow = TracingDT.FindBykey(Key)
        If Not aRow Is Nothing Then
            ' Only rows still in State 0 and of the same colour as BaseElt are accepted.
            If (aRow.Item("State") = 0) And (aRow.Item("Color") = BaseElt.Item("Color")) Then
                EltCount += 1
                ' ReDim Preserve grows the array by one while keeping earlier entries.
                ReDim Preserve PossibleElts(EltCount)
                PossibleElts(EltCount) = aRow
            End If
        End If

        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1
        Key = 100000 * (BaseElt.Item("X") + 1) + BaseElt.Item("Y") + 1

        FindNextPosition = PossibleElts
        Exit Function
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Function 'FindNextPosition
    ''' <summary>
    ''' Returns the colour it is given, unchanged.
    ''' </summary>
    Private Function TranslateColor(ByVal oldColor As System.Drawing.Color) As Color
        TranslateColor = oldColor
    End Function
End Class
