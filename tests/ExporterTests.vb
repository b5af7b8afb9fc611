Imports System.Reflection

''' <summary>
''' Each exporter writes a drawing of a line and an arc (first contour) and a circle (second
''' contour) next to the drawing's file, plate.*, with the licence set by the test: in BlindMode,
''' or through the menu and its save dialog.
''' </summary>
Public Class ExporterTests
    ''' <summary>
    ''' Output folder of the last Setup call. Setupname and Din build the output path from it, so
    ''' Setup must run before either of them.
    ''' </summary>
    Private Folder As String

    ''' <summary>
    ''' Line (10,20)-(50,20) and arc about (50,40), radius 20, from (50,20) to (70,40), both at depth
    ''' 2; circle about (100,100), radius 10, starting at (90,100), depth 3. Machine origin 0,0, axes
    ''' positive. Returns the output path without extension.
    ''' </summary>
    Private Function Setup(ByVal ParamArray LicenceNr() As Integer) As String
        TestSupport.Init()
        ' Each number passed sets that licence. A call with none, as in Rule_NoLicenceNoFile, sets
        ' no licence here.
        For Each n As Integer In LicenceNr
            Licences(n) = True
        Next
        X_Axis_Direction = 1
        Y_Axis_Direction = 1
        MachineOrigin = New PointF(0, 0)
        Dim c1 As aContour = AllContours.Contours(AllContours.addContour())
        c1.addLine(New PointF(10, 20), New PointF(50, 20), False, 2)
        ' A start angle of 270 and a sweep of 90 about (50,40) with radius 20 put the arc's start
        ' at (50,20), where the line ends, and its end at (70,40).
        c1.addArc(New PointF(50, 40), 20, 270, 90, False, 2)
        Dim c2 As aContour = AllContours.Contours(AllContours.addContour())
        ' The circle's start (90,100) is its 180° point, and the exporters' circle moves end there
        ' too.
        c2.addCircle(New PointF(100, 100), 10, False, 3)
        Folder = TestSupport.NewFolder()
        ' The exporters write beside this file under its base name, so each output is Folder\plate
        ' plus the exporter's extension. Setup returns the same path.
        OriFilename = Path.Combine(Folder, "plate.dxf")
        Return Path.Combine(Folder, "plate")
    End Function

    ''' <summary>
    ''' The batch values the exporters read: 1 tool, 2 spindle, 3/4 origin, 7 feed, 9 plate Z,
    ''' 10 tool angle 90° (depth factor 2), 12 rapid height, 17 write Z, 18 scale, 23 depth,
    ''' 24/25 no split.
    ''' </summary>
    Private Function Values(Optional ByVal Scale As String = "1") As String()
        ' Indices 0 to 50 give 51 entries. Each is first set to an empty string, so the entries
        ' not set below are empty strings rather than Nothing.
        Dim v(50) As String
        For i As Integer = 0 To 50
            v(i) = ""
        Next
        v(1) = "105" : v(2) = "12000" : v(3) = "0" : v(4) = "0" : v(5) = "0" : v(6) = "0"
        v(7) = "5" : v(8) = "5" : v(9) = "19" : v(10) = "90" : v(12) = "20" : v(17) = "True"
        ' Only the scale entry varies between calls: Rule_BatchScaleIsApplied passes "2" through
        ' Din.
        v(18) = Scale : v(20) = "0" : v(21) = "0" : v(23) = "1" : v(24) = "False" : v(25) = "50000"
        Return v
    End Function

    ''' <summary>
    ''' ZAxis is handed on to the exporter's Z_Axis, and Rule_ZDirection uses -1. The file read back
    ''' lies in Setup's folder, so Setup must have run first.
    ''' </summary>
    Private Function Din(Optional ByVal ZAxis As Integer = 1, Optional ByVal Scale As String = "1") As String()
        Dim Exp As New DinExport
        Exp.Z_Axis = ZAxis
        Exp.Batch(Values(Scale), True)
        Return File.ReadAllLines(Setupname() & ".din")
    End Function

    Private Function Setupname() As String
        Return Path.Combine(Folder, "plate")
    End Function

    <Fact>
    Public Sub DinExport_WritesMovesArcsAndDepths()
        Setup(101)
        Dim Lines() As String = Din()
        ' The rapid move reaches the first contour's start before the plunge expected next.
        Assert.Contains("G0 X10 Y20", Lines)
        ' The expected Z values fit depth / 2 / tan(angle / 2). With tool angle 90, depth 2 gives
        ' Z-1 and the circle's depth 3 gives Z-1.5.
        Assert.Contains("G1 Z-1", Lines)
        Assert.Contains("G1 X50 Y20 Z-1", Lines)
        Assert.Contains("G2 X70 Y40 Z-1 I50 J40", Lines)
        ' The circle comes out as a single G2 centred on (100,100) that ends on its own start
        ' (90,100).
        Assert.Contains("G2 X90 Y100 Z-1.5 I100 J100", Lines)
    End Sub

    ''' <summary>Fertigung > DxfExport, its save dialog answered with the name it offers.</summary>
    <Fact>
    Public Sub Dxf3D_FromTheMenuWritesDxfAndLeavesTheDrawing()
        Dim Name As String = Setup(100)
        TestSupport.DismissDialogs(Sub() TestSupport.MainForm.DxfExportToolStripMenuItem.PerformClick(), True)
        ' Joining with "|" puts each DXF group-code line next to its value line, so a vertex can
        ' be matched together with its layer and coordinates.
        Dim Text As String = String.Join("|", File.ReadAllLines(Name & ".dxf"))
        Assert.Contains("|ENTITIES|", Text)
        Assert.Contains("|POLYLINE|", Text)
        ' Group codes 8, 10 and 20 are layer, X and Y. The first vertex is the line's start
        ' (10,20) on layer 1, and the next is its end (50,20).
        Assert.Contains("|VERTEX|  8|1| 10|10| 20|20|", Text)
        Assert.Contains("|VERTEX|  8|1| 10|50| 20|20|", Text)
        Assert.EndsWith("|EOF", Text)
        ' After the export the first contour still holds two elements and the second is still an
        ' arc, so the drawing is left unconverted.
        Assert.Equal(ElementType.Arc, AllContours.Contours(0).Elements(1).Type)
        Assert.Equal(2, AllContours.Contours(0).ElementCount)
    End Sub

    ''' <summary>With a plate thickness of 2.5 saved, a comma culture writes the same DXF as a period culture.</summary>
    <Fact>
    Public Sub Dxf3D_WritesTheSameFileUnderACommaCulture()
        Dim Texts As New List(Of String)
        ' Kept so the Finally block can give the thread its culture back even when an assertion
        ' fails inside the loop.
        Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            For Each CultureName As String In {"en-US", "de-DE"}
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(CultureName)
                ' The value is stored with a period under both cultures. Matching files show the
                ' stored thickness is read the same way whichever culture is active.
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegFolder & "\DXF3D").SetValue("txtPlatteZ", "2.5")
                ' Setup runs anew on each pass, so each culture writes into its own new folder and
                ' both texts survive for the comparison.
                Dim Name As String = Setup(100)
                TestSupport.DismissDialogs(Sub() TestSupport.MainForm.DxfExportToolStripMenuItem.PerformClick(), True)
                Texts.Add(File.ReadAllText(Name & ".dxf"))
            Next
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            ' The False argument keeps DeleteSubKeyTree from throwing when the key is already
            ' gone.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegFolder & "\DXF3D", False)
        End Try
        Assert.Equal(Texts(0), Texts(1))
    End Sub

    <Fact>
    Public Sub Maka_WritesMovesArcsAndDepths()
        Dim Name As String = Setup(106)
        ' Adds a third contour that begins with a Bezier at (200,0), which the last assertion
        ' checks.
        AllContours.Contours(AllContours.addContour()).addBezier(New PointF(200, 0), New PointF(240, 0), New PointF(210, 20), New PointF(230, 20), False, 2)
        Dim Exp As New Maka
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".din")
        Assert.Contains("G0 X10 Y20", Lines)
        ' Unlike DinExport, the expected depths here are the element depths themselves: 2 gives
        ' Z-2 and the circle's 3 gives Z-3.
        Assert.Contains("G1 Z-2", Lines)
        Assert.Contains("G1 X50 Y20 Z-2", Lines)
        Assert.Contains("G2 X70 Y40 Z-2 I50 J40", Lines)
        Assert.Contains("G2 X90 Y100 Z-3 I100 J100", Lines)
        ' a contour that begins with a curve is reached by a rapid move and cut with the spindle on
        Assert.Equal("M03", Lines(Array.IndexOf(Lines, "G0 X200 Y0") + 1))
    End Sub

    <Fact>
    Public Sub Reichenbacher_WritesMovesArcsAndDepths()
        Dim Name As String = Setup(108)
        Dim Exp As New Reichenbacher
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".mpf")
        Assert.Contains("G40 G0 X10 Y20 Z10", Lines)
        Assert.Contains("G1 X50 Y20 Z-1", Lines)
        Assert.Contains("G2 X70 Y40 I50 J40 Z-1", Lines)
        Assert.Contains("G2 X90 Y100 I100 J100 Z-1.5", Lines)
        Assert.Equal("M30", Lines.Last())
    End Sub

    ''' <summary>A laser contour of one Bezier: its arcs are cut at the laser depth (0.2 in BlindMode).</summary>
    <Fact>
    Public Sub Reichenbacher_CutsLaserCurvesAtTheLaserDepth()
        Dim Name As String = Setup(108)
        ' Clearing the drawing leaves the laser contour as the only thing exported, so every
        ' matched move belongs to it.
        AllContours.Clear()
        LaserContours.Contours(LaserContours.addContour()).addBezier(New PointF(0, 0), New PointF(100, 0), New PointF(30, 50), New PointF(70, 50), False, 2)
        Dim Exp As New Reichenbacher
        Exp.Batch(Values(), True)
        ' The Like pattern keeps only G1, G2 and G3 lines that carry an X word.
        Dim Moves() As String = File.ReadAllLines(Name & ".mpf").Where(Function(l) l Like "G[123] X*").ToArray()
        Assert.NotEmpty(Moves)
        ' The Bezier was given depth 2, yet every move is expected at Z-0.2.
        Assert.All(Moves, Sub(l) Assert.EndsWith(" Z-0.2", l))
    End Sub

    <Fact>
    Public Sub RANC_3M_WritesMovesArcsAndCircles()
        Dim Name As String = Setup(109)
        Dim Exp As New RANC_3M
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".nc")
        Assert.Contains("G40 G0 X10 Y20 Z10", Lines)
        ' Only the prefixes are checked here, so the Z value itself is left open.
        Assert.Contains(Lines, Function(l) l.StartsWith("G1 X50 Y20 Z-"))
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 X70 Y40 I50 J40 Z-"))
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 X90 Y100 I100 J100 Z-"))
    End Sub

    <Fact>
    Public Sub NC_FRS_WritesMovesInHundredths()
        Dim Name As String = Setup(107)
        Dim Exp As New NC_FRS
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".frg")
        ' Coordinates are written in hundredths: X10 Y20 becomes X1000 Y2000. Depth 2 becomes Z200
        ' with no tool-angle factor, and P1 and P2 number the two contours.
        Assert.Contains(Lines, Function(l) l.StartsWith("G00 P1 FA1 G40 X1000 Y2000 Z200 "))
        Assert.Contains(Lines, Function(l) l.StartsWith("G01 P1 FA1 G40 X5000 Y2000 Z200 "))
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 P1 FA1 G40 X7000 Y4000 Z200 ") And l.Contains(" I5000 J4000 "))
        Assert.Contains(Lines, Function(l) l.StartsWith("G2 P2 FA1 G40 X9000 Y10000 Z300 ") And l.Contains(" I10000 J10000 "))
    End Sub

    <Fact>
    Public Sub SCM_Tria_WritesXilog()
        Dim Name As String = Setup(103)
        Dim Exp As New SCM_Tria
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".xxl")
        Assert.StartsWith("H DX", Lines(0))
        ' Xilog assignments use "=". The rapid move carries the positive depth Z=2 and tool 105
        ' from entry 1, and the doubled quotes write the name Gravur0 inside quotes.
        Assert.Contains("G0 X=10 Y=20 Z=2 T105 N""Gravur0""", Lines)
        Assert.Contains("G1 X=50 Y=20 Z=2", Lines)
        Assert.Contains("G2 X=70 Y=40 I=50 J=40 Z=2", Lines)
        Assert.Contains("G2 X=90 Y=100 I=100 J=100 Z=3", Lines)
    End Sub

    <Fact>
    Public Sub Morbidelli_WritesXilogUnderItsOwnLicence()
        Dim Name As String = Setup(102)
        Dim Exp As New Morbidelli
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        ' The same Xilog move as SCM_Tria is expected, here under licence 102 instead of 103.
        Assert.Contains("G1 X=50 Y=20 Z=2", File.ReadAllLines(Name & ".xxl"))
    End Sub

    <Fact>
    Public Sub CalberaCut_WritesDin()
        Dim Name As String = Setup(110)
        ' CalberaCut writes the CNC-file contours; plasma head 1 cuts them.
        For i As Integer = 0 To AllContours.ContoursCount - 1
            ' ToolType is set through index i, which takes each inserted copy to land at the same
            ' index it had in AllContours.
            CNFileContours.Insertcontour(AllContours.Contours(i))
            CNFileContours.Contours(i).ToolType = ToolsType.Cut2
        Next
        Dim v() As String = Values()
        v(27) = "1" : v(43) = "1"
        Dim Exp As New CalberaCut
        Exp.Z_Axis = 1
        Exp.Batch(v, True)
        Dim Lines() As String = File.ReadAllLines(Name & ".din")
        ' This format writes coordinates with three decimals.
        Assert.Contains("G01 X50.000 Y20.000", Lines)
        Assert.Contains(Lines, Function(l) l.StartsWith("G02 X70.000 Y40.000 I"))
        Assert.Contains(Lines, Function(l) l.StartsWith("G02 X90.000 Y100.000 I"))
    End Sub

    <Fact>
    Public Sub TrumpfT3030_WritesLst()
        Dim Name As String = Setup(111)
        Dim Exp As New PPC_General(New PPC_Draft)
        ' CreateNC_File is not public, so it is looked up by reflection with the NonPublic and
        ' Instance flags and invoked with the target path as its only argument.
        GetType(PPC_General).GetMethod("CreateNC_File", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Exp, New Object() {Name & ".lst"})
        Dim Text As String = File.ReadAllText(Name & ".lst")
        Assert.StartsWith("BD", Text)
        Assert.Contains("BEGIN_EINRICHTEPLAN_INFO", Text)
    End Sub

    ''' <summary>Two curves in a row become arcs in their places, so the path stays in one piece.</summary>
    <Fact>
    Public Sub TrumpfT3030_KeepsConvertedCurvesInPathOrder()
        TestSupport.Init()
        ' A standalone contour set, not AllContours: a line from 0 to 10, a Bezier from 10 to 20
        ' bowing up, a Bezier from 20 to 30 bowing down, and a line from 30 to 40.
        Dim c As New theContours(Color.Black, ContoursType.tmpContour, False)
        Dim Contour As aContour = c.Contours(c.addContour())
        Contour.addLine(New PointF(0, 0), New PointF(10, 0), False)
        Contour.addBezier(New PointF(10, 0), New PointF(20, 0), New PointF(12, 5), New PointF(18, 5), False)
        Contour.addBezier(New PointF(20, 0), New PointF(30, 0), New PointF(22, -5), New PointF(28, -5), False)
        Contour.addLine(New PointF(30, 0), New PointF(40, 0), False)
        ' Prepare_Contours_Array is also reached by reflection and works on the set passed in, so
        ' Contour is inspected afterwards.
        GetType(PPC_General).GetMethod("Prepare_Contours_Array", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New PPC_General(New PPC_Draft), New Object() {c})
        Assert.DoesNotContain(Contour.Elements, Function(e) e.Type = ElementType.Bezier)
        For i As Integer = 1 To Contour.ElementCount - 1
            ' Continuity is checked on X only, within 0.01, because every joint lies on the X
            ' axis.
            Assert.True(Math.Abs(Contour.Elements(i).Startpoint.X - Contour.Elements(i - 1).Endpoint.X) < 0.01, "element " & i & " starts where the one before ends")
        Next
        ' The last argument is the precision, so the end must equal 40 to two decimal places.
        Assert.Equal(40, Contour.Elements.Last.Endpoint.X, 2)
    End Sub

    ''' <summary>A tool number saved with the settings is shown again when the panel opens anew.</summary>
    <Fact>
    Public Sub TrumpfT3030_ShowsItsSavedSettingsAgain()
        Setup(111)
        Dim Exp As New PPC_General(New PPC_Draft)
        Try
            Exp.txtToolnumber.Text = "77"
            ' A new PPC_General is built below, so the value can only come back through what
            ' SaveSettings stored.
            Exp.SaveSettings()
            Assert.Equal("77", New PPC_General(New PPC_Draft).txtToolnumber.Text)
        Finally
            ' The saved key is removed even when the assertion fails, so later runs start without
            ' a stored tool number.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegFolder & "\PPC\PPC_Draft", False)
        End Try
    End Sub

    <Fact>
    Public Sub NC_Hops_WritesHop()
        Dim Name As String = Setup(104)
        Dim Exp As New NC_Hops
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        Dim Lines() As String = File.ReadAllLines(Name & ".hop")
        ' WZF carries tool 105 and spindle 12000 from entries 1 and 2.
        Assert.Contains("WZF (105,12000)", Lines)
        Assert.Contains("SP (10,20,-1,0,0,0,0,0)", Lines)
        ' Each move ends with depth -1 and feed 5 from entry 7. G02M lists the end point first and
        ' then the centre.
        Assert.Contains("G01 (50,20,-1,5,0,0)", Lines)
        Assert.Contains("G02M (70,40,50,40,-1,5,0,0)", Lines)
        ' The circle starts and ends at (90,100), so its SP point and its G02M end point are the
        ' same.
        Assert.Contains("SP (90,100,-1,0,0,0,0,0)", Lines)
        Assert.Contains("G02M (90,100,100,100,-1,5,0,0)", Lines)
        ' One EP line is written per contour, so two contours give two.
        Assert.Equal(2, Lines.Count(Function(l) l = "EP (0,_ANF,0)"))
    End Sub

    <Fact>
    Public Sub WoodWoop_WritesMpr()
        Dim Name As String = Setup(105)
        Dim Exp As New WoodWoop
        Exp.Z_Axis = 1
        Exp.Batch(Values(), True)
        Dim Text As String = String.Join("|", File.ReadAllLines(Name & ".mpr"))
        Assert.StartsWith("[H|", Text)
        ' Contour ]1 lists its start KP, the line KL and the arc KA as $E0 to $E2. The arc has
        ' R=20 and centre I=50 J=40.
        Assert.Contains("]1|$E0|KP |X=10|Y=20|Z=0|KO=00|$E1|KL |X=50|Y=20|Z=0|$E2|KA |X=70|Y=40|Z=0|DS=0|R=20|I=50|J=40|", Text)
        Assert.Contains("]2|$E0|KP |X=90|Y=100|Z=0|KO=00|$E1|KA |X=90|Y=100|Z=0|DS=0|R=10|I=100|J=100|", Text)
        ' EA="1:0" and EE="1:2" span contour 1 from $E0 to $E2. TNO, S_ and F_ repeat tool 105,
        ' spindle 12000 and feed 5.
        Assert.Contains("<105 \Konturfraesen\|EA=""1:0""|EE=""1:2""|RK=""NOWRK""|TNO=""105""|S_=""12000""|F_=""5""|TI=""1""", Text)
        Assert.EndsWith("!", Text)
    End Sub

    <Fact>
    Public Sub LaunchMachine_RunsEveryUsedExporterBlind()
        ' The licences passed here cover the blocks named below. 103 is left out, so the .xxl file
        ' is expected from the Morbidelli block alone.
        Dim Name As String = Setup(100, 101, 102, 104, 105, 107, 108, 109)
        Dim Config As New MachConfigClass
        ' "NotAnExporter" names no exporter, yet the run must still succeed and write every other
        ' file.
        For Each Block As String In {"DIN", "Morbidelli", "NotAnExporter", "NC_FRS", "NC_Hops", "RANC_3M", "Reichenbacher", "WoodWoop", "DXF"}
            Dim n As Integer = Config.Add_PPC_Configuration()
            Config.PostprocessorConfigurations(n).PPCName = Block
            ' Values builds a new array on each call, so no two blocks share one.
            Config.PostprocessorConfigurations(n).Value = Values()
        Next
        Assert.True(Config.LaunchMachine(True))
        For Each Ext As String In {".din", ".xxl", ".frg", ".hop", ".nc", ".mpf", ".mpr", ".dxf"}
            Assert.True(File.Exists(Name & Ext), Ext)
        Next
        ' The DIN block's output matches the direct DinExport run, so the values reached it as
        ' given.
        Assert.Contains("G1 X50 Y20 Z-1", File.ReadAllLines(Name & ".din"))
    End Sub

    <Fact>
    Public Sub ShippedMachineConfiguration_IsInTheMenuAndRuns()
        Dim Name As String = Setup(101)
        ' read the shipped configurations again, as the program's start does
        GetConfigurations()
        ' the menu lists the shipped files in the order the folder gives them
        Dim Nr As Integer = Array.FindIndex(PPC_Configuration, Function(c) c.ConfigName = "DIN")
        ' The menu item's name is built from the configuration's index, which ties the entry found
        ' by "DIN" to PPC_Configuration(Nr).
        Dim Item As ToolStripItem = TestSupport.MainForm.MachineConfigurationsToolStripMenuItem.DropDownItems("MachConfig" & Nr & "ToolStripMenuItem1")
        Assert.Equal("DIN", Item.Text)
        Assert.True(PPC_Configuration(Nr).LaunchMachine(True))
        ' the shipped tool angle 60 gives depth 1 / tan(30)
        Assert.Contains("G1 X50 Y20 Z-1.732", File.ReadAllLines(Name & ".din"))
    End Sub

    <Fact>
    Public Sub Rule_AxisDirectionsAndOrigin()
        Setup(101)
        ' With both axes reversed and origin (10,-30), the expected outputs are X = -(x - 10) and
        ' Y = -(y - 30). So (50,20) gives X-40 Y10, and the centre (50,40) gives I-40 J-10.
        X_Axis_Direction = -1
        Y_Axis_Direction = -1
        MachineOrigin = New PointF(10, -30)
        Dim Lines() As String = Din()
        Assert.Contains("G1 X-40 Y10 Z-1", Lines)
        Assert.Contains("G2 X-60 Y-10 Z-1 I-40 J-10", Lines)
    End Sub

    <Fact>
    Public Sub Rule_BatchScaleIsApplied()
        Setup(101)
        Dim Lines() As String = Din(1, "2")
        ' Scale 2 doubles X, Y, the centre and Z: (50,20) at Z-1 becomes X100 Y40 Z-2.
        Assert.Contains("G1 X100 Y40 Z-2", Lines)
        Assert.Contains("G2 X140 Y80 Z-2 I100 J80", Lines)
    End Sub

    <Fact>
    Public Sub Rule_ZDirection()
        Setup(101)
        Dim Lines() As String = Din(-1)
        ' Z_Axis -1 flips every Z sign: the cut at Z-1 becomes Z1, and the rapid height 20 from
        ' entry 12 becomes Z-20.
        Assert.Contains("G1 X50 Y20 Z1", Lines)
        Assert.Contains("G0 Z-20", Lines)
    End Sub

    <Fact>
    Public Sub Rule_NoLicenceNoFile()
        ' No licence numbers are passed, so Setup sets no licence. The dialogs raised are
        ' dismissed, and no .din file may appear.
        Dim Name As String = Setup()
        TestSupport.DismissDialogs(Sub()
                                       Dim Exp As New DinExport
                                       Exp.Batch(Values(), True)
                                   End Sub)
        Assert.False(File.Exists(Name & ".din"))
    End Sub
End Class
