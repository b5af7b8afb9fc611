' Exports the program's contour collections as G-code text in a .din file, from a small dialog
' whose text fields are also stored under the current user's registry. The OK handler checks a
' licence, picks the target file and hands it to CreateDin. Batch fills the fields first and then
' calls the same handler. CreateDin streams four collections in turn through DoTheOutput, which
' writes G0/G1/G2/G3 lines and calls itself again for curve elements once they are converted to
' arcs. Every number goes through the WritePosition and GetZPosition helpers, which share
' DecSeparator and the Z sign in myZ_Axis_Direction.
Option Explicit On
Option Strict On

Public Class Maka
    Private ChangeCheck As Boolean = True

    ''' <summary>
    ''' Set to "." in the constructor and passed to GetPositionString for every coordinate written,
    ''' so the file does not depend on the separator of the current culture.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' Sign applied to every Z value. DoTheOutput reduces it to 1 or -1 before writing, so a
    ''' setting of 5 becomes 1 and a setting of 0 becomes -1.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Set only by Batch and read in cmdOk_Click. It is False for interactive use, so the save
    ''' dialog appears.
    ''' </summary>
    Private RunBlind As Boolean

    ''' <summary>
    ''' Exposed as Object, and the setter converts the value with CInt. Range checks happen only
    ''' when DoTheOutput normalises the stored value.
    ''' </summary>
    Property Z_Axis() As Object
        Get
            Return myZ_Axis_Direction
        End Get
        Set(ByVal value As Object)
            myZ_Axis_Direction = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Values is read by fixed index: 1 tool, 2 spindle, 10 tool angle, 12 rapid height. Other
    ''' indices are ignored, and the UBound checks let a short array set only the leading fields. A
    ''' three-element array changes only tool and spindle.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String, Optional ByVal BlindMode As Boolean = False)
        RunBlind = BlindMode
        If UBound(Values) >= 1 Then txtTool.Text = Values(1)
        If UBound(Values) >= 2 Then txtSpindle.Text = Values(2)
        If UBound(Values) >= 12 Then txtZRapidHeight.Text = Values(12)
        If UBound(Values) >= 10 Then TextToolAng.Text = Values(10)
        ' Batch still goes through the license check; BlindMode skips the save dialog.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        DecSeparator = "."c
        ' Settings are loaded after InitializeComponent because they are written into its text
        ' boxes. Translation runs last, on the finished controls.
        LoadSetting()
        Translation.Translate_Childform(Me)
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Without the licence the form closes before any file is chosen or written.
        If Not Licence.Licences(106) Then
            MsgBox("Keine Lizenz verfügbar!")
            Me.Dispose()
            Exit Sub
        End If
        SaveMaka.Filter = "Maka-File|*.din"
        SaveMaka.FileName = ""
        ' The last exported file sets the default folder and name, with its extension dropped so
        ' the .din filter applies.
        If OriFilename <> "" Then
            SaveMaka.InitialDirectory = IO.Path.GetDirectoryName(OriFilename)
            SaveMaka.FileName = IO.Path.GetFileNameWithoutExtension(OriFilename)
        End If
        Dim result As System.Windows.Forms.DialogResult
        ' The dialog is skipped only when both parts came from OriFilename. For example,
        ' "work\part.dxf" becomes "work\part.din". A bare name without a folder still shows the
        ' dialog.
        If RunBlind And SaveMaka.InitialDirectory <> "" And SaveMaka.FileName <> "" Then
            result = DialogResult.OK
            SaveMaka.FileName = IO.Path.Combine(SaveMaka.InitialDirectory, SaveMaka.FileName & ".din")
        Else
            result = SaveMaka.ShowDialog()
        End If
        ' Both OK and Yes count as confirmation. Any other result closes the form without writing.
        If result = DialogResult.OK Or result = DialogResult.Yes Then
            CreateDin(SaveMaka.FileName)
            ' The file is remembered so the next export, blind or not, defaults to the same place.
            OriFilename = SaveMaka.FileName
        End If
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Erzeugt das Maka-programm
    ''' </summary>
    ''' <param name="Filename">Zieldatei für die Ausgabe</param>
    ''' <remarks>Zur Zeit werden alle aktiven Konturen exportiert.</remarks>
    Private Sub CreateDin(ByVal Filename As String)
        ' Blank or whitespace-only names return without creating a file or saving settings.
        If Trim(Filename) = "" Then
            Exit Sub
        Else
            ' The second argument False overwrites an existing file instead of appending to it.
            Dim strWriter As New IO.StreamWriter(Filename, False)
            strWriter.WriteLine("; Din-Programm by RendaVan Pic2Plate")
            ' The collections are written in this fixed order. Each contour in each one gets its
            ' own lead-in and closing lines.
            DoTheOutput(allContours, strWriter)
            DoTheOutput(punchContours, strWriter)
            DoTheOutput(LaserContours, strWriter)
            DoTheOutput(GravContours, strWriter)
            strWriter.Close()
            strWriter = Nothing
            ' The field values are stored only after a file was actually written.
            SaveSettings()
        End If
    End Sub

    ''' <summary>
    ''' Walks each contour of the collection and writes one G-code line per element, a corner move
    ''' per rectangle side, or a nested call for converted curves. With WriteLeadin True each
    ''' non-empty contour is framed by a G0 move to its first start point plus M03, then a rapid Z
    ''' and M05 after its last element. In every case a G1 Z plunge to the first element's start
    ''' depth comes before that element.
    ''' </summary>
    Private Sub DoTheOutput(ByVal ContoursToDo As theContours, ByVal output As IO.StreamWriter, Optional ByVal WriteLeadin As Boolean = True)

        Dim ConElement As Integer
        Dim c As Integer
        ' Any failing statement is reported, and execution continues with the next statement, so a
        ' failed write can leave a partial line in the file.
        On Error GoTo err_
        Dim mObj As New Drawing2D.GraphicsPath
        ' An empty collection returns before the Z sign is touched.
        If ContoursToDo.ContoursCount = 0 Then Exit Sub
        ' Only the sign of the setting matters. Any positive value writes depths negated, and zero
        ' or negative writes them unchanged.
        If myZ_Axis_Direction > 0 Then
            myZ_Axis_Direction = 1
        Else
            myZ_Axis_Direction = -1
        End If
        For c = 0 To ContoursToDo.ContoursCount - 1
            If ContoursToDo.Contours(c).ElementCount > 0 Then
                ' The rapid move and M03 are written only at the top level. The recursive calls pass
                ' False, so the arcs built from a curve never add their own lead-in.
                If WriteLeadin Then
                    output.Write("G0 X")
                    WritePosition_X(ContoursToDo.Contours(c).Elements(0).Startpoint.X, output)
                    output.Write(" Y")
                    WritePosition_Y(ContoursToDo.Contours(c).Elements(0).Startpoint.Y, output)
                    output.WriteLine()
                    output.WriteLine("M03")
                End If
            End If
            For ConElement = 0 To ContoursToDo.Contours(c).ElementCount - 1
                ' The plunge uses Startdepth of the first element, while each following move
                ' carries the element's own Depth.
                If ConElement = 0 Then
                    output.Write("G1 Z")
                    WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Startdepth)), output)
                    output.WriteLine()
                End If
                Select Case ContoursToDo.Contours(c).Elements(ConElement).Type
                    Case ElementType.Arc
                        ' The arc direction comes from the sign of Arcang. A
                        ' negative angle gives G3, and zero or positive gives G2.
                        If ContoursToDo.Contours(c).Elements(ConElement).Arcang < 0 Then
                            output.Write("G3 X")
                        Else
                            output.Write("G2 X")
                        End If
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.Write(" I")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Centerpoint.X, output)
                        output.Write(" J")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Centerpoint.Y, output)
                        output.WriteLine()
                    Case ElementType.Circle
                        ' Full circles are written exactly like arcs, with the same end point, Z
                        ' and centre fields and the same direction rule.
                        If ContoursToDo.Contours(c).Elements(ConElement).Arcang < 0 Then
                            output.Write("G3 X")
                        Else
                            output.Write("G2 X")
                        End If
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.Write(" I")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Centerpoint.X, output)
                        output.Write(" J")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Centerpoint.Y, output)
                        output.WriteLine()

                    Case ElementType.Bezier, ElementType.Bezierspline
                        ' A fresh one-contour collection receives the generated arcs for this
                        ' single element, so nothing is added to the source contours.
                        Dim tmpContour As New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContour.Clear()
                        tmpContour.addContour(Color.Black, Color.Black)
                        ConvertBezierToArcs(ContoursToDo.Contours(c).Elements(ConElement).Curvepoints, tmpContour.Contours(0), ContoursToDo.Contours(c).Elements(ConElement).Depth, ContoursToDo.Contours(c).Elements(ConElement).LineWidth, 0.1)
                        ' The nested call writes the arcs with their own G1 Z plunge but without
                        ' lead-in, rapid or M05, so they continue the current cut.
                        DoTheOutput(tmpContour, output, False)
                    Case ElementType.Curve
                        Dim tmpContour As New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContour.Clear()
                        tmpContour.addContour(Color.Black, Color.Black)
                        ConvertCurveToArcs(ContoursToDo.Contours(c).Elements(ConElement), tmpContour.Contours(0), 0.2)
                        DoTheOutput(tmpContour, output, False)
                    Case ElementType.Line
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.WriteLine()
                    Case ElementType.Rectangle
                        ' The four moves trace the corners from Startpoint via Endpoint and back.
                        ' With start (0,0) and end (10,5) they go to (10,0), (10,5), (0,5) and
                        ' (0,0). The tool is assumed to stand at the start corner already.
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Startpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Startpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Endpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.WriteLine()
                        output.Write("G1 X")
                        WritePosition_X(ContoursToDo.Contours(c).Elements(ConElement).Startpoint.X, output)
                        output.Write(" Y")
                        WritePosition_Y(ContoursToDo.Contours(c).Elements(ConElement).Startpoint.Y, output)
                        output.Write(" Z")
                        WritePosition(CSng(GetZPosition(ContoursToDo.Contours(c).Elements(ConElement).Depth)), output)
                        output.WriteLine()
                End Select
            Next
            If ContoursToDo.Contours(c).ElementCount > 0 Then
                If WriteLeadin Then
                    ' An empty rapid-height field skips the retract line, and M05 is written in
                    ' any case.
                    If txtZRapidHeight.Text <> "" Then
                        output.WriteLine("G0 Z" & GetZPosition_Rapid(txtZRapidHeight.Text))
                    End If
                    output.WriteLine("M05")
                End If
            End If
        Next
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Unlike GetZPosition this is not negated. With direction 1, "20" is written as 20 while a
    ''' depth of 2 becomes -2, so retract height and cut depths lie on opposite sides of zero.
    ''' </summary>
    Private Function GetZPosition_Rapid(ByVal ZPos As String) As String
        Dim tmp As Single = getSVal(ZPos, 0)
        tmp *= myZ_Axis_Direction
        Return GetPositionString(tmp, DecSeparator, "")
    End Function
    ''' <summary>
    ''' Parses the text with getSVal, applies the sign and then negates. With direction 1, "2" gives
    ''' "-2", and with direction -1 it gives "2".
    ''' </summary>
    Private Function GetZPosition(ByVal ZPos As String) As String
        Dim tmp As Single = getSVal(ZPos, 0)
        tmp *= myZ_Axis_Direction
        tmp = tmp * -1
        Return CStr(tmp)
    End Function
    ''' <summary>
    ''' Same sign rule for numeric depths. The string result is turned back into a Single by the
    ''' callers with CSng, and WritePosition then formats it with DecSeparator.
    ''' </summary>
    Private Function GetZPosition(ByVal ZPos As Single) As String
        Dim tmp As Single = ZPos
        tmp *= myZ_Axis_Direction
        tmp = tmp * -1
        Return CStr(tmp)
    End Function

    Private Sub WritePosition_X(ByVal Position As Single, ByVal output As IO.StreamWriter)

        On Error GoTo err_
        output.Write(GetX(Position))
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Gibt eine Y-Koordinate für maka aus
    ''' </summary>
    ''' <param name="Position">Position</param>
    ''' <param name="output">Streamwriter</param>
    ''' <remarks></remarks>
    Private Sub WritePosition_Y(ByVal Position As Single, ByVal output As IO.StreamWriter)
        On Error GoTo err_
        output.Write(GetY(Position))
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub
    Private Function GetX(ByVal Pos As Single) As String
        ' X and Y go through GetMachinePosition_X/Y before formatting, whereas Z values are only
        ' rounded in WritePosition.
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "")
    End Function
    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "")
    End Function
    Private Sub WritePosition(ByVal Position As Single, ByVal output As IO.StreamWriter)

        On Error GoTo err_
        ' Rounds to three decimals before formatting, so 1.23456 is written as 1.235.
        output.Write(GetPositionString(CSng(Math.Round(Position, 3)), DecSeparator, ""))
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

