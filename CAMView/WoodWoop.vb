Imports System.IO

''' <summary>
''' Writes the drawing as a Homag WoodWop program (.mpr): the header and the workpiece, per contour
''' a section ]n with its start point KP, lines KL and arcs KA (DS 0 clockwise, 1 counter-clockwise,
''' absolute centre I/J), and per contour a milling macro with the panel tool, spindle, feed and depth.
''' It is the NC_Hops panel with its own licence, file type, settings key and writer.
''' </summary>
Public Class WoodWoop
    Inherits NC_Hops

    ''' <summary>
    ''' Controls such as txtTool, txtSpindle, txtFeed, txtDepth and the panel size boxes come from
    ''' the NC_Hops panel unchanged. Only the name, licence, file filter, save-dialog extension and
    ''' title, and the status text are set here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.Name = "WoodWoop"
        LicenceNr = 105
        FileFilter = "WoodWop-Datei|*.mpr"
        SaveNC_Hops.DefaultExt = "mpr"
        SaveNC_Hops.Title = "Ausgabe WoodWop-Datei"
        CAMView.lblStatus.Text = "Export WoodWop"
    End Sub

    ''' <summary>
    ''' Returns a value different from the NC_Hops one, so whatever the base keeps under this key is
    ''' held apart for the two panels.
    ''' </summary>
    Protected Overrides ReadOnly Property SettingsKey As String
        Get
            Return "WoodWoop"
        End Get
    End Property

    ''' <summary>
    ''' Writes the file in two passes that must agree. First come the header [H and workpiece [001,
    ''' then one ]n section per contour. Then the &lt;100 workpiece macro, and one &lt;105 milling
    ''' macro per section. ContourNr and LastElements carry the link: macro n refers to section n
    ''' from element 0 to the element number recorded for it. Errors go to ErrorReporting, and
    ''' Resume Next carries on with the following statement.
    ''' </summary>
    Protected Overrides Sub CreateProgram(ByVal Filename As String)
        Dim Output As StreamWriter
        Dim ContourNr As Integer = 0
        Dim ElementNr As Integer
        Dim LastElements As New List(Of Integer)
        On Error GoTo ErrorHandler
        ' A blank or whitespace-only name returns before any file is created.
        If Trim(Filename) = "" Then Exit Sub

        ' False opens the file for overwriting, not appending, so an existing .mpr is replaced.
        Output = New StreamWriter(Filename, False)
        Output.WriteLine("[H")
        Output.WriteLine("VERSION=""4.0 Alpha""")
        Output.WriteLine("MAT=""HOMAG""")
        Output.WriteLine("INCH=""0""")
        Output.WriteLine("VIEW=""NOMIRROR""")
        ' The same three panel values give both the header sizes _BSX/_BSY/_BSZ and the quoted
        ' workpiece L, B and D below.
        Output.WriteLine("_BSX=" & GetValue(getSVal(txtPlatteX.Text, 0)))
        Output.WriteLine("_BSY=" & GetValue(getSVal(txtPlatteY.Text, 0)))
        Output.WriteLine("_BSZ=" & GetValue(getSVal(txtPlatteZ.Text, 0)))
        Output.WriteLine("KM=""WoodWop-Programm by RendaVan CamView""")
        Output.WriteLine("")
        Output.WriteLine("[001")
        Output.WriteLine("L=""" & GetValue(getSVal(txtPlatteX.Text, 0)) & """")
        Output.WriteLine("B=""" & GetValue(getSVal(txtPlatteY.Text, 0)) & """")
        Output.WriteLine("D=""" & GetValue(getSVal(txtPlatteZ.Text, 0)) & """")
        Output.WriteLine("")

        ' Each contour becomes section ]n; its last element number is kept for the macro below.
        For Each Contours As theContours In {AllContours, GravContours, LaserContours, PunchContours}
            For ci As Integer = 0 To Contours.ContoursCount - 1
                ' Empty contours are skipped without taking a number. This keeps section numbers
                ' consecutive from 1, matching the macro loop that runs 1 to ContourNr.
                If Contours.Contours(ci).ElementCount > 0 Then
                    ContourNr += 1
                    Output.WriteLine("]" & ContourNr.ToString)
                    ' The KP start point is element $E0 of the section, which is why every macro
                    ' starts at EA n:0 and WriteTheElements numbers from 1.
                    Output.WriteLine("$E0")
                    Output.WriteLine("KP ")
                    Output.WriteLine("X=" & GetX(Contours.Contours(ci).Elements(0).Startpoint.X))
                    Output.WriteLine("Y=" & GetY(Contours.Contours(ci).Elements(0).Startpoint.Y))
                    Output.WriteLine("Z=0")
                    Output.WriteLine("KO=00")
                    ' ElementNr restarts for each contour and is passed ByRef, so afterwards it
                    ' holds the highest $E number written. Example: a line followed by a rectangle
                    ' writes $E1 to $E5 and records 5.
                    ElementNr = 0
                    WriteTheElements(Contours.Contours(ci), Output, ElementNr)
                    Output.WriteLine("")
                    ' Added exactly when ContourNr was increased, so LastElements(n - 1) always
                    ' belongs to section n.
                    LastElements.Add(ElementNr)
                End If
            Next
        Next

        Output.WriteLine("<100 \WerkStck\")
        Output.WriteLine("LA=""L""")
        Output.WriteLine("BR=""B""")
        Output.WriteLine("DI=""D""")
        Output.WriteLine("FNX=""0""")
        Output.WriteLine("FNY=""0""")
        Output.WriteLine("")
        ' With no non-empty contour, this runs zero times and the file holds only header,
        ' workpiece and end mark.
        For n As Integer = 1 To ContourNr
            Output.WriteLine("<105 \Konturfraesen\")
            Output.WriteLine("EA=""" & n.ToString & ":0""")
            ' Example: section 2 with five elements gives EA="2:0" and EE="2:5".
            Output.WriteLine("EE=""" & n.ToString & ":" & LastElements(n - 1).ToString & """")
            Output.WriteLine("RK=""NOWRK""")
            ' Tool, spindle and feed are copied as typed, with no conversion.
            Output.WriteLine("TNO=""" & txtTool.Text & """")
            Output.WriteLine("S_=""" & txtSpindle.Text & """")
            Output.WriteLine("F_=""" & txtFeed.Text & """")
            ' GetZ is read again for each macro, so every contour is milled to the same depth.
            Output.WriteLine("TI=""" & GetZ() & """")
            Output.WriteLine("")
        Next
        Output.WriteLine("!")
        ' Closing the writer flushes the buffered text to disk.
        Output.Close()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes the elements as $E1, $E2 and so on; ElementNr returns the last number written.
    ''' Beziers and curves are written as the arcs they convert to.
    ''' </summary>
    Private Sub WriteTheElements(ByVal aContour As aContour, ByVal Output As StreamWriter, ByRef ElementNr As Integer)
        Dim tmpContours As theContours
        On Error GoTo ErrorHandler

        ' Each element adds to ElementNr as many $E blocks as it writes: a line or an arc 1, a
        ' rectangle 4, and a Bezier or curve one per element of its conversion. Other element
        ' types match no Case and write nothing. Only end points are written, so elements must
        ' follow each other in contour order.
        For Each Elmt As aElement In aContour.Elements
            Select Case Elmt.Type
                Case ElementType.Line
                    WriteLine(Elmt.Endpoint, Output, ElementNr)
                Case ElementType.Arc, ElementType.Circle
                    ' A circle goes out as a single KA whose end point, for a full circle, lies on
                    ' its start. The direction then rests on DS and the centre on I/J.
                    ElementNr += 1
                    Output.WriteLine("$E" & ElementNr.ToString)
                    Output.WriteLine("KA ")
                    Output.WriteLine("X=" & GetX(Elmt.Endpoint.X))
                    Output.WriteLine("Y=" & GetY(Elmt.Endpoint.Y))
                    Output.WriteLine("Z=0")
                    ' A negative Arcang is counter-clockwise (G3 in the sibling exporters).
                    Output.WriteLine("DS=" & If(Elmt.Arcang < 0, "1", "0"))
                    ' R is written unsigned because the direction already sits in DS.
                    Output.WriteLine("R=" & GetValue(Math.Abs(Elmt.Radius)))
                    Output.WriteLine("I=" & GetX(Elmt.Centerpoint.X))
                    Output.WriteLine("J=" & GetY(Elmt.Centerpoint.Y))
                Case ElementType.Rectangle
                    ' Traced from the start corner via (end X, start Y), the end corner and (start
                    ' X, end Y) back to the start. Example: start (0,0) and end (100,50) give KL
                    ' to (100,0), (100,50), (0,50) and (0,0).
                    WriteLine(New PointF(Elmt.Endpoint.X, Elmt.Startpoint.Y), Output, ElementNr)
                    WriteLine(Elmt.Endpoint, Output, ElementNr)
                    WriteLine(New PointF(Elmt.Startpoint.X, Elmt.Endpoint.Y), Output, ElementNr)
                    WriteLine(Elmt.Startpoint, Output, ElementNr)
                Case ElementType.Bezier
                    ' A fresh temporary contour set per element holds the conversion in its only
                    ' contour, index 0.
                    tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                    tmpContours.Clear()
                    tmpContours.addContour(Nothing, Nothing)
                    ConvertBezierToArcs(Elmt.Curvepoints, tmpContours.Contours(0), Elmt.Depth, Elmt.LineWidth, 0.1F)
                    ' The recursive call shares the same ElementNr, so the converted pieces
                    ' continue the numbering of the section.
                    WriteTheElements(tmpContours.Contours(0), Output, ElementNr)
                Case ElementType.Curve
                    tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                    tmpContours.Clear()
                    tmpContours.addContour(Nothing, Nothing)
                    ConvertCurveToArcs(Elmt, tmpContours.Contours(0), 0.2F)
                    WriteTheElements(tmpContours.Contours(0), Output, ElementNr)
            End Select
        Next
        Exit Sub
ErrorHandler:
        ErrorReporting()
        ' An error inside one element is reported, and writing resumes with the next statement.
        Resume Next
    End Sub

    ''' <summary>
    ''' Writes one KL block with only the end point. The start is the previous element's end or the
    ''' KP point, and ElementNr is advanced before its number is written.
    ''' </summary>
    Private Sub WriteLine(ByVal aPoint As PointF, ByVal Output As StreamWriter, ByRef ElementNr As Integer)
        ElementNr += 1
        Output.WriteLine("$E" & ElementNr.ToString)
        Output.WriteLine("KL ")
        Output.WriteLine("X=" & GetX(aPoint.X))
        Output.WriteLine("Y=" & GetY(aPoint.Y))
        Output.WriteLine("Z=0")
    End Sub

    Private Function GetZ() As String
        ' The milling depth TI is the panel depth; direction -1 writes it negative.
        Return GetValue(getSVal(txtDepth.Text, 0) * Z_Axis)
    End Function
End Class
