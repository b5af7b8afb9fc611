' Windows Forms dialog that writes the loaded contours to a DIN/G-code text file. The user, or
' Batch using command-line values, sets the lead-in and lead-out text and an optional Z axis with
' rapid height, direction, scale and tool angle. cmdOk_Click checks the licence and picks the file
' name. CreateDin then writes a header and passes each of four global contour collections to
' DoTheOutput, which walks their elements and emits G0/G1/G2/G3 lines. The X/Y/Z formatting
' helpers share aScale, myZ_Axis_Direction, DepthFaktor and DecSeparator, and the settings are
' read from the registry when the form is built and written back after each export.
Imports System.Drawing
Imports System.IO
Imports System.Math

Public Class DinExport

    ''' <summary>
    ''' Guard against re-entry for the two radio handlers: each handler sets the other button, whose
    ''' handler would otherwise run and reverse the visibility change.
    ''' </summary>
    Private ChangeCheck As Boolean = True
    ''' <summary>
    ''' Decimal separator passed to every number formatter; the constructor sets it to a point and
    ''' nothing else in this class changes it.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' Sign applied to Z output; cmdZDir flips it, DoTheOutput normalises it to 1 or -1, and it is
    ''' stored in the registry as ZDirection.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Scratch collection that receives the arcs converted from a Bezier or Curve element before
    ''' they are written; it is cleared and refilled for each such element.
    ''' </summary>
    Dim tmpconts As New theContours(Color.Black, ContoursType.tmpContour, False)
    ''' <summary>
    ''' Multiplies every X, Y and Z value written, including the I/J centres and the rapid height.
    ''' </summary>
    Dim aScale As Single = 1.0
    ''' <summary>
    ''' Divisor for depth Z values, recomputed from the tool angle on every DoTheOutput call.
    ''' </summary>
    Dim DepthFaktor As Single = 1.0
    ''' <summary>
    ''' Set by Batch; when True and a default path is known, cmdOk_Click writes the file without
    ''' showing the save dialog.
    ''' </summary>
    Dim RunBlind As Boolean

    Public Sub New()

        ' An error is reported and execution continues with the next statement, so the form still
        ' opens if translation or setup fails.
        On Error GoTo ErrorHandle

        ' Dieser Aufruf ist für Windows Form-Designer erforderlich.
        InitializeComponent()
        DecSeparator = "."
        ' LoadSetting needs the controls created by InitializeComponent, and SetAxisDirection then
        ' shows the arrow that matches the loaded direction.
        LoadSetting()
        SetAxisDirection()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Translate_Childform(Me)

        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