#Region " Lade/Speicher Initialisierungsdaten "
    Private Sub SaveSettings()
        Dim key As Microsoft.Win32.RegistryKey
        Try
            ' CreateSubKey opens the key or creates it if it is missing. Any registry failure is
            ' swallowed so the finished export is not affected.
            key = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\MakaExport")
            ' The value names must match the ones LoadSetting reads.
            key.SetValue("RapidZ", Me.txtZRapidHeight.Text)
            key.SetValue("txtTool", Me.txtTool.Text)
            key.SetValue("txtSpindle", Me.txtSpindle.Text)
            key.SetValue("TextToolAng", Me.TextToolAng.Text)
            key.Flush()
            key.Close()
            key.Dispose()
        Catch ex As System.Exception
        End Try
    End Sub
    Private Sub LoadSetting()
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\MakaExport")
            ' When the key does not exist yet the designer's defaults stay. The fallback values
            ' below apply only when the key exists but a value is missing.
            If key Is Nothing Then Exit Sub
            Me.txtTool.Text = CStr(key.GetValue("txtTool", "105"))
            Me.txtZRapidHeight.Text = CStr(key.GetValue("RapidZ", "20"))
            Me.TextToolAng.Text = CStr(key.GetValue("TextToolAng", "60"))
            Me.txtSpindle.Text = CStr(key.GetValue("txtSpindle", "12000"))
            key.Close()
            key.Dispose()
        Catch ex As Exception
        End Try
    End Sub
#End Region

    Private Sub DinExport_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Hiding the form is handled like Cancel, so the form is disposed without exporting.
        If Not Me.Visible Then
            cmdCancel_Click(Nothing, Nothing)
        End If
    End Sub
End Class
