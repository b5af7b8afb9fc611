' Exports the loaded contour sets to an FRG milling file as lines of text, one block per move, or
' splits the output over several numbered part files. The constructor sizes the panel from the
' contours' bounding box and loads the last settings. cmdOk_Click, or Batch without the dialog,
' picks the target path and calls CreateNC_File, which writes a header line and then passes the
' engraving, all, laser and punch contour sets in that order to WriteTheContours. When splitting
' is on, WriteTheContours stops after a whole contour once the running element count passes
' MaxElmtCount and returns the index to resume at; the caller then closes the file, opens the next
' name from Split_File and writes a new header. The counters, the part number, actContNr and
' DepthFaktor live in fields shared by all these steps, so each export must start from
' cmdOk_Click, which resets them.
Option Strict Off
Option Explicit On

Imports System.IO


Public Class NC_FRS

    ''' <summary>
    ''' Always "." after construction: the separator the Validating handlers normalize user input to
    ''' and the one passed for formatting the output numbers.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' Fixed depth for the laser and punch sets; the punch prompt overwrites the laser value, and
    ''' only the absolute value of the entry is kept.
    ''' </summary>
    Private DepthLaserEngrave As Single
    ''' <summary>
    ''' The current culture's decimal separator, swapped in for "." before each CSng so that parsing
    ''' follows the locale.
    ''' </summary>
    Private RealDecSeparator As Char
    Private TotContCount As Integer
    ''' <summary>
    ''' Running element count of the export, reset by cmdOk_Click and compared with MaxElmtCount
    ''' after each contour to decide a split; the constructor only fills it for the info label.
    ''' </summary>
    Private TotElmtCount As Integer
    ''' <summary>
    ''' Element count at which the current part file is closed; each split raises it by the split
    ''' size.
    ''' </summary>
    Private MaxElmtCount As Integer

    ''' <summary>
    ''' Path of the first file; Split_File derives every part name from it.
    ''' </summary>
    Private Outfile As String
    Private OutfilePartNr As Integer = 0 'Auto incremented at first split
    ''' <summary>
    ''' Divisor for element depths; while the engraving set is written it is 2·tan(tool angle / 2),
    ''' afterwards 1. With 90°, tan(45°)·2 = 2, so a depth of 1 is written as Z 0.5.
    ''' </summary>
    Private DepthFaktor As Single
    ''' <summary>
    ''' P number written on every move; WriteHeader resets it to 0 and each contour lead-in except a
    ''' drilled circle adds one.
    ''' </summary>
    Private actContNr As Integer
    ''' <summary>
    ''' When set, the save dialog and the depth prompts are skipped where a default exists.
    ''' </summary>
    Private RunBlind As Boolean

    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Untyped property, so it takes any value; the setter's CInt throws on text that is not
    ''' numeric.
    ''' </summary>
    Public Property Z_Axis()
        Get
            Return myZ_Axis_Direction
        End Get
        Set(ByVal value)
            myZ_Axis_Direction = CInt(value)
        End Set
    End Property


    ''' <summary>
    ''' Values are taken by fixed position (7, 8, 9, 10, 23, 24, 25). A field is set only when the
    ''' array reaches that index; otherwise the loaded setting stays. The export then starts at
    ''' once, with the save dialog unless BlindMode is set.
    ''' </summary>
    Public Sub Batch(ByVal Values As String(), Optional ByVal BlindMode As Boolean = False)
        RunBlind = BlindMode
        ' UBound of an empty array is -1, so every field keeps its loaded setting.
        If UBound(Values) >= 7 Then txtVorschubZp.Text = Values(7)
        If UBound(Values) >= 8 Then txtVorschubZ.Text = Values(8)
        If UBound(Values) >= 23 Then txtZustellungZ.Text = Values(23)
        If UBound(Values) >= 9 Then txtPlatteZ.Text = Values(9)
        If UBound(Values) >= 10 Then TextToolAng.Text = Values(10)
        ' With Option Strict Off the string is converted to Boolean, so "True", "False" or a
        ' number is accepted and any other text throws to the caller.
        If UBound(Values) >= 24 Then chkSplit.Checked = Values(24)
        If UBound(Values) >= 25 Then txtSplit.Text = Values(25)
        ' cmdOk_Click disposes the form when it is done, so the form cannot be used again after
        ' Batch.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Public Sub New()
        MyBase.New()

        ' With Resume Next a failing step is reported and construction goes on with the next
        ' statement, so later fields may still be filled from defaults.
        On Error GoTo ErrorHandler

        ' This call is required by the designer.
        InitializeComponent()

        actContNr = 0

        Dim CCSize As RectangleF

        ' Get the Size of the Contours
        Dim tmp As Boolean
        ' The flag is forced on only for the getTotalBox call and then put back, so opening the
        ' form leaves the global state unchanged.
        tmp = PBPictureVisible
        PBPictureVisible = True
        CCSize = getTotalBox()
        PBPictureVisible = tmp

        ' The panel size is not saved with the settings; it is taken from the current drawing each
        ' time and rounded to whole units by CInt.
        txtPlatteX.Text = CInt(CCSize.Width).ToString
        txtPlatteY.Text = CInt(CCSize.Height).ToString

        ' get the number-format
        DecSeparator = "."

        ' Formatting 0.5 gives "0.5" or "0,5" by culture; the second character is the separator.
        RealDecSeparator = CChar(Mid((0.5!).ToString, 2, 1))

        ' Load the Dialogsetting
        LoadSetting()
        ' Needed because LoadSetting raises CheckedChanged only when it actually changes the check
        ' state.
        txtSplit.Enabled = chkSplit.Checked

        ' LoadSetting exits early when no registry key exists, leaving the designer text, which
        ' may be empty.
        If txtSplit.Text = "" Then
            txtSplit.Text = "50000"
        End If

        TotElmtCount = getTotalElementCount()
        ' Only for display; cmdOk_Click sets the count back to 0 before writing.
        CAMView.lblInfo.Text = "Anzahl Elemente: " & TotElmtCount.ToString("N0")
        CAMView.lblStatus.Text = "Export NC_FRS"

        ' Translation
        Translate_Childform(Me)

        checkProperty(Me, "WriteHeader")
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler

        ' check Set the FileName

        Dim answer As DialogResult       ' Used to test the answer on SaveFileDialog Box

        ' Without the licence the form closes and no file is written.
        If Licences(107) = False Then
            MsgBox("Keine Lizenz!")
            Me.Dispose()
            Exit Sub
        End If
        ' Zeroed here so the split limit counts elements of this export only.
        TotElmtCount = 0
        TotContCount = 0
        SaveNC_FRS.Filter = "FRG-Datei|*.frg"
        SaveNC_FRS.FileName = ""
        ' Starts the dialogbox with the actual path
        If OriFilename <> "" Then
            SaveNC_FRS.InitialDirectory = Path.GetDirectoryName(OriFilename)
            SaveNC_FRS.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If

        ' Blind mode skips the dialog only when the drawing path supplied both a folder and a
        ' name; otherwise the dialog is shown anyway.
        If RunBlind And SaveNC_FRS.InitialDirectory <> "" And SaveNC_FRS.FileName <> "" Then
            answer = DialogResult.OK
            SaveNC_FRS.FileName = Path.Combine(SaveNC_FRS.InitialDirectory, SaveNC_FRS.FileName & ".frg")
        Else
            answer = SaveNC_FRS.ShowDialog()
        End If
        ' Yes is accepted as well as OK, so either result starts the export.
        If answer = System.Windows.Forms.DialogResult.OK Or answer = Windows.Forms.DialogResult.Yes Then
            ' The first split limit is read here even when splitting is off. WriteTheContours only
            ' checks the limit when chkSplit is checked. A non-numeric count is replaced by 50000,
            ' the count a new panel shows.
            If Not IsNumeric(txtSplit.Text) Then txtSplit.Text = "50000"
            MaxElmtCount = CInt(txtSplit.Text)
            Outfile = SaveNC_FRS.FileName
            ' Reset so the first split file of this export is numbered _1.
            OutfilePartNr = 0
            CreateNC_File(SaveNC_FRS.FileName)
            ' The written path becomes the start path of the next export.
            OriFilename = SaveNC_FRS.FileName
        End If

        ' Settings are saved even when the dialog was cancelled.
        SaveSettings()

        Me.Dispose()
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Gives the next part name by appending the raised part number to the base name: for
    ''' "dir\part.frg" the first call returns "dir\part_1.frg". The first file keeps the unnumbered
    ''' name.
    ''' </summary>
    Private Function Split_File() As String
        Dim OutfileOnly As String = Path.GetFileNameWithoutExtension(Outfile)
        Try
            OutfilePartNr = OutfilePartNr + 1
            OutfileOnly = OutfileOnly + "_" & OutfilePartNr.ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return Path.GetDirectoryName(Outfile) & "\" & OutfileOnly & Path.GetExtension(Outfile)
    End Function

    Private Sub CreateNC_File(ByVal Filename As String)
        Dim Output As StreamWriter

        On Error GoTo ErrorHandler

        ' A blank name writes nothing.
        If Trim(Filename) = "" Then Exit Sub

        ' CInt on non-numeric text raises an error, which goes to the handler before any file is
        ' opened. Worked number: 60° gives tan(30°)·2 ≈ 1.1547, so a depth of 1 becomes 0.866 and
        ' is written as 87 hundredths.
        If CInt(TextToolAng.Text) > 0 And CInt(TextToolAng.Text) < 180 Then
            DepthFaktor = CSng(Math.Tan(Math.PI / 180 * (CInt(TextToolAng.Text) / 2)) * 2)
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        ' False opens the file for overwrite, not append.
        Output = New StreamWriter(Filename, False)
        WriteHeader(Output)

        TotContCount += GravContours.ContoursCount

        Dim resume_contournr As Integer
        ' Engraving contours drill circles, in the first file and in parts resumed after a split.
        ' All other contour sets pass False and write circles as G2/G3 moves.
        resume_contournr = WriteTheContours(GravContours, Output, 0, , True)

        ' Write the Part Contours (gravcontours)
        While resume_contournr > 0
            Output.Close()
            Dim Filename2 As String = Split_File()

            Output = New StreamWriter(Filename2, False)
            WriteHeader(Output)
            resume_contournr = WriteTheContours(GravContours, Output, resume_contournr, , True)

        End While

        ' Only the engraving set is scaled by the tool angle; the remaining sets write element
        ' depths unchanged.
        DepthFaktor = 1

        ' Write the All Contours (first part allcontours)
        resume_contournr = WriteTheContours(AllContours, Output, 0, , False)
        While resume_contournr > 0
            Output.Close()
            Output = New StreamWriter(Split_File(), False)
            WriteHeader(Output)
            resume_contournr = WriteTheContours(AllContours, Output, resume_contournr, , False)
        End While


        '--------------------------------------------------
        If LaserContours.ContoursCount > 0 Then
            Dim str, insert As String
            ' In blind mode the depth is 0.2; if the prompt is cancelled, InputBox returns an
            ' empty string, which fails IsNumeric and gives the message below.
            insert = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2"))
            ' Commas become "." and then "." becomes the locale separator, so "0,2" and "0.2" both
            ' parse: on a comma culture both end as "0,2".
            str = Replace(insert, ",", DecSeparator)
            str = Replace(str, ".", RealDecSeparator)
            If IsNumeric(str) Then
                DepthLaserEngrave = Math.Abs(CSng(str))
                ' A LaserDepth of 0 or more replaces every element depth, and DepthFaktor is not
                ' applied to it.
                resume_contournr = WriteTheContours(LaserContours, Output, 0, DepthLaserEngrave)
                ' Write the Laser Contours
                While resume_contournr > 0
                    Output.Close()
                    Output = New StreamWriter(Split_File(), False)
                    WriteHeader(Output)
                    resume_contournr = WriteTheContours(LaserContours, Output, resume_contournr, DepthLaserEngrave)
                End While
            Else
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        '--------------------------------------------------
        If PunchContours.ContoursCount > 0 Then

            Dim str, insert As String
            insert = If(RunBlind, "0.2", InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Stanzkonturen ein:", "Stanzkonturen", "0.2"))
            str = Replace(insert, ",", DecSeparator)
            str = Replace(str, ".", RealDecSeparator)
            If IsNumeric(str) Then
                ' The same field as the laser depth is reused, so the laser value is overwritten
                ' here.
                DepthLaserEngrave = Math.Abs(CSng(str))
                resume_contournr = WriteTheContours(PunchContours, Output, 0, DepthLaserEngrave)
                ' Write the Punch Contourrs (allcontours with tool)
                While resume_contournr > 0
                    Output.Close()
                    Output = New StreamWriter(Split_File(), False)
                    WriteHeader(Output)
                    resume_contournr = WriteTheContours(PunchContours, Output, resume_contournr, DepthLaserEngrave)
                End While
            Else
                MsgBox("Die Stanzkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        '-----------------------

        ' Closes the file and releases
        Output.Close()
        Output = Nothing
        Exit Sub

ErrorHandler:
        ErrorReporting()
        ' The file written so far stays on disk; only the open writer is closed.
        If Output IsNot Nothing Then Output.Close()
        Exit Sub
    End Sub

    '****************************************************************************
    Private Sub WriteHeader(ByRef Output As StreamWriter)
        On Error GoTo ErrorHandler

        Dim LineText As String

        ' Each file, including every part after a split, starts its P numbering at 0.
        actContNr = 0

        ' The F, FZ and Zm values are passed in hundredths, so a thickness of 19 is passed as
        ' 1900. The panel texts are stored with "." and converted to the locale separator before
        ' CSng.
        LineText = "%100 P0 FA1 G40 X0 Y0 " & "Z" & txtVorschubZp.Text & " F" & GetZ(CSng(Replace(txtPlatteZ.Text, DecSeparator, RealDecSeparator))) & _
                    " FZ" & FormatPosition_String(CSng(Replace(txtPlatteY.Text, DecSeparator, RealDecSeparator))) & " Zm" & FormatPosition_String(CSng(Replace(txtPlatteX.Text, DecSeparator, RealDecSeparator))) & _
                    " D0 I0 J0 K0 R0 T 1 Fräser"
        Output.WriteLine(LineText)
        Exit Sub
ErrorHandler:
        ErrorReporting()
        ' A failed conversion is reported and execution goes on at the statement after it.
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one contour set to Output starting at StartContour and returns 0 when the set is
    ''' finished or empty, or the index to resume at after a split. A LaserDepth below 0 means each
    ''' element's own depth divided by DepthFaktor is used. DrillCircles turns contours that begin
    ''' with a circle into a single move at the centre.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours, ByRef Output As StreamWriter, _
                                        Optional ByVal StartContour As Integer = 0, _
                                        Optional ByVal LaserDepth As Single = -1, _
                                        Optional ByVal DrillCircles As Boolean = False)
        Dim i, j As Integer
        Dim vorschub As String
        Dim lastDepth As Single
        Dim HelperContours As theContours
        Dim tmpColor As Drawing.Color = Nothing

        On Error GoTo ErrorHandler

        ' Sentinel below any element depth; it is replaced by the first element's depth before the
        ' element loop.
        lastDepth = -5


        ' An empty set adds nothing to the counters and never splits.
        If Contours.ContoursCount = 0 Then Return 0

        TotContCount += Contours.ContoursCount

        For i = StartContour To Contours.ContoursCount - 1
            lastDepth = -5
            ' A contour without elements writes no lead-in and no moves but is still checked for a
            ' split below.
            If Contours.Contours(i).ElementCount > 0 Then
                vorschub = txtVorschubZ.Text

                lastDepth = Contours.Contours(i).Elements(0).Depth

                ' Counted before writing; Bezier and curve elements are counted here and their
                ' approximating arcs again in the nested call.
                TotElmtCount += Contours.Contours(i).ElementCount

                ' The lead-in is a G00 move with the first element's depth; a contour that starts
                ' with a point gets none.
                Select Case Contours.Contours(i).Elements(0).Type
                    Case ElementType.Point
                        ' Do Nothing
                    Case Else
                        ' A drilled circle reuses the current P number without raising it and
                        ' moves to the centre instead of the start point.
                        If Contours.Contours(i).Elements(0).Type = ElementType.Circle And DrillCircles Then
                            Output.WriteLine("G00 P" & _
                                            actContNr.ToString & _
                                            " FA1 G40 X" & GetX(Contours.Contours(i).Elements(0).Centerpoint.X) & _
                                            " Y" & GetY(Contours.Contours(i).Elements(0).Centerpoint.Y) & _
                                            " Z" & GetZ(Contours.Contours(i).Elements(0).Depth / DepthFaktor) & _
                                            " F" & txtVorschubZp.Text & _
                                            " FZ" & txtVorschubZ.Text & _
                                            " Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))) & _
                                            " D100 I0 J0 K0 R0 " & _
                                            " T 1 Fräser")
                        Else
                            actContNr += 1
                            Output.WriteLine("G00 P" & _
                                            actContNr.ToString & _
                                            " FA1 G40 X" & GetX(Contours.Contours(i).Elements(0).Startpoint.X) & _
                                            " Y" & GetY(Contours.Contours(i).Elements(0).Startpoint.Y) & _
                                            " Z" & GetZ(Contours.Contours(i).Elements(0).Depth / DepthFaktor) & _
                                            " F" & txtVorschubZp.Text & _
                                            " FZ" & txtVorschubZ.Text & _
                                            " Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))) & _
                                            " D100 I0 J0 K0 R0 " & _
                                            " T 1 Fräser")
                        End If
                End Select
            End If

            ' A drilled circle writes nothing beyond its lead-in, so its element loop is skipped.
            If Contours.Contours(i).ElementCount > 0 AndAlso Contours.Contours(i).Elements(0).Type = ElementType.Circle And DrillCircles = True Then
                ' The contour is an circle and will be torned
            Else
                For j = 0 To Contours.Contours(i).ElementCount - 1

                    If Contours.Contours(i).Elements(j).Depth > lastDepth Then
                        vorschub = txtVorschubZ.Text
                    Else
                        vorschub = txtVorschubZp.Text
                    End If

                    lastDepth = Contours.Contours(i).Elements(j).Depth


                    Select Case Contours.Contours(i).Elements(j).Type
                        Case ElementType.Arc
                            ' A negative arc angle gives G3, any other value, including 0, gives
                            ' G2.
                            If Contours.Contours(i).Elements(j).Arcang < 0 Then
                                Output.Write("G3 P" & actContNr.ToString & " FA1 G40")
                            Else
                                Output.Write("G2 P" & actContNr.ToString & " FA1 G40")
                            End If

                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Endpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Endpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I" & GetX(Contours.Contours(i).Elements(j).Centerpoint.X))
                            Output.Write(" J" & GetY(Contours.Contours(i).Elements(j).Centerpoint.Y))
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")
                            Output.WriteLine()

                        ' A full circle is written like an arc, ending at its endpoint.
                        Case ElementType.Circle
                            If Contours.Contours(i).Elements(j).Arcang < 0 Then
                                Output.Write("G3 P" & actContNr.ToString & " FA1 G40")
                            Else
                                Output.Write("G2 P" & actContNr.ToString & " FA1 G40")
                            End If

                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Endpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Endpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I" & GetX(Contours.Contours(i).Elements(j).Centerpoint.X))
                            Output.Write(" J" & GetY(Contours.Contours(i).Elements(j).Centerpoint.Y))
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")
                            Output.WriteLine()

                        Case ElementType.Bezier
                            ' A fresh one-contour helper set receives the arcs approximating the
                            ' Bezier, at a tolerance of 0.1. It is written by a nested call that
                            ' passes on the fixed depth, so no start offset and no drilling
                            ' apply to it.
                            HelperContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                            ' tmpColor is the default Color value, used for both colour arguments
                            ' of the single helper contour.
                            HelperContours.Clear()
                            HelperContours.addContour(tmpColor, tmpColor)

                            ConvertBezierToArcs(Contours.Contours(i).Elements(j).Curvepoints, _
                                        HelperContours.Contours.Item(0), _
                                        Contours.Contours(i).Elements(j).Depth, _
                                        Contours.Contours(i).Elements(j).LineWidth, 0.1)
                            ' The nested call writes its own G00 lead-in and raises actContNr
                            ' unless the first arc is a point, so each Bezier starts a new P
                            ' number. Its return is ignored, since a one-contour set never splits.
                            WriteTheContours(HelperContours, Output, 0, LaserDepth)

                        Case ElementType.Curve
                            HelperContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                            HelperContours.Clear()
                            HelperContours.addContour(tmpColor, tmpColor)

                            ' Curves use a tolerance of 0.2 and take depth and width from the
                            ' element itself.
                            ConvertCurveToArcs(Contours.Contours(i).Elements(j), _
                                        HelperContours.Contours.Item(0), _
                                        0.2)
                            WriteTheContours(HelperContours, Output, 0, LaserDepth)


                        Case ElementType.Point
                            ' Do Nothing
                        Case ElementType.Line
                            Output.Write("G01 P" & actContNr.ToString & " FA1 G40")
                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Endpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Endpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I0")
                            Output.Write(" J0")
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")
                            Output.WriteLine()

                        ' Four G01 moves round the corners from the start corner the tool is
                        ' expected to be at: start (0,0), end (10,5) gives (10,0), (10,5), (0,5)
                        ' and back to (0,0).
                        Case ElementType.Rectangle

                            Output.Write("G01 P" & actContNr.ToString & " FA1 G40")
                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Endpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Startpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I0")
                            Output.Write(" J0")
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")
                            Output.WriteLine()

                            Output.Write("G01 P" & actContNr.ToString & " FA1 G40")
                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Endpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Endpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I0")
                            Output.Write(" J0")
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")

                            Output.WriteLine()

                            Output.Write("G01 P" & actContNr.ToString & " FA1 G40")
                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Startpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Endpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I0")
                            Output.Write(" J0")
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")

                            Output.WriteLine()


                            Output.Write("G01 P" & actContNr.ToString & " FA1 G40")
                            Output.Write(" X" & GetX(Contours.Contours(i).Elements(j).Startpoint.X))
                            Output.Write(" Y" & GetY(Contours.Contours(i).Elements(j).Startpoint.Y))
                            Output.Write(" Z")
                            If LaserDepth >= 0 Then
                                Output.Write(GetZ(LaserDepth))
                            Else
                                Output.Write(GetZ(Contours.Contours(i).Elements(j).Depth / DepthFaktor))
                            End If

                            Output.Write(" F" & txtVorschubZp.Text)
                            Output.Write(" FZ" & txtVorschubZ.Text)
                            Output.Write(" Zm" & GetZ(CSng(Replace(txtZustellungZ.Text, DecSeparator, RealDecSeparator))))
                            Output.Write(" D100 ")
                            Output.Write(" I0")
                            Output.Write(" J0")
                            Output.Write(" K0 R0")
                            Output.Write(" T 1 Fräser")

                            Output.WriteLine()
                    End Select
                Next j
            End If

            ' A split only happens after a whole contour, so a part file can run past the limit by
            ' one contour's elements. The next limit counts from the actual total: with a split
            ' size of 50000 and a total of 50200, the next file closes after 100200 elements. The
            ' returned index is at least 1, so the caller always tells a split from the final 0.
            ' After the last contour of a set the split is left to the next set, so no part file
            ' stays empty and the one-contour helper set of a nested call never splits.
            If TotElmtCount > MaxElmtCount And chkSplit.Checked = True And i < Contours.ContoursCount - 1 Then
                ' The new limit is the current total plus the split size.
                MaxElmtCount = TotElmtCount + CInt(txtSplit.Text)
                Return i + 1
            End If

        Next i

        ' 0 tells the caller the whole set is written.
        Return 0

