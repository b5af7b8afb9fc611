' Builds a machining program in MPF text form from the contour sets of the open drawing, using
' settings taken from this form, from Batch or from the registry. cmdOk_Click picks the target
' file and calls CreateReichenbacher. CreateReichenbacher writes WriteHeader, then the engraving,
' general, laser and punch sets through WriteTheContours, then WriteFooter. When splitting is on,
' WriteTheContours stops after the contour that passes the element limit and returns where to
' resume. The caller then closes the file with a footer and opens a numbered part file from
' Split_File with a new header. Curved elements are turned into arcs and written by a recursive
' call.
Imports System.IO
Imports Microsoft.Win32
Imports CAMView.Vars
Imports CAMView.Utils
Imports CAMView.Translation
Imports CAMView.Reporting
Imports CAMView.Licence
Imports CAMView.GraphCalc

Public Class Reichenbacher
    ''' <summary>
    ''' Separator used in the written program; set to '.' in the constructor and never changed, so
    ''' coordinates and depths always use a dot.
    ''' </summary>
    Private DecSeparator As Char
    Private DepthLaserEngrave As Single
    ''' <summary>
    ''' Separator of the current culture, read once in the constructor; used to turn typed numbers
    ''' into a form that IsNumeric, CSng and CInt accept.
    ''' </summary>
    Private RealDecSeparator As Char
    Private TotContCount As Integer
    ''' <summary>
    ''' Running element count for the whole export across all contour sets and part files; reset in
    ''' cmdOk_Click and compared with MaxElmtCount after each contour.
    ''' </summary>
    Private TotElmtCount As Integer
    ''' <summary>
    ''' Element count at which the current part file ends; moved forward by one split step each time
    ''' a new part file starts.
    ''' </summary>
    Private MaxElmtCount As Integer
    ''' <summary>
    ''' Path chosen in the save dialog; Split_File builds every part file name from it.
    ''' </summary>
    Private Outfile As String
    ''' <summary>
    ''' Suffix of the last part file made; reset to 0 per export so the first split file gets "_1".
    ''' </summary>
    Private OutfilePartNr As Integer = 0
    ''' <summary>
    ''' Divisor that turns an element depth into a Z value for the tool angle; set in
    ''' CreateReichenbacher before any contour is written.
    ''' </summary>
    Private DepthFaktor As Single
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' True when Batch asked for no dialogs; it is a field, so it also applies to any later export
    ''' from the same form instance.
    ''' </summary>
    Private RunBlind As Boolean

    ' Defines the Z-Axis direction
    Property Z_Axis()
        Get
            ' Starts as 1; the getter and setter only read and store this field.
            Return myZ_Axis_Direction
        End Get
        Set(ByVal value)
            myZ_Axis_Direction = value
        End Set
    End Property

    ''' <summary>
    ''' Values(0), Values(8) and Values(11) to Values(23) are not read. Plate X and Y come from the
    ''' bounding box instead. After the fields are filled, the export runs as if OK had been
    ''' pressed; BlindMode skips the save dialog and the depth questions.
    ''' </summary>
    Sub Batch(ByVal Values As String(), Optional ByVal BlindMode As Boolean = False)
        ' The flag must be set before cmdOk_Click, which reads it to skip the save dialog and the
        ' depth prompts.
        RunBlind = BlindMode
        If UBound(Values) >= 1 Then txtTool.Text = Values(1)
        If UBound(Values) >= 2 Then txtSpindle.Text = Values(2)
        If UBound(Values) >= 3 Then txtOriginX.Text = Values(3)
        If UBound(Values) >= 4 Then txtOriginY.Text = Values(4)
        If UBound(Values) >= 5 Then txtSauger.Text = Values(5)
        If UBound(Values) >= 6 Then txtUnterb.Text = Values(6)
        If UBound(Values) >= 7 Then txtForce.Text = Values(7)
        If UBound(Values) >= 9 Then txtPlatteZ.Text = Values(9)
        If UBound(Values) >= 10 Then TextToolAng.Text = Values(10)
        ' The string is converted to Boolean implicitly, so "True", "False" or a number are
        ' accepted; any other text raises an error.
        If UBound(Values) >= 24 Then chkSplit.Checked = Values(24)
        If UBound(Values) >= 25 Then txtSplit.Text = Values(25)
        ' Runs the same path as the OK button, including the licence check, settings save and
        ' Dispose.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Sub New()
        Dim Boxsize As RectangleF

        ' Dieser Aufruf ist für den Designer erforderlich.
        On Error GoTo ErrorHandler
        InitializeComponent()

        ' PBPictureVisible is set to True only for the getTotalBox call and then put back to its
        ' old value.
        Dim myFlag = PBPictureVisible
        PBPictureVisible = True
        Boxsize = getTotalBox()
        PBPictureVisible = myFlag

        ' Plate size comes from the bounding box, rounded by CInt; it is not saved or loaded, so
        ' each new form shows the current drawing's size.
        txtPlatteX.Text = CInt(Boxsize.Width).ToString
        txtPlatteY.Text = CInt(Boxsize.Height).ToString

        'Determination of own decimal separator
        DecSeparator = "."c
        ' CSng(0.5).ToString gives "0.5" or "0,5" by culture; the second character is the
        ' culture's separator.
        RealDecSeparator = CType(Mid(CSng(0.5).ToString, 2, 1), Char)

        ' Runs after the plate fields are filled; it leaves the controls unchanged when the
        ' registry key does not exist.
        LoadSetting()

        ' Matches the enabled state to the loaded check box.
        txtSplit.Enabled = chkSplit.Checked
        If txtSplit.Text = "" Then txtSplit.Text = "50000"

        ' Only feeds the info label; cmdOk_Click sets the counter back to zero before export.
        TotElmtCount = getTotalElementCount()
        CAMView.lblInfo.Text = "Anzahl Elemente: " & TotElmtCount.ToString("N0")

        CAMView.lblStatus.Text = "Export Reichenbacher"
        Translate_Childform(Me)
        ' With On Error GoTo, an error is reported and Resume Next continues with the next
        ' statement, so the form still opens with partly filled fields.
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Disposing closes the form; Reichenbacher_VisibleChanged also comes here when the form is
        ' hidden.
        Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler

        ' Without this licence entry nothing is written; the form only shows the message and
        ' closes.
        If Not CBool(Licences(108)) Then
            MsgBox("Keine Lizenz!")
            Dispose()
            Exit Sub
        End If

        ' Counters start at zero so the split limit and totals apply to this export only.
        TotElmtCount = 0
        TotContCount = 0

        SaveReichenbacher.Filter = "MPF-Datei|*.mpf"
        SaveReichenbacher.FileName = ""
        ' Suggests the drawing's folder and base name; "D:\jobs\sign.dxf" gives folder "D:\jobs"
        ' and name "sign".
        If OriFilename <> "" Then
            SaveReichenbacher.InitialDirectory = Path.GetDirectoryName(OriFilename)
            SaveReichenbacher.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If
        Dim result As DialogResult
        ' Blind mode skips the dialog only when both folder and name are known, so with no loaded
        ' file the dialog still appears. In the example above the target becomes
        ' "D:\jobs\sign.mpf".
        If RunBlind And SaveReichenbacher.InitialDirectory <> "" And SaveReichenbacher.FileName <> "" Then
            result = DialogResult.OK
            SaveReichenbacher.FileName = Path.Combine(SaveReichenbacher.InitialDirectory, SaveReichenbacher.FileName & ".mpf")
        Else
            result = SaveReichenbacher.ShowDialog
        End If
        Select Case result
            Case DialogResult.OK, DialogResult.Yes
                ' This is the element count at which the first file ends. It is only used when
                ' chkSplit is checked. A non-numeric count is replaced by 50000, the count a new
                ' panel shows.
                If Not IsNumeric(txtSplit.Text) Then txtSplit.Text = "50000"
                MaxElmtCount = CInt(txtSplit.Text)
                Outfile = SaveReichenbacher.FileName
                ' Part numbering restarts for each export.
                OutfilePartNr = 0
                CreateReichenbacher(SaveReichenbacher.FileName)
                ' Later exports then suggest the MPF path just written.
                OriFilename = SaveReichenbacher.FileName
        End Select
        ' Settings are saved on every exit through here, including a cancelled dialog.
        SaveSettings()
        Dispose()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Adds the next part number before the extension: with Outfile "D:\jobs\sign.mpf" the first
    ''' call returns "D:\jobs\sign_1.mpf" and the second "D:\jobs\sign_2.mpf". The first file keeps
    ''' the name without a suffix.
    ''' </summary>
    Private Function Split_File() As String
        Dim FilNameWithoutExt As String = Path.GetFileNameWithoutExtension(Outfile)

        Try
            OutfilePartNr += 1
            FilNameWithoutExt = FilNameWithoutExt & "_" & OutfilePartNr.ToString
        Catch ex As Exception
            ErrorReporting()
        End Try

        Return Path.GetDirectoryName(Outfile) & "\" & FilNameWithoutExt & Path.GetExtension(Outfile)
    End Function

    Private Sub CreateReichenbacher(ByVal Filename As String)
        Dim Output As StreamWriter
        Dim ret As Integer
        Dim LaserDepth As String
        Dim RetPunchDepth As String
        On Error GoTo ErrorHandler
        ' A blank name writes nothing.
        If Trim(Filename) = "" Then Exit Sub

        ' Accepts 1 to 179 degrees. DepthFaktor is 2·tan(angle/2): 60° gives 2·tan(30°) ≈ 1.1547,
        ' so an element depth of 1.0 becomes a Z depth of 1.0 / 1.1547 ≈ 0.866. The check happens
        ' before the file is opened, so a bad angle leaves no file.
        If getIVal(TextToolAng.Text) > 0 And getIVal(TextToolAng.Text) < 180 Then
            DepthFaktor = CSng(Math.Tan(Math.PI / 180 * (CInt(TextToolAng.Text) / 2)) * 2)
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        Output = New StreamWriter(Filename, False)
        ' Every file, the first and each part file, gets a header now and a footer when it is
        ' closed.
        WriteHeader(Output)

        TotContCount += GravContours.ContoursCount
        ' A nonzero result is the index of the next contour in this set. Each loop pass closes the
        ' current file, starts the next part file and resumes at that contour until the set is
        ' done. The following sets continue in whichever file is open.
        ret = WriteTheContours(GravContours, Output, 0)
        While ret > 0
            WriteFooter(Output)
            Output.Close()
            Output = New StreamWriter(Split_File, False)
            WriteHeader(Output)
            ret = WriteTheContours(GravContours, Output, ret)
        End While

        ret = WriteTheContours(AllContours, Output, 0)
        While ret > 0
            WriteFooter(Output)
            Output.Close()
            Output = New StreamWriter(Split_File, False)
            WriteHeader(Output)
            ret = WriteTheContours(AllContours, Output, ret)
        End While

        If LaserContours.ContoursCount > 0 Then
            ' In blind mode the depth is fixed at "0.2"; otherwise the user can change it.
            LaserDepth = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2"))
            ' First every ',' becomes '.', then every '.' becomes the culture separator, so "0,3"
            ' and "0.3" both parse. Abs keeps the value positive because GetZ negates it.
            LaserDepth = Replace(Replace(LaserDepth, ","c, DecSeparator), "."c, RealDecSeparator)
            If IsNumeric(LaserDepth) Then
                DepthLaserEngrave = Math.Abs(CSng(LaserDepth))

                ' Passing a depth of 0 or more makes every element of the set use this one depth
                ' instead of its own depth divided by DepthFaktor.
                ret = WriteTheContours(LaserContours, Output, 0, DepthLaserEngrave)
                While ret > 0
                    WriteFooter(Output)
                    Output.Close()
                    Output = New StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    ret = WriteTheContours(LaserContours, Output, ret, DepthLaserEngrave)
                End While
            Else
                ' Only this set is left out; the file is still finished with the punch set and the
                ' footer.
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        If PunchContours.ContoursCount > 0 Then
            RetPunchDepth = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Stanzkonturen ein:", "Stanzkonturen", "0.2"))
            RetPunchDepth = Replace(Replace(RetPunchDepth, ","c, DecSeparator), "."c, RealDecSeparator)
            If IsNumeric(RetPunchDepth) Then
                ' The punch depth is stored in the same field as the laser depth; the laser set
                ' has already been written at this point.
                DepthLaserEngrave = Math.Abs(CSng(RetPunchDepth))

                ret = WriteTheContours(PunchContours, Output, 0, DepthLaserEngrave)
                While ret > 0
                    WriteFooter(Output)
                    Output.Close()
                    Output = New StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    ret = WriteTheContours(PunchContours, Output, ret, DepthLaserEngrave)
                End While
            Else
                MsgBox("Die Stanzkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        ' Closes the last open file, which is the original file when no split happened.
        WriteFooter(Output)
        Output.Close()
        Output = Nothing
        Exit Sub
ErrorHandler:
        ErrorReporting()
        ' The file written so far is closed and kept, without a footer.
        If Output IsNot Nothing Then Output.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' The text fields are written as typed, so their Validating handlers must already have
    ''' normalised the decimal separators. R503 is written as a sum expression, not as a computed
    ''' number.
    ''' </summary>
    Private Sub WriteHeader(ByRef Output As StreamWriter)
        On Error GoTo ErrorHandler

        Output.WriteLine("; Reichenbacher-Maschine Typ Vision mit negativen Z-Werten")
        Output.WriteLine("; Gravurprogramm by RendaVan Pic2Plate")
        Output.WriteLine(";*****************************************")
        Output.WriteLine(";POST VISION2 2013")
        Output.WriteLine("R1=" & txtTool.Text & "      ; PLAATS FREES IN MAGAZIJN     ")
        Output.WriteLine("R2=" & txtSpindle.Text & "  ; TOERENTAL")
        ' getSVal receives the thickness text and 10; its result is what appears as R3.
        Output.WriteLine("R3=" & getSVal(txtPlatteZ.Text, 10) & "     ; DIKTE WERKSTUK ")
        Output.WriteLine("")
        Output.WriteLine("; NULPUNT AANSLAG")
        Output.WriteLine("R501 = " & txtOriginX.Text)
        Output.WriteLine("R502 = " & txtOriginY.Text)
        Output.WriteLine("R503 = " & txtSauger.Text & " + " & txtUnterb.Text & " + R3")
        Output.WriteLine("")
        Output.WriteLine("H35")
        Output.WriteLine(";*****************************************  ")

        Output.WriteLine("CFTCP")
        Output.WriteLine("$P_UIFR[4]=CTRANS(X,r501,Y,r502,Z,r503)")
        Output.WriteLine("G57")
        Output.WriteLine("ADIS=5 SOFT")
        Output.WriteLine("G90 G40 D0 G641 G451 M51")
        Output.WriteLine("G0 G53 Z470")
        Output.WriteLine("B0 C0 ")

        Output.WriteLine("WECHSEL(R1, 3, R2)")

        Output.WriteLine("X0 Y0 ")
        Output.WriteLine("D1 Z50 ")
        'Gravurgeschwindigkeit:
        Output.WriteLine("F" & txtForce.Text)

        Output.WriteLine(";*********** PROGR START *****************   ")
        Exit Sub
ErrorHandler:
        ErrorReporting()
        ' Resume Next skips a failed line, so the rest of the header is still written.
        Resume Next
    End Sub


    ''' <summary>
    ''' Ends each file, including each part file closed before a split.
    ''' </summary>
    Private Sub WriteFooter(ByRef Output As StreamWriter)
        On Error GoTo ErrorHandler
        Output.WriteLine(";*********** PROGR END *******************")
        Output.WriteLine("G0 G90 G53 D0 Z470")
        Output.WriteLine("C0 B0 ")
        Output.WriteLine("S0")
        Output.WriteLine("G53 Z470 C0 B0 S0")
        Output.WriteLine("G53 X3500 ")

        Output.WriteLine("M141 M142")

        Output.WriteLine("M30")

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the contours from StartContour onward and returns 0 when the set is finished, or the
    ''' index to resume at after a split. LaserDepth below 0 means each element's own depth divided
    ''' by DepthFaktor. WriteLeadin False is used for the arcs made from curves, which then get no
    ''' approach, no retract and no split check.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours, ByRef Output As StreamWriter, Optional ByVal StartContour As Integer = 0, Optional ByVal LaserDepth As Single = -1, Optional ByVal WriteLeadin As Boolean = True)

        Dim ci As Integer
        Dim ei As Integer
        Dim tmpColor As Color
        Dim tmpContours As theContours

        On Error GoTo ErrorHandler

        ' An empty set returns 0 at once, so the caller's split loop does not run.
        If Contours.ContoursCount = 0 Then Return 0
        TotContCount += Contours.ContoursCount
        ' After a split, the caller passes the returned index here, so the next file starts at the
        ' contour after the one that reached the limit.
        For ci = StartContour To Contours.ContoursCount - 1
            If Contours.Contours(ci).ElementCount > 0 Then
                ' Counted before writing, so a contour's elements go into the total even if some
                ' of them write nothing, such as points.
                TotElmtCount += Contours.Contours(ci).ElementCount

                If Contours.Contours(ci).Elements(0).Type = ElementType.Point Or Not WriteLeadin Then
                Else
                    ' Approach for one contour: a rapid move to the start point of the first
                    ' element at Z10, then the feed, then a plunge to that element's start depth.
                    ' Contours that start with a point get no approach.
                    Output.Write("G40 ")
                    Output.WriteLine("G0 X" & GetX(Contours.Contours(ci).Elements(0).Startpoint.X) & " Y" & GetY(Contours.Contours(ci).Elements(0).Startpoint.Y) & " Z10")
                    Output.WriteLine("G1 F" & txtForce.Text)
                    ' Startdepth is negated by GetZ without dividing by DepthFaktor, unlike the
                    ' element moves below.
                    Output.WriteLine("G1 Z" & GetZ(Contours.Contours(ci).Elements(0).Startdepth))
                End If

            End If
            'Get all the elements that the contour is consisting of.
            For ei = 0 To Contours.Contours(ci).ElementCount - 1

                ' Each case writes absolute moves to the element's end. Depth is either the fixed
                ' LaserDepth or Depth / DepthFaktor, negated by GetZ.
                Select Case Contours.Contours(ci).Elements(ei).Type

                    Case ElementType.Circle
                        If Contours.Contours(ci).Elements(ei).Arcang < 0 Then
                            Output.Write("G3 X")
                        Else
                            Output.Write("G2 X")
                        End If
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Endpoint.Y))
                        Output.Write(" I")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Centerpoint.X))
                        Output.Write(" J")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Centerpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    Case ElementType.Arc
                        If Contours.Contours(ci).Elements(ei).Arcang < 0 Then
                            Output.Write("G3 X")
                        Else
                            Output.Write("G2 X")
                        End If
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Endpoint.Y))
                        Output.Write(" I")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Centerpoint.X))
                        Output.Write(" J")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Centerpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    Case ElementType.Bezier
                        ' The curve is approximated with arcs in a one-contour temporary set with
                        ' tolerance 0.1. That set is written recursively without approach or
                        ' retract, so the tool stays in the cut. The arcs also add to
                        ' TotElmtCount.
                        tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContours.Clear()
                        tmpContours.addContour(tmpColor, tmpColor)
                        ConvertBezierToArcs(Contours.Contours(ci).Elements(ei).Curvepoints, _
                                            tmpContours.Contours(0), _
                                            Contours.Contours(ci).Elements(ei).Depth, _
                                            Contours.Contours(ci).Elements(ei).LineWidth, _
                                            0.1)
                        WriteTheContours(tmpContours, Output, 0, LaserDepth, False)

                    Case ElementType.Curve
                        tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContours.Clear()
                        tmpContours.addContour(tmpColor, tmpColor)
                        ' Curves are converted with tolerance 0.2 and written the same way as
                        ' Bezier elements.
                        ConvertCurveToArcs(Contours.Contours(ci).Elements(ei), _
                                           tmpContours.Contours(0), _
                                           0.2)
                        WriteTheContours(tmpContours, Output, 0, LaserDepth, False)

                    Case ElementType.Line
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    ' Four moves go around the corners and back to the start: with start (0,0) and
                    ' end (10,5) the moves go to (10,0), (10,5), (0,5) and (0,0).
                    Case ElementType.Rectangle
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Startpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Startpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(ci).Elements(ei).Startpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(ci).Elements(ei).Startpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ci).Elements(ei).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    ' Points produce no motion; they only stop the approach and retract when they
                    ' are first or last.
                    Case ElementType.Point

                End Select
            Next
            ' OrElse stops empty contours from reading Elements(-1). Retraction to Z10 comes after
            ' each contour that ends with something other than a point, and only for top-level
            ' contours.
            If Contours.Contours(ci).ElementCount = 0 OrElse Contours.Contours(ci).Elements(Contours.Contours(ci).ElementCount - 1).Type = ElementType.Point Or Not WriteLeadin Then
            Else
                Output.WriteLine("G1 G40 Z10")
            End If

            ' The check runs only after a whole contour, so a contour is never split across files.
            ' A file may therefore pass the limit by one contour. With a split value of 50000,
            ' reaching 50012 sets the next limit to 100012 and returns ci + 1. After the last contour
            ' of a set the split is left to the next set, so no part file stays empty.
            If TotElmtCount > MaxElmtCount And chkSplit.Checked And WriteLeadin And ci < Contours.ContoursCount - 1 Then
                MaxElmtCount = TotElmtCount + CInt(txtSplit.Text)
                Return ci + 1
            End If
        Next
        Return 0
ErrorHandler:
        ErrorReporting()
        ' Resume Next skips only the failed statement, so one bad element leaves out its line and
        ' the contour goes on.
        Resume Next
    End Function


    Private Sub txtTool_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTool.Validating
        Try
            ' Turns both ',' and '.' into the output separator '.', so "12,5" becomes "12.5" for
            ' the program.
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "0"
        End Try
    End Sub

    Private Sub txtSpindle_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpindle.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            ' On an error the field is reset to the given default; the other plain separator
            ' handlers below work the same way.
            sender.Text = "12000"
        End Try
    End Sub


    Private Sub txtPlatteX_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlatteX.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteY_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlatteY.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub


    Private Sub txtPlatteZ_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlatteZ.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "19"
        End Try
    End Sub

    Private Sub TextToolAng_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToolAng.Validating
        Try
            ' CInt parses with the culture separator and rounds to a whole number; VB rounds
            ' halves to even, so "60,5" becomes 60. Text that is not a number raises an error, and
            ' the field keeps what was typed.
            sender.Text = CInt(Replace(Replace(sender.Text, ","c, RealDecSeparator), "."c, RealDecSeparator)).ToString
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub SaveSettings()
        Dim keyGrav As RegistryKey

        Try
            ' CreateSubKey opens the key or creates it. Plate X and Y are not stored.
            keyGrav = My.Computer.Registry.CurrentUser.CreateSubKey(Vars.RegFolder & "\Reichenbacher")
            keyGrav.SetValue("txtTool", txtTool.Text)
            keyGrav.SetValue("txtSpindle", txtSpindle.Text)
            keyGrav.SetValue("txtPlatteZ", txtPlatteZ.Text)
            keyGrav.SetValue("TextToolAng", TextToolAng.Text)

            ' A Boolean is stored as the text "True" or "False"; LoadSetting turns it back with
            ' CBool.
            keyGrav.SetValue("chkSplit", chkSplit.Checked)
            keyGrav.SetValue("txtSplit", txtSplit.Text)

            keyGrav.SetValue("txtOriginX", txtOriginX.Text)
            keyGrav.SetValue("txtOriginY", txtOriginY.Text)
            keyGrav.SetValue("txtUnterb", txtUnterb.Text)
            keyGrav.SetValue("txtSauger", txtSauger.Text)
            keyGrav.SetValue("txtForce", txtForce.Text)

            keyGrav.Flush()
            keyGrav.Close()
            keyGrav.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub LoadSetting()
        Dim keyGrav As RegistryKey

        Try
            ' A missing key makes OpenSubKey return Nothing; the controls then keep the values
            ' they already have.
            keyGrav = My.Computer.Registry.CurrentUser.OpenSubKey(Vars.RegFolder & "\Reichenbacher")
            If keyGrav Is Nothing Then
                Exit Sub
            End If
            txtTool.Text = keyGrav.GetValue("txtTool", "105")
            txtSpindle.Text = keyGrav.GetValue("txtSpindle", "12000")
            txtPlatteZ.Text = keyGrav.GetValue("txtPlatteZ", "19")
            TextToolAng.Text = keyGrav.GetValue("TextToolAng", "60")
            chkSplit.Checked = CBool(keyGrav.GetValue("chkSplit", False))
            ' These defaults apply only to values missing from an existing key.
            txtSplit.Text = keyGrav.GetValue("txtSplit", "30000")
            txtForce.Text = keyGrav.GetValue("txtForce", "30000")
            txtOriginX.Text = keyGrav.GetValue("txtOriginX", "0")
            txtOriginY.Text = keyGrav.GetValue("txtOriginY", "0")
            txtUnterb.Text = keyGrav.GetValue("txtUnterb", "0")
            txtSauger.Text = keyGrav.GetValue("txtSauger", "0")
            keyGrav.Close()
            keyGrav.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub chkSplit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSplit.CheckedChanged
        Try
            ' The split count can be edited only while splitting is on.
            txtSplit.Enabled = chkSplit.Checked
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtSplit_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSplit.Validating
        Try
            ' Same as the angle field: rounded to a whole element count, and the typed text stays
            ' when it is not numeric.
            sender.Text = CInt(Replace(Replace(sender.Text, ","c, RealDecSeparator), "."c, RealDecSeparator)).ToString
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtOriginX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOriginX.Validating
        Try
            ' Origin values are rounded to whole numbers before they go into R501 and R502.
            sender.Text = CInt(Replace(Replace(sender.Text, ","c, RealDecSeparator), "."c, RealDecSeparator)).ToString
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtOriginY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOriginY.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ","c, RealDecSeparator), "."c, RealDecSeparator)).ToString
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtForce_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtForce.Validating
        Try
            ' The feed is kept as a whole number because it is written after "F" as it stands.
            sender.Text = CInt(Replace(Replace(sender.Text, ","c, RealDecSeparator), "."c, RealDecSeparator)).ToString
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtSauger_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSauger.Validating
        Try
            ' These two offsets keep decimals; only the separator is changed to '.'.
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtUnterb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnterb.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ","c, DecSeparator), "."c, DecSeparator).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub Reichenbacher_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            ' Hiding the form disposes it, so a hidden form cannot be shown again.
            If Not Me.Visible Then cmdCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub


    Private Function GetX(ByVal Pos As Single) As String
        ' The position goes through GetMachinePosition_X with 3 and is then formatted with '.' and
        ' an empty third argument; GetY does the same with the Y transform.
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "")
    End Function

    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "")
    End Function

    Private Function GetZ(ByVal Pos As Single) As String
        ' Rounds to three decimals and changes the sign, so a positive depth of 0.8660254 is
        ' written as Z -0.866, and 0.2 as Z -0.2.
        Return GetPositionString(CSng(Math.Round(Pos, 3)) * -1, DecSeparator, "")
    End Function

End Class
