Imports System.Reflection
Imports Microsoft.Win32
Imports CAMView.Licence

Public Class StartTests
    <Fact>
    Public Sub StartOpensTheMainFormInDemoMode()
        TestSupport.Init()
        ' the program's own start: MyApplication names the main form, its Load runs InitProgram
        Dim App As New Global.CAMView.My.MyApplication()
        App.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(App, Nothing)
        Assert.Same(TestSupport.MainForm, App.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(App))
        Assert.Equal("CamView  -- Demo", TestSupport.MainForm.Text)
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
        TestSupport.MainForm.DeutschToolStripMenuItem.PerformClick()
        Dim German As String = Menu.Text
        TestSupport.MainForm.EnglishToolStripMenuItem.PerformClick()
        Dim English As String = Menu.Text
        TestSupport.MainForm.DeutschToolStripMenuItem.PerformClick()
        Assert.NotEqual(German, English)
        Assert.Equal(German, Menu.Text)
    End Sub
End Class
