''' <summary>
''' Edits copies of the machine origin and axis directions. The globals change only when OK is
''' clicked.
''' </summary>
Public Class Spec_Origin
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        On Error GoTo Err_

        InitializeComponent()
        Dim B As Single
        B = 0.5
        ' Formats 0.5 in the current culture and takes the second character, so "0,5" gives ','
        ' and "0.5" gives '.'. This relies on the formatted value keeping its leading zero.
        DecSeparator = Mid(B.ToString, 2, 1)
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim tmp As Object
        tmp = Me
        Translate_Childform(tmp)

        optFREEPOS.Text = GetText(optFREEPOS.Tag, optFREEPOS.Text)
        Exit Sub
' After the error is reported, execution resumes at the following statement, so the constructor
' always runs to the end.
Err_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Spec_Origin_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        On Error GoTo Err_
        Exit Sub
Err_:
        ErrorReporting()
        Resume Next
    End Sub


#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    Private Sizes(1) As Single
    Private DecSeparator As Char
    Private Converters() As String
    Private Algorithms() As String

    Private KeepConts As Boolean = False

    Private myX_Axis_Direction As Integer = 1
    Private myY_Axis_Direction As Integer = 1
    Private myMachineOriginPosition As OriginPosition

    ''' <summary>
    ''' Commits the working origin and axis directions to the globals. The control disposes itself
    ''' last, so nothing after that may touch its child controls.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo Err_
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        MachineOrigin.X = tmpMachineOrigin.X
        MachineOrigin.Y = tmpMachineOrigin.Y
        X_Axis_Direction = myX_Axis_Direction
        Y_Axis_Direction = myY_Axis_Direction
        ZoomIn(1)
        Me.Dispose()
        Exit Sub
Err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Discards the working origin and axis directions. MachineOriginPosition was already written
    ''' by the option handlers and is restored here to the value it had on load.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Err_
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        MachineOriginPosition = myMachineOriginPosition
        ZoomIn(1)
        Me.Dispose()
        Exit Sub
