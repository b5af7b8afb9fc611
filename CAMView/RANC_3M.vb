''' <summary>
''' Exports the program's contour sets as numbered-block NC text files, one file or several numbered
''' parts. The constructor fills the plate size from the overall bounding box and loads saved field
''' values from the registry. cmdOk_Click, or Batch without the form being used, picks the target
''' file and calls CreateReichenbacher. That method writes a header, then the engraving contours,
''' all contours, and the laser and punch contours at a fixed depth, and then a footer.
''' WriteTheContours keeps running counts in TotElmtCount and MaxElmtCount; a nonzero return tells
''' the caller to close the file with a footer, open the next part from Split_File and resume at
''' that contour. GetX, GetY and GetZ format every coordinate with DecSeparator.
''' </summary>
Public Class RANC_3M
    ''' <summary>
    ''' Separator for the output file and the normalized text fields; the constructor fixes it to
    ''' ".".
    ''' </summary>
    Private DecSeparator As Char
    Private DepthLaserEngrave As Single
    ''' <summary>
    ''' Separator of the current culture, taken from how 0.5 is formatted; text is converted to it
    ''' before IsNumeric, CInt or CSng parse it.
    ''' </summary>
    Private RealDecSeparator As Char
    Private TotContCount As Integer
    ''' <summary>
    ''' The constructor sets this to the model total for the info label; cmdOk_Click resets it;
    ''' WriteTheContours then sums every element it writes and compares that sum with MaxElmtCount.
    ''' </summary>
    Private TotElmtCount As Integer
    ''' <summary>
    ''' Element count that, once passed, starts a new part file; WriteTheContours moves it forward
    ''' after each split.
    ''' </summary>
    Private MaxElmtCount As Integer
    ''' <summary>
    ''' Path chosen for the first file; Split_File builds every part name from it.
    ''' </summary>
    Private Outfile As String
    ''' <summary>
    ''' Suffix of the last part file written; reset to 0 for each export, so the first part gets
    ''' "_1".
    ''' </summary>
    Private OutfilePartNr As Integer = 0
    ''' <summary>
    ''' Divisor that turns an element depth into a Z value, 2·tan(tool angle / 2); for 60° this is
    ''' 2·tan 30° ≈ 1.155, for 90° it is exactly 2.
    ''' </summary>
    Private DepthFaktor As Single
    ''' <summary>
    ''' Backing value of Z_Axis, starting at 1.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Set by Batch; when True the save dialog is skipped if a name is known, and both depth
    ''' prompts take 0.2 without asking.
    ''' </summary>
    Private RunBlind As Boolean
    ''' <summary>
    ''' The property has no declared type, so the value is late bound and converted to Integer when
    ''' stored.
    ''' </summary>
    Public Property Z_Axis()
        Get
            Return myZ_Axis_Direction
        End Get
        Set(ByVal Value)
            myZ_Axis_Direction = Value
        End Set
    End Property

    ''' <summary>
    ''' Index 0 is not read, and indexes 8 and 11–23 are skipped. Fields for missing trailing
    ''' entries keep their loaded values. The export then starts at once, with the save dialog
    ''' unless BlindMode is set.
    ''' </summary>
    Public Sub Batch(ByVal Values As String(), Optional ByVal BlindMode As Boolean = False)
        ' Must be set before cmdOk_Click runs, because both the dialog choice and the depth
        ' prompts read it.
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

        ' CBool accepts "True", "False" or numeric text; other text throws, and Batch has no
        ' handler, so the exception reaches the caller.
        If UBound(Values) >= 24 Then chkSplit.Checked = CBool(Values(24))
        If UBound(Values) >= 25 Then txtSplit.Text = Values(25)


        ' The handler ignores sender and e, so Nothing is fine; it exports with the field values
        ' set above and disposes the form at the end.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Public Sub New()

        Dim tmpbox As RectangleF
        Dim tmpPBPict As Boolean

        ' This call is required by the Windows Form Designer.
        On Error GoTo EH01
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        tmpPBPict = PBPictureVisible
        ' The box is measured with PBPictureVisible forced to True, and the previous flag is
        ' restored at once, so the rest of the program sees no change.
        PBPictureVisible = True
        tmpbox = getTotalBox()
        PBPictureVisible = tmpPBPict
        ' CInt rounds to the nearest whole number, so a width of 1234.6 is shown as 1235.
        txtPlatteX.Text = CInt(tmpbox.Width).ToString
        txtPlatteY.Text = CInt(tmpbox.Height).ToString

        DecSeparator = "."c
        ' Formatting 0.5 gives "0.5" or "0,5", and character 2 of that text is the culture's
        ' separator.
        RealDecSeparator = CChar(Mid((0.5F).ToString, 2, 1))

        ' Load Setting
        LoadSetting()

        ' Keeps txtSplit enabled exactly when splitting is on, whatever LoadSetting changed; an
        ' empty count falls back to 50000.
        txtSplit.Enabled = chkSplit.Checked
        If txtSplit.Text = "" Then txtSplit.Text = "50000"
        ' Used only for the label; cmdOk_Click resets it before counting again.
        TotElmtCount = getTotalElementCount()
        ' Get Elements to convert
        My.Forms.CAMView.lblInfo.Text = "Anzahl Elemente: " & TotElmtCount.ToString("N0")
        My.Forms.CAMView.lblStatus.Text = "Export RANC_3M"

        ' Translaten
        Translate_Childform(Me)
        Exit Sub

