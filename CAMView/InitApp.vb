' Prepares the main form CAMView for use. InitProgram calls the other routines in a fixed order:
' it positions the toolbars, restores their visibility and positions plus axis, language and font
' settings from the current user's registry, hides menus and toolbars by licence, resets the
' drawing picture box and its contour lists, centres the scrollbars and places the drawing origin.
' Passing False skips the one-time steps and only resets the picture, scrollbars, origin and file
' names. Every routine reports errors through ErrorReporting and then carries on, so one failing
' step does not stop the ones after it. ReInitDrawpad stands apart and keeps the picture box
' images matched to the control's current size.
Imports System.Configuration, System.Configuration.Install, System.Reflection, System.IO, System.Drawing, System.Drawing.Imaging
Imports System.Runtime.InteropServices, System.Management, System.Drawing.Drawing2D, System.Math
Imports System.Text, Microsoft.Win32, System.Drawing.Text

Module InitApp
    ''' <summary>
    ''' With the default True the full start-up sequence runs. With False only the steps without an
    ''' InitProgram check run, which clears the picture and file names but leaves toolbars,
    ''' licences, translation, title and machine configurations as they are.
    ''' </summary>
    Public Sub InitProgram(Optional InitProgram As Boolean = True)
        ' Any error is reported and Resume Next continues with the following statement, so the
        ' remaining initialisation still happens.
        On Error GoTo newError
        If InitProgram Then Call InitToolStrips()
        If InitProgram Then Call LoadSetting() 'Toolbars-Settings und externe Parameter laden
        ' InitTools runs after LoadSetting, so toolbars it hides stay hidden even when the
        ' registry stored them as visible.
        If InitProgram Then Call InitTools() 'Lizenzabhängige Tools initialisieren
        If InitProgram Then Call InitTranslation() ' Übersetzung initialisieren
        Call InitPictureBox() 'initialisiert die Picturebox und leert die Datenbanken
        Call InitScrollbar()
        Call InitDrawpad() 'Initialisiert Maßstab und Dimension der Drawpad
        ' Both names are emptied so later code finds no file loaded after a reset.
        Filename = "" : OriFilename = ""
        If InitProgram Then CAMView.Text = "CamView"
        If InitProgram Then GravContours.SetCaps(LineCap.Round, LineCap.Round)
        ' The demo suffix is appended only on a full start, right after the title has been reset
        ' to its base text, so it is never added twice.
        If IsDemoMode Then
            If InitProgram Then CAMView.Text = CAMView.Text & "  -- Demo"
        End If
        If InitProgram Then MachineConfiguration.GetConfigurations()


        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Restores toolbar visibility and positions, axis directions, origin position, language and
    ''' font settings from the Settings subkey under RegFolder in the current user's hive. If the
    ''' key or the TSAnpassen value is missing, it returns at once and every value keeps its current
    ''' setting.
    ''' </summary>
    Private Sub LoadSetting()
        Dim Settings1 As RegistryKey, Punkt As Point, n As Integer
        Dim s As String
        Try
            'Bildschirm Einstellung aus der Registry laden
            Settings1 = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")
            If Settings1 Is Nothing Then Exit Sub
            ' TSAnpassen serves as the marker that settings were saved; without it nothing else is
            ' read.
            If Settings1.GetValue("TSAnpassen") = Nothing Then Exit Sub
            Punkt = New Point()
            ' Values read without a default come back as Nothing when absent, which CBool turns
            ' into False and CInt into 0, so a missing entry hides a toolbar or moves it to
            ' coordinate 0.
            CAMView.TSAnpassen.Visible = CBool(Settings1.GetValue("TSAnpassen"))
            Punkt.X = CInt(Settings1.GetValue("TSAnpassen_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSAnpassen_LocY"))
            CAMView.TSAnpassen.Location = Punkt
            CAMView.TSAnsicht.Visible = CBool(Settings1.GetValue("TSAnsicht"))
            Punkt.X = CInt(Settings1.GetValue("TSAnsicht_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSAnsicht_LocY"))
            CAMView.TSAnsicht.Location = Punkt
            CAMView.TSBearbeiten.Visible = CBool(Settings1.GetValue("TSBearbeiten"))
            CAMView.TSBemassung.Visible = CBool(Settings1.GetValue("TSBemassung"))
            CAMView.TSFile.Visible = CBool(Settings1.GetValue("TSFile"))
            CAMView.TSHintergrund.Visible = CBool(Settings1.GetValue("TSHintergrund"))
            CAMView.TSPlatzieren.Visible = CBool(Settings1.GetValue("TSPlatzieren"))
            CAMView.TSZeichnen.Visible = CBool(Settings1.GetValue("TSZeichnen"))
            'Locations sind zu unterschiedlich, um sie in der Initialisierung
            'in einer Schleife für alle zu erzeugen:
            Punkt.X = CInt(Settings1.GetValue("TSBearbeiten_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSBearbeiten_LocY"))
            CAMView.TSBearbeiten.Location = Punkt
            Punkt.X = CInt(Settings1.GetValue("TSBemassung_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSBemassung_LocY"))
            CAMView.TSBemassung.Location = Punkt
            Punkt.X = CInt(Settings1.GetValue("TSFile_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSFile_LocY"))
            CAMView.TSFile.Location = Punkt
            Punkt.X = CInt(Settings1.GetValue("TSHintergrund_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSHintergrund_LocY"))
            CAMView.TSHintergrund.Location = Punkt
            Punkt.X = CInt(Settings1.GetValue("TSPlatzieren_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSPlatzieren_LocY"))
            CAMView.TSPlatzieren.Location = Punkt
            Punkt.X = CInt(Settings1.GetValue("TSZeichnen_LocX")) : Punkt.Y = CInt(Settings1.GetValue("TSZeichnen_LocY"))
            ' Axis directions and origin fall back to 1, 1 and 0, and the language to DE, when
            ' they are not stored.
            X_Axis_Direction = CInt(Settings1.GetValue("X_Axis_Direction", 1))
            Y_Axis_Direction = CInt(Settings1.GetValue("Y_Axis_Direction", 1))
            MachineOriginPosition = Settings1.GetValue("OriginPosition", 0)
            ActLanguage = CStr(Settings1.GetValue("actLanguage", "DE"))
            ' Punkt still holds the TSZeichnen coordinates read before the axis and language
            ' values, because nothing in between changes it.
            CAMView.TSZeichnen.Location = Punkt
            ' The default is the current colour's ARGB value, so a missing entry leaves the colour
            ' unchanged.
            Ini_FontColor = Color.FromArgb(CInt(Settings1.GetValue("Ini_FontColor", Ini_FontColor.ToArgb)))
            Ini_FontFamily = CAMView.Font.FontFamily
            Ini_FontScale = CInt(Settings1.GetValue("Ini_FontScale", 100))
            ' The stored family name is matched exactly against the installed fonts; if none
            ' matches, for example because that font is no longer installed, the form's own font
            ' family set just above stays in use.
            Dim SearchFont As New InstalledFontCollection
            s = CStr(Settings1.GetValue("Ini_FontFamily", Ini_FontFamily.Name.ToString))

            For n = 0 To SearchFont.Families.Count - 1
                If SearchFont.Families(n).Name.ToString = s Then
                    Ini_FontFamily = SearchFont.Families(n) : Exit For
                End If
            Next n
            Settings1.Close() : Settings1.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        Finally
            ' This also runs after an early Exit Sub or an error, so the key is closed on every
            ' path where it was opened.
            If Settings1 IsNot Nothing Then Settings1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Hides menu items and toolbars whose licence flag in Licences is False. MesserDin is the only
    ''' item it also sets visible when licensed; every other line only hides. It must therefore run
    ''' after LoadSetting to override stored visibility.
    ''' </summary>
    Public Sub InitTools()
        'Lizenzabhängige Tools ausblenden
        On Error GoTo newError

        If Not Licences(75) Then CAMView.FertigungToolStripMenuItem.Visible = False
        If Not Licences(74) Then CAMView.TSBearbeiten.Visible = False : CAMView.BearbeitenToolStripMenuItem.Visible = False
        ' This block hides its items whatever the licences say, and nothing below sets them back
        ' to visible.
        CAMView.HintergrundToolStripMenuItem1.Visible = False

        CAMView.TSHintergrund.Visible = False
        CAMView.KonturenErkennenToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem22.Visible = False
        CAMView.StanzbildToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem23.Visible = False
        CAMView.GravurbildErzeugenToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem10.Visible = False
        CAMView.TSZeichnen.Visible = False
        CAMView.ZeichnenToolStripMenuItem1.Visible = False
        CAMView.TextToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem34.Visible = False
        CAMView.BarcodeToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem35.Visible = False
        CAMView.BlockToolStripMenuItem.Visible = False
        CAMView.ToolStripMenuItem36.Visible = False
        CAMView.TSAnpassen.Visible = False
        CAMView.AnpassenToolStripMenuItem.Visible = False
        CAMView.PlatzierungToolStripMenuItem.Visible = False
        CAMView.TSPlatzieren.Visible = False
        CAMView.BearbeitenToolStripMenuItem.Visible = False
        CAMView.TSBearbeiten.Visible = False
        CAMView.HintergrundToolStripMenuItem1.Visible = False
        CAMView.TSHintergrund.Visible = False

        CAMView.BemassungToolStripMenuItem.Visible = False
        CAMView.TSBemassung.Visible = False

        If Not Licences(145) Then CAMView.Calbera1ToolStripMenuItem.Visible = False
        If Not Licences(146) Then CAMView.Calbera2ToolStripMenuItem.Visible = False
        If Not Licences(147) Then CAMView.Calbera3ToolStripMenuItem.Visible = False
        If Not Licences(148) Then CAMView.Calbera4ToolStripMenuItem.Visible = False
        If Not Licences(160) Then CAMView.SuperBatchToolStripMenuItem.Visible = False

        If Not Licences(88) Then CAMView.EsabEssi1ToolStripMenuItem.Visible = False
        If Not Licences(89) Then CAMView.EsabEssi2ToolStripMenuItem.Visible = False
        If Not Licences(90) Then CAMView.EsabEssi3ToolStripMenuItem.Visible = False
        If Not Licences(91) Then CAMView.EsabEssi4ToolStripMenuItem.Visible = False
        If Not Licences(92) Then CAMView.EsabEssi5ToolStripMenuItem.Visible = False
        If Not Licences(93) Then CAMView.EsabEssi6ToolStripMenuItem.Visible = False
        If Not Licences(97) Then CAMView.EsabEssi7ToolStripMenuItem.Visible = False
        If Not Licences(98) Then CAMView.EsabEssi8ToolStripMenuItem.Visible = False
 
        If Not Licences(96) Then
            CAMView.MesserDinToolStripMenuItem.Visible = False
        Else
            CAMView.MesserDinToolStripMenuItem.Visible = True
        End If

        If Not Licences(102) Then CAMView.MorbidelliToolStripMenuItem.Visible = False
        If Not Licences(101) Then CAMView.DinExportToolStripMenuItem.Visible = False
        If Not Licences(100) Then CAMView.DxfExportToolStripMenuItem.Visible = False : CAMView.DxfExport2ToolStripMenuItem.Visible = False
        If Not Licences(104) Then CAMView.HolzherHopsToolStripMenuItem.Visible = False
        If Not Licences(105) Then CAMView.HomagWoodWopToolStripMenuItem.Visible = False
        If Not Licences(107) Then CAMView.NCFRSEigenbauToolStripMenuItem.Visible = False

        If Not Licences(109) Then CAMView.RANC3MToolStripMenuItem.Visible = False
        If Not Licences(108) Then CAMView.ReichenbacherToolStripMenuItem.Visible = False

        If Not Licences(111) Then CAMView.TrumpfT3030ToolStripMenuItem.Visible = False

        If Not Licences(110) Then CAMView.CalberaCutE540ToolStripMenuItem.Visible = False

        If Not Licences(103) Then CAMView.SCMTria7500700010500ToolStripMenuItem.Visible = False

        If Not Licences(106) Then CAMView.MakaToolStripMenuItem.Visible = False

        If Not Licences(76) Then CAMView.ShapesToolStripMenuItem.Visible = False

        ' One licence, 149, controls all six DorveTia items.
        If Not Licences(149) Then CAMView.DorveTia_FasenfräserToolStripMenuItem.Visible = False : CAMView.DorveTia_KugelfraeserToolStripMenuItem.Visible = False
        If Not Licences(149) Then CAMView.DorveTia_SchaftfräserToolStripMenuItem.Visible = False : CAMView.DorveTia_TorusfräserToolStripMenuItem.Visible = False
        If Not Licences(149) Then CAMView.DorveTia_VerlängerungToolStripMenuItem.Visible = False : CAMView.DorveTia1ToolStripMenuItem.Visible = False

        If Not Licences(150) Then CAMView.BatchShapeDemoToolStripMenuItem.Visible = False

        ' Licence 95 also hides BatchShapeDemo, so that item shows only when both 150 and 95 are
        ' granted.
        If Not Licences(95) Then CAMView.BatchShapeDemoToolStripMenuItem.Visible = False : CAMView.DemoShapesToolStripMenuItem.Visible = False

        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next
    End Sub

    ' Sub to position the toolstrips every time
    Public Sub InitToolStrips()
        ' Fixed pixel positions inside the toolbar container, in two rows at Y 24 and Y 55.
        ' LoadSetting may later overwrite them with stored positions.
        On Error GoTo newError
        'Positionieren (ist notwendig durch die ToolStripContainer)
        CAMView.TSFile.Location = New Point(3, 24) : CAMView.TSAnpassen.Location = New Point(321, 55)
        CAMView.TSAnsicht.Location = New Point(125, 24) : CAMView.TSBearbeiten.Location = New Point(275, 24)
        CAMView.TSBemassung.Location = New Point(560, 55) : CAMView.TSHintergrund.Location = New Point(509, 24)
        CAMView.TSPlatzieren.Location = New Point(499, 55)
        CAMView.TSZeichnen.Location = New Point(3, 55)

        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next

    End Sub

    'Initialisierung für die PictureBox
    Public Sub InitPictureBox()
        ' Frees all previous images and replaces the working bitmap and its copy Oripic with a 10
        ' x 10 white bitmap. It then empties every contour list, leaving an empty drawing.
        Dim x, y As Integer
        On Error GoTo newError
        Dim OldImage As Image = CAMView.PBDraw.Image, OldBackground As Image = CAMView.PBDraw.BackgroundImage
        ' Images are detached from the control before disposal so it never holds a disposed image.
        CAMView.PBDraw.BackgroundImage = Nothing : CAMView.PBDraw.Image = Nothing
        If OldImage IsNot Nothing Then OldImage.Dispose()
        If OldBackground IsNot Nothing Then OldBackground.Dispose()
        If PBPicture IsNot Nothing Then PBPicture.Dispose()
        If Oripic IsNot Nothing Then Oripic.Dispose()
        PBPicture = Nothing : Oripic = Nothing
        PBPicture = New Bitmap(10, 10)
        ' SetPixel fills all 100 pixels white, since a new Bitmap starts transparent.
        For x = 0 To PBPicture.Width - 1
            For y = 0 To PBPicture.Height - 1
                PBPicture.SetPixel(x, y, Color.White)
            Next y
        Next x
        ' Oripic gets its own copy, so later drawing on PBPicture does not alter it.
        Oripic = DirectCast(PBPicture.Clone, Bitmap)
        PBPictureVisible = False : AllContours.Clear() : PunchContours.Clear() : LaserContours.Clear()
        GravContours.Clear()
        PreviewContour.Clear()
        ' ReDim leaves IniFileContours with one element, index 0, rather than none.
        CNFileContours.Clear() : ReDim IniFileContours(0)
        ' The form for multiple files is reset only if it has already been created.
        If Not IsNothing(CAMView.MultiFilesForm) Then CAMView.MultiFilesForm.Init()
        Call ZoomBest()
        Exit Sub