Err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The globals are copied into the working fields before the options are checked. Checking a
    ''' radio button in ActualizeOrigin fires its handler, which recomputes tmpMachineOrigin.
    ''' Copying afterwards would overwrite that recomputed corner with the old origin.
    ''' </summary>
    Private Sub Spec_Origin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        myX_Axis_Direction = X_Axis_Direction
        myY_Axis_Direction = Y_Axis_Direction
        myMachineOriginPosition = MachineOriginPosition
        tmpMachineOrigin.X = MachineOrigin.X
        tmpMachineOrigin.Y = MachineOrigin.Y
        SetAxisDirection()
        ActualizeOrigin()
    End Sub
    Private Sub ActualizeOrigin()
        ' Without a file, the working origin is reset to 0,0 unless free position is already
        ' checked.
        If OriFilename = "" Then
            EnableOptions(False)
        End If

        Select Case MachineOriginPosition
            Case OriginPosition.TopLeft
                optTL.Checked = True
            Case OriginPosition.TopCenter
                optTM.Checked = True
            Case OriginPosition.TopRight
                optTR.Checked = True
            Case OriginPosition.CenterLeft
                optML.Checked = True
            Case OriginPosition.CenterCenter
                optMM.Checked = True
            Case OriginPosition.CenterRight
                optMR.Checked = True
            Case OriginPosition.BottomLeft
                optBL.Checked = True
            Case OriginPosition.BottomCenter
                optBM.Checked = True
            Case OriginPosition.BottomRight
                optBR.Checked = True
            Case OriginPosition.FreePosition
                optFREEPOS.Checked = True
            ' An unknown position falls back to top left, which in turn fires optTL's handler.
            Case Else
                optTL.Checked = True
        End Select



    End Sub
    Private Sub EnableOptions(ByVal Ena As Boolean)
        If Ena = False Then
            If optFREEPOS.Checked = False Then
                tmpMachineOrigin.X = 0
                tmpMachineOrigin.Y = 0
            End If
        End If
    End Sub

    Private Sub SetAxisDirection()
        If myX_Axis_Direction > 0 Then
            cmdXDir.BackgroundImage = My.Resources.ArrowRight
        Else
            cmdXDir.BackgroundImage = My.Resources.ArrowLeft
        End If

        ' A negative Y direction shows the up arrow, matching the downward-negative Y of the
        ' corner positions. The default of 1 shows the down arrow.
        If myY_Axis_Direction < 0 Then
            cmdYDir.BackgroundImage = My.Resources.Arrowup
        Else
            cmdYDir.BackgroundImage = My.Resources.ArrowDown
        End If


    End Sub

    Private Sub cmdYDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdYDir.Click
        ' Multiplying by -1 toggles the sign only, so a loaded value of 1 or -1 alternates between
        ' the two.
        myY_Axis_Direction *= -1
        SetAxisDirection()
    End Sub

    Private Sub cmdXDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdXDir.Click
        myX_Axis_Direction *= -1
        SetAxisDirection()
    End Sub

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Private Sub optTL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTL.CheckedChanged
        'Top, Left
        Try
            ' CheckedChanged fires on the button being unchecked as well, so only the newly
            ' checked one acts. sender is an Object, so Checked is resolved late-bound at run
            ' time.
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.TopLeft
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try


    End Sub

    Private Sub optTM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTM.CheckedChanged
        'Top, Center
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.TopCenter
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optTR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTR.CheckedChanged
        'Top, Rigth
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.TopRight
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optML_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optML.CheckedChanged
        'Center, Left
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.CenterLeft
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optMM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMM.CheckedChanged
        'Center, Center
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.CenterCenter
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optMR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMR.CheckedChanged
        'Center, Right
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.CenterRight
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optBL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBL.CheckedChanged
        'Bottom, Left
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.BottomLeft
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optBM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBM.CheckedChanged
        'Bottom, Center
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.BottomCenter
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub optBR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBR.CheckedChanged
        'Bottom, Rigth
        Try
            If sender.Checked Then
                MachineOriginPosition = OriginPosition.BottomRight
                tmpMoveOriginToCorner()
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths


    ''' <summary>
    ''' Free position leaves tmpMachineOrigin as it is and only switches the draw state to
    ''' SpecOrigin. Unlike the nine fixed options, it does not call tmpMoveOriginToCorner.
    ''' </summary>
    Private Sub optFREEPOS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optFREEPOS.CheckedChanged
        If sender.Checked Then
            DrawState = DrawStateEnum.SpecOrigin
            MachineOriginPosition = OriginPosition.FreePosition
        End If
    End Sub

    ''' <summary>
    ''' Computes the working origin from the drawing's total box. X runs right from the left edge
    ''' and Y runs downward as zero or negative values. For a 200 x 80 box, CenterCenter gives X =
    ''' 100, Y = -40, and BottomRight gives X = 200, Y = -80.
    ''' </summary>
    Private Sub tmpMoveOriginToCorner()
        Try
            Dim Box As RectangleF = getTotalBox()
            ' With no file loaded, nothing is changed and no preview is drawn, so the working
            ' origin keeps its last value.
            If OriFilename = "" Then Exit Sub
            Select Case MachineOriginPosition
                Case OriginPosition.TopLeft
                    tmpMachineOrigin.X = 0.0
                    tmpMachineOrigin.Y = 0.0
                Case OriginPosition.TopCenter
                    tmpMachineOrigin.X = Box.Width / 2
                    tmpMachineOrigin.Y = 0.0
                Case OriginPosition.TopRight
                    tmpMachineOrigin.X = Box.Width
                    tmpMachineOrigin.Y = 0.0
                Case OriginPosition.CenterLeft
                    tmpMachineOrigin.X = 0.0
                    tmpMachineOrigin.Y = -Box.Height / 2
                Case OriginPosition.CenterCenter
                    tmpMachineOrigin.X = Box.Width / 2
                    tmpMachineOrigin.Y = -Box.Height / 2
                Case OriginPosition.CenterRight
                    tmpMachineOrigin.X = Box.Width
                    tmpMachineOrigin.Y = -Box.Height / 2
                Case OriginPosition.BottomLeft
                    tmpMachineOrigin.X = 0.0
                    tmpMachineOrigin.Y = -Box.Height
                Case OriginPosition.BottomCenter
                    tmpMachineOrigin.X = Box.Width / 2
                    tmpMachineOrigin.Y = -Box.Height
                Case OriginPosition.BottomRight
                    tmpMachineOrigin.X = Box.Width
                    tmpMachineOrigin.Y = -Box.Height
                Case OriginPosition.FreePosition
                    tmpMachineOrigin.X = 0.0
                    tmpMachineOrigin.Y = 0.0
            End Select

            ' The preview receives Y with its sign flipped. BottomLeft on an 80-high box stores
            ' -80 and passes 80.
            PreviewOrigin_MouseMove(tmpMachineOrigin.X, tmpMachineOrigin.Y * -1)

        Catch ex As Exception
            ErrorReporting()

        End Try
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