' Any failing step is reported and construction goes on with the next statement, so the form opens
' even if sizing or loading fails.
EH01:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo EH01
        ' Without licence 109 a message is shown, the form closes and no file is written.
        If Not Licences(109) Then
            MsgBox("Keine Lizenz!")
            Me.Dispose()
            Exit Sub
        End If
        ' Both counters restart so the split limit compares only the elements of this export.
        TotElmtCount = 0
        TotContCount = 0

        SaveRANC3M.Filter = "NC-Datei|*.nc"
        SaveRANC3M.FileName = ""
        ' The dialog proposes the folder and base name of the last file, and the filter adds
        ' ".nc".
        If OriFilename <> "" Then
            SaveRANC3M.InitialDirectory = IO.Path.GetDirectoryName(OriFilename)
            SaveRANC3M.FileName = IO.Path.GetFileNameWithoutExtension(OriFilename)
        End If
        Dim result As DialogResult
        ' A blind run skips the dialog only when both folder and name are known, building
        ' "<folder>\<name>.nc"; otherwise the dialog is shown even in blind mode.
        If RunBlind And SaveRANC3M.InitialDirectory <> "" And SaveRANC3M.FileName <> "" Then
            result = DialogResult.OK
            SaveRANC3M.FileName = IO.Path.Combine(SaveRANC3M.InitialDirectory, SaveRANC3M.FileName & ".nc")
        Else
            result = SaveRANC3M.ShowDialog()
        End If
        ' Any other result writes nothing, but settings are still saved and the form is disposed
        ' below.
        Select Case result
            Case DialogResult.OK, DialogResult.Yes
                ' The first split limit is the txtSplit value itself. Later limits are moved in
                ' WriteTheContours. A non-numeric count is replaced by 50000, the count a new panel
                ' shows.
                If Not IsNumeric(txtSplit.Text) Then txtSplit.Text = "50000"
                ' CInt rounds a fractional count to a whole number.
                MaxElmtCount = CInt(txtSplit.Text)
                ' Outfile and the part number are set before writing, because Split_File derives
                ' part names from them.
                Outfile = SaveRANC3M.FileName
                OutfilePartNr = 0
                CreateReichenbacher(SaveRANC3M.FileName)
                ' Remembered so the next export proposes the same name.
                OriFilename = SaveRANC3M.FileName
        End Select
        SaveSettings()
        Me.Dispose()
        Exit Sub
