''' <summary>
''' Exports the current drawing as a machine program: a header followed by G0, G1, G2 and G3 move
''' lines, optionally split into several numbered part files. The Ok handler, or Batch (which fills
''' the fields and calls it), checks the licence, picks the output file and hands off to
''' CreateMorbidelli. CreateMorbidelli writes the engraving contours first, then the general
''' contours, then the laser and punch contours. Each writer returns an index to resume at once the
''' running element count passes the split limit; CreateMorbidelli then opens the next part file
''' through Split_File and repeats the header. TotElmtCount, MaxElmtCount, OutfilePartNr and
''' DepthFaktor are form fields shared by these calls, every coordinate passes through GetX, GetY or
''' GetZ, and field values persist in the registry between runs.
''' </summary>
Public Class SCM_Tria

    ''' <summary>
    ''' Separator written into every output number and substituted by the field Validating handlers;
    ''' the constructor sets it to a point.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' Absolute depth entered for the laser or punch pass; it replaces every element depth in that
    ''' pass instead of being divided by DepthFaktor.
    ''' </summary>
    Private DepthLaserEngrave As Single
    ''' <summary>
    ''' Decimal separator of the current culture, so a typed depth parses with CSng whether the user
    ''' typed a comma or a point.
    ''' </summary>
    Private RealDecSeparator As Char
    Private TotContCount As Integer
    ''' <summary>
    ''' Elements written so far in this export across all part files; compared with MaxElmtCount to
    ''' decide a split.
    ''' </summary>
    Private TotElmtCount As Integer
    ''' <summary>
    ''' Element total at which the current part file is closed; first taken from txtSplit, then
    ''' raised by txtSplit after each split.
    ''' </summary>
    Private MaxElmtCount As Integer
    Private Outfile As String
    ''' <summary>
    ''' Suffix number of the last part file; 0 means only the main file has been written.
    ''' </summary>
    Private OutfilePartNr As Integer = 0
    ''' <summary>
    ''' Divisor for element depths: tan(angle/2)*2 during the engraving pass, 1 from the general
    ''' pass on.
    ''' </summary>
    Private DepthFaktor As Single
    ''' <summary>
    ''' Sign applied to every Z value; cmdZDir flips it and the registry stores it.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Set by Batch; when True, the save dialog is skipped if a previous file name exists, and the
    ''' depth prompts use 0.2.
    ''' </summary>
    Private RunBlind As Boolean
    ''' <summary>
    ''' SCM Tria and Morbidelli both run Xilog; each menu keeps its own licence (103 and 102).
    ''' </summary>
    Protected LicenceNr As Integer = 103

    ''' <summary>
    ''' Untyped property over myZ_Axis_Direction; setting it does not change the button image, which
    ''' only SetAxisDirection updates.
    ''' </summary>
    Public Property Z_Axis()
        Get
            Return myZ_Axis_Direction
        End Get
        Set(ByVal value)
            myZ_Axis_Direction = value
        End Set
    End Property


    ''' <summary>
    ''' Values are read by fixed position: 1 tool, 2 spindle, 9 thickness, 10 angle, 20/21 offsets,
    ''' 24 split flag, 25 split count. A shorter array leaves the remaining fields as they are. The
    ''' save dialog is shown unless BlindMode is set.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String, Optional ByVal BlindMode As Boolean = False)
        RunBlind = BlindMode
        ' Index 0 is never read. The controls are written directly, so their Validating handlers
        ' do not run on batch values.
        If UBound(Values) >= 1 Then txtTool.Text = Values(1)
        If UBound(Values) >= 2 Then txtSpindle.Text = Values(2)
        If UBound(Values) >= 9 Then txtPlatteZ.Text = Values(9)
        If UBound(Values) >= 20 Then txtBX.Text = Values(20)
        If UBound(Values) >= 21 Then txtBY.Text = Values(21)
        If UBound(Values) >= 10 Then TextToolAng.Text = Values(10)
        If UBound(Values) >= 24 Then chkSplit.Checked = CBool(Values(24))
        If UBound(Values) >= 25 Then txtSplit.Text = Values(25)

        ' Runs the same export as the Ok button; the panel is disposed when this returns, so one
        ' instance serves one Batch call.
        cmdOk_Click(Nothing, Nothing)
    End Sub


    Public Sub New()
        Dim txtArea As RectangleF

        ' Any error during setup is reported and construction continues with the next statement,
        ' so a failed step leaves its control at the designer value.
        On Error GoTo ERR_Printing
        InitializeComponent()
        ' getTotalBox is read with PBPictureVisible forced to True, and the previous value is put
        ' back at once so the caller's setting is unchanged.
        Dim mytmpBool As Boolean = PBPictureVisible
        PBPictureVisible = True
        txtArea = getTotalBox()
        PBPictureVisible = mytmpBool

        ' The drawing's bounding box, made whole by CInt, becomes the plate size in the header; a
        ' width of 1250.6 gives 1251.
        txtPlatteX.Text = CInt(txtArea.Width).ToString
        txtPlatteY.Text = CInt(txtArea.Height).ToString

        DecSeparator = "."

        ' Formats 0.5 in the current culture and takes its second character: "0.5" gives a point,
        ' "0,5" a comma.
        RealDecSeparator = Mid((0.5F).ToString, 2, 1)

        ' Registry values overwrite the designer defaults only when the key exists.
        LoadSetting()

        txtSplit.Enabled = chkSplit.Checked
        ' If neither the designer nor the registry supplied a split count, 50000 is used.
        If txtSplit.Text = "" Then txtSplit.Text = "50000"

        ' This count only feeds the info label; cmdOk_Click resets TotElmtCount before exporting.
        TotElmtCount = getTotalElementCount()
        CAMView.lblInfo.Text = "Anzahl Elemente: " & TotElmtCount.ToString("N0")

        CAMView.lblStatus.Text = "Export Morbidelli"

        Translate_Childform(Me)

        ' Sets the arrow image to match the direction just loaded from the registry.
        SetAxisDirection()

        Exit Sub
