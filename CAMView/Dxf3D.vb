' Exports the program's contour collections as a DXF file whose entities carry Z coordinates, from
' a dialog form that holds the tool angle, plate size and Z offset. cmdOk_Click, Batch,
' SaveTheFile and ExportDxfAutomatically each settle on a target file and hand it to CreateDxf3D.
' CreateDxf3D writes a header, then each contour group on a numeric layer, then a plate outline
' and a footer. WriteTheContours turns each contour into POLYLINE, LINE, ARC or CIRCLE entities,
' recursing for shapes that must be converted first, and GetX, GetY and GetZ format every
' coordinate. DepthFaktor, ZOffset and myZ_Axis_Direction are shared form state set by
' CreateDxf3D, the validators and the constructor before WriteTheContours reads them, and every
' WriteHeader must be paired with a WriteFooter because the header leaves the ENTITIES section
' open.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Public Class Dxf3D

    ''' <summary>
    ''' Separator passed to GetPositionString for every number written to the file; New sets it to a
    ''' period, and the validators for tool and plate size rewrite commas to it.
    ''' </summary>
    Dim DecSeparator As Char
    ''' <summary>
    ''' Fixed depth shared by the laser, CN-file and punch groups, taken as the absolute value of
    ''' the number typed at each prompt; each prompt overwrites the previous value.
    ''' </summary>
    Dim DepthLaserEngrave As Single
    ''' <summary>
    ''' Decimal separator of the current culture, derived in New; typed input is rewritten to it so
    ''' that CSng, CInt and IsNumeric accept both comma and period.
    ''' </summary>
    Dim RealDecSeparator As Char
    ''' <summary>
    ''' Running contour count: CreateDxf3D and every WriteTheContours call, recursive ones included,
    ''' add to it, and cmdOk_Click resets it to zero.
    ''' </summary>
    Dim TotContCount As Integer
    Dim TotElmtCount As Integer
    Dim MaxElmtCount As Integer
    Private Outfile As String
    Private OutDir As String
    ''' <summary>
    ''' Number of the last part file made by Split_File; it is reset to 0 whenever a new Outfile is
    ''' chosen, so part numbering restarts at 1 for each export.
    ''' </summary>
    Private OutfilePartNr As Integer = 0
    ''' <summary>
    ''' CreateDxf3D sets it to 2*tan(tool angle/2) for the engraving group and back to 1 before the
    ''' remaining groups; WriteTheContours divides element depths by it.
    ''' </summary>
    Private DepthFaktor As Single 'Faktor, mit welchem die Frästiefe multipliziert werden muss, da die Geometrie um den Faktor DepthFaktor vergrössert werden muss!
    ''' <summary>
    ''' Bounding box of the whole geometry, read once in New; its width and height fill the plate
    ''' size text boxes.
    ''' </summary>
    Private myrect As RectangleF
    ''' <summary>
    ''' GetZ multiplies every Z value by this; New sets it to -1 after loading settings, and the
    ''' Z_Axis property can change it before a later export.
    ''' </summary>
    Private myZ_Axis_Direction As Integer = -1  '1=positive Richtung nach oben -1 = negative Richtung nach oben
    ''' <summary>
    ''' Added in GetZ after the direction is applied, and set from txtPlatteZ by its validator.
    ''' Example: depth 1, direction -1 and offset 5 give Z = 4.
    ''' </summary>
    Private ZOffset As Single = 0.0

    ''' <summary>
    ''' Exposes the Z direction as Object; the setter converts with CInt, so a value that cannot be
    ''' converted raises an exception to the caller.
    ''' </summary>
    Public Property Z_Axis() As Object
        Set(ByVal value As Object)
            myZ_Axis_Direction = CInt(value)
        End Set
        Get
            Return myZ_Axis_Direction
        End Get
    End Property

    ''' <summary>
    ''' Exports without the OK button. If a file name is given and an output directory is known,
    ''' either from aFilepath or from an earlier call, the file goes there without a dialog;
    ''' otherwise the save dialog is shown. Cancelling the dialog leaves Outfile empty, so nothing
    ''' is written. Returns True whenever no exception occurs, including the cancelled case, and
    ''' False after ErrorReporting.
    ''' </summary>
    Public Function ExportDxfAutomatically(Optional ByVal aFilepath As String = "", _
                                           Optional ByVal aFilename As String = "", _
                                           Optional ByVal withPreview As Boolean = False) As Boolean

        Try
            Outfile = ""

            ' An empty aFilepath keeps OutDir from a previous call, so repeated automatic exports
            ' can pass only a file name.
            If aFilepath <> "" Then OutDir = aFilepath

            If aFilename <> "" And OutDir <> "" Then
                ' Outfile keeps aFilename as given, and ".dxf" and ".jpg" are appended below.
                ' Example: "part" gives part.dxf and part.jpg in OutDir.
                Outfile = IO.Path.Combine(OutDir, aFilename)
                OutfilePartNr = 0
            Else
                If OutDir <> "" Then Savedxf3D.InitialDirectory = aFilepath
                If aFilename <> "" Then Savedxf3D.FileName = aFilename
                Savedxf3D.DefaultExt = ".dxf"
                Dim aResult As DialogResult = Savedxf3D.ShowDialog
                If aResult = System.Windows.Forms.DialogResult.OK Or aResult = System.Windows.Forms.DialogResult.Yes Then
                    OutDir = IO.Path.GetDirectoryName(Savedxf3D.FileName)
                    ' The extension is stripped so that the same base name receives both the .dxf
                    ' and the .jpg written below.
                    Outfile = IO.Path.ChangeExtension(Savedxf3D.FileName, Nothing)
                    OutfilePartNr = 0
                End If
            End If

            If Outfile <> "" Then
                Me.CreateDxf3D(Outfile & ".dxf")
                ' A picture with the same base name is written next to the DXF.
                Utils.SaveAsPicture(Outfile & ".jpg", 10)
            End If

            Return True
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Element 1 fills the tool text box and element 10 the tool angle; the other elements are
    ''' ignored, and a shorter array leaves the boxes unchanged. The OK path then runs, with its
    ''' licence check and save dialog.
    ''' </summary>
    Public Sub Batch(ByVal Values() As String)
        If UBound(Values) >= 1 Then
            txtTool.Text = Values(1)
        End If
        If UBound(Values) >= 10 Then
            TextToolAng.Text = Values(10)
        End If
        Call cmdOk_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Same path as the OK button: licence check, save dialog, settings saved and form disposed.
    ''' </summary>
    Public Sub SaveTheFile()
        Call cmdOk_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Sets up form state in a fixed order: plate size from the geometry, separators, saved
    ''' settings, element count, status text and translation. RealDecSeparator must be set before
    ''' LoadSetting, because the validators called there use it. On an error, ErrorReporting runs
    ''' and execution resumes at the statement after the failing one, so the later steps still run.
    ''' </summary>
    Public Sub New()
        On Error GoTo ErrorHandler

        ' This call is required by the designer.
        InitializeComponent()

        ' Utils.getTotalBox is read while PBPictureVisible is forced to True; the previous value
        ' is restored immediately after.
        Dim aVis As Boolean = PBPictureVisible
        PBPictureVisible = True
        myrect = Utils.getTotalBox
        PBPictureVisible = aVis
        ' CInt rounds to whole units, with halves going to the even number. Example: a box 299.6
        ' wide shows 300, and one 2.5 wide shows 2.
        txtPlatteX.Text = CInt(myrect.Width).ToString
        txtPlatteY.Text = CInt(myrect.Height).ToString


        ' Add any initialization after the InitializeComponent() call.
        ' Punkt oder Komma als Dezimaltrennzeichen definieren
        DecSeparator = "."
        ' CSng(0.5).ToString gives "0.5" or "0,5" depending on the culture, so its second
        ' character is the culture's decimal separator.
        RealDecSeparator = Mid(CSng(0.5).ToString, 2, 1)
        Me.LoadSetting()

        TotElmtCount = getTotalElementCount()
        My.Forms.CAMView.lblStatus.Text = "Export Dxf"
        My.Forms.CAMView.lblStatus.Refresh()

        Translate_Childform(Me)

        ' Assigned after LoadSetting, so the ZDirection read from the registry does not survive
        ' construction; only the Z_Axis property changes it afterwards.
        myZ_Axis_Direction = -1

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Disposing closes the form without writing a file or saving settings.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Main export path: checks licence slot 100, resets the counters, asks for the file name,
    ''' writes the file and remembers the name in OriFilename for the next dialog. It then saves the
    ''' settings and disposes the form; settings are saved even when the dialog is cancelled.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim Dummy As DialogResult
        On Error GoTo ErrorHandler

        ' Without the licence, the form is disposed before any dialog appears or any file is
        ' written.
        If Licences(100) = False Then
            MsgBox("Keine Lizenz!")
            Me.Dispose()
            Exit Sub
        End If
        TotElmtCount = 0
        TotContCount = 0
        Savedxf3D.Filter = "DXF-Datei|*.dxf"
        Savedxf3D.FileName = ""
        ' The dialog opens in the folder of the last exported or loaded file, with its base name.
        If OriFilename <> "" Then
            Savedxf3D.InitialDirectory = System.IO.Path.GetDirectoryName(OriFilename)
            Savedxf3D.FileName = System.IO.Path.GetFileNameWithoutExtension(OriFilename)
        End If
        Dummy = Savedxf3D.ShowDialog
        If Dummy = DialogResult.OK Or Dummy = DialogResult.Yes Then
            ' Outfile keeps the full name with extension, which Split_File reuses to name the part
            ' files.
            Outfile = Savedxf3D.FileName
            OutfilePartNr = 0
            Call CreateDxf3D(Savedxf3D.FileName)
            OriFilename = Savedxf3D.FileName
        End If
        SaveSettings()
        Me.Dispose()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds the name of the next part file by incrementing the shared counter and appending _N to
    ''' Outfile's base name, in Outfile's folder. Example: Outfile part.dxf with OutfilePartNr 0
    ''' gives part_1.dxf, then part_2.dxf. The extension is whatever Outfile carries, so an Outfile
    ''' without an extension gives part files without one.
    ''' </summary>
    Private Function Split_File() As String
        Dim Result As String = System.IO.Path.GetFileNameWithoutExtension(Outfile)
        Try
            OutfilePartNr = OutfilePartNr + 1
            Result = Result & "_" & OutfilePartNr.ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
        Result = System.IO.Path.GetDirectoryName(Outfile) & "\" & Result & System.IO.Path.GetExtension(Outfile)
        Return Result
    End Function

    ''' <summary>
    ''' Writes one DXF in a fixed order. Engraving contours go on layer 0 with depths scaled by the
    ''' tool angle, and all other contours on layer 1 unscaled. Laser and CN-file contours go on
    ''' layer 2 and punch contours on layer 3, each at a prompted depth, and the plate outline goes
    ''' on layer 10. A bad tool angle aborts before the file is opened. The laser, CN and punch
    ''' groups are skipped, prompt included, when they are empty.
    ''' </summary>
    Private Sub CreateDxf3D(ByVal Filename As String)
        On Error GoTo ErrorHandler
        Dim Output As System.IO.StreamWriter
        Dim Contours As theContours
        Dim DepthBackContours As Single

        ' A blank or whitespace-only name writes nothing.
        If Trim(Filename) = "" Then

            Exit Sub
        End If

        DepthBackContours = 0.0

        ' The angle must convert to 1..179 degrees. Example: 60 gives tan(30°)*2 = 1.1547, so an
        ' engraving depth of 1.1547 is written with Z magnitude 1.
        If (CInt(TextToolAng.Text) > 0) And (CInt(TextToolAng.Text) < 180) Then
            DepthFaktor = Math.Tan(Math.PI / 180 * (CInt(TextToolAng.Text) / 2)) * 2
            DepthBackContours = DepthFaktor
        Else
            MsgBox("Falscher Werkzeugwinkel. Bitte wählen Sie einen Wert zwischen 1° und 179°")
            Exit Sub
        End If

        ' False opens the file for overwriting, so an existing file of that name is replaced.
        Output = New System.IO.StreamWriter(Filename, False)

        Call WriteHeader(Output)

        Dim aResult As Object
        TotContCount = TotContCount + GravContours.ContoursCount
        Contours = New theContours(Color.Black, ContoursType.tmpContour)
        Contours.Clear()
        ' The working set is passed through ConvertAllToLines before writing; PunchContours
        ' further down is written without this step.
        Contours = GravContours.GetCopy
        Contours.ConvertAllToLines()
        ' A positive result is the contour index at which to continue. The current file then gets
        ' its footer and is closed, a new part file from Split_File gets a header, and writing
        ' resumes from that contour. The same pattern repeats for each group below.
        aResult = WriteTheContours(Contours, Output)
        While aResult > 0
            Call WriteFooter(Output)
            Output.Close()
            Output = New System.IO.StreamWriter(Split_File(), False)
            Call WriteHeader(Output)
            aResult = WriteTheContours(Contours, Output, aResult)
        End While
        ' From here on, depths are written unscaled; only GravContours uses the angle factor.
        DepthFaktor = 1

        Contours.Clear()
        Contours = AllContours.GetCopy
        Contours.ConvertAllToLines()
        ' Layer 1 for the general contours; LaserDepth stays at its default of -1, so each
        ' element's own depth is used.
        aResult = WriteTheContours(Contours, Output, , , , 1)
        While aResult > 0
            Call WriteFooter(Output)
            Output.Close()
            Output = New System.IO.StreamWriter(Split_File(), False)
            Call WriteHeader(Output)
            aResult = WriteTheContours(Contours, Output, aResult, , , 1)
        End While
        Contours.Clear()
        If LaserContours.ContoursCount > 0 Then
            Contours = LaserContours.GetCopy
            Contours.ConvertAllToLines()
            ' Default 0.2. Both separators are mapped to the culture's separator, so "0.3" and
            ' "0,3" both parse. Math.Abs makes a negative entry positive. Cancelling returns an
            ' empty string, which fails IsNumeric and shows the message instead of writing.
            Dim LaserDummy As String = InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2")
            LaserDummy = Replace(Replace(LaserDummy, ",", DecSeparator), ".", RealDecSeparator)
            If IsNumeric(LaserDummy) Then
                DepthLaserEngrave = Math.Abs(CSng(LaserDummy))
                aResult = WriteTheContours(Contours, Output, 0, DepthLaserEngrave, , 2)
                While aResult > 0
                    Call WriteFooter(Output)
                    Output.Close()
                    Output = New System.IO.StreamWriter(Split_File(), False)
                    Call WriteHeader(Output)
                    aResult = WriteTheContours(Contours, Output, aResult, DepthLaserEngrave, , 2)
                End While
            Else
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If
        Contours.Clear()
        If CNFileContours.ContoursCount > 0 Then
            Contours = CNFileContours.GetCopy
            Contours.ConvertAllToLines()
            ' CN-file contours get the same prompt as the laser contours and also go on layer 2,
            ' overwriting DepthLaserEngrave.
            Dim CNDummy As String = InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Lasergravur ein:", "LaserGravur", "0.2")
            CNDummy = Replace(Replace(CNDummy, ",", DecSeparator), ".", RealDecSeparator)
            If IsNumeric(CNDummy) Then
                DepthLaserEngrave = Math.Abs(CSng(CNDummy))
                aResult = WriteTheContours(Contours, Output, 0, DepthLaserEngrave, , 2)
                While aResult > 0
                    Call WriteFooter(Output)
                    Output.Close()
                    Output = New System.IO.StreamWriter(Split_File(), False)
                    Call WriteHeader(Output)
                    aResult = WriteTheContours(Contours, Output, aResult, DepthLaserEngrave, , 2)
                End While
            Else
                MsgBox("Die Laserkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If
        '
        If PunchContours.ContoursCount > 0 Then
            Dim LaserDummy As String = InputBox("Bitte geben Sie eine Frästiefe zur Wandlung der Stanzkonturen ein:", "Stanzkonturen", "0.2")
            LaserDummy = Replace(Replace(LaserDummy, ",", DecSeparator), ".", RealDecSeparator)
            If IsNumeric(LaserDummy) Then
                DepthLaserEngrave = Math.Abs(CSng(LaserDummy))
                ' Punch contours are passed directly, without a converted working copy, on layer
                ' 3.
                aResult = WriteTheContours(PunchContours, Output, 0, DepthLaserEngrave, , 3)
                While aResult > 0
                    Call WriteFooter(Output)
                    Output.Close()
                    Output = New System.IO.StreamWriter(Split_File(), False)
                    Call WriteHeader(Output)
                    aResult = WriteTheContours(PunchContours, Output, aResult, DepthLaserEngrave, , 3)
                End While
            Else
                MsgBox("Die Stanzkontouren konnten nicht ausgegeben werden. Die Tiefe ist nicht numerisch!")
            End If
        End If

        ' The plate outline is written last, before the footer that closes ENTITIES.
        Call WriteFormat(Output, 10)

        Call WriteFooter(Output)
        Output.Close()
        Output = Nothing
        If Not (Contours Is Nothing) Then
            Contours = Nothing
        End If

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the extents from 0,0 to the plate size and the limits from the geometry box minus 50
    ''' to the plate size plus 50. It then writes the layer table from WriteLayers and an empty
    ''' BLOCKS section, and opens ENTITIES without closing it. It runs once per file, including
    ''' every part file.
    ''' </summary>
    Private Sub WriteHeader(ByRef Output As System.IO.StreamWriter)
        'Header der Datei schreiben
        '------------------------------------------------------------
        '        999
        'DXF file created from LX_PCC
        '  0
        'SECTION
        '  2
        'HEADER
        '  9
        '$ACADVER
        '  1
        'AC1009
        '  9
        '$EXTMAX
        ' 10
        '1711.011
        ' 20
        '1209.543
        '  9
        '$EXTMIN
        ' 10
        '-112.1976
        ' 20
        '-113.2017
        '  9
        '$LIMMAX
        ' 10
        '1211.011
        ' 20
        '709.5426
        '  9
        '$LIMMIN
        ' 10
        '-6.198941
        ' 20
        '-13.20172
        '  0
        'ENDSEC
        '  0
        'SECTION
        '  2
        'TABLES
        '  0
        'TABLE
        '  2
        'LAYER
        ' 70
        '7
        '  0
        'LAYER
        '  2
        'Contour1
        ' 70
        '64
        ' 62
        '7
        '  6
        'CONTINUOUS
        '  0
        'LAYER
        '  2
        'Grav1
        ' 70
        '0
        ' 62
        '7
        '  6
        'CONTINUOUS
        '  0
        'LAYER
        '  2
        'Grav2
        ' 70
        '0
        ' 62
        '7
        '  6
        'CONTINUOUS
        '  0
        'LAYER
        '  2
        'Grav3
        ' 70
        '0
        ' 62
        '7
        '  6
        'CONTINUOUS
        '  0
        'ENDTAB
        '  0
        'ENDSEC
        '  0
        'SECTION
        '  2
        'BLOCKS
        '  0
        'ENDSEC
        '  0
        'SECTION
        '  2
        'ENTITIES
        '------------------------------------------------------------

        On Error GoTo ErrorHandler

        ' This local box shadows the field myrect and is read again for each file written.
        Dim myrect As RectangleF
        myrect = Utils.getTotalBox
        Output.WriteLine("999")
        Output.WriteLine("DXF file created from LX_PCC")
        Output.WriteLine("  0")
        Output.WriteLine("SECTION")
        Output.WriteLine("  2")
        Output.WriteLine("HEADER")
        Output.WriteLine("  9")
        Output.WriteLine("$ACADVER")
        Output.WriteLine("  1")
        ' AC1009 marks the R12 DXF format, which the POLYLINE/VERTEX/SEQEND entities written later
        ' follow.
        Output.WriteLine("AC1009")
        Output.WriteLine("  9")
        Output.WriteLine("$EXTMAX")
        Output.WriteLine(" 10")
        Output.WriteLine(GetValue(Utils.getSVal(txtPlatteX.Text)))
        Output.WriteLine(" 20")
        Output.WriteLine(GetValue(Utils.getSVal(txtPlatteY.Text)))
        Output.WriteLine(" 9")
        Output.WriteLine("$EXTMIN")
        Output.WriteLine(" 10")
        Output.WriteLine("0.0")
        Output.WriteLine(" 20")
        Output.WriteLine("0.0")
        Output.WriteLine("  9")
        Output.WriteLine("$LIMMAX")
        Output.WriteLine(" 10")
        ' Example: a plate of 1000 x 600 gives limit maximums of 1050 and 650.
        Output.WriteLine(GetValue(Utils.getSVal(txtPlatteX.Text) + 50))
        Output.WriteLine(" 20")
        Output.WriteLine(GetValue(Utils.getSVal(txtPlatteY.Text) + 50))
        Output.WriteLine("  9")
        Output.WriteLine("$LIMMIN")
        Output.WriteLine(" 10")
        ' The limit minimum comes from the geometry box, not from the plate origin used for the
        ' extents.
        Output.WriteLine(GetValue(myrect.X - 50))
        Output.WriteLine(" 20")
        Output.WriteLine(GetValue(myrect.Y - 50))
        Output.WriteLine("  0")
        Output.WriteLine("ENDSEC")
        Output.WriteLine("  0")
        Output.WriteLine("SECTION")
        Output.WriteLine("  2")
        Output.WriteLine("TABLES")
        Output.WriteLine("  0")
        Output.WriteLine("TABLE")
        Output.WriteLine("  2")
        Output.WriteLine("LAYER")
        Output.WriteLine(" 70")
        Output.WriteLine("6")
        ' This 0 opens the first LAYER entry. WriteLayers ends each entry with its own 0, so the
        ' last 0 opens ENDTAB.
        Output.WriteLine("  0")
        Call WriteLayers(Output)
        Output.WriteLine("ENDTAB")
        Output.WriteLine("  0")
        Output.WriteLine("ENDSEC")
        Output.WriteLine("  0")
        Output.WriteLine("SECTION")
        Output.WriteLine("  2")
        Output.WriteLine("BLOCKS")
        Output.WriteLine("  0")
        Output.WriteLine("ENDSEC")
        Output.WriteLine("  0")
        Output.WriteLine("SECTION")
        Output.WriteLine("  2")
        ' ENTITIES stays open here; the entity writers follow, and WriteFooter closes the section.
        Output.WriteLine("ENTITIES")

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Closes the ENTITIES section left open by WriteHeader and ends the file. It must be written
    ''' before each file, part files included, is closed.
    ''' </summary>
    Private Sub WriteFooter(ByRef Output As System.IO.StreamWriter)
        '  0
        'ENDSEC
        '  0
        'EOF
        On Error GoTo ErrorHandler

        Output.WriteLine("  0")
        Output.WriteLine("ENDSEC")
        Output.WriteLine("  0")
        Output.WriteLine("EOF")

        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes eleven layer entries named by the formatted numbers 0 to 10, which cover the layer
    ''' numbers 0, 1, 2, 3 and 10 used by CreateDxf3D and WriteFormat. Each entry relies on a
    ''' preceding 0 code, written by the caller for the first entry and by the previous entry
    ''' otherwise.
    ''' </summary>
    Private Sub WriteLayers(ByRef Output As System.IO.StreamWriter)
        ' 0 'LAYER'
        ' 2 'Karteireiter 4'
        ' 70 , 64
        ' 62 , 7
        '  6 'CONTINUOUS'
        ' 0 'LAYER'

        On Error GoTo ErrorHandler

        For myCount As Integer = 0 To 10
            Output.WriteLine("LAYER")
            Output.WriteLine("  2")
            ' Zero digits, so the names are whole numbers.
            Output.WriteLine(GetValue(myCount, 0))
            Output.WriteLine(" 70")
            Output.WriteLine("64")
            Output.WriteLine(" 62")
            Output.WriteLine("7")
            Output.WriteLine("  6")
            Output.WriteLine("CONTINUOUS")
            Output.WriteLine("  0")
        Next


        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Writes the contours from StartContour onward as entities on the given layer and returns 0. A
    ''' LaserDepth of 0 or more gives every Z that fixed value; the default -1 uses each element's
    ''' depth divided by DepthFaktor. An empty collection writes nothing. Shapes that need
    ''' conversion are written through a recursive call on a temporary one-contour collection with
    ''' the default LaserDepth and WriteLeadin False.
    ''' </summary>
    Private Function WriteTheContours(ByRef Contours As theContours, ByRef Output As System.IO.StreamWriter, Optional ByVal StartContour As Integer = 0, Optional ByVal LaserDepth As Single = -1, Optional ByVal WriteLeadin As Boolean = True, Optional ByVal Layer As Integer = 0)
        ' Funktioniert auch für Laser!
        ' Wenn Laserdepth = -1.0 dann normale Routine für 3D sonst Tiefe =...

        On Error GoTo ErrorHandler
        Dim X As Integer, Y As Integer
        Dim Startang As Single
        Dim Arcang As Single
        Dim Dir As Integer
        Dim PolylineActive As Boolean
        Dim PolylineCount As Integer

        PolylineActive = False
        PolylineCount = 0
        Dir = 1
        If Contours.ContoursCount = 0 Then
            WriteTheContours = 0
            Exit Function
        End If
        TotContCount = TotContCount + Contours.ContoursCount
        ' Each contour is written either as one 3D POLYLINE or element by element.
        For X = StartContour To Contours.ContoursCount - 1
            If Output Is Nothing Then
                Exit Function
            End If
            ' Ist es eine PolyLine ?

            PolylineActive = False
            PolylineCount = 0
            ' A contour is a polyline only when every element is a line and there are at least two
            ' of them. Example: three lines make a polyline, while a single line or line-arc-line
            ' is written element by element.
            For Y = 0 To Contours.Contours(X).ElementCount - 1
                Select Case Contours.Contours(X).Elements(Y).Type
                    Case ElementType.Line
                        PolylineCount = PolylineCount + 1
                        If PolylineCount > 1 Then
                            PolylineActive = True
                        End If
                    Case Else
                        PolylineActive = False
                        Exit For
                End Select
            Next

            If PolylineActive Then

                Output.WriteLine("  0")
                Output.WriteLine("POLYLINE")
                ' Group 66 = 1 says that VERTEX entities follow, and 70 = 8 marks a 3D polyline.
                Output.WriteLine("  66")
                Output.WriteLine("1")
                Output.WriteLine(" 70")
                Output.WriteLine("8")
                Output.WriteLine(" 10")
                Output.WriteLine(GetX(Contours.Contours(X).Elements(0).Startpoint.X))
                Output.WriteLine(" 20")
                Output.WriteLine(GetY(Contours.Contours(X).Elements(0).Startpoint.Y))
                Output.WriteLine(" 30")
                If LaserDepth >= 0.0 Then
                    Output.WriteLine(GetZ(LaserDepth + ZOffset))
                Else
                    Output.WriteLine(GetZ(Contours.Contours(X).Elements(0).Startdepth / DepthFaktor))
                End If
                Output.WriteLine(" 8")
                ' The polyline's layer is named CONTOUR_ plus the contour index, while its
                ' vertices and SEQEND use the numeric Layer. A polyline from a recursive call is
                ' always CONTOUR_0.
                Output.WriteLine("CONTOUR_" & X.ToString)
                Output.WriteLine("  0")
                ' The first vertex is the start of element 0, and the loop below adds each
                ' element's end point, so n lines give n+1 vertices.
                Output.WriteLine("VERTEX")
                Output.WriteLine("  8")
                Output.WriteLine(Layer.ToString)
                Output.WriteLine(" 10")
                Output.WriteLine(GetX(Contours.Contours(X).Elements(0).Startpoint.X))
                Output.WriteLine(" 20")
                Output.WriteLine(GetY(Contours.Contours(X).Elements(0).Startpoint.Y))
                Output.WriteLine(" 30")
                If LaserDepth >= 0.0 Then
                    Output.WriteLine(GetZ(LaserDepth))
                Else
                    Output.WriteLine(GetZ(Contours.Contours(X).Elements(0).Startdepth / DepthFaktor))
                End If

                For Y = 0 To Contours.Contours(X).ElementCount - 1
                    Output.WriteLine("  0")
                    Output.WriteLine("VERTEX")
                    Output.WriteLine("  8")
                    Output.WriteLine(Layer.ToString)
                    Output.WriteLine(" 10")
                    Output.WriteLine(GetX(Contours.Contours(X).Elements(Y).Endpoint.X))
                    Output.WriteLine(" 20")
                    Output.WriteLine(GetY(Contours.Contours(X).Elements(Y).Endpoint.Y))
                    Output.WriteLine(" 30")
                    If LaserDepth >= 0.0 Then
                        Output.WriteLine(GetZ(LaserDepth))
                    Else
                        Output.WriteLine(GetZ(Contours.Contours(X).Elements(Y).Depth / DepthFaktor))    'letzter Z-Wert
                    End If
                Next Y
                ' SEQEND ends the vertex list opened by POLYLINE.
                Output.WriteLine("  0")
                Output.WriteLine("SEQEND")
                Output.WriteLine("  8")
                Output.WriteLine(Layer.ToString)
            Else


                ' Mixed contours: one entity per element, chosen by element type.
                For Y = 0 To Contours.Contours(X).ElementCount - 1
                    Select Case Contours.Contours(X).Elements(Y).Type
                        Case ElementType.Circle
                            ' Circle centre in groups 10/20/30 and radius in group 40, formatted
                            ' to three decimals.
                            Output.WriteLine("  0")
                            Output.WriteLine("CIRCLE")
                            Output.WriteLine("  8")
                            Output.WriteLine(Layer.ToString)
                            Output.WriteLine(" 10")
                            Output.WriteLine(GetX(Contours.Contours(X).Elements(Y).Centerpoint.X))
                            Output.WriteLine(" 20")
                            Output.WriteLine(GetY(Contours.Contours(X).Elements(Y).Centerpoint.Y))
                            Output.WriteLine(" 30")
                            If LaserDepth >= 0.0 Then
                                Output.WriteLine(GetZ(LaserDepth))
                            Else
                                Output.WriteLine(GetZ(Contours.Contours(X).Elements(Y).Startdepth / DepthFaktor))
                            End If
                            Output.WriteLine(" 40")
                            Output.WriteLine(GetPositionString(Contours.Contours(X).Elements(Y).Radius, DecSeparator, "########0.000"))
                        Case ElementType.Arc
                            Output.WriteLine("  0")
                            Output.WriteLine("ARC")
                            Output.WriteLine("  8")
                            Output.WriteLine(Layer.ToString)
                            Output.WriteLine(" 10")
                            Output.WriteLine(GetX(Contours.Contours(X).Elements(Y).Centerpoint.X))
                            Output.WriteLine(" 20")
                            Output.WriteLine(GetY(Contours.Contours(X).Elements(Y).Centerpoint.Y))
                            Output.WriteLine(" 30")
                            If LaserDepth >= 0.0 Then
                                Output.WriteLine(GetZ(LaserDepth))
                            Else
                                Output.WriteLine(GetZ(Contours.Contours(X).Elements(Y).Startdepth / DepthFaktor))    'Z Wert !!!
                            End If
                            Output.WriteLine(" 40")
                            ' The radius is written as an absolute value; its sign only selects
                            ' the angle conversion below.
                            Output.WriteLine(GetAngle(Math.Abs(Contours.Contours(X).Elements(Y).Radius)))
                            'falls negativer Radius Start-und Arcwinkel anpassen
                            If Contours.Contours(X).Elements(Y).Radius > 0.0 Then
                                Dir = 1
                                Startang = 180.0 - Contours.Contours(X).Elements(Y).Startang
                                Arcang = Startang - Contours.Contours(X).Elements(Y).Arcang
                            Else
                                ' Negative radius: the start becomes 360 minus the stored start,
                                ' folded below 360, and the end is the start minus Arcang. If the
                                ' end reaches 360 or -360 or beyond, both are shifted back by 360.
                                ' Example: Startang 0 and Arcang -90 give a start of 0 and an end
                                ' of 90.
                                Dir = -1
                                Startang = 360.0 - Contours.Contours(X).Elements(Y).Startang
                                If Startang >= 360.0 Then
                                    Startang = Startang - 360.0
                                End If
                                Arcang = Startang - Contours.Contours(X).Elements(Y).Arcang
                                If Arcang >= 360.0 Then
                                    Startang = Startang - 360.0
                                    Arcang = Arcang - 360.0
                                Else
                                    If Arcang <= -360 Then
                                        Startang = Startang + 360.0
                                        Arcang = Arcang + 360.0
                                    End If
                                End If
                            End If

                            ' Group 50 holds the start angle and 51 the end angle, in degrees.
                            Output.WriteLine(" 50")
                            Output.WriteLine(GetAngle(Startang))
                            Output.WriteLine(" 51")
                            Output.WriteLine(GetAngle(Arcang))
                        ' The Bezier is converted into arcs in a temporary contour, using the
                        ' element's depth and line width, and written by a recursive call on the
                        ' same layer. Because the call uses the default LaserDepth, its Z comes
                        ' from element depth over DepthFaktor even inside a fixed-depth group.
                        Case ElementType.Bezier
                            'Wandeln des Bezierblocks

                            Dim aContours As New theContours(Color.Black, ContoursType.tmpContour)
                            Dim aResult As Object
                            aContours.Clear()
                            aContours.addContour()

                            ConvertBezierToArcs(Contours.Contours(X).Elements(Y).Curvepoints, aContours.Contours(0), Contours.Contours(X).Elements(Y).Depth, Contours.Contours(X).Elements(Y).LineWidth)

                            aResult = WriteTheContours(aContours, Output, 0, , False, Layer)
                        ' The curve element is converted into arcs the same way and written
                        ' through a recursive call on the same layer with the default LaserDepth.
                        Case ElementType.Curve
                            'Wandeln des Splineblocks

                            Dim aContours As New theContours(Color.Black, ContoursType.tmpContour)
                            Dim aResult As Object
                            aContours.Clear()
                            aContours.addContour()

                            ConvertCurveToArcs(Contours.Contours(X).Elements(Y), aContours.Contours(0))

                            aResult = WriteTheContours(aContours, Output, 0, , False, Layer)
                        ' Points produce no entity.
                        Case ElementType.Point

                        ' The start Z uses Startdepth and the end Z uses Depth, so a single line
                        ' can slope in Z.
                        Case ElementType.Line
                            Output.WriteLine("  0")
                            Output.WriteLine("LINE")
                            Output.WriteLine("  8")
                            Output.WriteLine(Layer.ToString)
                            Output.WriteLine(" 10")
                            Output.WriteLine(GetX(Contours.Contours(X).Elements(Y).Startpoint.X))
                            Output.WriteLine(" 20")
                            Output.WriteLine(GetY(Contours.Contours(X).Elements(Y).Startpoint.Y))
                            Output.WriteLine(" 30")
                            If LaserDepth >= 0.0 Then
                                Output.WriteLine(GetZ(LaserDepth))
                            Else
                                Output.WriteLine(GetZ(Contours.Contours(X).Elements(Y).Startdepth / DepthFaktor))
                            End If
                            Output.WriteLine(" 11")
                            Output.WriteLine(GetX(Contours.Contours(X).Elements(Y).Endpoint.X))
                            Output.WriteLine(" 21")
                            Output.WriteLine(GetY(Contours.Contours(X).Elements(Y).Endpoint.Y))
                            Output.WriteLine(" 31")
                            If LaserDepth >= 0.0 Then
                                Output.WriteLine(GetZ(LaserDepth))
                            Else
                                Output.WriteLine(GetZ(Contours.Contours(X).Elements(Y).Depth / DepthFaktor))
                            End If
                        ' Expanded into four lines through the corners of Startpoint and Endpoint,
                        ' all with the element's Depth. Example: (0,0) and (100,50) give
                        ' (0,0)-(100,0)-(100,50)-(0,50)-(0,0). As four lines, the recursive call
                        ' writes them as one closed polyline.
                        Case ElementType.Rectangle
                            'Wandeln des Rechtecks in vier Linien

                            Dim aContours As New theContours(Color.Black, ContoursType.tmpContour)
                            aContours.Clear()
                            aContours.addContour()

                            aContours.Contours.First.addLine(Contours.Contours(X).Elements(Y).Startpoint, New PointF(Contours.Contours(X).Elements(Y).Endpoint.X, Contours.Contours(X).Elements(Y).Startpoint.Y), False, Contours.Contours(X).Elements(Y).Depth)
                            aContours.Contours.First.addLine(New PointF(Contours.Contours(X).Elements(Y).Endpoint.X, Contours.Contours(X).Elements(Y).Startpoint.Y), Contours.Contours(X).Elements(Y).Endpoint, False, Contours.Contours(X).Elements(Y).Depth)
                            aContours.Contours.First.addLine(Contours.Contours(X).Elements(Y).Endpoint, New PointF(Contours.Contours(X).Elements(Y).Startpoint.X, Contours.Contours(X).Elements(Y).Endpoint.Y), False, Contours.Contours(X).Elements(Y).Depth)
                            aContours.Contours.First.addLine(New PointF(Contours.Contours(X).Elements(Y).Startpoint.X, Contours.Contours(X).Elements(Y).Endpoint.Y), Contours.Contours(X).Elements(Y).Startpoint, False, Contours.Contours(X).Elements(Y).Depth)

                            WriteTheContours(aContours, Output, 0, , False, Layer)
                    End Select
                Next Y
            End If

            If Contours.Contours(X).Elements(Contours.Contours(X).ElementCount - 1).Type = ElementType.Point Or WriteLeadin = False Then
            Else

            End If
        Next X
        WriteTheContours = 0

        Exit Function
' The error is reported and writing resumes at the next statement, so one failed write loses only
' that statement's output.
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Writes the plate outline as a rectangle from 0,0 to the plate size in the text boxes, on the
    ''' given layer (10 from CreateDxf3D), with LaserDepth 0 and no lead-in. WriteTheContours
    ''' expands the rectangle into a closed polyline.
    ''' </summary>
    Private Sub WriteFormat(ByRef Output As System.IO.StreamWriter, Optional ByVal Layer As Integer = 0)
        '  0
        'LWPOLYLINE
        '  8
        'Contour 2
        '100
        'AcDbPolyline
        ' 90
        '5
        '70
        '0
        '10
        '257.3276
        '20
        '1192.67
        '10
        '339.8276
        '20
        '954.67
        '10
        '1027.509
        '20
        '1192.669
        '10
        '1069.69
        '20
        '827.4343
        '10
        '344.5311
        '20
        '824.8406
        '  0
        'ENDSEC
        '  0
        'EOF

        On Error GoTo ErrorHandler

        Dim Sx, Sy As Single
        Dim myContour As New theContours(Color.Black, ContoursType.tmpContour)
        myContour.Clear()
        Dim index As Integer = myContour.addContour(Nothing)
        Sx = Val(txtPlatteX.Text.Replace(",", RealDecSeparator).Replace(".", RealDecSeparator))
        Sy = Val(txtPlatteY.Text.Replace(",", RealDecSeparator).Replace(".", RealDecSeparator))
        myContour.Contours(index).addRectangle(New PointF(0, 0), New PointF(Sx, Sy))
        Call WriteTheContours(myContour, Output, 0, 0, False, Layer)


        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next


    End Sub
    ' Speichern der letzten Einstellungen in die Registrierung ----------------------------------------
    Private Sub SaveSettings()
        Try

            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\DXF3D")

            regKey.SetValue("txtTool", txtTool.Text)
            regKey.SetValue("txtPlatteZ", txtPlatteZ.Text)
            regKey.SetValue("TextToolAng", TextToolAng.Text)
            regKey.SetValue("ZDirection", myZ_Axis_Direction)
            regKey.Flush()
            regKey.Close()
            regKey.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    ' Laden der letzten Einstellungen aus der Registrierung ---------------------------------------------
    Private Sub LoadSetting()
        Try

            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\DXF3D")
            If regKey Is Nothing Then
                Exit Sub
            End If

            txtTool.Text = CStr(regKey.GetValue("txtTool", "105"))
            txtPlatteZ.Text = CStr(regKey.GetValue("txtPlatteZ", "0"))
            TextToolAng.Text = CStr(regKey.GetValue("TextToolAng", "60"))
            myZ_Axis_Direction = CInt(regKey.GetValue("ZDirection", -1))

            txtTool_Validating(txtTool, Nothing)
            txtPlatteZ_Validating(txtPlatteZ, Nothing)
            TextToolAng_Validating(TextToolAng, Nothing)

            regKey.Close()
            regKey.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the form disposes it through the cancel path, without saving settings.
    ''' </summary>
    Private Sub dxf3D_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        Try
            If Me.Visible = False Then cmdCancel_Click(Nothing, Nothing)
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    ''' <summary>
    ''' Rounds to Digits decimals (three by default) and formats with DecSeparator; WriteLayers
    ''' passes 0 digits for the layer names.
    ''' </summary>
    Private Function GetValue(ByVal Value As Single, Optional ByVal Digits As Integer = 3) As String
        Return GetPositionString(Math.Round(Value, Digits), Me.DecSeparator)
    End Function
    ''' <summary>
    ''' Maps a drawing X through GetMachinePosition_X before formatting.
    ''' </summary>
    Private Function GetX(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_X(Pos), DecSeparator)
    End Function
    ''' <summary>
    ''' Maps a drawing Y through GetMachinePosition_Y before formatting.
    ''' </summary>
    Private Function GetY(ByVal Pos As Single) As String
        Return GetPositionString(GetMachinePosition_Y(Pos), DecSeparator)
    End Function
    ''' <summary>
    ''' Applies the direction, then the offset, and rounds to three decimals. Example: depth 0.2
    ''' with direction -1 and ZOffset 0 gives -0.2; with direction 1 it gives 0.2.
    ''' </summary>
    Private Function GetZ(ByVal Pos As Single) As String
        Return GetPositionString(Math.Round(Pos * myZ_Axis_Direction + ZOffset, 3), DecSeparator)
    End Function
    ''' <summary>
    ''' Formats without rounding; also used for the arc radius.
    ''' </summary>
    Private Function GetAngle(ByVal Angle As Single) As String
        Return GetPositionString(Angle, DecSeparator)
    End Function

    ''' <summary>
    ''' Normalises the separator, rounds to a whole number with CInt and updates ZOffset. Example:
    ''' "2.6" becomes "3". If the conversion fails, the text is left as typed and ZOffset is still
    ''' read from it.
    ''' </summary>
    Private Sub txtPlatteZ_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPlatteZ.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", RealDecSeparator), ".", RealDecSeparator)).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
        ZOffset = Utils.getSVal(txtPlatteZ.Text, 0)
    End Sub
    ''' <summary>
    ''' Rewrites commas to DecSeparator, the period; on an error, the text falls back to 1000.
    ''' </summary>
    Private Sub txtPlatteY_Validating(sender As Object, e As System.EventArgs) Handles txtPlatteY.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    ''' <summary>
    ''' Keeps whole degrees only. Example: "45.4" becomes "45". Text that cannot be converted is
    ''' reported and left unchanged.
    ''' </summary>
    Private Sub TextToolAng_Validating(sender As Object, e As System.EventArgs) Handles TextToolAng.Validating
        Try
            sender.Text = CInt(Replace(Replace(sender.Text, ",", RealDecSeparator), ".", RealDecSeparator)).ToString
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites commas to DecSeparator; on an error, the text falls back to 0.
    ''' </summary>
    Private Sub txtTool_Validating(sender As Object, e As System.EventArgs) Handles txtTool.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "0"
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites commas to DecSeparator; on an error, the text falls back to 1000.
    ''' </summary>
    Private Sub txtPlatteX_Validating(sender As Object, e As System.EventArgs) Handles txtPlatteX.Validating
        Try
            sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        Catch ex As Exception
            ErrorReporting()
            sender.Text = "1000"
        End Try
    End Sub

    Private Sub txtPlatteY_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPlatteY.Validating

    End Sub

    Private Sub txtPlatteX_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPlatteX.Validating

    End Sub

    Private Sub txtTool_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTool.Validating

    End Sub

    Private Sub TextToolAng_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextToolAng.Validating

    End Sub
End Class