' Errors are reported and execution resumes at the next statement, so the settings are still saved
' and the form disposed.
EH01:
        ErrorReporting()
        Resume Next

    End Sub
    Private Function Split_File() As String
        Dim Filname As String = IO.Path.GetFileNameWithoutExtension(Outfile)
        Try
            ' Each call advances the suffix, so "C:\jobs\plate.nc" gives "C:\jobs\plate_1.nc",
            ' then "C:\jobs\plate_2.nc".
            OutfilePartNr += 1
            Filname &= "_" & OutfilePartNr.ToString
        Catch ex As Exception
            ErrorReporting()
        End Try


        Return IO.Path.GetDirectoryName(Outfile) & "\" & Filname & IO.Path.GetExtension(Outfile)
    End Function
    Private Sub CreateReichenbacher(ByVal Filename As String)
        Dim Output As IO.StreamWriter
        Dim LastContour As Integer
        Dim LaserDepthStr, PunchDepthStr As String

        On Error GoTo EH01
        ' A blank name ends the export before any file is opened.
        If Trim(Filename) = "" Then Exit Sub
        ' The angle must be 1 to 179 degrees; any other value shows a message and writes nothing.
        If getIVal(TextToolAng.Text) > 0 And getIVal(TextToolAng.Text) < 180 Then
            DepthFaktor = CSng(Math.Tan(Math.PI / 180 * (CInt(TextToolAng.Text) / 2)) * 2)
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        ' False overwrites an existing file.
        Output = New IO.StreamWriter(Filename, False)

        WriteHeader(Output)
        TotContCount += GravContours.ContoursCount
        ' A positive return is the index of the contour to resume at; each pass ends the current
        ' file with a footer, opens the next part with a header and continues the same set from
        ' that index.
        LastContour = WriteTheContours(GravContours, Output)
        While LastContour > 0
            ' we need to split
            WriteFooter(Output)
            Output.Close()

            Output = New IO.StreamWriter(Split_File, False)
            WriteHeader(Output)
            LastContour = WriteTheContours(GravContours, Output, LastContour)
        End While

        ' The next sets start at index 0 in whatever file is open, because a split only happens
        ' between contours within a set.
        LastContour = WriteTheContours(AllContours, Output)
        ' we need to split
        While LastContour > 0
            ' we need to split
            WriteFooter(Output)
            Output.Close()
            Output = New IO.StreamWriter(Split_File, False)
            WriteHeader(Output)
            LastContour = WriteTheContours(AllContours, Output, LastContour)
        End While


        ' Laser contours are only written when the set is not empty; their depth comes from the
        ' prompt, 0.2 by default, or from 0.2 in blind mode.
        If LaserContours.ContoursCount > 0 Then
            LaserDepthStr = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2"))
            ' Commas become dots first, and dots then become the culture separator, so "0,3" and
            ' "0.3" both parse under either culture; a cancelled prompt returns empty text, which
            ' is not numeric, so the set is skipped with a message.
            LaserDepthStr = Replace(Replace(LaserDepthStr, ",", CStr(DecSeparator)), ".", CStr(RealDecSeparator))
            If IsNumeric(LaserDepthStr) Then
                ' Abs turns a negative entry positive; a depth of 0 or more overrides each
                ' element's own depth and DepthFaktor in WriteTheContours.
                DepthLaserEngrave = Math.Abs(CSng(LaserDepthStr))
                LastContour = WriteTheContours(LaserContours, Output, 0, DepthLaserEngrave)
                ' we need to split
                While LastContour > 0
                    ' we need to split
                    WriteFooter(Output)
                    Output.Close()
                    Output = New IO.StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    LastContour = WriteTheContours(LaserContours, Output, LastContour, DepthLaserEngrave)
                End While
            Else
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If

        End If

        If PunchContours.ContoursCount > 0 Then
            PunchDepthStr = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Stanzkonturen ein:", "Stanzkonturen", "0.2"))
            PunchDepthStr = Replace(Replace(PunchDepthStr, ",", CStr(DecSeparator)), ".", CStr(RealDecSeparator))
            If IsNumeric(PunchDepthStr) Then
                ' The same field holds the punch depth, which replaces the laser depth from here
                ' on.
                DepthLaserEngrave = Math.Abs(CSng(PunchDepthStr))
                LastContour = WriteTheContours(PunchContours, Output, 0, DepthLaserEngrave)
                ' we need to split
                While LastContour > 0
                    ' we need to split
                    WriteFooter(Output)
                    Output.Close()
                    Output = New IO.StreamWriter(Split_File, False)
                    WriteHeader(Output)
                    LastContour = WriteTheContours(PunchContours, Output, LastContour, DepthLaserEngrave)
                End While
            Else
                MsgBox("Die Stanzkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If


        ' Closes whichever file is open last, the first file or the last part, so every file ends
        ' with a footer.
        WriteFooter(Output)
        Output.Close()
        Output = Nothing
        Exit Sub
' On an error the writer is closed, so the file is released, and the rest of the export is
' abandoned, leaving a partial file.
EH01:
        ErrorReporting()
        If Output IsNot Nothing Then Output.Close()
        Exit Sub
    End Sub
    Private Sub WriteHeader(ByRef Output As IO.StreamWriter)
        On Error GoTo EH01

        ' A fixed preamble; only the tool, the origin offsets and the spindle speed vary between
        ' files.
        Output.WriteLine("%500")

        Output.WriteLine("N1(RENDAVAN)")
        Output.WriteLine("N2( )")
        Output.WriteLine("N3 ( ****************** )")
        Output.WriteLine("N4 G0 G90 G40 G64 D0 M51")
        Output.WriteLine("N5 M20")
        Output.WriteLine("N6 G53 Z130")
        Output.WriteLine("N7")
        Output.WriteLine("N8 G54")
        Output.WriteLine("N9 ")
        Output.WriteLine("N10")
        Output.WriteLine("N11 ( **************** )")

        Output.WriteLine("N12 ( FREESMOTOR " & txtTool.Text & "     )")
        ' G59 carries the origin offsets; getIVal is given 0 as its second argument.
        Output.WriteLine("N13 G59 X" & getIVal(txtOriginX.Text, 0).ToString & " Y" & getIVal(txtOriginY.Text, 0).ToString)
        ' Tool text is appended directly, so tool 105 gives "N17 M8105".
        Output.WriteLine("N17 M8" & txtTool.Text)
        ' The speed is divided by 100, so 12000 is written as S120; CStr formats it with the
        ' current culture.
        Output.WriteLine("N18 S" & CStr(getIVal(txtSpindle.Text, 8000) / 100))
        Output.WriteLine("N19 T" & txtTool.Text)
        Output.WriteLine("N14")
        Output.WriteLine("N15 X0 Y0")
        Output.WriteLine("N16")
        Output.WriteLine("N22 D03 Z50")
        Output.WriteLine("N20 ( ****************** )")
        Output.WriteLine("N21 (  START  CONTOUR ) ")

        Exit Sub
EH01:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Fixed postamble ending with M30; callers write it before every Close, so every part file
    ''' gets one.
    ''' </summary>
    Private Sub WriteFooter(ByRef Output As IO.StreamWriter)
        On Error GoTo EH01
        Output.WriteLine("N24 ( ****************** )")
        Output.WriteLine("N25 G0 G90 G53 D0 Z130")
        Output.WriteLine("N26 G59 X0 Y0")
        Output.WriteLine("N27 (  END  CONTOUR )")
        Output.WriteLine("N28 G53 D0 Z130")
        Output.WriteLine("N29 T0 S0")
        Output.WriteLine("N30 G53 X450 Y1850 ")
        Output.WriteLine("N31 M28")
        Output.WriteLine("N32 M29")
        Output.WriteLine("N9999 M30")
        Exit Sub
EH01:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns 0 when the set is finished, or the next contour index when a split is due.
    ''' StartContour resumes a set, LaserDepth -1 means each element's own depth, and WriteLeadin
    ''' False marks the nested calls for curve pieces.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours, ByRef Output As IO.StreamWriter, Optional ByVal StartContour As Integer = 0, Optional ByVal LaserDepth As Single = -1, Optional ByVal WriteLeadin As Boolean = True)

        On Error GoTo EH01

        ' An empty set writes nothing and returns 0, so the callers' split loops don't run.
        If Contours.ContoursCount = 0 Then Return 0

        TotContCount += Contours.ContoursCount
        For cc As Integer = StartContour To Contours.ContoursCount - 1
            If Contours.Contours(cc).ElementCount > 0 Then
                ' Counted before writing, so the split check after this contour includes it.
                TotElmtCount += Contours.Contours(cc).ElementCount
                ' Lead-in: a rapid move to the start at Z10, the feed from txtForce, then a plunge
                ' to the start depth; it is skipped when the contour starts with a Point or is a
                ' nested piece.
                If Contours.Contours(cc).Elements(0).Type <> ElementType.Point And WriteLeadin Then
                    Output.Write("G40 ")
                    Output.WriteLine("G0 X" & GetX(Contours.Contours(cc).Elements(0).Startpoint.X) & " Y" & GetY(Contours.Contours(cc).Elements(0).Startpoint.Y) & " Z10")
                    Output.WriteLine("G1 F" & txtForce.Text)
                    Output.WriteLine("G1 Z" & GetZ(Contours.Contours(cc).Elements(0).Startdepth))
                End If
            End If

            For dc As Integer = 0 To Contours.Contours(cc).ElementCount - 1
                Select Case Contours.Contours(cc).Elements(dc).Type
                    Case ElementType.Circle

                        ' A negative Arcang writes G3; zero or positive writes G2.
                        If Contours.Contours(cc).Elements(dc).Arcang < 0 Then
                            Output.Write("G3 X")
                        Else
                            Output.Write("G2 X")
                        End If
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Endpoint.Y))
                        Output.Write(" I")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Centerpoint.X))
                        Output.Write(" J")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Centerpoint.Y))
                        Output.Write(" Z")
                        ' A fixed depth is used as is; otherwise the element depth is divided by
                        ' DepthFaktor, so depth 1.155 at 60° gives 1.0, and GetZ writes it as -1.
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    Case ElementType.Line

                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    Case ElementType.Arc

                        If Contours.Contours(cc).Elements(dc).Arcang < 0 Then
                            Output.Write("G3 X")
                        Else
                            Output.Write("G2 X")
                        End If
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Endpoint.Y))
                        Output.Write(" I")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Centerpoint.X))
                        Output.Write(" J")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Centerpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()

                    Case ElementType.Bezier
                        ' The curve is converted into arcs in a one-contour temporary set with
                        ' tolerance 0.1, the element's depth and its line width; the nested call
                        ' adds those pieces to TotElmtCount, but its own split check is off and
                        ' its return is ignored.
                        Dim tmpcontours As New theContours(Color.Black, ContoursType.tmpContour, False)

                        tmpcontours.Clear()
                        tmpcontours.addContour(Nothing, Nothing)
                        ConvertBezierToArcs(Contours.Contours(cc).Elements(dc).Curvepoints, tmpcontours.Contours(0), Contours.Contours(cc).Elements(dc).Depth, Contours.Contours(cc).Elements(dc).LineWidth, 0.1F)
                        ' Curve pieces are written through a nested call with lead-in off, so they
                        ' continue the current contour without their own retract and plunge.
                        ' LaserDepth is passed on, so a fixed depth holds for them too.
                        WriteTheContours(tmpcontours, Output, 0, LaserDepth, False)

                    ' Same path as Bezier, but the whole element is converted with tolerance 0.2.
                    Case ElementType.Curve
                        Dim tmpcontours As New theContours(Color.Black, ContoursType.tmpContour, False)

                        tmpcontours.Clear()
                        tmpcontours.addContour(Nothing, Nothing)
                        ConvertCurveToArcs(Contours.Contours(cc).Elements(dc), tmpcontours.Contours(0), 0.2F)
                        WriteTheContours(tmpcontours, Output, 0, LaserDepth, False)

                    ' Points produce no motion; a Point first or last also suppresses the lead-in
                    ' or the retract.
                    Case ElementType.Point

                    ' Four G1 moves around the corners: start (0,0) and end (10,5) give (10,0),
                    ' (10,5), (0,5), back to (0,0).
                    Case ElementType.Rectangle
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Startpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Endpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Startpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Endpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()
                        Output.Write("G1 X")
                        Output.Write(GetX(Contours.Contours(cc).Elements(dc).Startpoint.X))
                        Output.Write(" Y")
                        Output.Write(GetY(Contours.Contours(cc).Elements(dc).Startpoint.Y))
                        Output.Write(" Z")
                        If LaserDepth >= 0 Then
                            Output.Write(GetZ(LaserDepth))
                        Else
                            Output.Write(GetZ(Contours.Contours(cc).Elements(dc).Depth / DepthFaktor))
                        End If
                        Output.WriteLine()


                End Select
            Next

            ' Retracts to Z10 after each top-level contour whose last element is not a Point; the
            ' AndAlso keeps the last-element lookup from running on an empty contour.
            If Contours.Contours(cc).ElementCount > 0 AndAlso Contours.Contours(cc).Elements(Contours.Contours(cc).ElementCount - 1).Type <> ElementType.Point And WriteLeadin Then
                Output.WriteLine("G1 G40 Z10")
            End If
            ' The split check runs only after a whole contour, so a contour is never cut across
            ' two files. The limit then moves forward by txtSplit. With a limit of 50000 and a
            ' count of 50012, this returns cc + 1 and the next limit is 100012. After the last
            ' contour of a set the split is left to the next set, so no part file stays empty.
            If TotElmtCount > MaxElmtCount And chkSplit.Checked And WriteLeadin And cc < Contours.ContoursCount - 1 Then
                MaxElmtCount = TotElmtCount + CInt(txtSplit.Text)
                Return cc + 1
            End If
        Next
        ' Every contour from StartContour on was written without a split.
        Return 0
