Imports System.IO

''' <summary>
''' Writes the drawing as a Holzher NC-Hops program (.hop): the header with the plate size and the
''' tool, then per contour a start point SP, its lines G01 and arcs G02M/G03M (absolute centre) at
''' the panel depth and feed, and EP.
''' </summary>
Public Class NC_Hops
    ''' <summary>
    ''' Every number written to the program goes through GetPositionString with this separator,
    ''' including coordinates, plate sizes and Z.
    ''' </summary>
    Private DecSeparator As Char = "."c
    ''' <summary>
    ''' This value multiplies the negated depth in GetZ. It is read from and written to the registry
    ''' value ZDirection and is exposed through Z_Axis.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Only Batch sets this flag, and only cmdOk_Click reads it, to decide whether the save dialog
    ''' is shown.
    ''' </summary>
    Private RunBlind As Boolean
    ' WoodWoop writes through this panel with its own licence and file type.
    Protected LicenceNr As Integer = 104
    Protected FileFilter As String = "NC-Hops-Datei|*.hop"

    ' The registry key of the panel's settings; read while the panel is built.
    Protected Overridable ReadOnly Property SettingsKey As String
        Get
            Return "NC_Hops"
        End Get
    End Property

    ' Defines the Z-Axis direction
    Property Z_Axis()
        Get
            Return myZ_Axis_Direction
        End Get
        Set(ByVal value)
            myZ_Axis_Direction = value
        End Set
    End Property

    ''' <summary>
    ''' Values(1) tool, 2 spindle, 7 feed, 9 plate Z and 23 depth. Missing indices keep the loaded
    ''' settings. The export then runs as if OK had been pressed; BlindMode skips the save dialog.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String, Optional ByVal BlindMode As Boolean = False)
        ' The values are put into the text boxes first, and cmdOk_Click then reads them back, so
        ' both the export and the saved settings use them. Index 0 and the indices between the
        ' listed ones are ignored; an array with UBound 9 sets tool, spindle, feed and plate Z but
        ' keeps the loaded depth.
        RunBlind = BlindMode
        If UBound(Values) >= 1 Then txtTool.Text = Values(1)
        If UBound(Values) >= 2 Then txtSpindle.Text = Values(2)
        If UBound(Values) >= 7 Then txtFeed.Text = Values(7)
        If UBound(Values) >= 9 Then txtPlatteZ.Text = Values(9)
        If UBound(Values) >= 23 Then txtDepth.Text = Values(23)
        ' cmdOk_Click ends by disposing the panel, so the instance cannot be used again after
        ' Batch returns.
        cmdOk_Click(Nothing, Nothing)
    End Sub

    Public Sub New()
        Dim Boxsize As RectangleF

        On Error GoTo ErrorHandler
        InitializeComponent()

        ' Plate X and Y come from the drawing's bounding box, as in the sibling exporters.
        Dim myFlag As Boolean = PBPictureVisible
        ' The flag is forced True only for the getTotalBox call and restored right after, so the
        ' rest of the program keeps its previous value.
        PBPictureVisible = True
        Boxsize = getTotalBox()
        PBPictureVisible = myFlag
        ' CInt rounds the box size to whole units, so a width of 120.6 gives 121.
        txtPlatteX.Text = CInt(Boxsize.Width).ToString
        txtPlatteY.Text = CInt(Boxsize.Height).ToString

        ' LoadSetting runs after plate X and Y are filled and never touches them, so the plate
        ' size always comes from the drawing. When the registry key is absent, the boxes keep
        ' their designer values.
        LoadSetting()

        CAMView.lblStatus.Text = "Export NC-Hops"
        Translate_Childform(Me)
        Exit Sub
' Any failing step is reported and the constructor carries on with the next statement, so the
' panel can open with only some fields filled.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Cancel disposes the panel without calling SaveSettings, so edits made since opening are not
    ''' kept.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim result As DialogResult
        On Error GoTo ErrorHandler

        ' Without the licence nothing is written and the settings are not saved.
        If Not Licences(LicenceNr) Then
            MsgBox("Keine Lizenz!")
            Me.Dispose()
            Exit Sub
        End If

        SaveNC_Hops.Filter = FileFilter
        SaveNC_Hops.FileName = ""
        ' The dialog starts in the drawing's folder and offers its base name; a drawing named
        ' part.dxf suggests part.
        If OriFilename <> "" Then
            SaveNC_Hops.InitialDirectory = Path.GetDirectoryName(OriFilename)
            SaveNC_Hops.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If
        ' Blind mode skips the dialog when the original file gives both a directory and a name.
        If RunBlind And SaveNC_Hops.InitialDirectory <> "" And SaveNC_Hops.FileName <> "" Then
            result = DialogResult.OK
            SaveNC_Hops.FileName = Path.Combine(SaveNC_Hops.InitialDirectory, SaveNC_Hops.FileName & "." & SaveNC_Hops.DefaultExt)
        Else
            result = SaveNC_Hops.ShowDialog()
        End If
        ' Only OK or Yes writes a file; OriFilename then points to the written program, so the
        ' next export starts from it.
        If result = DialogResult.OK Or result = DialogResult.Yes Then
            CreateProgram(SaveNC_Hops.FileName)
            OriFilename = SaveNC_Hops.FileName
        End If
        ' This also runs when the dialog was cancelled, so values edited in the panel are kept
        ' either way.
        SaveSettings()
        Me.Dispose()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Protected Overridable Sub CreateProgram(ByVal Filename As String)
        Dim Output As StreamWriter
        On Error GoTo ErrorHandler
        ' A blank name writes nothing, so no empty file is created.
        If Trim(Filename) = "" Then Exit Sub

        ' The False argument overwrites any existing file instead of appending to it.
        Output = New StreamWriter(Filename, False)
        Output.WriteLine(";MAKROTYP=0")
        Output.WriteLine(";MASCHINE=HOLZHER")
        Output.WriteLine(";NCNAME=" & Path.GetFileNameWithoutExtension(Filename))
        Output.WriteLine(";KOMMENTAR=NC-Hops-Programm by RendaVan CamView")
        Output.WriteLine("VARS")
        ' A plate size goes through getSVal with fallback 0 and is then rounded to three decimals
        ' by GetValue.
        Output.WriteLine("   DX := " & GetValue(getSVal(txtPlatteX.Text, 0)) & ";*VAR*Dimension X")
        Output.WriteLine("   DY := " & GetValue(getSVal(txtPlatteY.Text, 0)) & ";*VAR*Dimension Y")
        Output.WriteLine("   DZ := " & GetValue(getSVal(txtPlatteZ.Text, 0)) & ";*VAR*Dimension Z")
        Output.WriteLine("START")
        ' Fertigteil takes the DX, DY and DZ variables declared in the VARS block above.
        Output.WriteLine("Fertigteil (DX,DY,DZ,0,0,0,0,0,'',0,0,0)")
        ' Tool and spindle are copied as typed, without any number formatting.
        Output.WriteLine("WZF (" & txtTool.Text & "," & txtSpindle.Text & ")")

        ' All four contour sets go into the one program, one after another in this order, with the
        ' same tool, depth and feed.
        WriteTheContours(AllContours, Output)
        WriteTheContours(GravContours, Output)
        WriteTheContours(LaserContours, Output)
        WriteTheContours(PunchContours, Output)

        ' Under Resume Next a failed write moves on to the next line, so Close is still reached
        ' after a write error.
        Output.Close()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' WriteLeadin False writes the arcs of a converted Bezier or curve without SP and EP, so they
    ''' continue the current contour.
    ''' </summary>
    Private Sub WriteTheContours(ByVal Contours As theContours, ByVal Output As StreamWriter, Optional ByVal WriteLeadin As Boolean = True)
        Dim Elmt As aElement
        Dim tmpContours As theContours
        On Error GoTo ErrorHandler

        ' A contour with no elements gets neither SP nor EP, so it leaves nothing in the program.
        For ci As Integer = 0 To Contours.ContoursCount - 1
            If Contours.Contours(ci).ElementCount > 0 And WriteLeadin Then
                ' SP takes the contour's first start point and already uses the cutting Z from
                ' GetZ.
                Output.WriteLine("SP (" & GetX(Contours.Contours(ci).Elements(0).Startpoint.X) & "," & GetY(Contours.Contours(ci).Elements(0).Startpoint.Y) & "," & GetZ() & ",0,0,0,0,0)")
            End If
            For ei As Integer = 0 To Contours.Contours(ci).ElementCount - 1
                Elmt = Contours.Contours(ci).Elements(ei)
                Select Case Elmt.Type
                    Case ElementType.Line
                        WriteLine(Elmt.Endpoint, Output)
                    Case ElementType.Arc, ElementType.Circle
                        ' A negative Arcang gives G03M, otherwise G02M, as in the sibling exporters.
                        Output.WriteLine(If(Elmt.Arcang < 0, "G03M (", "G02M (") & GetX(Elmt.Endpoint.X) & "," & GetY(Elmt.Endpoint.Y) & "," & GetX(Elmt.Centerpoint.X) & "," & GetY(Elmt.Centerpoint.Y) & "," & GetZ() & "," & txtFeed.Text & ",0,0)")
                    Case ElementType.Rectangle
                        ' The rectangle's two opposite corners become four G01 moves that end back
                        ' at the start. Start (0,0) and end (10,5) give (10,0), (10,5), (0,5) and
                        ' (0,0).
                        WriteLine(New PointF(Elmt.Endpoint.X, Elmt.Startpoint.Y), Output)
                        WriteLine(Elmt.Endpoint, Output)
                        WriteLine(New PointF(Elmt.Startpoint.X, Elmt.Endpoint.Y), Output)
                        WriteLine(Elmt.Startpoint, Output)
                    Case ElementType.Bezier
                        ' Each element gets a fresh temporary set with one empty contour. The
                        ' converter fills contour 0, and the recursive call writes its elements
                        ' inline into the current SP/EP block.
                        tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContours.Clear()
                        tmpContours.addContour(Nothing, Nothing)
                        ConvertBezierToArcs(Elmt.Curvepoints, tmpContours.Contours(0), Elmt.Depth, Elmt.LineWidth, 0.1F)
                        WriteTheContours(tmpContours, Output, False)
                    Case ElementType.Curve
                        tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)
                        tmpContours.Clear()
                        tmpContours.addContour(Nothing, Nothing)
                        ConvertCurveToArcs(Elmt, tmpContours.Contours(0), 0.2F)
                        WriteTheContours(tmpContours, Output, False)
                End Select
            Next
            If Contours.Contours(ci).ElementCount > 0 And WriteLeadin Then
                ' Every contour closes with the same fixed EP line.
                Output.WriteLine("EP (0,_ANF,0)")
            End If
        Next
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub WriteLine(ByVal aPoint As PointF, ByVal Output As StreamWriter)
        ' Each G01 repeats the current depth and the feed text as typed.
        Output.WriteLine("G01 (" & GetX(aPoint.X) & "," & GetY(aPoint.Y) & "," & GetZ() & "," & txtFeed.Text & ",0,0)")
    End Sub

    Protected Function GetValue(ByVal Value As Single) As String
        ' The value is rounded to three decimals before formatting, so 19.00049 is written as 19.
        Return GetPositionString(CSng(Math.Round(Value, 3)), DecSeparator, "")
    End Function
    Protected Function GetX(ByVal Pos As Single) As String
        ' X and Y pass through GetMachinePosition_X or GetMachinePosition_Y with 3 before the same
        ' formatting; GetValue is not applied here.
        Return GetPositionString(GetMachinePosition_X(Pos, 3), DecSeparator, "")
    End Function
    Protected Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos, 3), DecSeparator, "")
    End Function
    Private Function GetZ() As String
        ' The panel depth goes down: depth 2 with direction 1 gives Z-2.
        Return GetValue(getSVal(txtDepth.Text, 0) * myZ_Axis_Direction * -1)
    End Function

    Private Sub SaveSettings()
        Try
            ' CreateSubKey creates the key under the current user if it is missing. The path
            ' matches the one LoadSetting opens, and because SettingsKey is overridable, a derived
            ' panel keeps its own settings.
            Dim myKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\" & SettingsKey)
            myKey.SetValue("txtTool", txtTool.Text)
            myKey.SetValue("txtSpindle", txtSpindle.Text)
            myKey.SetValue("txtFeed", txtFeed.Text)
            myKey.SetValue("txtDepth", txtDepth.Text)
            myKey.SetValue("txtPlatteZ", txtPlatteZ.Text)
            myKey.SetValue("ZDirection", myZ_Axis_Direction)
            myKey.Flush()
            myKey.Close()
            myKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub LoadSetting()
        Try
            ' OpenSubKey gives Nothing for a missing key; the check then exits, and the panel
            ' keeps its designer values rather than the defaults below.
            Dim myKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\" & SettingsKey)
            If myKey Is Nothing Then Exit Sub
            txtTool.Text = myKey.GetValue("txtTool", "105")
            txtSpindle.Text = myKey.GetValue("txtSpindle", "18000")
            txtFeed.Text = myKey.GetValue("txtFeed", "5")
            txtDepth.Text = myKey.GetValue("txtDepth", "1")
            txtPlatteZ.Text = myKey.GetValue("txtPlatteZ", "19")
            ' GetValue returns an Object, which is converted implicitly to Integer on assignment.
            myZ_Axis_Direction = myKey.GetValue("ZDirection", 1)
            myKey.Close()
            myKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' This event fires on both show and hide; only hiding acts.
    ''' </summary>
    Private Sub NC_Hops_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            ' Hiding the panel disposes it through the cancel path.
            If Not Me.Visible Then cmdCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
End Class
