Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32
Imports CAMView.Licence
Imports CAMView.Vars

''' <summary>
''' Datei > Öffnen: each format read through ReadGeoFile with its filter key, then the rules the
''' readers rest on.
''' </summary>
Public Class ImportTests

    Private Function WriteFile(ByVal Name As String, ByVal ParamArray Lines() As String) As String
        Dim FileName As String = Path.Combine(TestSupport.NewFolder(), Name)
        File.WriteAllLines(FileName, Lines)
        Return FileName
    End Function

    ''' <summary>
    ''' Read grants the licence at index Lic unless Lic is negative, writes the lines to a new file
    ''' and hands it to ReadGeoFile, where the filter key picks the reader. A negative Lic lets a
    ''' test read with no licence granted beyond what it set itself.
    ''' </summary>
    Private Function Read(ByVal Key As String, ByVal Lic As Integer, ByVal Name As String, ByVal ParamArray Lines() As String) As String
        If Lic >= 0 Then Licences(Lic) = True
        Dim FileName As String = WriteFile(Name, Lines)
        Global.CAMView.Utils.ReadGeoFile(FileName, Key)
        Return FileName
    End Function

    ''' <summary>All elements of one type in all contours, in file order.</summary>
    Private Function Elements(ByVal Contours As Global.CAMView.theContours, ByVal Type As Global.CAMView.ElementType) As List(Of Global.CAMView.aElement)
        ' Elements come out contour by contour, and within each contour in element order. Lists
        ' such as Lines(1) or Arcs.Last therefore follow the order of the file.
        Return Contours.Contours.SelectMany(Function(c) c.Elements).Where(Function(e) e.Type = Type).ToList()
    End Function

    ''' <summary>
    ''' The 0.01 tolerance on each axis absorbs Single rounding, for example 1000 / 100 read back as
    ''' 9.9999.
    ''' </summary>
    Private Sub AssertPt(ByVal X As Single, ByVal Y As Single, ByVal Actual As PointF)
        Assert.True(Math.Abs(Actual.X - X) < 0.01 AndAlso Math.Abs(Actual.Y - Y) < 0.01, $"expected ({X}, {Y}), got ({Actual.X}, {Actual.Y})")
    End Sub

    Private Sub AssertLine(ByVal e As Global.CAMView.aElement, ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single)
        ' The type is checked first, so an arc where a line is expected fails as a wrong type and
        ' not as a wrong point.
        Assert.Equal(Global.CAMView.ElementType.Line, e.Type)
        AssertPt(X1, Y1, e.Startpoint)
        AssertPt(X2, Y2, e.Endpoint)
    End Sub

    ' ---- one test per format ----

    <Fact>
    Public Sub Pic2PlateRoundTrip()
        ' Each test starts with TestSupport.Init because the readers write into shared collections
        ' from Vars, such as AllContours, CNFileContours, IniFileContours and GravContours, and
        ' into Licences.
        TestSupport.Init()
        Licences(LicenceType.CAMVIEW_Import_P2P) = True
        ' the background picture goes into the package with the contours
        Dim Picture As String = Path.Combine(TestSupport.NewFolder(), "plate.png")
        Using Pic As New Bitmap(30, 20)
            Pic.Save(Picture, Imaging.ImageFormat.Png)
        End Using
        ' The PNG is loaded through the picture key first, so SaveAsP2P has a 30×20 background to
        ' pack next to the single line.
        Global.CAMView.Utils.ReadGeoFile(Picture, "bilddateien")
        AllContours.Contours(AllContours.addContour(Color.Black)).addLine(New PointF(0, 0), New PointF(10, 5))
        Dim FileName As String = Path.Combine(TestSupport.NewFolder(), "part.p2p")
        Global.CAMView.Utils.SaveAsP2P(FileName)
        ' Clearing the contours and shrinking PBPicture to 1×1 before reading means the contour
        ' count of 1, the line and the 30×20 size can only have come from the package.
        AllContours.Clear()
        PBPicture = New Bitmap(1, 1)
        Global.CAMView.Utils.ReadGeoFile(FileName, "pic2plate")
        Assert.Equal(1, AllContours.ContoursCount)
        AssertLine(AllContours.Contours(0).Elements(0), 0, 0, 10, 5)
        Assert.Equal(New Size(30, 20), PBPicture.Size)
    End Sub

    ''' <summary>A package of the older layout: a curve (count at field 6) and a line as the last line.</summary>
    <Fact>
    Public Sub Pic2PlateReadsTheOlderLayout()
        TestSupport.Init()
        Licences(LicenceType.CAMVIEW_Import_P2P) = True
        ' Counting fields from zero, field 6 of the curve line is 3, and the six values after it
        ' are the three points (0,0), (10,5) and (20,0). The curve therefore ends at (20,0), where
        ' the last line "1;0;20;0;30;0" starts.
        Dim Cont As String = WriteFile("oldpart.cont", "#1", "999;0", "6;0;0;0;20;0;3;0;0;10;5;20;0", "1;0;20;0;30;0")
        Dim FileName As String = Path.Combine(TestSupport.NewFolder(), "oldpart.p2p")
        Global.CAMView.Zip.AddFileToZip(FileName, Cont, True)
        Global.CAMView.Utils.ReadGeoFile(FileName, "pic2plate")
        Dim Curve = AllContours.Contours(0).Elements(0)
        Assert.Equal(3, Curve.Curvepoints.Length)
        AssertPt(20, 0, Curve.Endpoint)
        AssertLine(AllContours.Contours(0).LastElement, 20, 0, 30, 0)
    End Sub

    <Fact>
    Public Sub PictureOpensAsBackground()
        TestSupport.Init()
        Dim FileName As String = Path.Combine(TestSupport.NewFolder(), "plate.png")
        Using Pic As New Bitmap(30, 20)
            ' A single red pixel at (5,5) shows that Oripic holds the picture's pixels and not
            ' only a bitmap of the right size.
            Pic.SetPixel(5, 5, Color.Red)
            Pic.Save(FileName, Imaging.ImageFormat.Png)
        End Using
        Global.CAMView.Utils.ReadGeoFile(FileName, "bilddateien")
        Assert.Equal(New Size(30, 20), PBPicture.Size)
        Assert.Equal(Color.Red.ToArgb, Oripic.GetPixel(5, 5).ToArgb)
        Assert.True(PBPictureVisible)
    End Sub

    <Fact>
    Public Sub ActIniReadsPartsIntoTheFileList()
        TestSupport.Init()
        ' Each geometry line after "*ge" becomes its own contour, which gives 3. The arc line "1 0
        ' 10 0 20 0 15 0 1" runs from (10,0) to (20,0) about (15,0). In the last line, start and
        ' end are both (30,0).
        Read("act-ini", LicenceType.CAMVIEW_Import_INI, "part.ini", "*id", "TEIL1", "*ge", "0 0 0 0 10 0", "1 0 10 0 20 0 15 0 1", "1 0 30 0 30 0 25 0 1", "/end")
        Assert.Equal("TEIL1", IniFileContours(0).Id)
        Assert.Equal(3, IniFileContours(0).ContoursCount)
        AssertLine(IniFileContours(0).Contours(0).Elements(0), 0, 0, 10, 0)
        Dim Arc = IniFileContours(0).Contours(1).Elements(0)
        Assert.Equal(Global.CAMView.ElementType.Arc, Arc.Type)
        AssertPt(15, 0, Arc.Centerpoint)
        ' start = end is a full circle
        Assert.Equal(360, Math.Abs(IniFileContours(0).Contours(2).Elements(0).Arcang), 1)
    End Sub

    <Fact>
    Public Sub TrumpfLstReadsTheSheetAndEachDetail()
        TestSupport.Init()
        ' The moves between "; Start Subpgm" and "; End Subpgm" become a second IniFileContours
        ' entry, so UBound is 1: the sheet sits at 0 and the detail at 1. Y is stored negated, so
        ' G01 X60 Y50 ends at (60,-50). In the detail, I5 is relative to the arc start (10,0),
        ' which puts the centre at (15,0).
        Read("trumpf", LicenceType.CAMVIEW_Import_TrumpfLST, "sheet.lst",
             "BEGIN_INFO", "C", "ZA,DA,1", "DA,'L20',1,'Sin 840D'", "ENDE_INFO",
             "BEGIN_PROGRAMM", "C", "ZA,MM,5", "MM,AT,1,  10,1,1,,'Programmnummer' ,,'',T", "C",
             "G00 X50 Y50", "G01 X60 Y50",
             "; Start Subpgm", "G00 X0 Y0", "M20", "G01 X10 Y0", "G02 X20 Y0 I5 J0", "M21", "; End Subpgm",
             ";Footer End Programm")
        Assert.Equal(1, UBound(IniFileContours))
        Assert.Equal(2, IniFileContours(0).ContoursCount)
        AssertLine(IniFileContours(0).Contours(0).Elements(0), 50, -50, 60, -50)
        Assert.Equal(1, IniFileContours(1).ContoursCount)
        Dim Detail = IniFileContours(1).Contours(0)
        Assert.Equal(2, Detail.ElementCount)
        AssertLine(Detail.Elements(0), 0, 0, 10, 0)
        Assert.Equal(Global.CAMView.ElementType.Arc, Detail.Elements(1).Type)
        AssertPt(15, 0, Detail.Elements(1).Centerpoint)
        AssertPt(20, 0, Detail.Elements(1).Endpoint)
    End Sub

    <Fact>
    Public Sub EsabDinReadsRapidsCutsAndArcs()
        TestSupport.Init()
        ' G00 X5 from the origin becomes a NoTool contour from (0,0) to (5,0); the G01 and both
        ' arcs form the second contour. G03 X20 I5 from (10,0) has its centre at (15,0). The
        ' following G02 starts and ends at (20,0), and I5 puts its centre at (25,0).
        Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "part.mpg", "%", "N10 G90", "N20 G00 X5 Y0", "N30 G01 X10 Y0 (cut)", "N40 G03 X20 Y0 I5 J0", "N50 G02 X20 Y0 I5 J0", "N60 M30")
        Assert.Equal(2, CNFileContours.ContoursCount)
        Assert.Equal(Global.CAMView.ToolsType.NoTool, CNFileContours.Contours(0).ToolType)
        AssertLine(CNFileContours.Contours(0).Elements(0), 0, 0, 5, 0)
        Dim Cut = CNFileContours.Contours(1)
        Assert.Equal(3, Cut.ElementCount)
        AssertLine(Cut.Elements(0), 5, 0, 10, 0)
        AssertPt(15, 0, Cut.Elements(1).Centerpoint)
        AssertPt(20, 0, Cut.Elements(1).Endpoint)
        ' the last line is read too: start = end is a full circle about (25, 0)
        AssertPt(25, 0, Cut.Elements(2).Centerpoint)
    End Sub

    <Fact>
    Public Sub MicrostepDinReadsCutsAndArcs()
        TestSupport.Init()
        ' Here I15 is an absolute centre X: the arc from (10,0) to (20,0) is centred at (15,0).
        ' Lines.Last is used because the G00 rapid may also be stored as a line before the cut.
        Read("microstep-din", LicenceType.CAMVIEW_Import_MicrostepDIN, "part.cnc", "G90", "G00 X0 Y0", "M03", "G01 X10 Y0", "G02 X20 Y0 I15 J0")
        Dim Lines = Elements(CNFileContours, Global.CAMView.ElementType.Line)
        AssertLine(Lines.Last, 0, 0, 10, 0)
        Dim Arcs = Elements(CNFileContours, Global.CAMView.ElementType.Arc)
        Assert.Equal(1, Arcs.Count)
        AssertPt(15, 0, Arcs(0).Centerpoint)
        AssertPt(20, 0, Arcs(0).Endpoint)
    End Sub

    <Fact>
    Public Sub MesserDinReadsCutsAndArcs()
        TestSupport.Init()
        ' M07 to M08 brackets the cut, which the reader keeps as the only contour of tool Cut2. I5
        ' here is relative to the start (10,0), which gives the centre (15,0).
        Read("messer-din", LicenceType.CAMVIEW_Import_MesserDin, "part.din", "G90", "G00 X0 Y0", "M07", "G01 X10 Y0", "G02 X20 Y0 I5 J0", "M08")
        Dim Cut = CNFileContours.Contours.Single(Function(c) c.ToolType = Global.CAMView.ToolsType.Cut2)
        AssertLine(Cut.Elements.First(Function(e) e.Type = Global.CAMView.ElementType.Line), 0, 0, 10, 0)
        Dim Arc = Cut.Elements.First(Function(e) e.Type = Global.CAMView.ElementType.Arc)
        AssertPt(15, 0, Arc.Centerpoint)
        AssertPt(20, 0, Arc.Endpoint)
    End Sub

    <Fact>
    Public Sub MorbidelliReadsEngravings()
        TestSupport.Init()
        ' XGIN to XGOUT brackets an engraving, which lands in GravContours and not in
        ' CNFileContours. Coordinates use the "X=" form, and I=15 is an absolute centre X.
        Read("morbidelli", -1, "part.xxl", "G0 X=0 Y=0", "XGIN", "G1 X=10 Y=0", "G2 X=20 Y=0 I=15 J=0", "XGOUT")
        Assert.Equal(1, GravContours.ContoursCount)
        AssertLine(GravContours.Contours(0).Elements(0), 0, 0, 10, 0)
        AssertPt(15, 0, GravContours.Contours(0).Elements(1).Centerpoint)
    End Sub

    <Fact>
    Public Sub KimlaReadsIntoTheFileListAndClearsTheOldImport()
        TestSupport.Init()
        ' The empty contour placed in CNFileContours beforehand is gone after the read, which
        ' shows that the Kimla reader clears the earlier CN import. Its part goes to
        ' IniFileContours(0).
        CNFileContours.addContour(Color.Black)
        Read("kimla", LicenceType.CAMVIEW_Import_Kimla, "part.nc", {"G0 X0 Y0", "G1 X10 Y0", "G2 X20 Y0 I15 J0"}.Concat(ArcsByR).Concat({"G1 Y45"}).ToArray)
        Assert.Equal(0, CNFileContours.ContoursCount)
        Dim Part = IniFileContours(0).Contours(0)
        AssertLine(Part.Elements(0), 0, 0, 10, 0)
        AssertPt(15, 0, Part.Elements(1).Centerpoint)
        AssertPt(20, 0, Part.Elements(1).Endpoint)
        ' Skip(3) passes the first line, the first arc and the "G1 X130 Y30" line, which leaves
        ' the three R arcs and then the final line.
        AssertArcsByR(Part.Elements.Skip(3).ToList)
        AssertLine(Part.Elements.Last, 160, 40, 160, 45)
    End Sub

    ''' <summary>From (130,30): G3 and G2 with R10 the short way, G2 with R-10 the long way.</summary>
    Private ReadOnly ArcsByR() As String = {"G1 X130 Y30", "G3 X140 Y40 R10", "G2 X150 Y50 R10", "G2 X160 Y40 R-10"}

    ''' <summary>
    ''' Worked through: from (130,30), G3 to (140,40) R10 centred at (130,40) turns from −90° to 0°,
    ''' which is +90. G2 to (150,50) centred at (150,40) turns from 180° to 90°, which is −90. G2 to
    ''' (160,40) with R−10 centred at (160,50) turns clockwise from 180° round to −90°, which is
    ''' −270. Precision 1 rounds to one decimal.
    ''' </summary>
    Private Sub AssertArcsByR(ByVal Arcs As List(Of Global.CAMView.aElement))
        AssertPt(130, 40, Arcs(0).Centerpoint)
        Assert.Equal(90, Arcs(0).Arcang, 1)
        AssertPt(150, 40, Arcs(1).Centerpoint)
        Assert.Equal(-90, Arcs(1).Arcang, 1)
        AssertPt(160, 50, Arcs(2).Centerpoint)
        Assert.Equal(-270, Arcs(2).Arcang, 1)
    End Sub

    <Fact>
    Public Sub MulticamReadsEngravingsAndClearsTheOldImport()
        TestSupport.Init()
        CNFileContours.addContour(Color.Black)
        ' The Multicam key sends the same moves to GravContours as one engraving contour. Like
        ' Kimla, it empties CNFileContours.
        Read("multicam", LicenceType.CAMVIEW_Import_Multicam, "part.cnc", {"G0 X0 Y0", "G1 X10 Y0", "G2 X20 Y0 I15 J0"}.Concat(ArcsByR).Concat({"G1 Y45"}).ToArray)
        Assert.Equal(0, CNFileContours.ContoursCount)
        Assert.Equal(1, GravContours.ContoursCount)
        AssertLine(GravContours.Contours(0).Elements(0), 0, 0, 10, 0)
        AssertPt(15, 0, GravContours.Contours(0).Elements(1).Centerpoint)
        AssertArcsByR(GravContours.Contours(0).Elements.Skip(3).ToList)
        ' a move without X keeps the last X
        AssertLine(GravContours.Contours(0).Elements.Last, 160, 40, 160, 45)
    End Sub

    ''' <summary>Essi 1-5 and 9 count in 1/10 mm, Essi 6-8 in 1/100 mm.</summary>
    <Theory>
    <InlineData(1, 88, 10)>
    <InlineData(2, 89, 10)>
    <InlineData(3, 90, 10)>
    <InlineData(4, 91, 10)>
    <InlineData(5, 92, 10)>
    <InlineData(6, 93, 100)>
    <InlineData(7, 97, 100)>
    <InlineData(8, 98, 100)>
    <InlineData(9, 125, 10)>
    Public Sub EsabEssiReadsCutsAndArcs(ByVal Nr As Integer, ByVal Lic As Integer, ByVal Divider As Single)
        TestSupport.Init()
        ' With 81 set, both values are positions. The line ends at 1000, and the arc starting
        ' there ends at 2000 with the centre offset +500, at 1500. Divided out, Essi 1 gives 100,
        ' 200 and 150 mm, while Essi 6 gives 10, 20 and 15 mm.
        Read("esabessi_" & Nr, Lic, "part.esi", "81", "7", "+1000+0", "+2000+0+500+0-")
        Dim Lines = Elements(CNFileContours, Global.CAMView.ElementType.Line)
        AssertLine(Lines.Last, 0, 0, 1000 / Divider, 0)
        ' Essi 6-9 may split the arc where they insert height-control commands
        Dim Arcs = Elements(CNFileContours, Global.CAMView.ElementType.Arc)
        AssertPt(1000 / Divider, 0, Arcs.First.Startpoint)
        AssertPt(2000 / Divider, 0, Arcs.Last.Endpoint)
        ' The centre of each piece is checked, because a split arc must keep its centre.
        For Each Arc In Arcs
            AssertPt(1500 / Divider, 0, Arc.Centerpoint)
        Next
    End Sub

    ''' <summary>
    ''' After code 85, X and Y and the arc centre offsets count in inches: "+10" is 254 tenths of a
    ''' millimetre.
    ''' </summary>
    <Theory>
    <InlineData(1, 88, 10)>
    <InlineData(2, 89, 10)>
    <InlineData(3, 90, 10)>
    <InlineData(4, 91, 10)>
    <InlineData(5, 92, 10)>
    <InlineData(6, 93, 100)>
    <InlineData(7, 97, 100)>
    <InlineData(8, 98, 100)>
    <InlineData(9, 125, 10)>
    Public Sub EsabEssiReadsInchCoordinates(ByVal Nr As Integer, ByVal Lic As Integer, ByVal Divider As Single)
        TestSupport.Init()
        ' Worked through: after 85, "+10" gives X 254 tenths. The arc "+30+0+10+10-" starts there,
        ' and its offset of 10 in each axis adds 254 to each, which gives a centre of (508, 254).
        ' Y is stored negated, so the centre is (508,−254), then divided by Divider.
        Read("esabessi_" & Nr, Lic, "part.esi", "81", "85", "7", "+10+0", "+30+0+10+10-")
        AssertPt(254 / Divider, 0, Elements(CNFileContours, Global.CAMView.ElementType.Line).Last.Endpoint)
        AssertPt(508 / Divider, -254 / Divider, Elements(CNFileContours, Global.CAMView.ElementType.Arc).Last.Centerpoint)
    End Sub

    ''' <summary>
    ''' Without saved settings each file starts in the reader's default mode (absolute; reader 9
    ''' relative), whatever code 81 or 82 the file before chose: the last move is 20 long when
    ''' absolute, 30 when relative.
    ''' </summary>
    <Theory>
    <InlineData(1, 88, 10, "82", 20)>
    <InlineData(2, 89, 10, "82", 20)>
    <InlineData(3, 90, 10, "82", 20)>
    <InlineData(4, 91, 10, "82", 20)>
    <InlineData(5, 92, 10, "82", 20)>
    <InlineData(6, 93, 100, "82", 20)>
    <InlineData(7, 97, 100, "82", 20)>
    <InlineData(8, 98, 100, "82", 20)>
    <InlineData(9, 125, 10, "81", 30)>
    Public Sub EsabEssiStartsEachFileInItsDefaultMode(ByVal Nr As Integer, ByVal Lic As Integer, ByVal Divider As Single, ByVal Code As String, ByVal Length As Single)
        TestSupport.Init()
        ' Removing the reader's registry key, without an error if it is missing, takes away saved
        ' settings, so only the default mode and the file's own codes can apply.
        Registry.CurrentUser.DeleteSubKeyTree(RegFolder & "\ESAB_ESSI" & Nr, False)
        Read("esabessi_" & Nr, Lic, "first.esi", Code, "7", "+10+0")
        ' The second file sets no mode. Absolute, "+10" then "+30" is a move of 20; relative,
        ' "+30" adds to 10 and gives a move of 30. Divided out, 20 becomes 2 mm for Essi 1 and 0.2
        ' mm for Essi 6.
        Read("esabessi_" & Nr, Lic, "second.esi", "7", "+10+0", "+30+0")
        Dim Last = Elements(CNFileContours, Global.CAMView.ElementType.Line).Last
        Assert.Equal(Length / Divider, Last.Endpoint.X - Last.Startpoint.X, 2)
    End Sub

    ' ---- the rules ----

    <Fact>
    Public Sub IncrementalAddsToTheLastPointAndKeepsMissingAxes()
        TestSupport.Init()
        ' In G91, "G01 Y5" keeps X at 10 and adds 5 to Y, which is stored negated as −5. "G01
        ' X-10" then returns X to 0 and keeps Y at −5.
        Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "inc.mpg", "G91", "G01 X10 Y0", "G01 Y5", "G01 X-10")
        Dim Lines = Elements(CNFileContours, Global.CAMView.ElementType.Line)
        AssertLine(Lines(1), 10, 0, 10, -5)
        AssertLine(Lines(2), 10, -5, 0, -5)

        TestSupport.Init()
        Read("microstep-din", LicenceType.CAMVIEW_Import_MicrostepDIN, "inc.cnc", "G91", "M03", "G01 X10 Y0", "G01 Y5", "G01 X-10")
        Lines = Elements(CNFileContours, Global.CAMView.ElementType.Line)
        AssertLine(Lines(1), 10, 0, 10, -5)
        AssertLine(Lines(2), 10, -5, 0, -5)

        TestSupport.Init()
        ' "Y5" has no G word, so the earlier G01 still applies. Lines(0) is the first cut move
        ' from the G00 position (0,0).
        Read("messer-din", LicenceType.CAMVIEW_Import_MesserDin, "inc.din", "G90", "G00 X0 Y0", "G91", "M07", "G01 X10", "Y5", "G01 X-10 Y0", "M08")
        Lines = CNFileContours.Contours.Single(Function(c) c.ToolType = Global.CAMView.ToolsType.Cut2).Elements.Where(Function(e) e.Type = Global.CAMView.ElementType.Line).ToList()
        AssertLine(Lines(0), 0, 0, 10, 0)
        AssertLine(Lines(1), 10, 0, 10, -5)
        AssertLine(Lines(2), 10, -5, 0, -5)

        ' absolute: the same values are positions
        TestSupport.Init()
        Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "abs.mpg", "G90", "G01 X10 Y0", "G01 Y5", "G01 X-10")
        ' Under G90 the final "X-10" is the position −10 and not a step back to 0.
        AssertLine(Elements(CNFileContours, Global.CAMView.ElementType.Line)(2), 10, -5, -10, -5)
    End Sub

    <Fact>
    Public Sub G02AndG03TurnOppositeWays()
        TestSupport.Init()
        Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "cw.mpg", "G01 X10 Y0", "G02 X20 Y0 I5 J0")
        Dim Cw = Elements(CNFileContours, Global.CAMView.ElementType.Arc).Single
        TestSupport.Init()
        Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "ccw.mpg", "G01 X10 Y0", "G03 X20 Y0 I5 J0")
        Dim Ccw = Elements(CNFileContours, Global.CAMView.ElementType.Arc).Single
        ' Both arcs run from (10,0) to (20,0) about (15,0), so only the direction differs, and it
        ' shows in the sign of Arcang.
        Assert.NotEqual(Math.Sign(Cw.Arcang), Math.Sign(Ccw.Arcang))
        Assert.Equal(5, Math.Abs(Cw.Radius), 2)
        Assert.Equal(5, Math.Abs(Ccw.Radius), 2)
    End Sub

    <Fact>
    Public Sub MesserFullCircles()
        ' a full circle is cut as two halves through the opposite point (tool T11 keeps them)
        TestSupport.Init()
        ' From (10,0), J5 gives the centre (10,5), which is stored with Y negated as (10,−5). The
        ' opposite point is therefore (10,−10), and the second half returns to (10,0).
        Read("messer-din", LicenceType.CAMVIEW_Import_MesserDin, "circle.din", "G90", "G00 X10 Y0", "T11", "M07", "G02 X10 Y0 I0 J5", "M08")
        Dim Arcs = Elements(CNFileContours, Global.CAMView.ElementType.Arc)
        Assert.Equal(2, Arcs.Count)
        AssertPt(10, -5, Arcs(0).Centerpoint)
        AssertPt(10, -10, Arcs(0).Endpoint)
        AssertPt(10, 0, Arcs(1).Endpoint)

        ' with the default tool (Cut2) it becomes one circle of tool Cut3
        TestSupport.Init()
        Read("messer-din", LicenceType.CAMVIEW_Import_MesserDin, "circle.din", "G90", "G00 X10 Y0", "M07", "G02 X10 Y0 I0 J5", "M08")
        Dim Circle = CNFileContours.Contours.Single(Function(c) c.ToolType = Global.CAMView.ToolsType.Cut3).Elements.Single
        Assert.Equal(Global.CAMView.ElementType.Circle, Circle.Type)
        AssertPt(10, -5, Circle.Centerpoint)
        Assert.Equal(5, Math.Abs(Circle.Radius), 2)
    End Sub

    <Fact>
    Public Sub DecimalSeparatorIsReadInEitherForm()
        TestSupport.Init()
        ' The culture is saved and restored in Finally, so later tests do not run under de-DE.
        ' Both "10.5" and "12,25" must read the same under each culture.
        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            For Each Name As String In {"en-US", "de-DE"}
                Thread.CurrentThread.CurrentCulture = New CultureInfo(Name)
                Read("esab-din", LicenceType.CAMVIEW_Import_EsabDIN, "sep.mpg", "G01 X10.5 Y0", "G01 X12,25 Y0")
                Dim Lines = Elements(CNFileContours, Global.CAMView.ElementType.Line)
                ' The second pass reads into the same globals with no Init in between, and
                ' Lines(0) still starts at (0,0). This shows that a new read replaces the earlier
                ' import instead of adding to it.
                AssertLine(Lines(0), 0, 0, 10.5, 0)
                AssertLine(Lines(1), 10.5, 0, 12.25, 0)
            Next
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    <Fact>
    Public Sub MesserPanelSettingIsWhatTheReaderUses()
        TestSupport.Init()
        Dim Panel As New Global.CAMView.ImportSettings_Messer
        ' SaveSettings is not public, so it is reached by reflection. Init("1") ties the panel to
        ' the settings that Finally deletes under Messer_DIN1.
        Dim Save As MethodInfo = GetType(Global.CAMView.ImportSettings_Messer).GetMethod("SaveSettings", BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            For Each Relative As Boolean In {False, True}
                ' The panel is set up again on each pass, so the second pass saves only its own
                ' checkbox state.
                Panel.Init("1")
                Panel.opt_Relative.Checked = Relative
                Save.Invoke(Panel, {-1})
                Read("messer-din", LicenceType.CAMVIEW_Import_MesserDin, "set.din", "M07", "G01 X10 Y0", "G01 X10 Y0", "M08")
                Dim Second = Elements(CNFileContours, Global.CAMView.ElementType.Line).Last
                ' absolute: a second X10 stays put; relative: it moves 10 further
                Assert.Equal(If(Relative, 10, 0), Second.Endpoint.X - Second.Startpoint.X, 2)
            Next
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(RegFolder & "\Messer_DIN1", False)
        End Try
    End Sub

    <Theory>
    <InlineData("esab-din")>
    <InlineData("microstep-din")>
    <InlineData("messer-din")>
    <InlineData("kimla")>
    <InlineData("multicam")>
    <InlineData("esabessi_1")>
    Public Sub ReaderRefusesWithoutItsLicence(ByVal Key As String)
        TestSupport.Init()
        CNFileContours.addContour(Color.Black)
        ' The file mixes DIN words and Essi lines, so whichever reader runs would find something
        ' it could read.
        Dim FileName As String = WriteFile("part.txt", "G01 X10 Y0", "7", "+1000+0", "8")
        TestSupport.DismissDialogs(Sub() Global.CAMView.Utils.ReadGeoFile(FileName, Key))
        ' The empty contour added before the read is still there and still empty, which shows the
        ' refused reader neither cleared nor filled CNFileContours.
        Assert.Equal(1, CNFileContours.ContoursCount)
        Assert.Equal(0, CNFileContours.Contours(0).ElementCount)
    End Sub

    <Fact>
    Public Sub EssiEightNeedsItsOwnLicence()
        TestSupport.Init()
        ' Only the Essi 7 licence is granted, and Read is passed −1 so it adds nothing. Reader 8
        ' must still refuse.
        Licences(LicenceType.CAMVIEW_Import_EsabEssi_7) = True
        CNFileContours.addContour(Color.Black)
        Read("esabessi_8", -1, "part.esi", "7", "+1000+0", "8")
        Assert.Equal(1, CNFileContours.ContoursCount)
        Assert.Equal(0, CNFileContours.Contours(0).ElementCount)
    End Sub
End Class
