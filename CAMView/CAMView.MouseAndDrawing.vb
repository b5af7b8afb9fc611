' Handles mouse, wheel, scrollbar and key input on the PBDraw drawing surface, along with the menu
' commands that load panels into GBEigenschaften, choose drawing modes, open and save files and
' start exporters. Screen positions are turned into picture coordinates through PBOrigin, PBScale
' and PBScalePosition, stored in PosX/Posy and passed on to the click, highlight and drawing
' routines chosen by DrawState. Panning, wheel zoom and the scrollbars all write PBScalePosition.
' Setting PGMState to MovePic or Zoom stops the scrollbar handlers from overwriting that position
' while ActualizeScrollBars syncs them. Most handlers use On Error GoTo with Resume Next, so after
' ErrorReporting runs, execution continues at the statement after the one that failed.
Partial Public Class CAMView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A left click converts the screen point to picture units as (X - PBOrigin.X) / PBScale +
    ''' PBScalePosition.X. With X 250, origin 50, PBScale 2 and PBScalePosition.X 100, this gives
    ''' (250 - 50 + 200) / 2 = 200. A right click starts a pan instead.
    ''' </summary>
    Public Sub PBDraw_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PBDraw.MouseDown
        On Error GoTo ErrorHandler
        If e.Button = MouseButtons.Left Then
            PosX = (e.Location.X - PBOrigin.X + PBScalePosition.X * PBScale) / PBScale
            Posy = (e.Location.Y - PBOrigin.Y + PBScalePosition.Y * PBScale) / PBScale
            ' Highlighting runs only when a non-standard cursor is active and PBSelectPoints is
            ' set. The preview contour is asked first, and AllContours is asked only when the
            ' preview returns False.
            If PBCursor <> EnumCursorTypes.Standard And PBSelectPoints = True Then
                If PreviewContour.ShowHighlights(PosX, Posy, True) = False Then
                    AllContours.ShowHighlights(PosX, Posy)
                End If
            End If

            ' DrawState decides which routine takes the click. Every mode other than Cutout,
            ' CutToSize and SelectColor goes to ClickPosition_Left.
            If DrawState = DrawStateEnum.Cutout Then
                Cutout_Properties_ClickPosition_Left(PosX, Posy)
            ElseIf DrawState = DrawStateEnum.CutToSize Then
                CutToSize_Properties_ClickPosition_Left(PosX, Posy)
            ElseIf DrawState = DrawStateEnum.SelectColor Then
                ' The bounds are checked on the rounded index that GetPixel will receive. With
                ' Width 100, a PosX of 99.6 rounds to 100 and fails the check. That case, and any
                ' click left of or above the picture, takes PBDraw.BackColor instead.
                If PosX > 0 And CInt(PosX) < PBPicture.Width And Posy > 0 And CInt(Posy) < PBPicture.Height Then
                    ColorSelection.EnterSelectedColor(PBPicture.GetPixel(CInt(PosX), CInt(Posy)))
                Else
                    ColorSelection.EnterSelectedColor(PBDraw.BackColor)
                End If
            Else
                ClickPosition_Left(PosX, Posy)
            End If
            Exit Sub
        ElseIf e.Button = MouseButtons.Right Then
            ' The current DrawState is saved in the LastAction field for the length of the drag
            ' and restored in MouseUp. PGMState MovePic switches MouseMove from drawing to
            ' panning.
            LastAction = DrawState
            PGMState = PGMStateEnum.MovePic
            Me.Cursor = Cursors.NoMove2D
            Startpos = e.Location
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Ends a right-drag pan. ActualizeScrollBars is called while PGMState is still MovePic, so the
    ''' ValueChanged handlers it triggers exit early and do not snap PBScalePosition to the rounded
    ''' percentage. Only after that is the state cleared and the saved DrawState restored.
    ''' </summary>
    Private Sub PBDraw_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PBDraw.MouseUp
        On Error GoTo ErrorHandler
        If PGMState = PGMStateEnum.MovePic Then
            Me.Cursor = Cursors.Default
            ActualizeScrollBars()
            PGMState = PGMStateEnum.NoAction
            DrawState = LastAction
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub PBDraw_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PBDraw.MouseMove
        On Error GoTo ErrorHandler
        ' Panning divides the screen delta by PBScale so the view moves in picture units. Dragging
        ' 40 px to the left at PBScale 2 adds 20 to PBScalePosition.X. Startpos is reset on every
        ' event, so each move applies only the increment since the previous one.
        If PGMState = PGMStateEnum.MovePic Then
            PBScalePosition.X += (Startpos.X - e.Location.X) / PBScale
            PBScalePosition.Y += (Startpos.Y - e.Location.Y) / PBScale
            Startpos = e.Location
            ' ZoomIn without a factor is the same call the scrollbar handlers make after they move
            ' PBScalePosition.
            ZoomIn()
        Else
            ' This uses the same screen-to-picture conversion as MouseDown. The PosX/Posy values
            ' left here serve as the pivot for the rotate keys in the key handler.
            PosX = (e.Location.X - PBOrigin.X + PBScalePosition.X * PBScale) / PBScale
            Posy = (e.Location.Y - PBOrigin.Y + PBScalePosition.Y * PBScale) / PBScale
            If PBCursor <> EnumCursorTypes.Standard And PBSelectPoints = True Then
                If PreviewContour.ShowHighlights(PosX, Posy, True) = False Then
                    AllContours.ShowHighlights(PosX, Posy)
                End If
            End If
            ' DrawingFunctions receives picture coordinates on every move that is not part of a
            ' pan.
            DrawingFunctions.MouseMove(PosX, Posy)
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Focusing the drawing surface when the pointer enters it lets PBDraw receive the keys handled
    ''' in CAMView_PreviewKeyDown without a prior click.
    ''' </summary>
    Private Sub PBDraw_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles PBDraw.MouseEnter
        On Error GoTo ErrorHandler
        PBDraw.Focus()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub PBDraw_MouseWheel(sender As Object, e As MouseEventArgs) Handles PBDraw.MouseWheel
        On Error GoTo ErrorHandler
        ' This local LastAction is a PGMStateEnum and hides the class field of the same name,
        ' which MouseDown uses for DrawState. The local only serves to restore PGMState at the end
        ' of this handler.
        Dim LastAction As PGMStateEnum = PGMState
        ' While PGMState is Zoom, the ValueChanged handlers fired by ActualizeScrollBars leave
        ' PBScalePosition as it is and skip the redraw.
        PGMState = PGMStateEnum.Zoom
        ' The shift is the cursor's offset from PBOrigin in picture units times (PBScaleWheel -
        ' 1), plus the remainder from the previous step. With X 250, origin 50, PBScale 2 and
        ' PBScaleWheel 1.5, this gives 200 / 2 * 0.5 = 50.
        PosX = ((e.Location.X - PBOrigin.X) / PBScale * (PBScaleWheel - 1)) + ScaleError.X
        ' Y is computed the same way as X.
        Posy = ((e.Location.Y - PBOrigin.Y) / PBScale * (PBScaleWheel - 1)) + ScaleError.Y
        ' The part lost by rounding to an integer is kept in ScaleError and added to the next
        ' wheel step. A shift of 50.3 leaves 0.3, and 50.7 rounds to 51 and leaves -0.3.
        ScaleError.X = PosX - CInt(PosX)
        ScaleError.Y = Posy - CInt(Posy)
        ' On a wheel-down step the shift is reversed, so the position moves the opposite way while
        ' zooming out.
        If e.Delta < 0 Then
            PosX *= -1
            Posy *= -1
        End If
        PBScalePosition.X += PosX
        PBScalePosition.Y += Posy
        ' A positive Delta zooms in and a negative one zooms out, both by PBScaleWheel. The
        ' position shift above is already applied before the zoom call.
        If e.Delta > 0 Then
            ZoomIn(PBScaleWheel)
        ElseIf e.Delta < 0 Then
            ZoomOut(PBScaleWheel)
        End If
        ' The scrollbars are synced while PGMState is still Zoom, so their ValueChanged handlers
        ' leave PBScalePosition unrounded. PGMState is restored only after that.
        ActualizeScrollBars(False)
        PGMState = LastAction
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub VScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles VScrollBar1.ValueChanged
        On Error GoTo ErrorHandler
        ' During a right-drag pan or a wheel zoom, the drag or the zoom alone controls the position.
        If PGMState = PGMStateEnum.MovePic Or PGMState = PGMStateEnum.Zoom Then Exit Sub
        ' The scrollbar value is a percentage of the picture size. With Height 800 and Value 25,
        ' PBScalePosition.Y becomes 800 / 100 * 25 = 200. ActualizeScrollBars performs the
        ' inverse.
        PBScalePosition.Y = (PBPicture.Height / 100 * VScrollBar1.Value)
        ZoomIn()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        On Error GoTo ErrorHandler
        ' This is the horizontal counterpart of the vertical handler, using Width and HScrollBar1
        ' with the same percentage rule and the same early exit.
        If PGMState = PGMStateEnum.MovePic Or PGMState = PGMStateEnum.Zoom Then Exit Sub
        PBScalePosition.X = (PBPicture.Width / 100 * HScrollBar1.Value)
        ZoomIn()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Turns PBScalePosition back into percentages as 100 / Height * Y, so 800 and 200 give 25. A
    ''' ScrollBar throws when Value lies outside Minimum..Maximum, so the range is first widened to
    ''' one past the new percentage. A position of -40 on an 800-high picture gives -5 and sets
    ''' Minimum to -6. Here Minimum only ever decreases and Maximum only ever increases.
    ''' </summary>
    Private Sub ActualizeScrollBars(Optional ActualizePicture As Boolean = True)
        On Error GoTo ErrorHandler

        If CInt(100 / PBPicture.Height * PBScalePosition.Y) < VScrollBar1.Minimum Then
            VScrollBar1.Minimum = CInt(100 / PBPicture.Height * PBScalePosition.Y) - 1
        End If
        If CInt(100 / PBPicture.Height * PBScalePosition.Y) > VScrollBar1.Maximum Then
            VScrollBar1.Maximum = CInt(100 / PBPicture.Height * PBScalePosition.Y) + 1
        End If
        ' Assigning Value raises ValueChanged. The handler recomputes PBScalePosition from this
        ' rounded percentage unless PGMState is MovePic or Zoom.
        VScrollBar1.Value = CInt(100 / PBPicture.Height * PBScalePosition.Y)
        If CInt(100 / PBPicture.Width * PBScalePosition.X) < HScrollBar1.Minimum Then
            HScrollBar1.Minimum = CInt(100 / PBPicture.Width * PBScalePosition.X) - 1
        End If
        If CInt(100 / PBPicture.Width * PBScalePosition.X) > HScrollBar1.Maximum Then
            HScrollBar1.Maximum = CInt(100 / PBPicture.Width * PBScalePosition.X) + 1
        End If
        HScrollBar1.Value = CInt(100 / PBPicture.Width * PBScalePosition.X)

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CAMView_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles PBDraw.PreviewKeyDown
        On Error GoTo ErrorHandler

        ' Escape restarts the current drawing input but keeps the mode. Space also ends the mode,
        ' hides Drawform and redraws.
        If e.KeyCode = Keys.Escape Then
            InitStartDrawpos()
            RefreshDrawings(Nothing, True, True)
        ElseIf e.KeyCode = Keys.Space Then
            InitStartDrawpos()
            DrawState = DrawStateEnum.NoAction
            Drawform.Visible = False
            RefreshDrawings(Nothing, True, True)
        ElseIf e.KeyCode = Keys.Help Then
            ÜberToolStripMenuItem_Click(sender, e)
        ElseIf e.KeyCode = Keys.Add Or e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Oemplus Then
            ' The plus and minus keys act here whether pressed on the keypad or the main keyboard.
            Drawform.ChangeDirection()
        ElseIf e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then
            ' The digit keys rotate by 1, 5, 10 or 90, from either the top row or the keypad. The
            ' pivot is PosX/Posy, the last pointer position in picture coordinates.
            Drawform.Rotate(1, PosX, Posy)
        ElseIf e.KeyCode = Keys.D5 Or e.KeyCode = Keys.NumPad5 Then
            Drawform.Rotate(5, PosX, Posy)
        ElseIf e.KeyCode = Keys.D0 Or e.KeyCode = Keys.NumPad0 Then
            Drawform.Rotate(10, PosX, Posy)
        ElseIf e.KeyCode = Keys.D9 Or e.KeyCode = Keys.NumPad9 Then
            Drawform.Rotate(90, PosX, Posy)
        ElseIf e.KeyCode = Keys.E Then
            ' The E key completes the current drawing through FinishDrawing.
            FinishDrawing()
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

#Region "Menüauswahl"
    Private Sub ToolStripMenuItem18_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click
        ' Switches to contour selection and leaves the properties panel and cursor as they are.
        DrawState = DrawStateEnum.SelectContour
    End Sub

#Region "Zeichnungselemente"
    ''' <summary>
    ''' This is the panel pattern used throughout the file. ClearControl is given the control's
    ''' name, and only when it returns False is the control added to GBEigenschaften, docked and
    ''' initialised. lblInfo is cleared in either case.
    ''' </summary>
    Private Sub ShowFontSelection()
        On Error GoTo ErrorHandler
        If ClearControl(DefaultFontSelector.Name) = False Then
            GBEigenschaften.Controls.Add(DefaultFontSelector)
            DefaultFontSelector.Dock = DockStyle.Fill
            DefaultFontSelector.Init()
        End If
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ShowImportSettings_Esab_Essi(ImportSetting As String)
        On Error GoTo ErrorHandler
        ' The import panel is created on first use and reused afterwards.
        If Import_Esab_Essi Is Nothing Then Import_Esab_Essi = New ImportSettings_Essi
        If ClearControl(Import_Esab_Essi.Name) = False Then
            GBEigenschaften.Controls.Add(Import_Esab_Essi)
            Import_Esab_Essi.Dock = DockStyle.Fill
        End If
        ' Unlike the font panel, Init runs on every call, so the given ImportSetting also reaches
        ' a panel that was already added.
        Import_Esab_Essi.Init(ImportSetting)
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ShowImportSettings_Messer_DIN(ImportSetting As String)
        On Error GoTo ErrorHandler
        ' This follows the same lazy creation and repeated Init as the other import panel, each
        ' with its own field.
        If Import_Messer_Din Is Nothing Then Import_Messer_Din = New ImportSettings_Messer
        If ClearControl(Import_Messer_Din.Name) = False Then
            GBEigenschaften.Controls.Add(Import_Messer_Din)
            Import_Messer_Din.Dock = DockStyle.Fill
        End If
        Import_Messer_Din.Init(ImportSetting)
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Sub HideIniProperties()
        On Error GoTo ErrorHandler
        ' Only ClearControl is called for MultiFilesForm here. Nothing is added back, so the
        ' result is not acted on.
        If ClearControl(MultiFilesForm.Name) = False Then
        End If
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Sub ShowIniProperties()
        On Error GoTo ErrorHandler
        If ClearControl(MultiFilesForm.Name) = False Then
            GBEigenschaften.Controls.Add(MultiFilesForm)
            MultiFilesForm.Dock = DockStyle.Fill
            ' Init and Visible = True run only when the panel is newly added. A panel that is
            ' already present keeps its current state.
            MultiFilesForm.Init()
            MultiFilesForm.Visible = True
        End If
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' This is the shared setup for every drawing tool. Because it hides gpText, the text tool must
    ''' show it again after calling this.
    ''' </summary>
    Private Sub ShowDrawingProperties()
        On Error GoTo ErrorHandler
        If ClearControl(Drawform.Name) = False Then
            GBEigenschaften.Controls.Add(Drawform)
            Drawform.Dock = DockStyle.Fill
            Drawform.Init()
        End If
        Drawform.gpText.Visible = False
        CursorTypes.SetCursor(EnumCursorTypes.Cross)
        ' PBSelectPoints copies the connect checkbox at this moment. Together with the cross
        ' cursor set just above, it enables point highlighting in MouseDown and MouseMove.
        PBSelectPoints = Drawform.chkConnect.Checked
        lblInfo.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Each numbered menu item forwards to its named handler with the same sender and arguments.
    ''' The pairs below follow the same pattern.
    ''' </summary>
    Private Sub ToolStripMenuItem30_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem30.Click
        PolykurveToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Each drawing tool shows the drawing panel, resets the start position through
    ''' InitStartDrawpos and sets DrawState, which MouseDown uses to route clicks.
    ''' </summary>
    Private Sub PolykurveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PolykurveToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.Spline
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem27_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem27.Click
        LinieToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub LinieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LinieToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        DrawState = DrawStateEnum.Line
        InitStartDrawpos()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem28_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem28.Click
        PolylinieToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub PolylinieToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PolylinieToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        DrawState = DrawStateEnum.Multiline
        InitStartDrawpos()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem26_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem26.Click
        RechteckToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub RechteckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechteckToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        DrawState = DrawStateEnum.Box
        InitStartDrawpos()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem29_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem29.Click
        KurveToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' This tool, like the centre-circle, barcode and block items, sets DrawState to NoAction.
    ''' Clicks then go to ClickPosition_Left without a specific mode.
    ''' </summary>
    Private Sub KurveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KurveToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.NoAction
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub KreisMittelpunktRadiusToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KreisMittelpunktRadiusToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.Circle2Pt
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem32_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem32.Click
        KreisMittelpunktRadiusToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem11_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem11.Click
        Kreisbogen3PunkteToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub Kreisbogen3PunkteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Kreisbogen3PunkteToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.Arc3Pt
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem33_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem33.Click
        Kreis3PunkteToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub Kreis3PunkteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Kreis3PunkteToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.Circle3Pt
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem34_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem34.Click
        TextToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub TextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TextToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        ' This must run after ShowDrawingProperties, because that method hides gpText.
        Drawform.gpText.Visible = True
        InitStartDrawpos()
        DrawState = DrawStateEnum.Text
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem31_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem31.Click
        KreisMittelpunktToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub KreisMittelpunktToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KreisMittelpunktToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        DrawState = DrawStateEnum.NoAction
        InitStartDrawpos()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub BarcodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BarcodeToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.NoAction
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem35_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem35.Click
        BarcodeToolStripMenuItem_Click(sender, e)
    End Sub
    Private Sub BlockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BlockToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ShowDrawingProperties()
        InitStartDrawpos()
        DrawState = DrawStateEnum.NoAction
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem36_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem36.Click
        BlockToolStripMenuItem_Click(sender, e)
    End Sub
#End Region

#Region "Tabs initialisieren"
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        OeffnenToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Reinitialises the program through InitApp.InitProgram(True) and clears the status text.
    ''' </summary>
    Private Sub NeuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuToolStripMenuItem.Click
        InitApp.InitProgram(True)
        lblInfo.Text = ""
    End Sub

    Private Sub OeffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OeffnenToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Dim ThumbName As String = ""
        Dim ImportFiles As String = ""
        ' After the call, lblInfo shows only the file-name part of ImportFiles. If ImportFiles is
        ' still empty, the label reads "File: " with nothing after it.
        ThumbName = Utils.FileOpen(False, True, ImportFiles, "")
        lblInfo.Text = "File: " & System.IO.Path.GetFileName(ImportFiles)
        ' Refresh paints the label immediately instead of waiting for the next paint cycle.
        lblInfo.Refresh()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

#End Region

#Region "Datei speichern"
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        NeuToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub PBDraw_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles PBDraw.PreviewKeyDown
    End Sub
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        SpeichernToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SpeichernToolStripMenuItem.Click
        On Error GoTo ErrorHandler

        ' An empty Filename means no save target is set yet. The dialog then proposes
        ' Vars.OriFilename with the listed image formats. Cancel leaves Filename empty, so the
        ' next block saves nothing.
        If Filename = "" Then
            FileSave.FileName = Vars.OriFilename
            FileSave.Title = "Speichern unter:"
            FileSave.Filter = "Bitmap|*.bmp|Gif|*.gif|PNG|*.png|Jpeg|*.jpeg|Icon|*.ico|Tiff|*.tif"
            Select Case FileSave.ShowDialog
                Case DialogResult.OK, DialogResult.Yes
                    Filename = FileSave.FileName
                Case Else
            End Select
        End If

        ' SaveAsPicture receives the stored path. Later Save calls reuse that path without showing
        ' a dialog.
        If Filename <> "" Then
            SaveAsPicture(Filename)
            lblInfo.Text = System.IO.Path.GetFileName(Filename)
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        SpeichernUnterToolStripMenuItem1_Click(sender, e)
    End Sub

    Private Sub SpeichernUnterToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SpeichernUnterToolStripMenuItem1.Click
        ' Clearing Filename forces the save dialog to appear in the Save handler.
        Filename = ""
        SpeichernToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub EstimationToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles EstimationToolStripMenuItem2.Click
        ' Timecalc_Report is shown modeless, with this form as its owner.
        Timecalc_Report.Show(Me)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        EstimationToolStripMenuItem2_Click(sender, e)
    End Sub
    Private Sub SequenzoptimierungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SequenzoptimierungToolStripMenuItem.Click
        ' Each of the four contour collections is optimised separately, then every drawing is
        ' redrawn once.
        OptimizeSequence(AllContours)
        OptimizeSequence(LaserContours)
        OptimizeSequence(PunchContours)
        OptimizeSequence(GravContours)
        RefreshDrawings(Nothing, True, True)
    End Sub
#End Region

#Region "Postprozessoren"
    Private Sub TrumpfT3030ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrumpfT3030ToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' Each exporter first checks Licences with its own index and leaves unchanged when the
        ' result is False. This one builds a PPC_General around a new PPC_Draft before calling
        ' ClearControl and adds it only when ClearControl returns False.
        If Licences(111) = False Then Exit Sub
        Dim Trumpf As PPC_General = New PPC_General(New PPC_Draft)
        If ClearControl("PPC_General") = False Then
            GBEigenschaften.Controls.Add(Trumpf)
            Trumpf.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub DinExportToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DinExportToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        If Licences(101) = False Then Exit Sub
        ' This exporter panel is constructed only when ClearControl returns False. That avoids
        ' creating an instance that is never hosted.
        If ClearControl("DinExport") = False Then
            Dim DinExp As DinExport = New DinExport()
            GBEigenschaften.Controls.Add(DinExp)
            DinExp.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub DxfExportToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles DxfExportToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' Unlike the other exporters, this one runs immediately. ClearControl's result is not
        ' checked, and a new Dxf3D panel is always added.
        If Licences(100) = False Then Exit Sub
        ClearControl("DXF3D")
        Dim oDxf As New Dxf3D
        GBEigenschaften.Controls.Add(oDxf)
        oDxf.Dock = DockStyle.Fill
        ' SaveTheFile runs while the panel is hosted in GBEigenschaften. RestoreControl follows
        ' straight afterwards.
        oDxf.SaveTheFile()
        RestoreControl()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub MorbidelliToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles MorbidelliToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' This uses the same licence gate and create-on-False panel pattern as the export handlers
        ' above.
        If Licences(102) = False Then Exit Sub
        If ClearControl("Morbidelli") = False Then
            Dim DXF As New Morbidelli
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SCMTriaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SCMTriaToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' A separate licence index guards this exporter, and its panel is added and docked only
        ' when ClearControl returns False.
        If Licences(103) = False Then Exit Sub
        If ClearControl("SCM_Tria") = False Then
            Dim DXF As New SCM_Tria
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub HolzherHopsToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles HolzherHopsToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' This follows the same create-on-False pattern, with its own licence index and
        ' ClearControl name.
        If Licences(104) = False Then Exit Sub
        If ClearControl("NC_Hops") = False Then
            Dim DXF As New NC_Hops
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub HomagWoodWopToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles HomagWoodWopToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' The string passed to ClearControl is the same for every call of this handler, so
        ' repeated clicks use one lookup name.
        If Licences(105) = False Then Exit Sub
        If ClearControl("WoodWoop") = False Then
            Dim DXF As New WoodWoop
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ReichenbacherToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReichenbacherToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' This follows the same licence gate, conditional construction and docking as the other
        ' exporter handlers.
        If Licences(108) = False Then Exit Sub
        If ClearControl("Reichenbacher") = False Then
            Dim DXF As New Reichenbacher
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub RANC3MToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RANC3MToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' Its own licence index is checked first. A False result exits before any panel is
        ' touched.
        If Licences(109) = False Then Exit Sub
        If ClearControl("RANC_3M") = False Then
            Dim DXF As New RANC_3M
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub NCFRSEigenbauToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NCFRSEigenbauToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' This follows the same pattern: a licence check, then a conditional add to
        ' GBEigenschaften with Dock Fill.
        If Licences(107) = False Then Exit Sub
        If ClearControl("NC_FRS") = False Then
            Dim DXF As New NC_FRS
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CalberaCutE540ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CalberaCutE540ToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' This is the final exporter, with the same licence gate and create-on-False panel
        ' handling as the others.
        If Licences(110) = False Then Exit Sub
        If ClearControl("CalberaCut") = False Then
            Dim DXF As New CalberaCut
            GBEigenschaften.Controls.Add(DXF)
            DXF.Dock = DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
#End Region
#End Region

End Class