ERR_Printing:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Disposing is how the panel closes; cmdOk_Click and the VisibleChanged handler end the
        ' same way.
        Me.Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim retbutt As System.Windows.Forms.DialogResult

        On Error GoTo ERR_Printing
        ' The derived panel sets its own LicenceNr, so the base and derived classes check
        ' different licences.
        If Licence.Licences(LicenceNr) = False Then
            MsgBox("Keine Lizenz!")

            Me.Dispose()
            Exit Sub
        End If


        ' Both counters restart for each export; the split limit is compared against TotElmtCount
        ' from here on.
        TotElmtCount = 0
        TotContCount = 0

        ' -- Display a dialog box for choosing the output file
        SaveMorbidelli.Filter = "XXL-Datei|*.xxl"
        SaveMorbidelli.FileName = ""
        ' With a previous file, the dialog opens in its folder with its name minus extension.
        ' Without one, the blind branch below cannot be taken, and the dialog is shown even in
        ' BlindMode.
        If OriFilename <> "" Then
            SaveMorbidelli.InitialDirectory = System.IO.Path.GetDirectoryName(OriFilename)
            SaveMorbidelli.FileName = System.IO.Path.GetFileNameWithoutExtension(OriFilename)
        End If
        If RunBlind And SaveMorbidelli.InitialDirectory <> "" And SaveMorbidelli.FileName <> "" Then
            retbutt = Windows.Forms.DialogResult.OK
            ' Blind mode builds the path from folder, name and .xxl, and the writer later
            ' overwrites any existing file without asking.
            SaveMorbidelli.FileName = System.IO.Path.Combine(SaveMorbidelli.InitialDirectory, SaveMorbidelli.FileName & ".xxl")
        Else
            retbutt = SaveMorbidelli.ShowDialog
        End If


        If retbutt = Windows.Forms.DialogResult.OK Or retbutt = Windows.Forms.DialogResult.Yes Then
            ' This is the first split limit. A non-numeric count is replaced by 50000, the count a
            ' new panel shows.
            If Not IsNumeric(txtSplit.Text) Then txtSplit.Text = "50000"
            MaxElmtCount = CInt(txtSplit.Text)
            Outfile = SaveMorbidelli.FileName
            ' Part numbering restarts with each export, so the first split file always gets the
            ' suffix _1.
            OutfilePartNr = 0

            CreateMorbidelli(SaveMorbidelli.FileName)
            ' Remembered so the next export, including a blind one, reuses this folder and name.
            OriFilename = SaveMorbidelli.FileName
        End If
        ' Settings are saved whether or not the user confirmed the dialog.
        SaveSettings()
        Me.Dispose()
        Exit Sub
