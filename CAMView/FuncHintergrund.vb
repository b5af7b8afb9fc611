Imports System.Drawing
Imports System.Drawing.Drawing2D

Module FuncHintergrund
    ''' <summary>
    ''' Shared Graphics object. On the normal path each drawing routine creates it from its target
    ''' bitmap and disposes it right after drawing, so it carries nothing from one call to the next.
    ''' </summary>
    Private g As Graphics
    ''' <summary>
    ''' Working bitmap shared by the conversion routines. ConvertBitmap replaces it with the
    ''' raster-sized copy of the picture, and GetMaxBrightnesDiff, SetProgressbarMax and the pixel
    ''' loops read it. The converters dispose it when they finish. CutPictureToSize and
    ''' ScaleBackground also build their results in it.
    ''' </summary>
    Private bm As New System.Drawing.Bitmap(1, 1)

    ''' <summary>
    ''' Multiplies PBScale by Scale and repaints; ZoomIn(1), as ZoomBest calls it, only recomputes
    ''' PBSize for the current scale and repaints. PBSize is the part of PBPicture, in picture
    ''' pixels, that fills the drawpad, which works out to drawpad size divided by PBScale*Scale.
    ''' Example: an 800 px drawpad, PBScale 2 and Scale 1.25 give 320 picture pixels across.
    ''' </summary>
    Public Sub ZoomIn(Optional ByVal Scale As Single = 1)

        On Error GoTo Errorhandler

        'if ZoomIn is to big to redraw or picture is invisibel then hide picture
        If Not PBPicture Is Nothing And Not OriFilename = "" Then
            ' Above 16400 scaled pixels in either direction the picture is hidden and the drawpad
            ' background removed; this only hides the picture and does not stop the zoom. Example:
            ' a 2000 px wide picture at PBScale 4 and Scale 2.5 reaches 20000.
            If PBPicture.Width * PBScale * Scale > 16400 Or PBPicture.Height * PBScale * Scale > 16400 Then
                PBPictureVisible = False
                CAMView.PBDraw.BackgroundImage = Nothing
            End If
        Else
            PBPictureVisible = False
            ' With no picture or no file name the picture stays hidden, and a blank 150×100 bitmap
            ' is put in PBPicture so the size arithmetic below has a bitmap to read.
            If PBPicture Is Nothing Then PBPicture = New Bitmap(150, 100)
        End If

        'calculate rectangle that is selected by scrollbars all in Pixel
        PBSize.Width = CAMView.PBDraw.Width / (PBPicture.Width * PBScale * Scale) * PBPicture.Width
        ' The drawpad size is kept and later passed to resizePicture as the destination size, so
        ' the PBSize region of the picture is stretched over the whole drawpad.
        Dim oldPicWidth As Integer = CAMView.PBDraw.Width
        PBSize.Height = CAMView.PBDraw.Height / (PBPicture.Height * PBScale * Scale) * PBPicture.Height
        Dim oldPicHeight As Integer = CAMView.PBDraw.Height

        ' The zoom is refused when 4 or fewer picture pixels would span the drawpad, and PBScale
        ' stays unchanged. Example: on an 800 px drawpad a combined scale of 200 gives
        ' PBSize.Width = 4, so nothing happens.
        If (PBSize.Width <= 4 Or PBSize.Height <= 4) Then Exit Sub 'zoom is to big -> don't zoom (redraw problem of drawing area)
        ' The new scale is committed only here, after the size check has passed.
        PBScale *= Scale

        resizePicture(oldPicWidth, oldPicHeight)
        Exit Sub


Errorhandler:
        ErrorReporting()
        ' Resume Next continues with the statement after the one that failed, so the error is
        ' reported and the routine carries on with whatever values were already set.
        Resume Next
    End Sub

    ''' <summary>
    ''' Redraws all drawings through Utils.RefreshDrawings without touching PBScale, PBSize or the
    ''' background picture.
    ''' </summary>
    Public Sub ZoomInDorvetia(ByVal Scale As Single)

        On Error GoTo Errorhandler
        Utils.RefreshDrawings(Nothing, True, True)
        Exit Sub


Errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Counterpart of ZoomIn that divides PBScale by Scale and computes PBSize from PBScale/Scale.
    ''' Unlike ZoomIn it has no lower limit on PBSize, so the new scale is committed without a size
    ''' check.
    ''' </summary>
    Public Sub ZoomOut(ByVal Scale As Single)

        On Error GoTo Errorhandler

        'if ZoomOut is to small to redraw then hide picture
        If Not PBPicture Is Nothing And Not OriFilename = "" Then
            ' The picture is hidden when it would end up under 10 px wide or high. Example: a 500
            ' px picture at PBScale 0.05 zoomed out by 2 is 12.5 px and stays shown; zoomed out by
            ' 3 it is 8.3 px and is hidden.
            If PBPicture.Width * PBScale / Scale < 10 Or PBPicture.Height * PBScale / Scale < 10 Then
                PBPictureVisible = False
            End If
        Else
            PBPictureVisible = False
            If PBPicture Is Nothing Then PBPicture = New Bitmap(150, 100)
        End If

        'calculate rectangle that is selected by scrollbars all in Pixel
        PBSize.Width = CAMView.PBDraw.Width / (PBPicture.Width * PBScale / Scale) * PBPicture.Width
        Dim oldPicWidth As Integer = CAMView.PBDraw.Width
        PBSize.Height = CAMView.PBDraw.Height / (PBPicture.Height * PBScale / Scale) * PBPicture.Height
        Dim oldPicHeight As Integer = CAMView.PBDraw.Height

        PBScale /= Scale

        resizePicture(oldPicWidth, oldPicHeight)
        Exit Sub


Errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Fits everything on the drawpad. The total drawing box from Utils.getTotalBox gets a scale
    ''' that makes it 80% of the drawpad in its tighter direction, and so does the background
    ''' picture when shown; the smaller scale wins. Example: a 1000×800 drawpad and a 200×100 box
    ''' give 4.0 from the width and 6.4 from the height, so PBScale becomes 4.
    ''' </summary>
    Public Sub ZoomBest()

        On Error GoTo Errorhandler

        Dim defaultScale As Double

        ' The origin sits 10% in from the left and from the top of the drawpad, and the box's
        ' top-left corner is moved onto it (PBScalePosition is in drawing units).
        PBOrigin.X = CAMView.PBDraw.Width * 0.1
        PBOrigin.Y = CAMView.PBDraw.Height * 0.1
        PBScalePosition.X = 0
        PBScalePosition.Y = 0

        'calculate Zoom and position based on the one with largest position
        Dim Box As RectangleF = Utils.getTotalBox()
        ' A box of width 0 leaves defaultScale at 0, so the picture or the fallback of 1 decides.
        ' A zero box height with a non-zero width makes the height ratio infinite in floating
        ' point, so the width ratio is kept.
        If Box.Width > 0 Then
            defaultScale = (CAMView.PBDraw.Width / Box.Width) * 0.8
            If defaultScale > CAMView.PBDraw.Height / Box.Height * 0.8 Then
                defaultScale = CAMView.PBDraw.Height / Box.Height * 0.8
            End If
            ' The box's top-left becomes the drawing position shown at the origin, which brings
            ' boxes lying at negative or positive offsets into view.
            If Box.X <> 0 Then
                PBScalePosition.X = Box.X
            End If
            If Box.Y <> 0 Then
                PBScalePosition.Y = Box.Y
            End If
        End If
        ' With the picture shown, its fit scale replaces defaultScale when none exists yet or when
        ' it is smaller, and the height ratio caps it again, so both box and picture fit. Example:
        ' a 1000×800 drawpad and a 2000×1000 picture give 0.4 from the width and 0.64 from the
        ' height, so 0.4.
        If PBPictureVisible Then
            Dim pict_scale As Double = (CAMView.PBDraw.Width / PBPicture.Width) * 0.8
            If defaultScale = 0 Or pict_scale < defaultScale Then defaultScale = pict_scale
            If defaultScale > (CAMView.PBDraw.Height / PBPicture.Height) * 0.8 Then defaultScale = (CAMView.PBDraw.Height / PBPicture.Height) * 0.8
            ' Positions are clamped to at most 0, so the picture's top-left corner at drawing
            ' position 0 never lands left of or above the origin, while content at negative
            ' positions stays visible.
            If PBScalePosition.X > 0 Then PBScalePosition.X = 0
            If PBScalePosition.Y > 0 Then PBScalePosition.Y = 0
        End If
        ' A scale of 1 is the fallback when neither the box nor a shown picture produced a value.
        If defaultScale = 0 Then defaultScale = 1
        PBScale = defaultScale

        ' ZoomIn(1) applies PBScale unchanged: it recomputes PBSize and repaints the background
        ' and the drawings.
        ZoomIn(1)

        Exit Sub


Errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Fit counterpart for the Dorvetia view: it only triggers the redraw in ZoomInDorvetia and
    ''' sets no scale or origin.
    ''' </summary>
    Public Sub ZoomBestDorvetia()
        On Error GoTo Errorhandler

        ZoomInDorvetia(1)

        Exit Sub


Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub


    ''' <summary>
    ''' Paints the visible part of PBPicture into the drawpad background. width and height are the
    ''' drawpad size and the source size is PBSize, so GDI+ stretches PBSize picture pixels over the
    ''' drawpad, which is what produces the zoom. Whether or not the picture is shown,
    ''' RefreshDrawings then redraws the contours over the background.
    ''' </summary>
    Private Sub resizePicture(ByVal width As Integer, ByVal height As Integer)
        Dim StartColumn As Integer
        Dim StartLine As Integer
        Dim PictureStartColumn As Integer
        Dim PictureStartLine As Integer

        Try
            If PBPictureVisible Then
                'copy image areas
                StartColumn = 0
                StartLine = 0
                PictureStartColumn = 0
                PictureStartLine = 0
                CAMView.lblStatus.Text = "Berechnung Zoom"
                CAMView.lblStatus.Refresh()

                'Center the picture in the image and with origin information
                ReInitDrawpad()

                ' Drawing goes onto PBDraw.BackgroundImage as it stands after ReInitDrawpad has
                ' run.
                g = Graphics.FromImage(CAMView.PBDraw.BackgroundImage)
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Bicubic

                ' Decides where the picture's corner lands. If the origin minus the scaled scroll
                ' position is on screen, the picture starts that many drawpad pixels in
                ' (StartColumn). Otherwise drawing starts at column 0 and the source is cut at
                ' PictureStartColumn picture pixels. Example: origin 100, PBScale 2, position 20
                ' gives drawpad x 60; position 80 gives 100 − 160 < 0, so the source starts at
                ' picture x 80 − 100/2 = 30.
                If CInt(PBOrigin.X - PBScalePosition.X * PBScale) >= 0 Then
                    StartColumn = (PBOrigin.X - PBScalePosition.X * PBScale)
                Else
                    PictureStartColumn = (PBScalePosition.X - PBOrigin.X / PBScale)
                End If
                ' Same split for rows. A result of exactly 0 takes the else branch, which then
                ' gives source row position − origin/scale = 0, so the picture still starts at row
                ' 0.
                If CInt(PBOrigin.Y - PBScalePosition.Y * PBScale) > 0 Then
                    StartLine = (PBOrigin.Y - PBScalePosition.Y * PBScale)
                Else
                    PictureStartLine = (PBScalePosition.Y - PBOrigin.Y / PBScale)
                End If

                ' White fill first, so drawpad areas the picture does not cover, such as those
                ' left of StartColumn, show white rather than the previous frame.
                g.FillRectangle(Brushes.White, 0, 0, CAMView.PBDraw.Width, CAMView.PBDraw.Height)
                g.DrawImage(PBPicture, New Rectangle(StartColumn, StartLine, width, height), New Rectangle(PictureStartColumn, PictureStartLine, PBSize.Width, PBSize.Height), GraphicsUnit.Pixel)
                g.Dispose()

            End If

            'display background
            RefreshDrawings(Nothing, True, True)

            CAMView.lblStatus.Text = ""

        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Copies a Width×Height window of PBPicture starting at (StartX, StartY) without scaling, onto
    ''' a white background, so any part of the window beyond the picture comes out white. The
    ''' returned bitmap is the module field bm itself, so later calls that replace or dispose bm,
    ''' such as ConvertBitmap, the converters or ScaleBackground, act on this same object. If an
    ''' exception occurs, Oripic is returned instead.
    ''' </summary>
    Public Function CutPictureToSize(ByVal StartX As Integer, ByVal StartY As Integer, ByVal Width As Integer, ByVal Height As Integer) As System.Drawing.Bitmap

        Try
            'cut picture to new size
            CAMView.lblStatus.Text = "Berechnung Bildzuschnitt"
            CAMView.lblStatus.Refresh()

            bm = New Bitmap(Width, Height)
            g = Graphics.FromImage(bm)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low
            g.FillRectangle(Brushes.White, 0, 0, Width, Height)
            g.DrawImage(PBPicture, New Rectangle(0, 0, Width, Height), New Rectangle(StartX, StartY, Width, Height), GraphicsUnit.Pixel)
            g.Dispose()

            Return bm

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return Oripic
    End Function

    ''' <summary>
    ''' Keeps Oripic as a copy of the loaded picture and shows the picture.
    ''' </summary>
    Public Sub InitOripic()

        On Error GoTo Errorhandler

        ' Clone returns Object, so the result is cast back to Bitmap. Oripic keeps this unscaled
        ' copy for ScaleBackground to resample from, and ZoomBest then fits the view to the newly
        ' shown picture.
        Oripic = DirectCast(PBPicture.Clone, Bitmap)
        PBPictureVisible = True
        ZoomBest()
        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Resamples the stored original Oripic into a Width×Height bitmap and makes a copy of it the
    ''' new PBPicture. Scaling always starts from Oripic, so repeated rescaling does not stack
    ''' interpolation losses. Without an original, a blank 150×100 bitmap is created and scaled. bm
    ''' keeps the scaled bitmap until a later call disposes it.
    ''' </summary>
    Public Sub ScaleBackground(ByVal Width As Integer, ByVal Height As Integer)

        On Error GoTo Errorhandler

        'scale Background Picture
        If Oripic Is Nothing Then Oripic = New Bitmap(150, 100)
        If bm IsNot Nothing Then bm.Dispose()
        bm = New Bitmap(Width, Height)
        g = Graphics.FromImage(bm)
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(Oripic, New Rectangle(0, 0, Width, Height), New Rectangle(0, 0, Oripic.Width, Oripic.Height), GraphicsUnit.Pixel)
        g.Dispose()
        ' The clone keeps PBPicture separate from bm, which the next ScaleBackground or
        ' ConvertBitmap disposes.
        PBPicture = CType(bm.Clone, System.Drawing.Bitmap)
        Exit Sub


Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Turns the picture into a staggered grid of marks whose size follows darkness. ConvertBitmap
    ''' works at half the raster pitch (Raster/2, Rastery/2), so bm has two pixels per raster step,
    ''' and every second pixel is sampled in both directions. form 1 gives filled squares in
    ''' PunchContours and other forms give circles: in GravContours with AddDepth, otherwise filled
    ''' circles in PunchContours. The borders are ByRef and come back aligned to the grid, and the
    ''' mark positions add them.
    ''' </summary>
    Public Sub Stanzbild(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, Optional ByVal AddDepth As Boolean = False, Optional ByVal NullDiam As Single = 0, Optional ByVal Maxdim As Single = -1, Optional ByRef BorderLeft As Integer = 0, Optional ByRef BorderRight As Integer = 0, Optional ByRef BorderTop As Integer = 0, Optional ByRef BorderBottom As Integer = 0)
        Dim diam As Single
        Dim minbright As Integer
        Dim maxbright As Integer
        Dim DiamStep As Single
        Dim MaxSize As Single
        Dim NBsize As Integer
        Dim ContNb As Integer
        Dim myColor As Color

        Try
            CAMView.lblStatus.Text = "Konvertiere zu Stanzbild"
            CAMView.lblStatus.Refresh()

            GravContours.Savepath = True
            ' Counts the positive manual sizes. With SizeAuto off and none given there is nothing
            ' to place, so the routine returns before any bitmap work.
            NBsize = 0 ' count nb of values for punch circles
            MaxSize = 0
            For i = 0 To UBound(Sizes)
                If Sizes(i) > 0 Then NBsize += 1
            Next
            If Not SizeAuto And NBsize = 0 Then
                CAMView.lblStatus.Text = ""
                CAMView.ProgressBar.Value = 0
                Exit Sub
            End If
            ' Without an explicit Maxdim the largest mark is 90% of the horizontal raster, which
            ' leaves a gap between neighbouring marks. Example: Raster 5 gives 4.5.
            If Maxdim < 0 Then Maxdim = Raster * 0.9
            ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster / 2, Rastery / 2, True, True) 'convert bitmap to real size
            GetMaxBrightnesDiff(minbright, maxbright)

            If SizeAuto Then
                ' A Maxdim at or below NullDiam leaves no usable size range, so the user is told
                ' and nothing is converted.
                If Maxdim <= NullDiam Then
                    MsgBox("Falsche Parameter für MaxBreite und MinBreite!")

                    CAMView.lblStatus.Text = ""
                    CAMView.ProgressBar.Value = 0
                    Exit Sub
                End If

                ' SizeAuto builds 42 evenly spaced sizes from Maxdim downwards. Example: Maxdim
                ' 4.2 gives a step of 0.1 and sizes 4.2, 4.1, … 0.1. ReDim Sizes(42) creates 43
                ' entries with the last one 0, but only the first NBsize = 42 are read.
                NBsize = 42
                DiamStep = Maxdim / (NBsize)
                ReDim Sizes(NBsize)
                For i = 0 To NBsize - 1
                    Sizes(i) = Maxdim - i * DiamStep
                Next
            End If

            ' DiamStep is reused here as the brightness step between size levels: the brightness
            ' range is split into NBsize + 1 bands. Example: brightness 20…230 with 42 sizes gives
            ' 210 / 43 ≈ 4.88 per level.
            If NBsize > 0 Then DiamStep = (maxbright - minbright) / (NBsize + 1)
            ' ConvertBitmap leaves bm Nothing when the borders leave no picture or the grid would
            ' exceed 16000 cells; then no marks are made.
            If bm Is Nothing Then Exit Sub

            CAMView.ProgressBar.Maximum = bm.Height
            For j = 0 To bm.Height - 2 Step 2

                ' The progress value j + 1 stays below the maximum bm.Height because j is at most
                ' Height − 2.
                CAMView.ProgressBar.Value = j + 1

                Dim matchj As Integer = 0
                ' Rows where j mod 4 = 2 start at column 1 instead of 0, so every other sampled
                ' row is shifted by half a raster step, which staggers the grid. Example: j = 2
                ' gives (2\4)*4 = 0 < 2, so matchj is 1; j = 4 gives 4 = 4, so matchj is 0.
                If (j \ 4) * 4 < j Then matchj = 1
                For i = matchj To bm.Width - 2 Step 2

                    'calculate depth for this color
                    diam = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullDiam)

                    ' Mark centre: a bm pixel covers half a raster step, so its centre in picture
                    ' units is (i + 0.5)·Raster/2 plus the aligned left border. Example: Raster 4,
                    ' BorderLeft 10, i = 2 gives 2.5·2 + 10 = 15. A position for which
                    ' CheckPosInCutout returns True gets no mark.
                    If diam > 0 Then
                        'Ignore circle if outside the cutout area or inside cutout
                        If CheckPosInCutout((i + 0.5) * Raster / 2 + BorderLeft, (j + 0.5) * Rastery / 2 + BorderTop, -1) Then diam = -1
                    End If

                    If diam > 0 Then
                        If form = 1 Then
                            If CheckPosInCutout((i + 0.5) * Raster / 2 + BorderLeft, (j + 0.5) * Rastery / 2 + BorderTop, -1) Then diam = 0
                        Else
                            If CheckPosInCutout((i + 0.5) * Raster / 2 + BorderLeft, (j + 0.5) * Rastery / 2 + BorderTop, -1) Then diam = 0
                        End If
                    End If

                    If diam > 0 Then
                        If form = 1 Then
                            ContNb = PunchContours.addContour(myColor, myColor)
                            ' A square is placed by its top-left corner, half its size left of and
                            ' above the centre, so it is centred like the circles.
                            PunchContours.Contours(ContNb).addRectangle(New PointF((i + 0.5) * Raster / 2 - diam / 2 + BorderLeft, (j + 0.5) * Rastery / 2 - diam / 2 + BorderTop), diam, diam, True, 0, 0)
                            PunchContours.Contours(ContNb).FillColor = Color.Black
                        Else

                            If AddDepth Then
                                ContNb = GravContours.addContour(myColor, myColor)
                                GravContours.Contours(ContNb).addCircle(New PointF((i + 0.5) * Raster / 2 + BorderLeft, (j + 0.5) * Rastery / 2 + BorderTop), diam / 2, True, diam / 2, 0)
                            Else
                                ContNb = PunchContours.addContour(myColor, myColor)
                                PunchContours.Contours(ContNb).addCircle(New PointF((i + 0.5) * Raster / 2 + BorderLeft, (j + 0.5) * Rastery / 2 + BorderTop), diam / 2, True, 0, 0)
                                PunchContours.Contours(ContNb).FillColor = Color.Black
                            End If
                        End If
                    End If
                Next
            Next

            ' bm is released and ZoomBest refits the view to include the new contours. The status
            ' reset and element count after the Try also run when an error was caught.
            If Not bm Is Nothing Then bm.Dispose()
            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    ''' <summary>
    ''' Traces colour boundaries of the bordered picture at full resolution into PreviewContour.
    ''' ConvertBitmap with raster 1 and no alignment makes bm a pixel-for-pixel copy of the bordered
    ''' area. Neighbouring pixels of different colour produce unit edges: a left/right change gives
    ''' a vertical edge at x = i + 1, and an up/down change gives a horizontal edge at y = j + 1.
    ''' That horizontal edge is joined to a contour ending at one of its ends, or else starts a new
    ''' contour. Areas smaller than 3×3 are left alone.
    ''' </summary>
    Public Sub FindContours_not_used(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, Optional ByVal AddDepth As Boolean = False, Optional ByVal NullDiam As Single = 0, Optional ByVal Maxdim As Single = -1, Optional ByVal BorderLeft As Integer = 0, Optional ByVal BorderRight As Integer = 0, Optional ByVal BorderTop As Integer = 0, Optional ByVal BorderBottom As Integer = 0)
        Dim ContNb As Integer
        Dim myColor As Color
        Dim ContIdx As Integer

        Try
            Dim NewContour As Boolean = False
            Dim currcol As Color
            Dim nextcol As Color
            CAMView.lblStatus.Text = "Konturerkennung"
            CAMView.ProgressBar.Value = 0
            CAMView.lblStatus.Refresh()

            'build same procedure as the stanzbild function
            ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, 1, 1, False, False)

            If bm Is Nothing Then Exit Sub
            If bm.Width < 3 Then Exit Sub
            If bm.Height < 3 Then Exit Sub

            CAMView.ProgressBar.Maximum = bm.Width + 1
            CAMView.ProgressBar.Value = 0
            CAMView.lblStatus.Refresh()
            For i = 1 To bm.Width - 1
                NewContour = False

                CAMView.ProgressBar.Value = i + 1

                'horizontal searching for lines
                If i < bm.Width - 1 Then
                    For j = 0 To bm.Height - 1
                        If i < bm.Width - 2 Then
                            currcol = bm.GetPixel(i, j)
                            nextcol = bm.GetPixel(i + 1, j)
                            If currcol.ToArgb <> nextcol.ToArgb Then
                                With PreviewContour.Contours(ContNb)
                                    .addLine(New PointF(i - 0 + 1, j), New PointF(i - 0 + 1, j + 1), True, 0, 0, 0)
                                End With
                                NewContour = True
                            End If
                        End If
                    Next
                End If

                'vertical searching for lines
                For j = 0 To bm.Height - 2
                    NewContour = False
                    currcol = bm.GetPixel(i, j)
                    nextcol = bm.GetPixel(i, j + 1)
                    If currcol.ToArgb <> nextcol.ToArgb Then
                        'add Vertical line
                        If PreviewContour.ContoursCount > 0 Then ' do we found a rectangle?
                            For ContIdx = 0 To PreviewContour.ContoursCount - 1
                                If IsEqualPoint(PreviewContour.Contours(ContIdx).LastElement.Endpoint, New PointF(i, j + 1), 0.1) Then
                                    With PreviewContour.Contours(ContIdx).LastElement
                                        If equalLength(.Endpoint.Y, .Startpoint.Y, 0.1) Then
                                            PreviewContour.Contours(ContIdx).modLineEndpoint(New PointF(i + 1, j + 1))
                                        Else
                                            PreviewContour.Contours(ContIdx).addLine(New PointF(i, j + 1), New PointF(i + 1, j + 1), True, 0, 0, 0)
                                        End If
                                    End With
                                    NewContour = True
                                    Exit For
                                End If
                                If IsEqualPoint(PreviewContour.Contours(ContIdx).LastElement.Endpoint, New PointF(i + 1, j + 1), 0.1) Then
                                    With PreviewContour.Contours(ContIdx).LastElement
                                        If equalLength(.Endpoint.Y, .Startpoint.Y, 0.1) Then
                                            PreviewContour.Contours(ContIdx).modLineEndpoint(New PointF(i, j + 1))
                                        Else
                                            PreviewContour.Contours(ContIdx).addLine(New PointF(i + 1, j + 1), New PointF(i, j + 1), True, 0, 0, 0)
                                        End If
                                    End With
                                    NewContour = True
                                    Exit For
                                End If
                            Next
                        End If
                        ' No contour matched, so the edge starts a new contour in PreviewContour,
                        ' and ContNb now refers to it.
                        If Not NewContour Then
                            ContNb = PreviewContour.addContour(myColor, myColor)
                            With PreviewContour.Contours(ContNb)
                                .addLine(New PointF(i, j + 1), New PointF(i + 1, j + 1), True, 0, 0, 0)
                            End With
                            NewContour = True
                        End If
                    Else
                        NewContour = False
                    End If
                Next
            Next

            If Not bm Is Nothing Then bm.Dispose()

            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    ''' <summary>
    ''' Maps one pixel to a tool size. A pixel matching a user-defined colour in GetColorAttibure
    ''' returns that colour's width unchanged. Otherwise its luminance is inverted within
    ''' [MinBright, MaxBright] so the darkest pixel scores MaxBright, and the first band i whose
    ''' threshold MaxBright − i·DiameterStep the score reaches selects Sizes(i − 1). A score below
    ''' every band gives 0. Sizes(0) therefore goes to the darkest band, and only the first nbSizes
    ''' entries are read.
    ''' </summary>
    Private Function GetDiameterFromColor(ByRef c As Color, ByRef MinBright As Integer, ByRef MaxBright As Integer, ByRef Sizes() As Single, ByRef nbSizes As Integer, ByRef DiameterStep As Single, ByRef NullSize As Single) As Single
        Dim myTempColor As Integer
        Dim i As Integer
        Dim diameter As Single = 0

        Try
            If Not GetColorAttibure(c, diameter) Then
                myTempColor = CInt((c.R * 0.3) + (c.G * 0.59) + (c.B * 0.11))
                ' Example: range 20…230 with 3 sizes gives a step of 210/4 = 52.5. Luminance 20
                ' scores 230 ≥ 177.5, giving Sizes(0). Luminance 150 scores 100 and first passes
                ' at 230 − 3·52.5 = 72.5, giving Sizes(2). Luminance 230 scores 20, passes no band
                ' and gives 0. In a uniform picture MinBright = MaxBright and the step is 0, so
                ' every pixel scores MaxBright and gets Sizes(0).
                myTempColor = MaxBright - myTempColor + MinBright

                diameter = 0
                For i = 1 To nbSizes
                    If myTempColor >= MaxBright - DiameterStep * i Then
                        diameter = Sizes(i - 1)
                        Exit For
                    End If
                Next
                ' Sizes at or below |NullSize| are raised to NullSize when NullSize is 0 or
                ' positive and set to 0 when it is negative. Example: NullSize 0.5 turns 0.3 and 0
                ' into 0.5; NullSize −0.5 turns them into 0.
                If diameter <= Math.Abs(NullSize) Then
                    If NullSize >= 0 Then diameter = NullSize Else diameter = 0
                End If
            End If

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return diameter
    End Function

    ''' <summary>
    ''' Turns the picture into engraving lines in GravContours, along rows (form 1), columns (form
    ''' 0) or both (form 2). Along each raster line, a cell matching the previous sizes extends the
    ''' current segment and a size change starts a new segment in the same contour. A cell with no
    ''' size or inside a cutout ends the contour. Smoothborder keeps the tool inside the picture and
    ''' away from cutouts by limiting size jumps and insetting line ends by the tool radius. The
    ''' borders are ByRef and come back aligned.
    ''' </summary>
    Public Sub ConvertToLines(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByVal Smoothborder As Boolean, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer)
        Dim diameter As Single
        Dim minbright As Integer
        Dim maxbright As Integer
        Dim contournb As Integer
        Dim DiamStep As Single
        Dim lastDiameter(2) As Single
        Dim NewContour As Boolean
        Dim StartOfContour As Single
        Dim EndOfContour As Single
        Dim length As Single
        Dim deltaDepth As Single = 0
        Dim deltaDiam As Single = 0
        Dim DiamSave As Single
        Dim LastStartXpos As Integer
        Dim LastStartYpos As Integer
        Dim InCircle As Boolean
        Dim NBsize As Integer
        Dim myColor As Color

        Try
            ' lastDiameter(0) holds the previous cell's size and lastDiameter(1) the one before
            ' it. The start value −999999 and the −1 set after every line can never equal a
            ' positive size, so the first cell of a line never extends an earlier segment.
            lastDiameter(0) = -999999
            NewContour = False
            CAMView.lblStatus.Text = "Konvertiere zu Liniengravur"
            CAMView.lblStatus.Refresh()

            NBsize = 0 ' count nb of values for punch circles
            For i = 0 To UBound(Sizes)
                If Sizes(i) > 0 Then NBsize += 1
            Next
            If Not SizeAuto And NBsize = 0 Then
                CAMView.lblStatus.Text = ""
                CAMView.ProgressBar.Value = 0
                Exit Sub
            End If

            If SizeAuto Then
                If MaxDim <= NullSize Then
                    MsgBox("Falsche Parameter für MaxBreite und MinBreite!")

                    CAMView.lblStatus.Text = ""
                    CAMView.ProgressBar.Value = 0
                    Exit Sub
                End If

                ' Same 42-level automatic size table as in Stanzbild, built before the bitmap is
                ' converted.
                NBsize = 42
                DiamStep = MaxDim / (NBsize)
                ReDim Sizes(NBsize)
                For i = 0 To NBsize - 1
                    Sizes(i) = MaxDim - i * DiamStep
                Next
            End If

            GravContours.Savepath = False
            ' form decides which borders ConvertBitmap aligns to the raster: left/right for
            ' columns, top/bottom for rows, and all four for both directions.
            Select Case form
                Case 0 ' from Bottom to top
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, False)
                Case 1 ' from left to right
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, False, True)
                Case 2 ' vertical/horizontal
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, True)
            End Select
            GetMaxBrightnesDiff(minbright, maxbright)

            ' Same brightness step per size level as in Stanzbild.
            If NBsize > 0 Then DiamStep = (maxbright - minbright) / (NBsize + 1)
            If bm Is Nothing Then Exit Sub

            SetProgressbarMax(form)

            ' Row pass: one horizontal line per bitmap row at y = (j + 0.5)·Rastery, where cell i
            ' spans x from i·Raster to (i + 1)·Raster, plus the borders.
            If form = 1 Or form = 2 Then
                For j = 0 To bm.Height - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For i = 0 To bm.Width - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        InCircle = False
                        ' The cutout test uses two points, the cell's right edge plus the tool
                        ' radius and the cell's left edge, so a line stops before its tool would
                        ' reach a cutout. Cells with no size are tested too when NullSize ≥ 0.
                        If diameter > 0 Or NullSize >= 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            InCircle = CheckPosInCutout(((i + 1) * Raster + diameter / 2) + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1)
                            If InCircle Then
                            Else
                                InCircle = CheckPosInCutout((i * Raster) + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1)
                            End If
                            If InCircle Then
                                ' With Smoothborder and an open contour, the end of the last line
                                ' is pulled back. Starting from the right edge plus the previous
                                ' radius, x steps left one unit at a time until it leaves the
                                ' cutout, and the line then ends one radius short of that point.
                                ' Example: previous diameter 2 and a cutout starting at x 53.4:
                                ' the search stops at 53 and the line ends at 52.
                                If Not NewContour Then
                                    If Smoothborder Then
                                        diameter = lastDiameter(0)
                                        StartOfContour = Math.Truncate((i + 1) * Raster + diameter / 2 + BorderLeft)
                                        Do While CheckPosInCutout(StartOfContour, (j + 0.5) * Rastery + BorderTop, -1)
                                            StartOfContour -= 1
                                        Loop
                                        With GravContours.Contours(contournb)
                                            .modLineEndpoint(New PointF(StartOfContour - diameter / 2, (j + 0.5) * Rastery + BorderTop))
                                        End With
                                    End If
                                End If
                                ' A diameter of −1 marks the cell as skipped, which closes the
                                ' current contour below.
                                diameter = -1
                            End If
                        End If

                        deltaDiam = 0
                        deltaDepth = 0
                        DiamSave = diameter

                        If diameter > 0 Then
                            If Smoothborder Then
                                If Not NewContour Then
                                    If GravContours.Contours(contournb).ElementCount > 0 Then
                                        ' A jump in diameter of more than two raster steps from
                                        ' the previous cell is limited to exactly two steps.
                                        ' Example: Raster 1, previous size 6, new size 1: 5/2 =
                                        ' 2.5 > 1, so the diameter becomes 4.
                                        If Raster < (Math.Abs(diameter - lastDiameter(0)) / 2) Then
                                            If lastDiameter(0) > diameter Then
                                                diameter = lastDiameter(0) - Raster * 2
                                            Else
                                                diameter = lastDiameter(0) + Raster * 2
                                            End If
                                        End If
                                        ' length is the CalcDist value between the cell's right
                                        ' edge and the row's right end. When it is under the
                                        ' radius, a negative deltaDepth pulls the line end back so
                                        ' the tool stays inside the picture, and the row ends
                                        ' there. If that pull-back exceeds one raster step, the
                                        ' previous diameter is used for it instead.
                                        length = CalcDist((i + 1) * Raster, 0, bm.Width * Raster, 0)
                                        If length < diameter / 2 Then
                                            deltaDepth = length - diameter / 2
                                        End If
                                        If Math.Abs(deltaDepth) > Math.Abs(Raster) Then
                                            diameter = lastDiameter(0)
                                            deltaDepth = length - diameter / 2
                                        End If
                                    Else
                                        ' An open contour with no elements yet is started the same
                                        ' way as a new contour.
                                        length = Raster
                                        If length < diameter / 2 Then
                                            LastStartYpos = i
                                            Do While length < diameter / 2
                                                i += 1
                                                length = Raster * (i + 1 - LastStartYpos)
                                            Loop
                                            deltaDiam = diameter / 2 - (length - Raster)
                                        Else
                                            deltaDiam = diameter / 2
                                        End If
                                    End If
                                Else
                                    ' At a contour start, cells are skipped until the covered
                                    ' length reaches the tool radius, and deltaDiam places the
                                    ' start so the tool's edge sits on the first cell's left edge.
                                    ' Example: Raster 1 and diameter 3: length 1 < 1.5, so one
                                    ' cell is skipped and length becomes 2; deltaDiam = 1.5 − 1 =
                                    ' 0.5, so the line starts 1.5 from the original cell's left
                                    ' edge. Skipped cells are not sampled.
                                    length = Raster
                                    If length < diameter / 2 Then
                                        LastStartYpos = i
                                        Do While length < diameter / 2
                                            i += 1
                                            length = Raster * (i + 1 - LastStartYpos)
                                        Loop
                                        deltaDiam = diameter / 2 - (length - Raster)
                                    Else
                                        deltaDiam = diameter / 2
                                    End If
                                End If
                            End If

                            If length = 0 Then length = Raster
                            ' A new segment is added when the size differs from either of the last
                            ' two cells. Otherwise the current segment's end moves to this cell's
                            ' right edge, so a run of equal sizes stays one line. The first
                            ' segment of a contour also stores its size as Startdepth.
                            If diameter <> lastDiameter(0) Or diameter <> lastDiameter(1) Then
                                If NewContour Then 'add new contour
                                    contournb = GravContours.addContour(myColor, myColor)
                                    GravContours.Contours(contournb).Startdepth = diameter
                                    lastDiameter(0) = diameter
                                    NewContour = False
                                End If
                                With GravContours.Contours(contournb)
                                    .addLine(New PointF(i * Raster + deltaDiam + BorderLeft, (j + 0.5) * Rastery + BorderTop), New PointF((i + 1) * Raster + deltaDepth + BorderLeft, (j + 0.5) * Rastery + BorderTop), True, diameter, diameter, 0)
                                End With
                            Else
                                With GravContours.Contours(contournb)
                                    .modLineEndpoint(New PointF((i + 1) * Raster + deltaDepth + BorderLeft, (j + 0.5) * Rastery + BorderTop))  ' change contour end
                                End With
                            End If
                            ' After a pull-back at the picture edge, the rest of the row is
                            ' dropped.
                            If deltaDepth <> 0 Then
                                deltaDepth = 0
                                Exit For
                            End If
                        Else
                            NewContour = True
                        End If
                        lastDiameter(1) = lastDiameter(0)
                        lastDiameter(0) = diameter
                    Next
                    ' Reset so the first cell of the next row cannot match the last cell of this
                    ' one.
                    lastDiameter(0) = -1
                Next
            End If

            ' Column pass, mirroring the row pass with x and y swapped: vertical lines at x = (i +
            ' 0.5)·Raster, with Rastery along the column. Here a pull-back at the picture edge
            ' switches to the previous diameter at once. The start-skip loop for a new contour
            ' runs while length ≤ radius, and a new segment is only added when no pull-back is
            ' pending.
            If form = 0 Or form = 2 Then
                For i = 0 To bm.Width - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For j = 0 To bm.Height - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        InCircle = False
                        If diameter > 0 Or NullSize >= 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            InCircle = CheckPosInCutout((i + 0.5) * Raster + BorderLeft, ((j + 1) * Rastery + diameter / 2) + BorderTop, -1)
                            If InCircle Then
                            Else
                                InCircle = CheckPosInCutout((i + 0.5) * Raster + BorderLeft, (j * Rastery) + BorderTop, -1)
                            End If
                            If InCircle Then
                                If Not NewContour Then
                                    If Smoothborder Then
                                        diameter = lastDiameter(0)
                                        EndOfContour = Math.Truncate((j + 1) * Rastery + diameter / 2 + BorderTop)
                                        Do While CheckPosInCutout((i + 0.5) * Raster + BorderLeft, EndOfContour, -1)
                                            EndOfContour -= 1
                                        Loop
                                        With GravContours.Contours(contournb)
                                            .modLineEndpoint(New PointF((i + 0.5) * Raster + BorderLeft, EndOfContour - diameter / 2))
                                        End With
                                    End If
                                End If
                                diameter = -1
                            End If
                        End If

                        deltaDiam = 0
                        deltaDepth = 0

                        If diameter > 0 Then
                            If Smoothborder Then
                                If Not NewContour Then
                                    If GravContours.Contours(contournb).ElementCount > 0 Then
                                        If Rastery < (Math.Abs(diameter - lastDiameter(0)) / 2) Then
                                            If lastDiameter(0) > diameter Then
                                                diameter = lastDiameter(0) - Rastery * 2
                                            Else
                                                diameter = lastDiameter(0) + Rastery * 2
                                            End If
                                        End If
                                        length = CalcDist(0, (j + 1) * Rastery, 0, bm.Height * Rastery)
                                        If length < diameter / 2 Then
                                            diameter = lastDiameter(0)
                                            deltaDepth = length - diameter / 2
                                        End If
                                        If Math.Abs(deltaDepth) > Math.Abs(Rastery) Then
                                            diameter = lastDiameter(0)
                                            deltaDepth = length - diameter / 2
                                        End If
                                    Else
                                        length = Rastery
                                        If length < diameter / 2 Then
                                            LastStartXpos = j
                                            Do While length < diameter / 2
                                                j += 1
                                                length = Rastery * (j + 1 - LastStartXpos)
                                            Loop
                                            deltaDiam = diameter / 2 - (length - Rastery)
                                        Else
                                            deltaDiam = diameter / 2
                                        End If
                                    End If
                                Else
                                    length = Rastery
                                    If length < diameter / 2 Then
                                        LastStartXpos = j
                                        Do While length <= diameter / 2
                                            j += 1
                                            length = Rastery * (j + 1 - LastStartXpos)
                                        Loop
                                        deltaDiam = diameter / 2 - (length - Rastery)
                                    Else
                                        deltaDiam = diameter / 2
                                    End If
                                End If
                            End If

                            If length = 0 Then length = Rastery
                            If (diameter <> lastDiameter(0) Or diameter <> lastDiameter(1)) And deltaDepth = 0 Then
                                If NewContour Then 'add new contour
                                    contournb = GravContours.addContour(myColor, myColor)
                                    GravContours.Contours(contournb).Startdepth = diameter
                                    lastDiameter(0) = diameter
                                    NewContour = False
                                End If
                                With GravContours.Contours(contournb)
                                    .addLine(New PointF((i + 0.5) * Raster + BorderLeft, j * Rastery + deltaDiam + BorderTop), New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + deltaDepth + BorderTop), True, diameter, diameter, lastDiameter(0))
                                End With
                            Else
                                With GravContours.Contours(contournb)
                                    .modLineEndpoint(New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + deltaDepth + BorderTop))  ' change contour end
                                End With
                            End If
                            If deltaDepth <> 0 Then
                                deltaDepth = 0
                                Exit For
                            End If
                        Else
                            NewContour = True
                        End If
                        lastDiameter(1) = lastDiameter(0)
                        lastDiameter(0) = diameter
                    Next
                    lastDiameter(0) = -1
                Next
            End If

            ' Paths are updated once, after both passes have added all their lines.
            GravContours.UpdatePathes()
            If Not bm Is Nothing Then bm.Dispose()
            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    ''' <summary>
    ''' Scans all of bm for the lowest and highest luminance, using the same weights as
    ''' GetDiameterFromColor, and passes them back through minbr and maxbr; callers here use only
    ''' those outputs. The return value is the range, or 255 for a uniform picture (min = max).
    ''' Starting from 255 and 0 means the first pixel replaces both bounds.
    ''' </summary>
    Private Function GetMaxBrightnesDiff(ByRef minbr As Integer, ByRef maxbr As Integer) As Integer
        Dim myTempColor As Integer
        Dim myColor As Color

        On Error GoTo Errorhandler

        minbr = 255
        maxbr = 0
        For i = 0 To bm.Width - 1
            For j = 0 To bm.Height - 1
                myColor = bm.GetPixel(i, j)
                myTempColor = CInt((myColor.R * 0.3) + (myColor.G * 0.59) + (myColor.B * 0.11))
                If myTempColor < minbr Then minbr = myTempColor
                If myTempColor > maxbr Then maxbr = myTempColor
            Next
        Next

        If minbr >= maxbr Then Return 255
        Return maxbr - minbr

Errorhandler:
        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Engraves each raster line in GravContours as a triangle wave whose amplitude follows
    ''' darkness, along rows for form 1 and along columns for form 0. Each cell gives three
    ''' segments: from the line centre to a peak at a quarter cell, across to the opposite peak at
    ''' three quarters, and back to the centre at the cell's end. A cell at or below |NullSize|, or
    ''' inside a cutout, breaks the wave and starts a new contour.
    ''' </summary>
    Public Sub ConvertToZickZack(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByVal Smoothborder As Boolean, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer)
        Dim diameter As Single
        Dim minbright As Integer
        Dim maxbright As Integer
        Dim contournb As Integer
        Dim DiamStep As Single
        Dim NewContour As Boolean
        Dim InCircle As Boolean
        Dim lastDiameter As Single = -99
        Dim NBsize As Integer
        Dim myColor As Color

        Try
            NewContour = False
            CAMView.lblStatus.Text = "Konvertiere zu Gravur"
            CAMView.lblStatus.Refresh()

            NBsize = 0 ' count nb of values for punch circles
            For i = 0 To UBound(Sizes)
                If Sizes(i) > 0 Then NBsize += 1
            Next
            If Not SizeAuto And NBsize = 0 Then
                CAMView.lblStatus.Text = ""
                CAMView.ProgressBar.Value = 0
                Exit Sub
            End If

            Select Case form
                Case 0 ' from Bottom to top
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, False)
                Case 1 ' from left to right
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, False, True)
                Case 2 ' vertical/horizontal
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, True)
            End Select
            GetMaxBrightnesDiff(minbright, maxbright)

            If SizeAuto Then
                If MaxDim <= NullSize Then
                    MsgBox("Falsche Parameter für MaxBreite und MinBreite!")

                    CAMView.lblStatus.Text = ""
                    CAMView.ProgressBar.Value = 0
                    Exit Sub
                End If

                ' SizeAuto here creates one size level per brightness value up to maxbright,
                ' spaced evenly from MaxDim downwards. Example: maxbright 200 and MaxDim 2 give a
                ' step of 0.01 and sizes 2, 1.99, … 0.01.
                NBsize = maxbright
                DiamStep = MaxDim / (NBsize)
                ReDim Sizes(NBsize)
                For i = 0 To NBsize - 1
                    Sizes(i) = MaxDim - i * DiamStep
                Next
            End If

            If NBsize > 0 Then DiamStep = (maxbright - minbright) / (NBsize + 1)
            If bm Is Nothing Then Exit Sub

            SetProgressbarMax(form)
            GravContours.Savepath = True
            If form = 1 Then
                For j = 0 To bm.Height - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For i = 0 To bm.Width - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        ' Rows halve the size, and the peaks sit half of the halved value above
                        ' and below the centre. Example: size 4 becomes 2, so the peaks are 1
                        ' above and 1 below.
                        If diameter > 0 Then diameter /= 2

                        InCircle = False
                        If diameter > 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            If CheckPosInCutout((i + 0.5) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1) Then
                                diameter = -1
                                InCircle = True
                            End If
                        End If

                        If diameter > 0 Then
                            ' The |NullSize| test uses the halved size, so a cell is drawn only
                            ' when its looked-up size exceeds twice |NullSize|.
                            If diameter > Math.Abs(NullSize) Then
                                If NewContour Then 'add new contour
                                    contournb = GravContours.addContour(myColor, myColor)
                                    NewContour = False
                                End If
                                ' The first cell of a contour starts with a leg from the line
                                ' centre at its left edge. Later cells move the previous end,
                                ' which is that centre point, onto this cell's first peak via
                                ' modLineEndpointDepth, so the falling and rising legs merge into
                                ' one straight segment.
                                If GravContours.Contours(contournb).ElementCount > 0 Then
                                    GravContours.Contours(contournb).modLineEndpointDepth(New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop), diameter, 0)
                                Else
                                    GravContours.Contours(contournb).addLine(New PointF((i) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop), True, diameter, 0, 0)
                                End If
                                GravContours.Contours(contournb).addLine(New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop), New PointF((i + 0.75) * Raster + BorderLeft, (j + 0.5) * Rastery - diameter / 2 + BorderTop), True, diameter, 0, 0)
                                GravContours.Contours(contournb).addLine(New PointF((i + 0.75) * Raster + BorderLeft, (j + 0.5) * Rastery - diameter / 2 + BorderTop), New PointF((i + 1) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), True, diameter, 0, 0)
                            Else
                                NewContour = True
                            End If
                        Else
                            NewContour = True
                        End If
                        lastDiameter = diameter
                    Next
                    ' Reset so the first cell of the next line never counts as joined to this one.
                    lastDiameter = -99
                Next
            End If

            If form = 0 Then
                For i = 0 To bm.Width - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For j = 0 To bm.Height - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        ' Columns halve only the part above |NullSize|: (size − |N|)/2 + |N|.
                        ' Example: size 6 with NullSize 2 gives 4; size 2 stays 2 and is not
                        ' drawn.
                        If diameter > 0 Then diameter = (diameter - Math.Abs(NullSize)) / 2 + Math.Abs(NullSize)

                        InCircle = False
                        If diameter > 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            If CheckPosInCutout((i + 0.5) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1) Then
                                diameter = -1
                                InCircle = True
                            End If
                        End If

                        ' Columns draw only above |NullSize| and join to the previous cell only
                        ' when that cell was drawn too; otherwise a fresh first leg from the
                        ' centre is added.
                        If diameter > Math.Abs(NullSize) Then
                            If NewContour Then 'add new contour
                                contournb = GravContours.addContour(myColor, myColor)
                                NewContour = False
                            End If
                            If GravContours.Contours(contournb).ElementCount > 0 And lastDiameter > Math.Abs(NullSize) Then
                                GravContours.Contours(contournb).modLineEndpointDepth(New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop), diameter, 0)
                            Else
                                GravContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster + BorderLeft, (j) * Rastery + BorderTop), New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop), True, diameter, 0, 0)
                            End If
                            GravContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop), New PointF((i + 0.5) * Raster - diameter / 2 + BorderLeft, (j + 0.75) * Rastery + BorderTop), True, diameter, 0, 0)
                            GravContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster - diameter / 2 + BorderLeft, (j + 0.75) * Rastery + BorderTop), New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + BorderTop), True, diameter, 0, 0)
                        Else
                            NewContour = True
                        End If
                        lastDiameter = diameter
                    Next
                    lastDiameter = -99
                Next
            End If

            If Not bm Is Nothing Then bm.Dispose()
            GravContours.UpdatePathes()
            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    ''' <summary>
    ''' Laser counterpart of ConvertToZickZack, writing to LaserContours. Each cell above NullSize
    ''' becomes a triangle wave with peaks at ±size/2, without halving. A cell with a positive size
    ''' at or below NullSize becomes a straight centre segment instead, and runs of such cells merge
    ''' into one line. Only a cell without size or inside a cutout ends the contour, so wave parts
    ''' and straight parts form one contour.
    ''' </summary>
    Public Sub ConvertToLaserZ(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByVal Smoothborder As Boolean, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer)
        Dim diameter As Single
        Dim minbright As Integer
        Dim maxbright As Integer
        Dim contournb As Integer
        Dim DiamStep As Single
        Dim NewContour As Boolean
        Dim InCircle As Boolean
        Dim lastDiameter As Single = -99
        Dim NBsize As Integer
        Dim myColor As Color

        Try
            NewContour = False
            CAMView.lblStatus.Text = "Konvertiere zu Lasergravur"
            CAMView.lblStatus.Refresh()

            NBsize = 0 ' count nb of values for punch circles
            For i = 0 To UBound(Sizes)
                If Sizes(i) > 0 Then NBsize += 1
            Next
            If Not SizeAuto And NBsize = 0 Then
                CAMView.lblStatus.Text = ""
                CAMView.ProgressBar.Value = 0
                Exit Sub
            End If

            Select Case form
                Case 0 ' from Bottom to top
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, False)
                Case 1 ' from left to right
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, False, True)
                Case 2 ' vertical/horizontal
                    ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, True)
            End Select
            GetMaxBrightnesDiff(minbright, maxbright)

            If SizeAuto Then
                If MaxDim <= NullSize Then
                    MsgBox("Falsche Parameter für MaxBreite und MinBreite!")

                    CAMView.lblStatus.Text = ""
                    CAMView.ProgressBar.Value = 0
                    Exit Sub
                End If

                NBsize = maxbright
                DiamStep = MaxDim / (NBsize)
                ReDim Sizes(NBsize)
                For i = 0 To NBsize - 1
                    Sizes(i) = MaxDim - i * DiamStep
                Next
            End If

            If NBsize > 0 Then DiamStep = (maxbright - minbright) / (NBsize + 1)
            If bm Is Nothing Then Exit Sub

            SetProgressbarMax(form)

            If form = 1 Then
                For j = 0 To bm.Height - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For i = 0 To bm.Width - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        InCircle = False
                        If diameter > 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            If CheckPosInCutout((i + 0.5) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1) Then
                                diameter = -1
                                InCircle = True
                            End If
                        End If

                        If diameter > 0 Then
                            If NewContour Then 'add new contour
                                contournb = LaserContours.addContour(myColor, myColor)
                                NewContour = False
                            End If
                            If diameter > NullSize Then ' may have burrs on contour side
                                ' The wave is joined onto the previous cell only when that cell
                                ' was a wave cell too; after a straight part the wave starts again
                                ' with a leg from the centre at this cell's left edge.
                                If LaserContours.Contours(contournb).ElementCount > 0 And lastDiameter > NullSize Then
                                    LaserContours.Contours(contournb).modLineEndpoint(New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop))
                                Else
                                    LaserContours.Contours(contournb).addLine(New PointF((i) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop), True, 0, 0, 0)
                                End If
                                LaserContours.Contours(contournb).addLine(New PointF((i + 0.25) * Raster + BorderLeft, (j + 0.5) * Rastery + diameter / 2 + BorderTop), New PointF((i + 0.75) * Raster + BorderLeft, (j + 0.5) * Rastery - diameter / 2 + BorderTop), True, 0, 0, 0)
                                LaserContours.Contours(contournb).addLine(New PointF((i + 0.75) * Raster + BorderLeft, (j + 0.5) * Rastery - diameter / 2 + BorderTop), New PointF((i + 1) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), True, 0, 0, 0)
                            Else ' smooth the burr contour
                                ' A straight cell extends the previous straight segment to its
                                ' right edge. After a wave cell it adds a new centre line from its
                                ' left edge, which meets the wave's last leg ending at that point.
                                If LaserContours.Contours(contournb).ElementCount > 0 And lastDiameter <= NullSize Then
                                    LaserContours.Contours(contournb).modLineEndpoint(New PointF((i + 1) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop))
                                Else
                                    LaserContours.Contours(contournb).addLine(New PointF((i) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), New PointF((i + 1) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop), True, 0, 0, 0)
                                End If
                            End If
                        Else
                            NewContour = True
                        End If
                        lastDiameter = diameter
                    Next
                    lastDiameter = -99
                Next
            End If

            If form = 0 Then
                For i = 0 To bm.Width - 1
                    CAMView.ProgressBar.Value += 1
                    NewContour = True
                    For j = 0 To bm.Height - 1
                        'calculate depth for this color
                        diameter = GetDiameterFromColor(bm.GetPixel(i, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)

                        InCircle = False
                        If diameter > 0 Then
                            'Ignore circle if outside the cutout area or inside cutout
                            If CheckPosInCutout((i + 0.5) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop, -1) Then
                                diameter = -1
                                InCircle = True
                            End If
                        End If

                        If diameter > 0 Then
                            If NewContour Then 'add new contour
                                contournb = LaserContours.addContour(myColor, myColor)
                                NewContour = False
                            End If
                            If diameter > NullSize Then ' may have burrs on contour side
                                If LaserContours.Contours(contournb).ElementCount > 0 And lastDiameter > NullSize Then
                                    LaserContours.Contours(contournb).modLineEndpoint(New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop))
                                Else
                                    LaserContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster + BorderLeft, (j) * Rastery + BorderTop), New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop), True, 0, 0, 0)
                                End If
                                LaserContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster + diameter / 2 + BorderLeft, (j + 0.25) * Rastery + BorderTop), New PointF((i + 0.5) * Raster - diameter / 2 + BorderLeft, (j + 0.75) * Rastery + BorderTop), True, 0, 0, 0)
                                LaserContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster - diameter / 2 + BorderLeft, (j + 0.75) * Rastery + BorderTop), New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + BorderTop), True, 0, 0, 0)
                            Else ' smooth the burr contour
                                If LaserContours.Contours(contournb).ElementCount > 0 And lastDiameter <= NullSize Then
                                    LaserContours.Contours(contournb).modLineEndpoint(New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + BorderTop))
                                Else
                                    LaserContours.Contours(contournb).addLine(New PointF((i + 0.5) * Raster + BorderLeft, (j) * Rastery + BorderTop), New PointF((i + 0.5) * Raster + BorderLeft, (j + 1) * Rastery + BorderTop), True, 0, 0, 0)
                                End If
                            End If
                        Else
                            NewContour = True
                        End If
                        lastDiameter = diameter
                    Next
                    lastDiameter = -99
                Next
            End If

            If Not bm Is Nothing Then bm.Dispose()
            LaserContours.UpdatePathes()
            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    Public Sub ConvertToLaser(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByVal Smoothborder As Boolean, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer)
        ' (O): the strokes of every raster line run in the same direction.
        ConvertToLaserLines(SizeAuto, Raster, Rastery, Sizes, form, NullSize, MaxDim, BorderLeft, BorderRight, BorderTop, BorderBottom, False)
    End Sub

    Public Sub ConvertToLaserS(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByVal Smoothborder As Boolean, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer)
        ' (S): the direction alternates from one raster line to the next.
        ConvertToLaserLines(SizeAuto, Raster, Rastery, Sizes, form, NullSize, MaxDim, BorderLeft, BorderRight, BorderTop, BorderBottom, True)
    End Sub

    ''' <summary>
    ''' Straight strokes on the centre line of each raster line (form 0 columns, form 1 rows) over
    ''' the cells whose diameter exceeds |NullSize|; a run of such cells becomes one stroke. With
    ''' Alternating every second line runs backwards.
    ''' </summary>
    Private Sub ConvertToLaserLines(ByVal SizeAuto As Boolean, ByVal Raster As Single, ByVal Rastery As Single, ByVal Sizes() As Single, ByVal form As Integer, ByVal NullSize As Single, ByVal MaxDim As Single, ByRef BorderLeft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer, ByVal Alternating As Boolean)
        Dim diameter As Single
        Dim minbright As Integer
        Dim maxbright As Integer
        Dim contournb As Integer
        Dim DiamStep As Single
        Dim NewContour As Boolean
        Dim NBsize As Integer
        Dim myColor As Color
        Dim Lines, Cells, c As Integer
        Dim Backwards As Boolean
        Dim aStart, aEnd, tmp As PointF

        Try
            CAMView.lblStatus.Text = "Konvertiere zu Lasergravur"
            CAMView.lblStatus.Refresh()

            NBsize = 0 ' count nb of values for punch circles
            For i = 0 To UBound(Sizes)
                If Sizes(i) > 0 Then NBsize += 1
            Next
            If Not SizeAuto And NBsize = 0 Then
                CAMView.lblStatus.Text = ""
                CAMView.ProgressBar.Value = 0
                Exit Sub
            End If

            ' Only form 0 runs along columns; every other form value is treated as rows. Borders
            ' are aligned only across the line direction.
            If form = 0 Then ' from Bottom to top
                ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, True, False)
            Else ' from left to right
                ConvertBitmap(BorderLeft, BorderRight, BorderTop, BorderBottom, Raster, Rastery, False, True)
            End If
            GetMaxBrightnesDiff(minbright, maxbright)

            If SizeAuto Then
                If MaxDim <= NullSize Then
                    MsgBox("Falsche Parameter für MaxBreite und MinBreite!")

                    CAMView.lblStatus.Text = ""
                    CAMView.ProgressBar.Value = 0
                    Exit Sub
                End If

                NBsize = maxbright
                DiamStep = MaxDim / (NBsize)
                ReDim Sizes(NBsize)
                For i = 0 To NBsize - 1
                    Sizes(i) = MaxDim - i * DiamStep
                Next
            End If

            If NBsize > 0 Then DiamStep = (maxbright - minbright) / (NBsize + 1)
            If bm Is Nothing Then Exit Sub

            SetProgressbarMax(form)
            ' Lines and Cells cover both directions: for form 0 a line is a bitmap column with
            ' cells running down it, otherwise a line is a row with cells running across.
            If form = 0 Then Lines = bm.Width : Cells = bm.Height Else Lines = bm.Height : Cells = bm.Width

            For j = 0 To Lines - 1
                CAMView.ProgressBar.Value += 1
                NewContour = True
                Backwards = Alternating And j Mod 2 = 1
                For k = 0 To Cells - 1
                    c = k
                    If Backwards Then c = Cells - 1 - k
                    If form = 0 Then
                        diameter = GetDiameterFromColor(bm.GetPixel(j, c), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)
                        aStart = New PointF((j + 0.5) * Raster + BorderLeft, c * Rastery + BorderTop)
                        aEnd = New PointF((j + 0.5) * Raster + BorderLeft, (c + 1) * Rastery + BorderTop)
                    Else
                        diameter = GetDiameterFromColor(bm.GetPixel(c, j), minbright, maxbright, Sizes, NBsize, DiamStep, NullSize)
                        aStart = New PointF(c * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop)
                        aEnd = New PointF((c + 1) * Raster + BorderLeft, (j + 0.5) * Rastery + BorderTop)
                    End If
                    If Backwards Then tmp = aStart : aStart = aEnd : aEnd = tmp

                    'Ignore cell if inside cutout
                    If diameter > Math.Abs(NullSize) Then If CheckPosInCutout((aStart.X + aEnd.X) / 2, (aStart.Y + aEnd.Y) / 2, -1) Then diameter = -1

                    If diameter > Math.Abs(NullSize) Then
                        ' The first cell of a run adds a line over that cell; later cells only
                        ' move its end, so each run becomes one straight stroke.
                        If NewContour Then 'add new contour
                            contournb = LaserContours.addContour(myColor, myColor)
                            LaserContours.Contours(contournb).addLine(aStart, aEnd, True, 0, 0, 0)
                            NewContour = False
                        Else
                            LaserContours.Contours(contournb).modLineEndpoint(aEnd)
                        End If
                    Else
                        NewContour = True
                    End If
                Next
            Next

            If Not bm Is Nothing Then bm.Dispose()
            LaserContours.UpdatePathes()
            ZoomBest()

        Catch ex As Exception
            ErrorReporting()
        End Try

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ShowElementsCount()

    End Sub

    ''' <summary>
    ''' Replaces bm with a copy of PBPicture minus the four borders, scaled down so that each bm
    ''' pixel is the resampled colour of one Raster×Rastery cell. The borders are ByRef: with
    ''' HorizontalAlign or VerticalAlign, the leftover beyond whole cells is split onto both
    ''' borders, and callers use the adjusted values to place their contours. Example: width 1010,
    ''' no borders, Raster 4 gives 252.5 cells, so each border grows by 1 and 1008 px remain for 252
    ''' cells.
    ''' </summary>
    Private Sub ConvertBitmap(ByRef Borderleft As Integer, ByRef BorderRight As Integer, ByRef BorderTop As Integer, ByRef BorderBottom As Integer, ByVal Raster As Single, ByVal Rastery As Single, ByVal HorizontalAlign As Boolean, ByVal VerticalAlign As Boolean)

        On Error GoTo Errorhandler

        'convert bitmap to raster size
        If Not bm Is Nothing Then bm.Dispose()
        bm = Nothing
        ' bm has already been disposed and cleared at this point. On this exit and the next, bm
        ' stays Nothing and is not replaced.
        If Borderleft + BorderRight >= PBPicture.Width Or BorderTop + BorderBottom >= PBPicture.Height Then Exit Sub
        If CInt((PBPicture.Height - BorderTop - BorderBottom) / Rastery) > 16000 Or CInt((PBPicture.Width - Borderleft - BorderRight) / Raster) > 16000 Then Exit Sub

        Dim temp As Single
        Dim temp1 As Integer

        If HorizontalAlign Then
            'Recalculate Borderleft and BorderRight to fit with raster size
            temp = (PBPicture.Width - Borderleft - BorderRight)
            temp = temp / Raster
            temp1 = Math.Floor(temp)
            ' Nothing changes when the usable size is already a whole number of cells.
            If temp1 <> temp Then
                Borderleft += (temp - temp1) / 2 * Raster
                BorderRight += (temp - temp1) / 2 * Raster
            End If
        End If

        If VerticalAlign Then
            'Recalculate BorderTop and BorderBottom to fit with raster size
            temp = (PBPicture.Height - BorderTop - BorderBottom)
            temp = temp / Rastery
            temp1 = Math.Floor(temp)
            If temp1 <> temp Then
                BorderTop += (temp - temp1) / 2 * Rastery
                BorderBottom += (temp - temp1) / 2 * Rastery
            End If
        End If

        bm = New Bitmap(CInt((PBPicture.Width - Borderleft - BorderRight) / Raster), CInt((PBPicture.Height - BorderTop - BorderBottom) / Rastery))
        g = Graphics.FromImage(bm)
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(PBPicture, New Rectangle(0, 0, bm.Width, bm.Height), New Rectangle(Borderleft, BorderTop, PBPicture.Width - Borderleft - BorderRight, PBPicture.Height - BorderTop - BorderBottom), GraphicsUnit.Pixel)
        g.Dispose()
        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Sets the progress maximum to the number of raster lines the converters step through, plus 10
    ''' spare per direction: columns for form 0, rows for form 1, and both for any other form.
    ''' Example: a 200×150 bm with form 2 gives 370.
    ''' </summary>
    Private Sub SetProgressbarMax(ByVal form As Integer)
        On Error GoTo Errorhandler

        If form = 0 Then
            CAMView.ProgressBar.Maximum = bm.Width + 10
        Else
            If form = 1 Then
                CAMView.ProgressBar.Maximum = bm.Height + 10
            Else
                CAMView.ProgressBar.Maximum = bm.Width + bm.Height + 20
            End If
        End If

        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub ShowElementsCount()
        Try
            ' "N0" formats the total with group separators and no decimals, e.g. 12,345 in an
            ' English culture.
            CAMView.lblInfo.Text = "Anzahl Elemente: " & getTotalElementCount().ToString("N0")
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Checks aColor against the defined colours in order, TheColors indices 0 to NB_Colors − 1.
    ''' The first colour whose R, G and B each lie within ± its Tolerance wins, and its Width is
    ''' returned through aLineWidth. Example: a defined (100, 50, 0) with tolerance 10 matches R
    ''' 90–110, G 40–60 and B 0–10. With no defined colours or no match it returns False and leaves
    ''' aLineWidth unchanged.
    ''' </summary>
    Private Function GetColorAttibure(ByRef aColor As System.Drawing.Color, ByRef aLineWidth As Single) As Boolean

        On Error GoTo Errorhandler

        If DefinedColors.NB_Colors <= 0 Then Return False
        For i = 1 To DefinedColors.NB_Colors
            If aColor.R >= DefinedColors.TheColors(i - 1).myColor.R - DefinedColors.TheColors(i - 1).Tolerance And aColor.R <= DefinedColors.TheColors(i - 1).myColor.R + DefinedColors.TheColors(i - 1).Tolerance And aColor.G >= DefinedColors.TheColors(i - 1).myColor.G - DefinedColors.TheColors(i - 1).Tolerance And aColor.G <= DefinedColors.TheColors(i - 1).myColor.G + DefinedColors.TheColors(i - 1).Tolerance And aColor.B >= DefinedColors.TheColors(i - 1).myColor.B - DefinedColors.TheColors(i - 1).Tolerance And aColor.B <= DefinedColors.TheColors(i - 1).myColor.B + DefinedColors.TheColors(i - 1).Tolerance Then
                aLineWidth = DefinedColors.TheColors(i - 1).Width
                Return True
            End If
        Next

        Return False

Errorhandler:
        ErrorReporting()
        Resume Next

    End Function

End Module