ErrorHandler:
        ' A failing element is reported and writing goes on with the next statement, so the file
        ' may lack that move.
        ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Turns both "," and "." into "." so the stored text always uses "." ("1,5" becomes "1.5");
    ''' the catch puts in a default if the text cannot be processed.
    ''' </summary>
    Private Sub txtVorschubZp_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVorschubZp.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "30"
        End Try
    End Sub

    Private Sub txtVorschubZ_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVorschubZ.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "120"
        End Try
    End Sub

    Private Sub txtZustellungZ_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZustellungZ.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteX_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteX.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteY_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteY.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteZ_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlatteZ.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "19"
        End Try
    End Sub

    ''' <summary>
    ''' The tool angle is stored as a whole number; a decimal entry is rounded by CInt, and text
    ''' that cannot be converted is replaced by 90.
    ''' </summary>
    Private Sub TextToolAng_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextToolAng.Validating
        Try
            Dim i As Integer
            i = CInt(Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator))
            sender.Text = i.ToString
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "90"

        End Try
    End Sub


    '*** Beginn Save and Load Settings  ***************************************************************************************************
    Private Sub SaveSettings()
        Try
            Dim key As Microsoft.Win32.RegistryKey

            ' Opens the Key in the UserHive
            key = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\NC_FRS")

            key.SetValue("txtVorschubZp", txtVorschubZp.Text)
            key.SetValue("txtVorschub", txtVorschubZ.Text)
            key.SetValue("txtZustellung", txtZustellungZ.Text)
            key.SetValue("txtPlatteZ", txtPlatteZ.Text)
            key.SetValue("TextToolAng", TextToolAng.Text)
            ' The Boolean is stored as its text, which the CType in LoadSetting turns back into a
            ' Boolean.
            key.SetValue("chkSplit", chkSplit.Checked)
            key.SetValue("txtSplit", txtSplit.Text)

            key.Flush()
            key.Close()
            key.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Without the key the designer values stay; a single missing value falls back to the default
    ''' given here.
    ''' </summary>
    Private Sub LoadSetting()
        Try
            Dim key As Microsoft.Win32.RegistryKey

            ' Opens the Key in the UserHive
            key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\NC_FRS")

            If key Is Nothing Then Exit Sub

            txtVorschubZp.Text = CType(key.GetValue("txtVorschubZp", "120"), String)
            txtVorschubZ.Text = CType(key.GetValue("txtVorschub", "3000"), String)
            txtZustellungZ.Text = CType(key.GetValue("txtZustellung", "1000"), String)
            txtPlatteZ.Text = CType(key.GetValue("txtPlatteZ", "19"), String)
            TextToolAng.Text = CType(key.GetValue("TextToolAng", "60"), String)
            chkSplit.Checked = CType(key.GetValue("chkSplit", False), Boolean)
            txtSplit.Text = CType(key.GetValue("txtSplit", "30000"), String)

            key.Close()
            key.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub chkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSplit.CheckedChanged
        Try
            ' activate the SplitValue
            txtSplit.Enabled = chkSplit.Checked
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Without a fallback, text that cannot be converted stays as typed; cmdOk_Click later replaces
    ''' it with 50000.
    ''' </summary>
    Private Sub txtSplit_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSplit.Validating
        Try
            Dim i As Integer
            i = CInt(Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator))
            sender.Text = i.ToString
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    '*** End Save and Load Settings  **************************************************************************************************

    Private Sub NC_FRS_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            ' Hiding the form disposes it the same way Cancel does.
            If Me.Visible = False Then cmdCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Passes the machine X position, multiplied by 100, to GetPositionString.
    ''' </summary>
    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos, 2) * 100, DecSeparator, "")
    End Function

    Private Function GetY(ByVal Pos As Single) As String

        ' Same as GetX for the Y axis.
        Return GetPositionString(GetMachinePosition_Y(Pos, 2) * 100, DecSeparator, "")

    End Function

    Private Function GetZ(ByVal Pos As Single) As String
        ' Z values get no machine transform; they are rounded to whole hundredths, so 0.866
        ' becomes 87.
        Return GetPositionString(CSng(Math.Round(Pos * 100, 0)), DecSeparator, "")

    End Function

    Private Function FormatPosition_String(ByVal Pos As Single) As String
        ' Same conversion as GetZ, used for the panel sizes in the header.
        Return GetPositionString(CSng(Math.Round(Pos * 100, 0)), DecSeparator, "")
    End Function

End Class
