Imports System.Reflection
Imports Microsoft.Win32
Imports CAMView.Licence
Imports CAMView.Vars

''' <summary>
''' Drives the real main form held in TestSupport.MainForm, reaching non-public members through
''' reflection where the form or the application keeps them private.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensTheMainFormInDemoMode()
        TestSupport.Init()
        ' the program's own start: MyApplication names the main form, its Load runs InitProgram
        Dim App As New Global.CAMView.My.MyApplication()
        ' OnCreateMainForm is protected, so it is invoked by reflection. The next assert checks
        ' that the application installed the same form instance that the tests use.
        App.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, Nothing)
        Assert.Same(TestSupport.MainForm, App.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App))
        Assert.Equal("CamView  -- Demo", TestSupport.MainForm.Text)
        ' After the demo start, GetLicences turns on P2P and Essi 9 and leaves CSV import, DIN
        ' export and the Fertigung menu off.
        GetLicences()
        Assert.True(Global.CAMView.Vars.IsDemoMode)
        Assert.True(Licences(LicenceType.CAMVIEW_Import_P2P))
        Assert.True(Licences(LicenceType.CAMVIEW_Import_EsabEssi_9))
        Assert.False(Licences(LicenceType.CAMVIEW_Import_DorveTia_CSV))
        Assert.False(Licences(LicenceType.CAMVIEW_Export_Din))
        Assert.False(Licences(LicenceType.CAMVIEW_Menu_Fertigung))
    End Sub

    <Fact>
    Public Sub ZoomFitShowsTheWholeDrawingAndZoomSteps()
        TestSupport.Init()
        Dim c As Integer = Global.CAMView.Vars.AllContours.addContour()
        Global.CAMView.Vars.AllContours.Contours(c).addLine(New PointF(200, -300), New PointF(500, -100))
        Global.CAMView.FuncHintergrund.ZoomBest()
        Dim Pad As Size = TestSupport.MainForm.PBDraw.Size
        For Each p As PointF In {New PointF(200, -300), New PointF(500, -100)}
            ' A drawing point maps to the screen as origin + (point − scale position) × scale.
            ' ZoomBest must bring both ends of the line inside PBDraw.
            Dim x As Double = Global.CAMView.Vars.PBOrigin.X + (p.X - Global.CAMView.Vars.PBScalePosition.X) * Global.CAMView.Vars.PBScale
            Dim y As Double = Global.CAMView.Vars.PBOrigin.Y + (p.Y - Global.CAMView.Vars.PBScalePosition.Y) * Global.CAMView.Vars.PBScale
            Assert.InRange(x, 0, Pad.Width)
            Assert.InRange(y, 0, Pad.Height)
        Next
        Dim Fit As Double = Global.CAMView.Vars.PBScale
        TestSupport.MainForm.ZoomToolStripMenuItem.PerformClick()
        Assert.True(Global.CAMView.Vars.PBScale > Fit)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettings()
        TestSupport.Init()
        ' The destroy handler is private and is called directly with a null sender. Using two
        ' languages in turn means a value left over from an earlier run cannot make the test pass.
        Dim Closing As MethodInfo = GetType(Global.CAMView.CAMView).GetMethod("CAMView_HandleDestroyed", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each Language As String In {"NL", "DE"}
            Global.CAMView.Vars.ActLanguage = Language
            Closing.Invoke(TestSupport.MainForm, {Nothing, EventArgs.Empty})
            Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(Global.CAMView.Vars.RegFolder & "\Settings")
                Assert.Equal(Language, Key.GetValue("actLanguage"))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub EnglishChangesTheMenuTexts()
        TestSupport.Init()
        Dim Menu As ToolStripMenuItem = TestSupport.MainForm.SpracheToolStripMenuItem
        ' Switching to German first fixes a known starting text. Switching back at the end shows
        ' the change can be undone and leaves the form in German.
        TestSupport.MainForm.DeutschToolStripMenuItem.PerformClick()
        Dim German As String = Menu.Text
        TestSupport.MainForm.EnglishToolStripMenuItem.PerformClick()
        Dim English As String = Menu.Text
        TestSupport.MainForm.DeutschToolStripMenuItem.PerformClick()
        Assert.NotEqual(German, English)
        Assert.Equal(German, Menu.Text)
    End Sub

    ''' <summary>
    ''' A first start, in an AppDomain of its own, with no saved settings where LoadSetting reads
    ''' them: language, axis directions and font have their start values and an exported point
    ''' keeps its coordinates.
    ''' </summary>
    <Fact>
    Public Sub FirstStartWithoutSettingsHasTheStartValues()
        TestSupport.Init()
        ' The separate domain keeps the test's own static Vars untouched. A fresh Guid registry
        ' folder makes sure LoadSetting finds nothing saved. Values cross the domains only through
        ' SetData and GetData.
        Dim Domain As AppDomain = AppDomain.CreateDomain("FirstStart", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Domain.SetData("RegFolder", "Software\CamView_" & Guid.NewGuid.ToString("N"))
            Domain.DoCallBack(AddressOf FirstStart)
            Assert.Equal(New Object() {"DE", 1, 1, 100, TestSupport.MainForm.Font.FontFamily.Name, CByte(255), 30.0F, 50.0F}, DirectCast(Domain.GetData("Values"), Object()))
        Finally
            ' Unloading the domain discards the static state that LoadSetting set there.
            AppDomain.Unload(Domain)
        End Try
    End Sub

    ''' <summary>
    ''' Shared, because DoCallBack runs it inside the other domain, where it reads RegFolder and
    ''' returns its results only through domain data.
    ''' </summary>
    Private Shared Sub FirstStart()
        RegFolder = AppDomain.CurrentDomain.GetData("RegFolder")
        GetType(Global.CAMView.InitApp).GetMethod("LoadSetting", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        AppDomain.CurrentDomain.SetData("Values", New Object() {ActLanguage, X_Axis_Direction, Y_Axis_Direction, Ini_FontScale, Ini_FontFamily?.Name, Ini_FontColor.A, Global.CAMView.Utils.GetMachinePosition_X(30), Global.CAMView.Utils.GetMachinePosition_Y(50)})
    End Sub

    ''' <summary>
    ''' The Koordinaten panel after a mouse move over the drawing shows the point of a Microstep
    ''' file as the file writes it, to the width of one pixel.
    ''' </summary>
    <Fact>
    Public Sub MouseMoveOverTheDrawingShowsTheFileCoordinates()
        TestSupport.Init()
        Licences(LicenceType.CAMVIEW_Import_MicrostepDIN) = True
        Dim FileName As String = Path.Combine(TestSupport.NewFolder(), "part.cnc")
        File.WriteAllLines(FileName, {"G90", "G00 X0 Y0", "M03", "G01 X30 Y50"})
        Global.CAMView.Utils.ReadGeoFile(FileName, "microstep-din")
        With CNFileContours.Contours.Last.LastElement.Endpoint
            ' The same mapping turns the line's end point into a pixel. Because CInt rounds, the
            ' shown value may be off by up to one pixel, which is 1/PBScale in drawing units.
            Dim x As Integer = CInt(PBOrigin.X + (.X - PBScalePosition.X) * PBScale)
            Dim y As Integer = CInt(PBOrigin.Y + (.Y - PBScalePosition.Y) * PBScale)
            TestSupport.MainForm.PBDraw_MouseMove(TestSupport.MainForm.PBDraw, New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        End With
        Dim Pixel As Double = 1 / PBScale
        ' Substring(3) drops the three characters in front of the number on the label.
        Assert.InRange(CDbl(TestSupport.MainForm.Coordform.Controls("lblX").Text.Substring(3)), 30 - Pixel, 30 + Pixel)
        Assert.InRange(CDbl(TestSupport.MainForm.Coordform.Controls("lblY").Text.Substring(3)), 50 - Pixel, 50 + Pixel)
    End Sub

    ''' <summary>? > Über closes by itself and the main window can be used again.</summary>
    <Fact>
    Public Sub AboutClosesAndLeavesTheMainWindowUsable()
        TestSupport.Init()
        TestSupport.MainForm.ÜberToolStripMenuItem1.PerformClick()
        ' Enabled being True after the click shows the About dialog closed and did not leave the
        ' main window disabled.
        Assert.True(TestSupport.MainForm.Enabled)
    End Sub
End Class
