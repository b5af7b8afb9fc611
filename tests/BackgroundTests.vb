Imports System.Reflection
Imports CAMView.Vars
Imports CAMView.FuncHintergrund
Imports CAMView.DrawingFunctions

''' <summary>
''' The background panels (Filters, SplitBack, CutToSize, Cutout) opened through their menu
''' handlers, and the laser conversions, on small pictures made here.
''' </summary>
Public Class BackgroundTests

#Region "Helpers"
    ''' <summary>Calls a private handler (sender, e) of Target.</summary>
    Private Shared Sub Handler(ByVal Target As Object, ByVal Name As String, Optional ByVal Sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Sender, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Loads Pic as the background picture and opens a panel through its menu handler.</summary>
    Private Shared Function OpenPanel(ByVal Pic As Bitmap, ByVal MenuHandler As String, ByVal PanelName As String) As Control
        PBPicture = Pic
        OriFilename = "test"
        InitOripic()
        Handler(TestSupport.MainForm, MenuHandler)
        Return TestSupport.MainForm.GBEigenschaften.Controls.Cast(Of Control).Last(Function(c) c.Name = PanelName AndAlso Not c.IsDisposed)
    End Function

    ''' <summary>A picture of Width x Height, black except the given white columns.</summary>
    Private Shared Function Picture(ByVal Width As Integer, ByVal Height As Integer, ParamArray WhiteColumns() As Integer) As Bitmap
        Dim Pic As New Bitmap(Width, Height)
        For x As Integer = 0 To Width - 1
            For y As Integer = 0 To Height - 1
                Pic.SetPixel(x, y, If(WhiteColumns.Contains(x), Color.White, Color.Black))
            Next
        Next
        Return Pic
    End Function

    ''' <summary>The strokes of LaserContours as (start, end) pairs.</summary>
    Private Shared Function Strokes() As List(Of PointF())
        Return LaserContours.Contours.Select(Function(c) New PointF() {c.Elements(0).Startpoint, c.Elements(c.ElementCount - 1).Endpoint}).ToList()
    End Function

    Private Shared Sub Laser(ByVal Alternating As Boolean)
        Dim L, R, T, B As Integer
        If Alternating Then
            ConvertToLaserS(False, 10, 10, {5, 0, 0, 0, 0, 0, 0, 0}, 1, 0.2, 9, True, L, R, T, B)
        Else
            ConvertToLaser(False, 10, 10, {5, 0, 0, 0, 0, 0, 0, 0}, 1, 0.2, 9, True, L, R, T, B)
        End If
    End Sub
#End Region

    <Fact>
    Public Sub FiltersMakeGreyscaleAndThreshold()
        TestSupport.Init()
        Dim Pic As New Bitmap(2, 1)
        Pic.SetPixel(0, 0, Color.FromArgb(200, 50, 50)) ' brightness 60 + 29.5 + 5.5 = 95
        Pic.SetPixel(1, 0, Color.FromArgb(20, 220, 20)) ' brightness 6 + 129.8 + 2.2 = 138
        Dim Panel As Global.CAMView.Filters = OpenPanel(Pic, "FilterToolStripMenuItem_Click", "Filters")

        Panel.cmbFilter.SelectedIndex = 0
        Handler(Panel, "cmdPreview_Click")
        Assert.Equal(Color.FromArgb(95, 95, 95).ToArgb, PBPicture.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.FromArgb(138, 138, 138).ToArgb, PBPicture.GetPixel(1, 0).ToArgb)

        Panel.cmbFilter.SelectedIndex = 1
        Panel.nudThreshold.Value = 100
        Handler(Panel, "cmdOk_Click")
        Assert.Equal(Color.Black.ToArgb, Oripic.GetPixel(0, 0).ToArgb)
        Assert.Equal(Color.White.ToArgb, Oripic.GetPixel(1, 0).ToArgb)
        Assert.Equal(Color.White.ToArgb, PBPicture.GetPixel(1, 0).ToArgb)
    End Sub

    <Fact>
    Public Sub SplitBackSavesThePiecesBesideTheImage()
        TestSupport.Init()
        Dim Folder As String = TestSupport.NewFolder()
        Dim Pic As New Bitmap(5, 3)
        For x As Integer = 0 To 4
            For y As Integer = 0 To 2
                Pic.SetPixel(x, y, Color.FromArgb(x * 40, y * 80, 0))
            Next
        Next
        Vars.Filename = Path.Combine(Folder, "pic.png")
        Dim Panel As Global.CAMView.SplitBack = OpenPanel(Pic, "BildZerteilenToolStripMenuItem_Click", "SplitBack")
        Panel.nudColumns.Value = 2
        Panel.nudRows.Value = 2
        Handler(Panel, "cmdOk_Click")

        ' Columns 2 + 3 pixels, rows 1 + 2 pixels; the last column and row take the rest.
        Dim Sizes As New Dictionary(Of String, Size) From {{"pic_1_1.png", New Size(2, 1)}, {"pic_1_2.png", New Size(3, 1)}, {"pic_2_1.png", New Size(2, 2)}, {"pic_2_2.png", New Size(3, 2)}}
        Assert.Equal(Sizes.Keys.OrderBy(Function(k) k), Directory.GetFiles(Folder, "pic_*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(k) k))
        For Each Piece In Sizes
            Using Saved As New Bitmap(Path.Combine(Folder, Piece.Key))
                Assert.Equal(Piece.Value, Saved.Size)
            End Using
        Next
        Using Saved As New Bitmap(Path.Combine(Folder, "pic_2_2.png"))
            Assert.Equal(Pic.GetPixel(2, 1).ToArgb, Saved.GetPixel(0, 0).ToArgb)
            Assert.Equal(Pic.GetPixel(4, 2).ToArgb, Saved.GetPixel(2, 1).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub LaserStrokesRunOneWayOrAlternating()
        TestSupport.Init()
        ' Raster 10 on 30 x 20: two rows of three cells, the middle column white.
        PBPicture = Picture(30, 20, Enumerable.Range(10, 10).ToArray())
        InitOripic()

        Laser(False)
        Dim O = Strokes()
        Assert.Equal(4, O.Count)
        Assert.All(O, Sub(s) Assert.True(s(0).X < s(1).X))
        Assert.Equal({0.0F, 20.0F, 0.0F, 20.0F}, O.Select(Function(s) s(0).X))
        Assert.Equal({5.0F, 5.0F, 15.0F, 15.0F}, O.Select(Function(s) s(0).Y))

        LaserContours.Clear()
        Laser(True)
        Dim Alt = Strokes()
        Assert.Equal(4, Alt.Count)
        ' Row 0 runs left to right, row 1 right to left.
        Assert.Equal({0.0F, 20.0F, 30.0F, 10.0F}, Alt.Select(Function(p) p(0).X))
        Assert.Equal({10.0F, 30.0F, 20.0F, 0.0F}, Alt.Select(Function(p) p(1).X))
        Assert.Equal({5.0F, 5.0F, 15.0F, 15.0F}, Alt.Select(Function(p) p(1).Y))
    End Sub

    <Fact>
    Public Sub CutToSizeCutsThePictureToTheClickedRectangle()
        TestSupport.Init()
        Dim Pic As New Bitmap(40, 30)
        For x As Integer = 0 To 39
            For y As Integer = 0 To 29
                Pic.SetPixel(x, y, Color.FromArgb(x * 6, y * 8, 100))
            Next
        Next
        Cutout_Type = 0
        Dim Panel As Global.CAMView.CutToSize_Properties = OpenPanel(Pic, "HintergrundZuschneidenToolStripMenuItem_Click", "CutToSize_Properties")
        ' the crop button of the background toolbar shows the same panel
        TestSupport.MainForm.ToolStripMenuItem54.PerformClick()
        Assert.True(Panel.Visible)
        Assert.Equal(1, Cutout_Type) ' Rechteck, set when the panel's list is bound
        Assert.Equal(DrawStateEnum.CutToSize, DrawState)
        Panel.txtVal1.Text = "10"
        Handler(Panel, "txtVal1_Validating1", Panel.txtVal1, New ComponentModel.CancelEventArgs())
        Panel.TxtVal2.Text = "6"
        Handler(Panel, "TxtVal2_Validating1", Panel.TxtVal2, New ComponentModel.CancelEventArgs())

        CutToSize_Properties_ClickPosition_Left(20, 15)
        Handler(Panel, "cmdOk_Click")

        Assert.Equal(New Size(10, 6), PBPicture.Size)
        Assert.Equal(New Size(10, 6), Oripic.Size)
        Assert.Equal(Pic.GetPixel(15, 12).ToArgb, PBPicture.GetPixel(0, 0).ToArgb)
        Assert.Equal(Pic.GetPixel(24, 17).ToArgb, PBPicture.GetPixel(9, 5).ToArgb)
        Assert.Equal(DrawStateEnum.NoAction, DrawState)
    End Sub

    <Fact>
    Public Sub CutoutKeepsTheClickedRectangleFreeOfStrokes()
        TestSupport.Init()
        Dim Panel As Global.CAMView.Cutout_Properties = OpenPanel(Picture(30, 20), "CutoutsToolStripMenuItem_Click", "Cutout_Properties")
        Panel.cmbForm.SelectedIndex = 0 ' Rechteck
        Panel.txtVal1.Text = "10"
        Handler(Panel, "txtVal1_Validating", Panel.txtVal1, New ComponentModel.CancelEventArgs())
        Panel.TxtVal2.Text = "10"
        Handler(Panel, "TxtVal2_Validating", Panel.TxtVal2, New ComponentModel.CancelEventArgs())

        Cutout_Properties_ClickPosition_Left(15, 5)
        Handler(Panel, "cmdOk_Click")
        Assert.Equal(1, CutoutContour.ContoursCount)
        Assert.Equal(New PointF(10, 0), CutoutContour.Contours(0).Elements(0).Startpoint)
        Assert.Equal(New PointF(20, 10), CutoutContour.Contours(0).Elements(0).Endpoint)

        ' Row 0 loses its middle cell to the cutout; row 1 stays one stroke.
        Laser(False)
        Dim O = Strokes()
        Assert.Equal({0.0F, 20.0F, 0.0F}, O.Select(Function(s) s(0).X))
        Assert.Equal({10.0F, 30.0F, 30.0F}, O.Select(Function(s) s(1).X))
    End Sub

    <Fact>
    Public Sub PunchesSkipOnlyTheCutout()
        TestSupport.Init()
        ' Raster 10 on 40 x 20: punches at x 2.5, 12.5, 22.5, 32.5 (row 0) and 7.5, 17.5, 27.5 (row 1)
        PBPicture = Picture(40, 20)
        InitOripic()
        CutoutContour.Contours(CutoutContour.addContour()).addLine(New PointF(20, 0), New PointF(40, 20))
        Stanzbild(False, 10, 10, {5, 0, 0, 0, 0, 0, 0, 0}, 0)
        Assert.Equal({2.5F, 7.5F, 12.5F, 17.5F}, PunchContours.Contours.Select(Function(c) c.Elements(0).Centerpoint.X).OrderBy(Function(x) x))
    End Sub
End Class