newError:
        Call ErrorReporting()
        Resume Next
    End Sub

    Public Sub InitScrollbar()
        'Initialisierung der Scrollbar
        On Error GoTo newError
        ' Both bars span -100 to 100 with the thumb centred at 0.
        CAMView.HScrollBar1.Minimum = -100 : CAMView.HScrollBar1.Maximum = 100 : CAMView.HScrollBar1.Value = 0
        CAMView.VScrollBar1.Minimum = -100 : CAMView.VScrollBar1.Maximum = 100 : CAMView.VScrollBar1.Value = 0

        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Places the drawing origin at 10 percent of the picture box width and height, e.g. (80, 60)
    ''' for an 800 x 600 box.
    ''' </summary>
    Public Sub InitDrawpad()
        'Initialisiert Maßstab und Dimension der Drawpad
        On Error GoTo newError
        'Ausgangsvorgabe Darstellung
        PBOrigin.X = CAMView.PBDraw.Width * 0.1 : PBOrigin.Y = CAMView.PBDraw.Height * 0.1
        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Makes sure the picture box has a foreground and a background bitmap of exactly its current
    ''' size. It creates missing ones and replaces ones left from an earlier size, while images that
    ''' already fit are left untouched so their drawing survives.
    ''' </summary>
    Public Sub ReInitDrawpad()

        On Error GoTo newError

        If CAMView.PBDraw.Image Is Nothing Then
            CAMView.PBDraw.Image = New Bitmap(CAMView.PBDraw.Width, CAMView.PBDraw.Height)
        End If

        If CAMView.PBDraw.Image.Size <> CAMView.PBDraw.Size Then
            ' The old bitmap is disposed before the new one is assigned, so a resize does not keep
            ' its memory.
            CAMView.PBDraw.Image.Dispose()
            CAMView.PBDraw.Image = New Bitmap(CAMView.PBDraw.Width, CAMView.PBDraw.Height)
        End If

        If CAMView.PBDraw.BackgroundImage Is Nothing Then
            CAMView.PBDraw.BackgroundImage = New Bitmap(CAMView.PBDraw.Width, CAMView.PBDraw.Height)
        End If
        If CAMView.PBDraw.BackgroundImage.Size <> CAMView.PBDraw.Size Then
            CAMView.PBDraw.BackgroundImage.Dispose()
            CAMView.PBDraw.BackgroundImage = New Bitmap(CAMView.PBDraw.Width, CAMView.PBDraw.Height)
        End If
        Exit Sub
newError:
        Call ErrorReporting()
        Resume Next
    End Sub

End Module