#Region "attribute"

    ''' <summary>
    ''' Untyped property exposing the Z sign; a value set here is only normalised to 1 or -1 when
    ''' DoTheOutput next runs.
    ''' </summary>
    Property Z_Axis()
        Get
            Return myZ_Axis_Direction
        End Get
        Set(value)
            myZ_Axis_Direction = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Missing indices keep the current field values. Calls cmdOk_Click directly, so the licence
    ''' check still runs; BlindMode skips the save dialog as in CalberaCut.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String, Optional ByVal BlindMode As Boolean = False)
        RunBlind = BlindMode
        'for Commandline
        If UBound(Values) >= 13 Then txtStartRapid.Text = Values(13)
        If UBound(Values) >= 14 Then txtEndRapid.Text = Values(14)
        If UBound(Values) >= 15 Then txtStartContour.Text = Values(15)
        If UBound(Values) >= 16 Then txtEndContour.Text = Values(16)
        ' VB converts the string to Boolean; setting the radio fires RadioZ_Yes_CheckedChanged,
        ' which also updates RadioZ_No and the visibility of the Z controls.
        If UBound(Values) >= 17 Then RadioZ_Yes.Checked = Values(17)
        If UBound(Values) >= 12 Then txtZRapidHeight.Text = Values(12)
        If UBound(Values) >= 18 Then TxtScale.Text = Values(18)
        ' Validating does not fire when text is changed in code, so aScale is refreshed here from
        ' the field just set, or from the old text if index 18 is missing.
        aScale = getSVal(TxtScale.Text, 1)
        If UBound(Values) >= 10 Then TxtToolAng.Text = Values(10)
        ' Nothing is passed for sender and e because cmdOk_Click uses neither.
        Me.cmdOk_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' Without the licence the form is disposed and no file is written, for Batch callers as
        ' well.
        If Licence.Licences(101) = False Then
            MsgBox("Keine Lizenz verfügbar!")
            Me.Dispose()
            Exit Sub
        End If

        SaveDin.Filter = "Din-File|*.din"

        'Get Name
        SaveDin.FileName = ""

        ' When OriFilename is not empty, its folder and bare name seed the dialog, so the default
        ' output is the source name in the same folder.
        If OriFilename = "" = False Then
            SaveDin.InitialDirectory = Path.GetDirectoryName(OriFilename)
            SaveDin.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If

        Dim retval As System.Windows.Forms.DialogResult
        ' Blind mode skips the dialog only when both parts are known, and it appends .din itself;
        ' for example, OriFilename C:\a\part.dxf gives C:\a\part.din. Otherwise the dialog is
        ' shown even in blind mode.
        If RunBlind And SaveDin.InitialDirectory <> "" And SaveDin.FileName <> "" Then
            retval = System.Windows.Forms.DialogResult.OK
            SaveDin.FileName = Path.Combine(SaveDin.InitialDirectory, SaveDin.FileName & ".din")
        Else
            retval = SaveDin.ShowDialog()
        End If

        'Return File
        If retval = System.Windows.Forms.DialogResult.OK = True Or retval = System.Windows.Forms.DialogResult.Yes = True Then
            CreateDin(SaveDin.FileName)
            OriFilename = SaveDin.FileName
        End If
        ' The form is disposed whether or not a file was written, so each export needs a new
        ' instance.
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the rapid height, direction, angle and scale controls when Z output is on; the guard
    ''' stops RadioZ_No's handler from reacting to the change made here.
    ''' </summary>
    Private Sub RadioZ_Yes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioZ_Yes.CheckedChanged
        If ChangeCheck Then
            ChangeCheck = False
            RadioZ_No.Checked = Not (RadioZ_Yes.Checked)
            Label7.Visible = True
            Label8.Visible = True
            txtZRapidHeight.Visible = True
            cmdZDir.Visible = True
            lblAng.Visible = True
            lblScale.Visible = True
            TxtScale.Visible = True
            TxtToolAng.Visible = True
            ChangeCheck = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the Yes handler: hides the Z controls and clears RadioZ_Yes under the same guard.
    ''' </summary>
    Private Sub RadioZ_No_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioZ_No.CheckedChanged
        If ChangeCheck Then
            ChangeCheck = False
            RadioZ_Yes.Checked = Not (RadioZ_No.Checked)
            Label7.Visible = False
            Label8.Visible = False
            txtZRapidHeight.Visible = False
            cmdZDir.Visible = False
            lblAng.Visible = False
            lblScale.Visible = False
            TxtScale.Visible = False
            TxtToolAng.Visible = False
            ChangeCheck = True
        End If
    End Sub

    ''' <summary>
    ''' Each click flips the sign, so 1 becomes -1 and -1 becomes 1.
    ''' </summary>
    Private Sub cmdZDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZDir.Click
        myZ_Axis_Direction = myZ_Axis_Direction * -1
        SetAxisDirection()
    End Sub

    Private Sub SetAxisDirection()
        ' Arrow down for a negative direction; up for a positive direction and for zero.
        If myZ_Axis_Direction < 0 Then
            cmdZDir.BackgroundImage = My.Resources.ArrowDown
        Else
            cmdZDir.BackgroundImage = My.Resources.Arrowup
        End If
    End Sub


    Private Sub CreateDin(ByVal Filename As String)
        ' A blank or whitespace-only name returns before any file is opened.
        If Trim(Filename) = "" Then
            Exit Sub
        End If
        ' False means an existing file is overwritten, not appended to.
        Dim output As New StreamWriter(Filename, False)

        output.WriteLine("; Din-Programm by RendaVan CamView")

        ' The collections go into the same file one after another in this fixed order, and each
        ' contour gets its own lead-in and lead-out.
        DoTheOutput(AllContours, output)
        DoTheOutput(PunchContours, output)
        DoTheOutput(LaserContours, output)
        DoTheOutput(GravContours, output)

        output.Close()
        output = Nothing
        ' Settings are saved only when an export reaches this point, so cancelling the dialog
        ' leaves the registry unchanged.
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Writes every contour of a collection. WriteLeadin False is used by the nested call for
    ''' converted Bezier or Curve arcs, so those arcs continue the current contour without rapid
    ''' moves or user text.
    ''' </summary>
    Private Sub DoTheOutput(ByVal ContoursToDo As theContours, ByVal output As StreamWriter, Optional ByVal WriteLeadin As Boolean = True)
        Dim col1 As Color
        ' On error the problem is reported and the next statement runs, so one failing statement
        ' does not stop the rest of the output.
        On Error GoTo ErrorHandle


        If ContoursToDo.ContoursCount = 0 Then Exit Sub

        ' Zero or any negative value becomes -1; any positive value becomes 1.
        If myZ_Axis_Direction > 0 Then
            myZ_Axis_Direction = 1
        Else
            myZ_Axis_Direction = -1
        End If
        ' The angle must lie strictly between 0 and 180; otherwise a message is shown and this
        ' whole collection is skipped. DepthFaktor is twice the tangent of half the angle: 90
        ' gives tan(45°)*2 = 2, and 60 gives about 1.155. The check parses with getSVal, but the
        ' formula converts the text with CInt.
        If getSVal(TxtToolAng.Text, 0) > 0 And getSVal(TxtToolAng.Text, 0) < 180 Then
            DepthFaktor = Tan(PI / 180 * (CInt(TxtToolAng.Text) / 2)) * 2
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        ' Lead-in for each non-empty contour: optional start-rapid text, a rise to rapid height
        ' when Z is on, a rapid XY move to the first element's start, then the end-rapid and
        ' start-contour text.
        For cCont = 0 To ContoursToDo.ContoursCount - 1
            If ContoursToDo.Contours(cCont).ElementCount > 0 Then
                If WriteLeadin Then
                    If Trim(txtStartRapid.Text) <> "" Then
                        output.WriteLine(txtStartRapid.Text)
                    End If
                    If RadioZ_Yes.Checked Then
                        output.WriteLine("G0 Z" & GetZPosition_Rapid())
                    End If
                    output.Write("G0 X")
                    WritePosition_X(ContoursToDo.Contours(cCont).Elements(0).Startpoint.X, output)
                    output.Write(" Y")
                    WritePosition_Y(ContoursToDo.Contours(cCont).Elements(0).Startpoint.Y, output)
                    output.WriteLine()
                    If Trim(txtEndRapid.Text) <> "" Then
                        output.WriteLine(txtEndRapid.Text)
                    End If

                    If Trim(txtStartContour.Text) <> "" Then
                        output.WriteLine(txtStartContour.Text)
                    End If
                End If
            End If
            For cElement = 0 To ContoursToDo.Contours(cCont).ElementCount - 1
                ' Before the first element, with Z on, the tool rapids to Z0 and then feeds down
                ' to that element's start depth.
                If cElement = 0 Then
                    If RadioZ_Yes.Checked Then
                        output.WriteLine("G0 Z0")
                        output.Write("G1 Z")
                        WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Startdepth), output)
                        output.WriteLine()
                    End If
                End If
                Select Case ContoursToDo.Contours(cCont).Elements(cElement).Type
                    Case ElementType.Arc
                        If ContoursToDo.Contours(cCont).Elements(cElement).Arcang < 0 Then
                            output.Write("G3 X")
                        Else
                            output.Write("G2 X")
                        End If

                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.Write(" I")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Centerpoint.X, output)
                        output.Write(" J")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Centerpoint.Y, output)
                        output.WriteLine()

                    ' Written exactly like an arc, ending at Endpoint and using the same direction
                    ' rule.
                    Case ElementType.Circle
                        If ContoursToDo.Contours(cCont).Elements(cElement).Arcang < 0 Then
                            output.Write("G3 X")
                        Else
                            output.Write("G2 X")
                        End If
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.Write(" I")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Centerpoint.X, output)
                        output.Write(" J")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Centerpoint.Y, output)
                        output.WriteLine()

                    ' Converted into arcs in tmpconts with tolerance 0.1, using the element's
                    ' depth and line width, then written by a nested call without lead-in.
                    Case ElementType.Bezier
                        tmpconts.Clear()
                        tmpconts.addContour(col1, col1)
                        ConvertBezierToArcs(ContoursToDo.Contours(cCont).Elements(cElement).Curvepoints, tmpconts.Contours(0), ContoursToDo.Contours(cCont).Elements(cElement).Depth, ContoursToDo.Contours(cCont).Elements(cElement).LineWidth, 0.1F)
                        Call DoTheOutput(tmpconts, output, False)

                    ' Converted into arcs in tmpconts with tolerance 0.1, then written the same
                    ' way as a Bezier.
                    Case ElementType.Curve
                        tmpconts.Clear()
                        tmpconts.addContour(col1, col1)
                        ConvertCurveToArcs(ContoursToDo.Contours(cCont).Elements(cElement), tmpconts.Contours(0), 0.1F)
                        Call DoTheOutput(tmpconts, output, False)

                    Case ElementType.Line
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.WriteLine()

                    ' Four feed moves around the axis-aligned rectangle: (End.X, Start.Y), (End.X,
                    ' End.Y), (Start.X, End.Y) and back to (Start.X, Start.Y). The start corner
                    ' itself is reached by the lead-in or by the previous element.
                    Case ElementType.Rectangle
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Startpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Startpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Endpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(cCont).Elements(cElement).Startpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(cCont).Elements(cElement).Startpoint.Y, output)
                        If RadioZ_Yes.Checked Then
                            output.Write(" Z")
                            WritePosition(GetZPosition(ContoursToDo.Contours(cCont).Elements(cElement).Depth), output)
                        End If
                        output.WriteLine()
                End Select
            Next
            ' Lead-out: rise to rapid height only if Z is on and a height was entered, then write
            ' the end-contour text.
            If ContoursToDo.Contours(cCont).ElementCount > 0 Then
                If WriteLeadin Then
                    If RadioZ_Yes.Checked And (txtZRapidHeight.Text <> "") Then
                        output.WriteLine("G0 Z" & GetZPosition_Rapid())
                    End If
                    If Trim(txtEndContour.Text) <> "" Then
                        output.WriteLine(txtEndContour.Text)
                    End If
                End If
            End If
        Next

        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Rapid height times direction and scale, without the depth factor or the sign flip used for
    ''' depths; height 20, direction -1 and scale 2 give -40.
    ''' </summary>
    Private Function GetZPosition_Rapid() As String
        Dim retVal As Single
        retVal = getSVal(txtZRapidHeight.Text, 1)

        retVal = retVal * myZ_Axis_Direction * aScale
        Return GetPositionString(retVal, DecSeparator, "")

    End Function

    ''' <summary>
    ''' The depth is negated, signed by the direction, scaled and divided by DepthFaktor: depth 2,
    ''' direction 1, scale 1 and angle 90 (factor 2) give -1. The Single result is returned as a
    ''' String and converted back when passed to WritePosition.
    ''' </summary>
    Private Function GetZPosition(ByVal ZPos As String) As String
        Dim retVal As Single
        retVal = getSVal(ZPos, 0)
        retVal = retVal * myZ_Axis_Direction * -1 * aScale / DepthFaktor
        Return retVal
    End Function
    ''' <summary>
    ''' Same formula for a depth that is already numeric.
    ''' </summary>
    Private Function GetZPosition(ByVal ZPos As Single) As String
        Return ZPos * myZ_Axis_Direction * -1 * aScale / DepthFaktor
    End Function

    ''' <summary>
    ''' Errors while converting or writing are reported and skipped, which leaves that coordinate
    ''' unwritten.
    ''' </summary>
    Private Sub WritePosition_X(ByVal Position As Single, ByVal output As StreamWriter)
        On Error GoTo ErrorHandle
        output.Write(GetX(Position))
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub WritePosition_Y(ByVal Position As Single, ByVal output As StreamWriter)
        On Error GoTo ErrorHandle
        output.Write(GetY(Position))
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos, 3) * aScale, DecSeparator, "")
    End Function
    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3) * aScale, DecSeparator, "")
    End Function



    ''' <summary>
    ''' Z values are rounded to three decimals before formatting; X and Y are not rounded here.
    ''' </summary>
    Private Sub WritePosition(ByVal Position As Single, ByVal output As StreamWriter)
        On Error GoTo ErrorHandle
        output.Write(GetPositionString(Round(Position, 3), DecSeparator, ""))
        Exit Sub
ErrorHandle:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes to HKCU under RegFolder\DinExport, and any failure is swallowed silently. RadioZ
    ''' stores the state of the No button, which LoadSetting reads back into RadioZ_No.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Dim myKey As Microsoft.Win32.RegistryKey = _
                My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\DinExport")

            myKey.SetValue("RadioZ", RadioZ_No.Checked)
            myKey.SetValue("txtStartRapid", txtStartRapid.Text)
            myKey.SetValue("txtEndRapid", txtEndRapid.Text)
            myKey.SetValue("txtStartContour", txtStartContour.Text)
            myKey.SetValue("txtEndContour", txtEndContour.Text)
            myKey.SetValue("RapidZ", txtZRapidHeight.Text)
            myKey.SetValue("ZDirection", myZ_Axis_Direction)
            myKey.SetValue("TextToolAng", TxtToolAng.Text)
            myKey.SetValue("ScaleN", aScale)
            myKey.Flush()
            myKey.Close()
            myKey.Dispose()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' A missing key leaves the designer defaults in place. Absent values fall back to direction 1,
    ''' rapid height 1, scale 1 and tool angle 60, and an exception silently stops loading at that
    ''' point.
    ''' </summary>
    Private Sub LoadSetting()
        Try
            Dim myKey As Microsoft.Win32.RegistryKey = _
            My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\DinExport")
            If myKey Is Nothing Then Exit Sub

            ' Assigning RadioZ_No can fire its handler. The block below also shows the Z controls
            ' explicitly when Z output is on, because no event fires if the state did not change.
            RadioZ_No.Checked = myKey.GetValue("RadioZ")
            txtStartRapid.Text = myKey.GetValue("txtStartRapid")
            txtEndRapid.Text = myKey.GetValue("txtEndRapid")
            txtStartContour.Text = myKey.GetValue("txtStartContour")
            txtEndContour.Text = myKey.GetValue("txtEndContour")
            myZ_Axis_Direction = myKey.GetValue("ZDirection", "1")
            txtZRapidHeight.Text = myKey.GetValue("RapidZ", 1)
            aScale = myKey.GetValue("ScaleN", 1)
            TxtScale.Text = aScale.ToString
            TxtToolAng.Text = myKey.GetValue("TextToolAng", "60")

            If RadioZ_No.Checked = False Then
                Label7.Visible = True
                Label8.Visible = True
                txtZRapidHeight.Visible = True
                cmdZDir.Visible = True
                lblAng.Visible = True
                lblScale.Visible = True
                TxtScale.Visible = True
                TxtToolAng.Visible = True
            End If

            SetAxisDirection()

            myKey.Close()
            myKey.Dispose()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub DinExport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
    End Sub


    ''' <summary>
    ''' Late-bound, so sender needs a Text property. The text is replaced by its parsed value; if
    ''' that throws, the error is reported and the default is restored.
    ''' </summary>
    Private Sub txtNum_Validating(ByVal sender As Object, ByVal defaultVal As String)

        Try
            sender.Text = getSVal(sender.text, defaultVal)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = defaultVal
        End Try
    End Sub

    Private Sub txtZRapidHeight_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZRapidHeight.Validating
        ' Default 20 here, while LoadSetting falls back to 1 when no value is stored.
        txtNum_Validating(sender, "20")
    End Sub

    Private Sub TxtScale_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtScale.Validating
        txtNum_Validating(sender, "1")
        ' aScale is used by every coordinate and is refreshed here, in LoadSetting and in Batch.
        aScale = getSVal(TxtScale.Text, 1)
    End Sub

    Private Sub TxtToolAng_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToolAng.Validating
        ' The 1 to 179 range is not checked here; DoTheOutput rejects an out-of-range angle at
        ' export time.
        txtNum_Validating(sender, "60")
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub
End Class