' A failing write is reported and the loop carries on with the next statement.
EH01:
        ErrorReporting()
        Resume Next

    End Function
    ''' <summary>
    ''' Turns commas and dots into DecSeparator, so "1,5" becomes "1.5"; the tool text also goes
    ''' into the M8 and T words of the header.
    ''' </summary>
    Private Sub txtTool_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTool.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "0"
        End Try

    End Sub
    ''' <summary>
    ''' On failure the speed falls back to 12000, the same default LoadSetting uses.
    ''' </summary>
    Private Sub txtSpindle_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpindle.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "12000"
        End Try

    End Sub

    ''' <summary>
    ''' Plate fields are normalized the same way, with 1000 as the fallback.
    ''' </summary>
    Private Sub txtPlatteX_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteX.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteY_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteY.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    ''' <summary>
    ''' Thickness fallback 19, the same as LoadSetting's default.
    ''' </summary>
    Private Sub txtPlatteZ_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteZ.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "19"
        End Try
    End Sub

    ''' <summary>
    ''' Rounds the angle to whole degrees in the culture's format, so "59.6" becomes "60"; if
    ''' parsing fails the text is left as it is, and CreateReichenbacher rejects it if it falls
    ''' outside 1 to 179.
    ''' </summary>
    Private Sub TextToolAng_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextToolAng.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", CStr(RealDecSeparator)), ".", CStr(RealDecSeparator))).ToString
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()

        End Try
    End Sub

    ''' <summary>
    ''' Saved after every OK or Cancel of the save dialog; CreateSubKey makes the key if needed, and
    ''' the Boolean is stored as text, which LoadSetting reads back with CBool.
    ''' </summary>
    Private Sub SaveSettings()
        Dim RegKey As Microsoft.Win32.RegistryKey
        Try
            RegKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\" & "RANC_3M")
            RegKey.SetValue("txtTool", txtTool.Text)
            RegKey.SetValue("txtSpindle", txtSpindle.Text)
            RegKey.SetValue("txtPlatteZ", txtPlatteZ.Text)
            RegKey.SetValue("TextToolAng", TextToolAng.Text)
            RegKey.SetValue("chkSplit", chkSplit.Checked)
            RegKey.SetValue("txtSplit", txtSplit.Text)
            RegKey.SetValue("txtOriginX", txtOriginX.Text)
            RegKey.SetValue("txtOriginY", txtOriginY.Text)
            RegKey.SetValue("txtUnterb", txtUnterb.Text)
            RegKey.SetValue("txtSauger", txtSauger.Text)
            RegKey.SetValue("txtForce", txtForce.Text)
            RegKey.Flush()
            RegKey.Close()
            RegKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    ''' <summary>
    ''' Each missing value takes its own default; note that txtSplit defaults to 30000 here, and
    ''' 50000 in the constructor applies only when the text ends up empty.
    ''' </summary>
    Private Sub LoadSetting()

        Dim RegKey As Microsoft.Win32.RegistryKey
        Try
            RegKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\" & "RANC_3M")
            If RegKey Is Nothing Then Exit Sub

            txtTool.Text = CStr(RegKey.GetValue("txtTool", "105"))
            txtSpindle.Text = CStr(RegKey.GetValue("txtSpindle", "12000"))
            txtPlatteZ.Text = CStr(RegKey.GetValue("txtPlatteZ", "19"))
            TextToolAng.Text = CStr(RegKey.GetValue("TextToolAng", "60"))
            chkSplit.Checked = CBool(RegKey.GetValue("chkSplit", False))
            txtSplit.Text = CStr(RegKey.GetValue("txtSplit", "30000"))
            txtForce.Text = CStr(RegKey.GetValue("txtForce", "30000"))
            txtOriginX.Text = CStr(RegKey.GetValue("txtOriginX", "0"))
            txtOriginY.Text = CStr(RegKey.GetValue("txtOriginY", "0"))
            txtUnterb.Text = CStr(RegKey.GetValue("txtUnterb", "0"))
            txtSauger.Text = CStr(RegKey.GetValue("txtSauger", "0"))
            RegKey.Close()
            RegKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub


    ''' <summary>
    ''' The split count only matters while the box is checked, because WriteTheContours tests
    ''' chkSplit.Checked too.
    ''' </summary>
    Private Sub chkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSplit.CheckedChanged
        Try
            txtSplit.Enabled = chkSplit.Checked
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Rounds the count to a whole number, so "25000.6" becomes "25001"; if parsing fails the text
    ''' stays, and cmdOk_Click replaces non-numeric text with 50000.
    ''' </summary>
    Private Sub txtSplit_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSplit.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", CStr(RealDecSeparator)), ".", CStr(RealDecSeparator))).ToString
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()

        End Try
    End Sub

    ''' <summary>
    ''' Origin offsets, and the feed below, are rounded to whole numbers in the same way, despite
    ''' the handler names.
    ''' </summary>
    Private Sub txtOriginX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOriginX.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", CStr(RealDecSeparator)), ".", CStr(RealDecSeparator))).ToString
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()

        End Try
    End Sub

    Private Sub txtOriginY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOriginY.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", CStr(RealDecSeparator)), ".", CStr(RealDecSeparator))).ToString
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()

        End Try

    End Sub
    Private Sub txtForce_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtForce.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", CStr(RealDecSeparator)), ".", CStr(RealDecSeparator))).ToString
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        Catch ex As Exception
            ErrorReporting()

        End Try

    End Sub

    ''' <summary>
    ''' Only the separator is normalized; fractions are kept.
    ''' </summary>
    Private Sub txtSauger_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSauger.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub txtUnterb_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnterb.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the form goes through cmdCancel_Click, which disposes it.
    ''' </summary>
    Private Sub Reichenbacher_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        Try
            If Me.Visible = False Then cmdCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Model X is mapped through GetMachinePosition_X with argument 3 and formatted with
    ''' DecSeparator.
    ''' </summary>
    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "")
    End Function
    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "")
    End Function
    ''' <summary>
    ''' Rounds to three decimals and negates, so a depth of 0.2 is written as -0.2 and 1.23456 as
    ''' -1.235.
    ''' </summary>
    Private Function GetZ(ByVal Pos As Single) As String
        Return GetPositionString(CSng(Math.Round(Pos, 3)) * -1, DecSeparator, "")
    End Function
End Class