ERR_Printing:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the next part file name beside Outfile by appending _N to its base name: for
    ''' plate.xxl the first call returns plate_1.xxl and the second plate_2.xxl. Each call advances
    ''' OutfilePartNr, so call it exactly once per new part.
    ''' </summary>
    Private Function Split_File() As String
        Dim FN As String = System.IO.Path.GetFileNameWithoutExtension(Outfile)
        Try
            OutfilePartNr += 1
            FN = FN & "_" & OutfilePartNr.ToString

        Catch ex As Exception
            ErrorReporting()
        End Try

        Return System.IO.Path.GetDirectoryName(Outfile) & "\" & FN & System.IO.Path.GetExtension(Outfile)

    End Function


    ''' <summary>
    ''' Writes the program in four passes, each resumed in a fresh part file whenever its writer
    ''' returns a non-zero index. The current writer stays open between passes, so a later pass
    ''' continues in whichever part the earlier pass ended in.
    ''' </summary>
    Private Sub CreateMorbidelli(ByVal Filename As String)
        Dim AktContour As Integer

        Dim Output As System.IO.StreamWriter
        On Error GoTo ERR_Printing
        ' Open the files

        If Trim(Filename) = "" Then
            Exit Sub
        End If
        Dim FaktorToolAng As Double = 0
        ' The angle must lie strictly between 0 and 180, because tan(angle/2) grows without bound
        ' near 180 degrees. For 60 degrees, DepthFaktor is tan(30°)*2 ≈ 1.1547, so an engraving
        ' depth of 2 is written as Z ≈ 1.732.
        If getIVal(TextToolAng.Text) > 0 And getIVal(TextToolAng.Text) < 180 Then
            DepthFaktor = Math.Tan((CInt(TextToolAng.Text) / 2) * (Math.PI / 180)) * 2
            FaktorToolAng = DepthFaktor
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        ' False opens the main file for overwriting; every part file is opened the same way.
        Output = New System.IO.StreamWriter(Filename, False)
        Dim StartContour As Integer
        WriteHeader(Output)

        'Forstart Zeichnen
        TotContCount += GravContours.ContoursCount
        ' Returns 0 when every engraving contour has been written, or the index of the first
        ' unwritten contour after a split.
        StartContour = WriteGravContours(Output)
        ' Each iteration closes the full part, opens the next numbered file, repeats the header
        ' and resumes at the returned index.
        Do While StartContour > 0
            Output.Close()
            Output = New System.IO.StreamWriter(Split_File, False)
            WriteHeader(Output)
            StartContour = WriteGravContours(Output, StartContour)
        Loop

        ' General contours keep their stored depths, so the divisor is reset to 1 after the
        ' engraving pass.
        DepthFaktor = 1
        AktContour = WriteTheContours(AllContours, Output)
        Do While AktContour > 0
            Output.Close()
            Output = New System.IO.StreamWriter(Split_File, False)
            WriteHeader(Output)
            AktContour = WriteTheContours(AllContours, Output, AktContour)
        Loop

        ' The laser pass, and its prompt, only runs when laser contours exist.
        If LaserContours.ContoursCount > 0 Then
            Dim myTiefe As String
            ' Blind mode skips the prompt and uses 0.2. A cancelled InputBox returns an empty
            ' string, which fails IsNumeric below and skips this pass with a message.
            myTiefe = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2"))
            ' Commas become points and points then become the culture separator, so both "0,3" and
            ' "0.3" parse as 0.3 in either culture.
            myTiefe = Replace(Replace(myTiefe, ",", DecSeparator), ".", RealDecSeparator)
            If IsNumeric(myTiefe) Then
                ' The sign is dropped, and GetZ applies the axis sign later, so -0.2 and 0.2 both
                ' end up as 0.2 times myZ_Axis_Direction.
                DepthLaserEngrave = Math.Abs(CSng(myTiefe))

                ' A non-negative LaserDepth makes every Z in this pass the fixed depth instead of
                ' the element depth divided by DepthFaktor.
                AktContour = WriteTheContours(LaserContours, Output, 0, DepthLaserEngrave)
                Do While AktContour > 0
                    Output.Close()
                    Output = New System.IO.StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    AktContour = WriteTheContours(LaserContours, Output, AktContour, DepthLaserEngrave)
                Loop
            Else
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        If PunchContours.ContoursCount > 0 Then
            Dim myTiefe As String
            ' Punch contours use the same prompt, default and parsing as laser contours, and they
            ' share DepthLaserEngrave.
            myTiefe = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Stanzkonturen ein:", "Stanzkonturen", "0.2"))
            myTiefe = Replace(Replace(myTiefe, ",", DecSeparator), ".", RealDecSeparator)
            If IsNumeric(myTiefe) Then
                DepthLaserEngrave = Math.Abs(CSng(myTiefe))

                AktContour = WriteTheContours(PunchContours, Output, 0, DepthLaserEngrave)
                Do While AktContour > 0
                    Output.Close()
                    Output = New System.IO.StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    AktContour = WriteTheContours(PunchContours, Output, AktContour, DepthLaserEngrave)
                Loop
            Else
                MsgBox("Die Stanzkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If


        ' Closes the last part, or the only file when no split happened.
        Output.Close()
        Output = Nothing

        Exit Sub

ERR_Printing:
        ErrorReporting()
        ' An error anywhere in the export closes the open file so that what was written gets
        ' flushed; no later pass runs.
        If Output IsNot Nothing Then Output.Close()
        Exit Sub
    End Sub


    ''' <summary>
    ''' Every part file starts with this block. DX, DY and DZ are copied from the text fields as
    ''' typed, so their Validating handlers decide the separator.
    ''' </summary>
    Private Sub WriteHeader(ByRef Output As System.IO.StreamWriter)
        On Error GoTo ERR_Printing
        Output.WriteLine("H DX" & txtPlatteX.Text & " DY" & txtPlatteY.Text & " DZ" & txtPlatteZ.Text & " -A C1 T0 R100 *MM /""DEF""")
        Output.WriteLine("* Morbidelli-Maschine mit positiven Z-Werten")
        Output.WriteLine("* Gravurprogramm by MellazaWorx Pic2Plate")
        Output.WriteLine("F1#")
        Output.WriteLine("C0# S0")

        Exit Sub

ERR_Printing:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes engraving contours from StartContour on and returns the resume index after a split,
    ''' or 0 when the set is done. Inside the element loop only line elements produce moves; circles
    ''' and any other types write nothing there.
    ''' </summary>
    Private Function WriteGravContours(ByRef Output As System.IO.StreamWriter, Optional ByVal StartContour As Integer = 0) As Integer
        Dim ContCount As Integer
        Dim ElmtCount As Integer

        On Error GoTo ERR_Printing

        'Gravuranweisung
        For ContCount = StartContour To GravContours.ContoursCount - 1
            ' Empty contours get no rapid move but still reach the split check below.
            If GravContours.Contours(ContCount).ElementCount > 0 Then
                TotElmtCount += GravContours.Contours(ContCount).ElementCount
                ' A circle-led contour starts with a plunge at the circle centre, using the
                ' element depth; the circle element then writes nothing further in the loop below.
                If GravContours.Contours(ContCount).Elements(0).Type = ElementType.Circle Then    'Punches don't have an Endpoint!
                    Output.Write("G0 X=" & GetX(GravContours.Contours(ContCount).Elements(0).Centerpoint.X))
                    Output.Write(" Y=" & GetY(GravContours.Contours(ContCount).Elements(0).Centerpoint.Y))
                    Output.Write(" Z=" & GetZ(GravContours.Contours(ContCount).Elements(0).Depth / DepthFaktor))
                    Output.Write(" T" & txtTool.Text)
                    Output.WriteLine("")
                Else
                    ' Other contours rapid to the first element's start at its start depth, with a
                    ' name built from the contour index, such as Gravur7.
                    Output.Write("G0 X=" & GetX(GravContours.Contours(ContCount).Elements(0).Startpoint.X))
                    Output.Write(" Y=" & GetY(GravContours.Contours(ContCount).Elements(0).Startpoint.Y))
                    Output.Write(" Z=" & GetZ(GravContours.Contours(ContCount).Elements(0).Startdepth / DepthFaktor))
                    Output.WriteLine(" T" & txtTool.Text & " N""Gravur" & ContCount.ToString & """")
                End If
            End If


            For ElmtCount = 0 To GravContours.Contours(ContCount).ElementCount - 1
                Select Case GravContours.Contours(ContCount).Elements(ElmtCount).Type

                    Case ElementType.Circle

                    Case ElementType.Line
                        ' The first line is skipped when its rounded start depth equals the next
                        ' element's rounded depth, or when it has no length at one decimal; start
                        ' (10.02, 5) and end (10.04, 5) both round to (10.0, 5.0).
                        If ElmtCount = 0 Then
                            If GravContours.Contours(ContCount).ElementCount >= 2 Then
                                If Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Startdepth, 1) <> Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount + 1).Depth, 1) Then
                                    If Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.X, 1) <> Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Startpoint.X, 1) Or Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y, 1) <> Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Startpoint.Y, 1) Then

                                        Output.Write("G1 X=" & GetX(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                                        Output.Write(" Y=" & GetY(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                                        Output.WriteLine(" Z=" & GetZ(GravContours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                                    End If
                                End If
                            Else
                                ' A contour made of a single line only needs a length at one
                                ' decimal to be written.
                                If Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.X, 1) <> Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Startpoint.X, 1) Or Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y, 1) <> Math.Round(GravContours.Contours(ContCount).Elements(ElmtCount).Startpoint.Y, 1) Then
                                    Output.Write("G1 X=" & GetX(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                                    Output.Write(" Y=" & GetY(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                                    Output.WriteLine(" Z=" & GetZ(GravContours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                                End If


                            End If
                        Else
                            ' Every line after the first is written without checks.
                            Output.Write("G1 X=" & GetX(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                            Output.Write(" Y=" & GetY(GravContours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                            Output.WriteLine(" Z=" & GetZ(GravContours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If

                End Select

            Next

            If GravContours.Contours(ContCount).ElementCount > 0 AndAlso GravContours.Contours(ContCount).Elements(0).Type = ElementType.Circle Then    'Punches don't have an Endpoint!

            Else

            End If

            ' Contours are never split. The check runs after a whole contour, so a part can exceed
            ' the limit by up to one contour. The next limit counts from the actual total: with a
            ' limit of 50000 and a total of 50120 after this contour, the next limit is 100120.
            ' TotElmtCount and MaxElmtCount carry over across the engraving, general, laser and
            ' punch passes. After the last contour of a set the split is left to the next set, so
            ' no part file stays empty.
            If TotElmtCount > MaxElmtCount And chkSplit.Checked And ContCount < GravContours.ContoursCount - 1 Then
                MaxElmtCount = TotElmtCount + CInt(txtSplit.Text)
                Return ContCount + 1
            End If
        Next
        Return 0

ERR_Printing:

        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Writes a contour set from StartContour on and returns the resume index after a split, or 0.
    ''' A negative LaserDepth (default -1) means each element's depth divided by DepthFaktor; 0 or
    ''' more replaces every Z. WriteLeadin False marks the nested temporary contours, which get no
    ''' rapid move and no split check.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours, ByRef Output As System.IO.StreamWriter, Optional ByVal StartContour As Integer = 0, Optional ByVal LaserDepth As Single = -1, Optional ByVal WriteLeadin As Boolean = True)
        Dim ContCount As Integer
        Dim ElmtCount As Integer

        On Error GoTo ERR_Printing

        'Gravuranweisung
        If Contours.ContoursCount = 0 Then Return 0
        TotContCount += Contours.ContoursCount

        For ContCount = StartContour To Contours.ContoursCount - 1
            If Contours.Contours(ContCount).ElementCount > 0 Then
                TotElmtCount += Contours.Contours(ContCount).ElementCount
                ' Point-led contours and nested calls get no rapid move; the next move starts
                ' wherever the previous one ended.
                If Contours.Contours(ContCount).Elements(0).Type = ElementType.Point Or WriteLeadin = False Then
                Else
                    Output.Write("G0 X=")
                    Output.Write(GetX(Contours.Contours(ContCount).Elements(0).Startpoint.X))
                    Output.Write(" Y=")
                    Output.Write(GetY(Contours.Contours(ContCount).Elements(0).Startpoint.Y))
                    Output.Write(" Z=")
                    If LaserDepth >= 0 Then
                        Output.Write(GetZ(LaserDepth))
                    Else
                        ' The lead-in uses FirstElement.Startdepth, while the element moves below
                        ' use each element's Depth.
                        Output.Write(GetZ(Contours.Contours(ContCount).FirstElement.Startdepth / DepthFaktor))
                    End If
                    Output.WriteLine(" T" & txtTool.Text & " N""Gravur" & ContCount.ToString & """")
                End If
            End If


            For ElmtCount = 0 To Contours.Contours(ContCount).ElementCount - 1
                Select Case Contours.Contours(ContCount).Elements(ElmtCount).Type

                    Case ElementType.Circle 'Kreis
                        If Contours.Contours(ContCount).Elements(ElmtCount).Arcang < 0 Then
                            Output.Write("G3 X=")
                        Else
                            Output.Write("G2 X=")
                        End If
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))

                        Output.Write(" I=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Centerpoint.X))
                        Output.Write(" J=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Centerpoint.Y))

                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    ' Arcs use the same G2/G3 choice, centre output and depth rule as circles.
                    Case ElementType.Arc
                        If Contours.Contours(ContCount).Elements(ElmtCount).Arcang < 0 Then
                            Output.Write("G3 X=")
                        Else
                            Output.Write("G2 X=")
                        End If
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))

                        Output.Write(" I=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Centerpoint.X))
                        Output.Write(" J=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Centerpoint.Y))

                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()


                    Case ElementType.Bezier
                        ' A Bezier is converted into a temporary one-contour set, with 0.1 as the
                        ' last argument, and that set is written recursively. The nested call adds
                        ' its own element count to TotElmtCount, so a Bezier counts once here plus
                        ' once per generated piece.
                        Dim TMPC As New theContours(Color.Black, ContoursType.tmpContour, False)
                        TMPC.Clear()
                        TMPC.addContour(Nothing, Nothing)
                        ConvertBezierToArcs(Contours.Contours(ContCount).Elements(ElmtCount).Curvepoints, TMPC.Contours.Item(0), Contours.Contours(ContCount).Elements(ElmtCount).Depth, Contours.Contours(ContCount).Elements(ElmtCount).LineWidth, 0.1F)
                        WriteTheContours(TMPC, Output, 0, LaserDepth, False)

                    Case ElementType.Curve
                        ' Curves take the same route through ConvertCurveToArcs, with 0.2 as the
                        ' last argument.
                        Dim TMPC As New theContours(Color.Black, ContoursType.tmpContour, False)
                        TMPC.Clear()
                        TMPC.addContour(Nothing, Nothing)
                        ConvertCurveToArcs(Contours.Contours(ContCount).Elements(ElmtCount), TMPC.Contours.Item(0), 0.2F)
                        WriteTheContours(TMPC, Output, 0, LaserDepth, False)

                    ' Points produce no move, and point-led contours also get no lead-in.
                    Case ElementType.Point

                    Case ElementType.Line
                        Output.Write("G1 X=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    ' A rectangle becomes four G1 moves around its corners: (end X, start Y), (end
                    ' X, end Y), (start X, end Y), then back to (start X, start Y). No move to the
                    ' start corner is written here; for a rectangle-led contour the lead-in has
                    ' already gone there.
                    Case ElementType.Rectangle
                        Output.Write("G1 X=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Startpoint.Y))
                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Startpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Endpoint.Y))
                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                        Output.Write("G1 X=")
                        Output.Write(GetX(Contours.Contours(ContCount).Elements(ElmtCount).Startpoint.X))
                        Output.Write(" Y=")
                        Output.Write(GetY(Contours.Contours(ContCount).Elements(ElmtCount).Startpoint.Y))
                        Output.Write(" Z=")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(ContCount).Elements(ElmtCount).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()


                End Select

            Next

            If Contours.Contours(ContCount).ElementCount = 0 OrElse Contours.Contours(ContCount).Elements(Contours.Contours(ContCount).ElementCount - 1).Type = ElementType.Point Or WriteLeadin = False Then

            Else

            End If


            ' This is the same split rule as in WriteGravContours; the returned index is where the
            ' caller resumes in a new part. Nested temporary contours leave the check to the outer
            ' contour.
            If TotElmtCount > MaxElmtCount And chkSplit.Checked And WriteLeadin And ContCount < Contours.ContoursCount - 1 Then
                MaxElmtCount = TotElmtCount + CInt(txtSplit.Text)
                Return ContCount + 1
            End If
        Next
        Return 0

ERR_Printing:

        ErrorReporting()
        Resume Next

    End Function


    ''' <summary>
    ''' Turns a comma into a point, so 12,5 becomes 12.5; on an error the field resets to 0.
    ''' </summary>
    Private Sub txtTool_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTool.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "0"
        End Try
    End Sub

    ''' <summary>
    ''' Same normalisation; on an error the field falls back to 12000.
    ''' </summary>
    Private Sub txtSpindle_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpindle.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "12000"
        End Try

    End Sub
    ''' <summary>
    ''' Same normalisation; on an error the plate width falls back to 1000.
    ''' </summary>
    Private Sub txtPlatteX_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteX.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    ''' <summary>
    ''' Same normalisation; on an error the plate height falls back to 1000.
    ''' </summary>
    Private Sub txtPlatteY_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteY.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try

    End Sub

    ''' <summary>
    ''' Same normalisation; on an error the plate thickness falls back to 19.
    ''' </summary>
    Private Sub txtPlatteZ_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteZ.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "19"
        End Try

    End Sub
    ''' <summary>
    ''' Same normalisation; on an error the field falls back to 0.
    ''' </summary>
    Private Sub txtBX_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBX.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "0"
        End Try

    End Sub
    ''' <summary>
    ''' Same normalisation; on an error the field falls back to 450.
    ''' </summary>
    Private Sub txtBY_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBY.Validating

        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "450"
        End Try

    End Sub
    ''' <summary>
    ''' The normalised text is converted to an Integer and written back, so a valid entry ends up as
    ''' a whole number. On a conversion error the text stays as typed and the error is only
    ''' reported.
    ''' </summary>
    Private Sub TextToolAng_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextToolAng.Validating
        Try
            Dim TMP As Integer
            TMP = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
            sender.Text = TMP.ToString()
        Catch ex As Exception
            ErrorReporting()

        End Try
    End Sub

    ''' <summary>
    ''' Writes every panel field and the Z direction under RegFolder\SCM_Tria in the current user
    ''' hive. The derived panel uses the same key, so both share one set of settings.
    ''' </summary>
    Private Sub SaveSettings()
        ' save setting to registry
        Try
            Dim objRegKey As Microsoft.Win32.RegistryKey
            objRegKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\SCM_Tria")
            objRegKey.SetValue("txtTool", txtTool.Text)
            objRegKey.SetValue("txtSpindle", txtSpindle.Text)
            objRegKey.SetValue("txtPlatteZ", txtPlatteZ.Text)
            objRegKey.SetValue("txtBX", txtBX.Text)
            objRegKey.SetValue("txtBY", txtBY.Text)
            objRegKey.SetValue("TextToolAng", TextToolAng.Text)
            objRegKey.SetValue("chkSplit", chkSplit.Checked)
            objRegKey.SetValue("txtSplit", txtSplit.Text)
            objRegKey.SetValue("ZDirection", myZ_Axis_Direction)
            objRegKey.Flush()
            objRegKey.Close()
            objRegKey.Dispose()
        Catch ex As Exception
            ErrorReporting()

        End Try

    End Sub

    ''' <summary>
    ''' Fills the fields from the same key. A missing key leaves all designer values, and a single
    ''' missing value takes the default shown, such as 30000 for the split count.
    ''' </summary>
    Private Sub LoadSetting()
        ' read setting from registry
        Try
            Dim objRegKey As Microsoft.Win32.RegistryKey
            objRegKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\SCM_Tria")
            If objRegKey Is Nothing Then Exit Sub
            txtTool.Text = objRegKey.GetValue("txtTool", "105")
            txtSpindle.Text = objRegKey.GetValue("txtSpindle", "12000")
            txtPlatteZ.Text = objRegKey.GetValue("txtPlatteZ", "19")
            txtBX.Text = objRegKey.GetValue("txtBX", "0")
            txtBY.Text = objRegKey.GetValue("txtBY", "450")
            TextToolAng.Text = objRegKey.GetValue("TextToolAng", "60")
            chkSplit.Checked = objRegKey.GetValue("chkSplit", False)
            txtSplit.Text = objRegKey.GetValue("txtSplit", "30000")
            myZ_Axis_Direction = objRegKey.GetValue("ZDirection", 1)
            objRegKey.Close()
            objRegKey.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' The count field is only editable while splitting is on.
    ''' </summary>
    Private Sub chkSplit_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSplit.CheckedChanged
        Try
            txtSplit.Enabled = chkSplit.Checked
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Like the angle, the split count is written back as an Integer string, so a valid entry
    ''' reaches cmdOk_Click's CInt as a whole number.
    ''' </summary>
    Private Sub txtSplit_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSplit.Validating
        Try

            Dim TMP As Integer
            TMP = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
            sender.Text = TMP.ToString()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the panel disposes it through the cancel path, so a hidden panel cannot be shown
    ''' again.
    ''' </summary>
    Private Sub Morbidelli_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        Try

            If Me.Visible = False Then
                cmdCancel_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub


    ''' <summary>
    ''' X and Y go through the program's machine-position mapping with 3 as second argument, and are
    ''' formatted with the point separator.
    ''' </summary>
    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "")
    End Function
    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "")
    End Function
    ''' <summary>
    ''' Z is only rounded to three decimals and signed by the axis direction: 1.29904 with direction
    ''' -1 gives -1.299.
    ''' </summary>
    Private Function GetZ(ByVal Pos As Single) As String
        Return GetPositionString(Math.Round(Pos * myZ_Axis_Direction, 3), DecSeparator, "")

    End Function

    ''' <summary>
    ''' Each click flips the sign, so two clicks restore the original direction.
    ''' </summary>
    Private Sub cmdZDir_Click(sender As Object, e As System.EventArgs) Handles cmdZDir.Click
        myZ_Axis_Direction = myZ_Axis_Direction * -1
        SetAxisDirection()
    End Sub


    ''' <summary>
    ''' An up arrow marks negative Z, a down arrow positive Z.
    ''' </summary>
    Private Sub SetAxisDirection()
        If myZ_Axis_Direction < 0 Then
            cmdZDir.BackgroundImage = My.Resources.Arrowup
        Else
            cmdZDir.BackgroundImage = My.Resources.ArrowDown
        End If
    End Sub
End Class

''' <summary>
''' The Morbidelli menu entry and the "Morbidelli" machine configuration block use the SCM_Tria panel
''' under their own name and licence.
''' </summary>
Public Class Morbidelli
    Inherits SCM_Tria

    ''' <summary>
    ''' By the time the name and licence change here, base construction has already loaded settings,
    ''' translated the form and set the status text. LicenceNr is only read on export, so changing
    ''' it at this point is enough.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Name = "Morbidelli"
        LicenceNr = 102
    End Sub
End Class
