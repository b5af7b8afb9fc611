' A dialog that lets the user pick a parametric shape from one family (rectangles, circles,
' triangles, star/polygon, or a fourth translated set), enter its dimensions in text boxes, and
' draw it. The constructor fills the parallel arrays Algorithms and ToolTypes for the chosen
' family. Selecting a combo entry sets actToolType, which decides which label/text pairs are
' shown, which preview image loads and which registry subkey supplies saved values. Preview and OK
' both copy the text boxes into myValues via SendValuesToDrawing and pass it to
' DemoShapes.DrawShape. Preview draws into PreviewContour; OK draws into a new contour in
' AllContours.
Option Strict Off
Option Explicit On 

Imports System.Drawing.Imaging

Public Class ShapeDemo
    ''' <summary>
    ''' Decimal separator of the current culture, set once in the constructor.
    ''' </summary>
    Private DecSeparator As Char
    ''' <summary>
    ''' Non-empty entries of Algorithms in their original order, bound to cmbType. The combo index
    ''' is used directly as an index into ToolTypes. That only lines up while empty names sit after
    ''' all filled ones, as they do in every family here.
    ''' </summary>
    Private Converters() As String
    Private Algorithms() As String
    ''' <summary>
    ''' When a hide happens with this False, the cleanup and dispose in cmdCancel_Click run. It is
    ''' reset to False after every visibility change, so any True value covers a single change.
    ''' </summary>
    Private KeepConts As Boolean = False
    ''' <summary>
    ''' Shape code of the current combo selection. It picks the visible fields, the preview
    ''' resource, the registry subkey and myValues.ShapeType.
    ''' </summary>
    Private actToolType As Integer
    Private ToolTypes() As Integer
    Private myDemoShapes As New DemoShapes
    ''' <summary>
    ''' One reused parameter object, overwritten field by field on each SendValuesToDrawing before
    ''' every draw.
    ''' </summary>
    Private myValues As New DemoShapes.ShapeInfoClass
    Private ShowShapePreview As Boolean = False

    ''' <summary>
    ''' Type selects the shape family (0 to 4) whose names and codes fill the combo box.
    ''' </summary>
    Sub New(Optional ByVal Type As Integer = 0)

        ' With Resume Next in the handler, any failing statement is reported and construction
        ' carries on with the next line instead of aborting.
        On Error GoTo Fehler

        'This call is required for the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Dim trenn As Single = 0.5
        ' Formats 0.5 in the current culture and takes the character after the leading zero, so
        ' "0.5" gives '.' and "0,5" gives ','.
        DecSeparator = Mid(trenn.ToString, 2, 1)

        Select Case Type
            Case 0
                ' ReDim with upper bound 6 yields seven slots, indices 0 to 6, one per rectangle
                ' variant, matched slot for slot by ToolTypes.
                ReDim Algorithms(6)
                Algorithms(0) = "Rechteck"
                Algorithms(1) = "Rechteck gerundet"
                Algorithms(2) = "Rechteck mit Fase"
                Algorithms(3) = "Trapezoid"
                Algorithms(4) = "Parallelogramm"
                Algorithms(5) = "Rechteck 1 Rundung"
                Algorithms(6) = "Rechteck 1 Fase"
                ReDim ToolTypes(6)
                ToolTypes(0) = ToolKindType.Shape_Rechteck
                ToolTypes(1) = ToolKindType.Shape_Rechteck_gerundet
                ToolTypes(2) = ToolKindType.Shape_Rechteck_mit_Fase
                ToolTypes(3) = ToolKindType.Shape_Trapezoid
                ToolTypes(4) = ToolKindType.Shape_Parallelogramm
                ToolTypes(5) = ToolKindType.Shape_Rechteck_1_Rundung
                ToolTypes(6) = ToolKindType.Shape_Rechteck_1_Fase

            Case 1
                ReDim Algorithms(3)
                Algorithms(0) = "Vollkreis"
                Algorithms(1) = "Halbkreis"
                Algorithms(2) = "Kreissegment"
                Algorithms(3) = "Teilkreis"
                ReDim ToolTypes(3)
                ToolTypes(0) = ToolKindType.Shape_Vollkreis
                ToolTypes(1) = ToolKindType.Shape_Halbkreis
                ToolTypes(2) = ToolKindType.Shape_Kreissegment
                ToolTypes(3) = ToolKindType.Shape_Teilkreis
            Case 2
                ' Four slots but only three names. The last stays Nothing, which VB compares equal
                ' to "", so the compaction loop below drops it.
                ReDim Algorithms(3)
                Algorithms(0) = "Gleichseitig"
                Algorithms(1) = "Gleichschenklig"
                Algorithms(2) = "Rechtwinklig"
                ReDim ToolTypes(6)
                ToolTypes(0) = ToolKindType.Shape_Dreieck_Gleichseitig
                ToolTypes(1) = ToolKindType.Shape_Dreieck_Gleichschenklig
                ToolTypes(2) = ToolKindType.Shape_Dreieck_rechtwinklig
            Case 3
                ReDim Algorithms(2)
                Algorithms(0) = "Stern"
                Algorithms(1) = "Polygon"
                ReDim ToolTypes(2)
                ToolTypes(0) = ToolKindType.Shape_Stern
                ToolTypes(1) = ToolKindType.Shape_Polygon
            Case 4
                ReDim Algorithms(3)
                ' Display names come from Translation.GetText by key instead of fixed strings.
                Algorithms(0) = Translation.GetText("_8004_002", "nicht abgesetzt")
                Algorithms(1) = Translation.GetText("_8004_003", "zylindrisch abgesetzt")
                Algorithms(2) = Translation.GetText("_8004_004", "konisch abgesetzt")
                ReDim ToolTypes(3)
                ' Raw numeric codes rather than enum members. They flow into actToolType exactly
                ' like the enum values of the other families.
                ToolTypes(0) = 22
                ToolTypes(1) = 23
                ToolTypes(2) = 24

        End Select

        ' Compacts Algorithms into Converters. cntr2 - 1 always equals ii, and cntr1 counts the
        ' kept names. Example: family 2 has four slots with three names, so Converters ends with
        ' three entries.
        Dim cntr1 As Integer = 0
        Dim cntr2 As Integer = 0
        For ii As Integer = 0 To UBound(Algorithms)
            cntr2 = cntr2 + 1
            If Algorithms(cntr2 - 1) <> "" Then
                cntr1 = cntr1 + 1
                ReDim Preserve Converters(cntr1 - 1)
                Converters(cntr1 - 1) = Algorithms(cntr2 - 1)
            End If
        Next

        ' With no usable names the combo still gets a placeholder. The second slot of the two-slot
        ' array stays Nothing.
        If cntr1 = 0 Then
            ReDim Converters(1)
            Converters(0) = "No Licences Available"
        End If

        ' Binding the array usually selects the first item, which raises SelectedIndexChanged.
        ' That sets actToolType and the visible fields before the form is shown.
        cmbType.DataSource = Converters
        Call Translation.Translate_Childform(Me)
        If cmbType.Text = "" Then cmbType.Text = Converters(0)

        PreviewContour.Clear()
        ' Leaves the drawing surface with no preview and no pending draw action.
        DrawState = DrawStateEnum.NoAction
        Exit Sub
Fehler:

        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Hiding the form tears it down through cmdCancel_Click unless KeepConts was set for this one
    ''' change.
    ''' </summary>
    Private Sub ShapeDemo_Properties_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo Fehler

        If Me.Visible = False Then
            If KeepConts = False Then
                Call cmdCancel_Click(Nothing, Nothing)
            End If
        End If

        KeepConts = False

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Called from VisibleChanged rather than by a button. It resets the preview, draw state and
    ''' zoom, then disposes the form, so the instance cannot be shown again.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo Fehler
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction

        Call FuncHintergrund.ZoomIn(1)

        Me.Dispose()

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Without an argument, stores the combo selection under the "Startup" subkey. With an index,
    ''' stores the visible txt* fields under a subkey named after actToolType. Example: actToolType
    ''' 5 writes to ...\ShapeCreator\Demo\5. An index outside Converters throws and is only
    ''' reported.
    ''' </summary>
    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Try
            Dim RegSubKey As String = "Startup"
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then
                    ' Option Strict Off lets the integer code convert implicitly to the subkey
                    ' name.
                    RegSubKey = actToolType
                End If
            End If

            ' CreateSubKey opens the key or creates it, so saving works on first use.
            Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\ShapeCreator\Demo\" & RegSubKey)

            If aFunction < 0 Then
                RegKey.SetValue("Selection", cmbType.SelectedIndex)
            Else
                ' Only visible fields are written, so leftover text in fields hidden for this
                ' shape is not stored under its key.
                For ii As Integer = 0 To Me.Controls.Count - 1
                    If Me.Controls.Item(ii).Name Like "txt*" Then
                        If Me.Controls.Item(ii).Visible Then
                            RegKey.SetValue(Me.Controls.Item(ii).Name, Me.Controls.Item(ii).Text)
                        End If
                    End If
                Next
            End If

            RegKey.Flush()
            RegKey.Close()
            RegKey.Dispose()

        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of SaveSettings: reads the same subkey layout and silently returns when the key does
    ''' not exist yet.
    ''' </summary>
    Private Sub LoadSetting(ByVal aFunction As Integer)
        Try
            Dim RegSubKey As String = "Startup"
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then
                    RegSubKey = actToolType
                End If
            End If

            Dim RegKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ShapeCreator\Demo\" & RegSubKey)
            If RegKey Is Nothing Then
                Exit Sub
            End If

            If aFunction < 0 Then
                ' A missing "Selection" value converts from Nothing to 0, selecting the first
                ' entry.
                cmbType.SelectedIndex = CType(RegKey.GetValue("Selection"), Integer)
            Else
                For ii As Integer = 0 To Me.Controls.Count - 1
                    If Me.Controls.Item(ii).Name Like "txt*" Then
                        ' Unlike saving, this reads every txt* control whether visible or not. A
                        ' missing value comes back as Nothing, equal to "", and is skipped.
                        ' Non-numeric stored text is ignored as well.
                        Dim aTmpVal As String = RegKey.GetValue(Me.Controls.Item(ii).Name)
                        If aTmpVal <> "" Then
                            If IsNumeric(aTmpVal) Then
                                Me.Controls.Item(ii).Text = aTmpVal
                            End If
                        End If
                    End If
                Next
            End If

            RegKey.Close()
            RegKey.Dispose()
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub


    ''' <summary>
    ''' Clamps the entered height into 1..Oripic.Height. Out-of-range input is replaced by the full
    ''' height. Example with height 300: "450" becomes "300", "0" becomes "300", "120" stays "120".
    ''' The result goes to Cutout_DimY.
    ''' </summary>
    Private Sub TxtVal2_Validating1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        On Error GoTo Fehler

        If getIVal(sender.Text, Oripic.Height) > Oripic.Height Then
            sender.Text = Oripic.Height.ToString
        ElseIf getIVal(sender.Text, Oripic.Height) <= 0 Then
            sender.Text = Oripic.Height.ToString
        Else
            sender.Text = getIVal(sender.Text, Oripic.Height).ToString
        End If

        Cutout_DimY = getIVal(sender.Text, Oripic.Height)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Same clamping as the height check but against Oripic.Width, storing the result in
    ''' Cutout_DimX.
    ''' </summary>
    Private Sub txtVal1_Validating1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        On Error GoTo Fehler

        If getIVal(sender.Text, Oripic.Width) > Oripic.Width Then
            sender.Text = Oripic.Width.ToString
        ElseIf getIVal(sender.Text, Oripic.Width) <= 0 Then
            sender.Text = Oripic.Width.ToString
        Else
            sender.Text = getIVal(sender.Text, Oripic.Width).ToString
        End If

        Cutout_DimX = getIVal(sender.Text, Oripic.Width)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Commits the shape. The old preview is cleared first, so only the final blue contour remains
    ''' after the redraw.
    ''' </summary>
    Private Sub cmdOk_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        PreviewContour.Clear()

        SendValuesToDrawing()

        If CheckParam() Then
        Else
        End If
        ' The new contour must exist before DrawShape, because the shape is written into
        ' AllContours.LastContour.
        Dim aIndex As Integer = AllContours.addContour(Color.Blue)
        myDemoShapes.DrawShape(myValues, AllContours.LastContour)

        Call RefreshDrawings()
        Call ZoomBest()

    End Sub


    ''' <summary>
    ''' Empties every contour collection, then builds four IniFileContours entries holding the same
    ''' current shape. Entry 0 is dark blue with Id "Filename-0". Entries 1 to 3 are blue with Ids
    ''' made from the Filename argument plus the index, e.g. "A1" to "A3" for "A".
    ''' </summary>
    Private Sub AddContourToMultiFilesForm(ByVal Filename As String)
        Try
            AllContours.Clear()

            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()

            CNFileContours.Clear()
            ReDim IniFileContours(0)
            IniFileContours(0) = New theContours(Color.Black, ContoursType.tmpContour, False)
            IniFileContours(0).Clear()
            Dim aIndex As Integer
            Dim aIDX As Integer = 0
            aIndex = IniFileContours(aIDX).addContour(Color.DarkBlue)
            myDemoShapes.DrawShape(myValues, IniFileContours(aIDX).LastContour)
            IniFileContours(aIDX).Id = "Filename-" & aIDX
            IniFileContours(aIDX).Material = ""
            IniFileContours(aIDX).Thickness = ""
            ' The shape code is stored as text in Position for each entry.
            IniFileContours(aIDX).Position = actToolType.ToString

            For aIDX = 1 To 3
                ' Grows the array one slot per iteration, keeping the entries built so far.
                ReDim Preserve IniFileContours(aIDX)
                IniFileContours(aIDX) = New theContours(Color.Black, ContoursType.tmpContour, False)
                IniFileContours(aIDX).Clear()
                aIndex = IniFileContours(aIDX).addContour(Color.Blue)
                myDemoShapes.DrawShape(myValues, IniFileContours(aIDX).LastContour)
                IniFileContours(aIDX).Id = Filename & aIDX
                IniFileContours(aIDX).Material = " "
                IniFileContours(aIDX).Thickness = " "
                IniFileContours(aIDX).Position = actToolType.ToString
            Next

            Exit Sub
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Setting Visible to False raises VisibleChanged synchronously. With KeepConts False, that
    ''' runs cmdCancel_Click and its Dispose before the remaining lines here execute.
    ''' </summary>
    Private Sub cmdCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Visible = False
        PreviewContour.Clear()
        ' Resets the shared array to one empty slot before the multi-file list is refreshed.
        IniFileContours = New theContours() {Nothing}
        CAMView.MultiFilesForm.RefreshFiles()

    End Sub

    Private Sub pbPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPreview.Click

    End Sub

    ''' <summary>
    ''' Same parameter path as OK, but it draws only into PreviewContour in brown. AllContours is
    ''' left untouched until OK.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        PreviewContour.Clear()
        SendValuesToDrawing()
        If CheckParam() Then
        Else
        End If
        Dim aIndex As Integer = PreviewContour.addContour(Color.Brown)
        myDemoShapes.DrawShape(myValues, PreviewContour.LastContour)
        Call RefreshDrawings()
        Call ZoomBest()
    End Sub

    ''' <summary>
    ''' Reads every field regardless of visibility, so hidden boxes still pass whatever text they
    ''' hold. getSVal converts the sizes, and getIVal converts the item count.
    ''' </summary>
    Private Sub SendValuesToDrawing()
        If myValues Is Nothing Then myValues = New DemoShapes.ShapeInfoClass
        myValues.ShapeType = actToolType
        myValues.Length1 = getSVal(txtL1.Text, 0)
        myValues.Length2 = getSVal(txtL2.Text, 0)
        myValues.Length3 = getSVal(txtL3.Text, 0)
        myValues.Length4 = getSVal(txtL4.Text, 0)
        myValues.Length5 = getSVal(txtL5.Text, 0)
        myValues.Diameter1 = getSVal(txtD1.Text, 0)
        myValues.Diameter2 = getSVal(txtD2.Text, 0)
        myValues.Diameter3 = getSVal(txtD3.Text, 0)
        myValues.Diameter4 = getSVal(txtD4.Text, 0)
        myValues.Diameter5 = getSVal(txtD5.Text, 0)
        myValues.Radius1 = getSVal(txtR1.Text, 0)
        myValues.Radius2 = getSVal(txtR2.Text, 0)
        myValues.Radius3 = getSVal(txtR3.Text, 0)
        myValues.Chamfer1 = getSVal(txtC1.Text, 0)
        myValues.Chamfer2 = getSVal(txtC2.Text, 0)
        myValues.Chamfer3 = getSVal(txtC3.Text, 0)
        myValues.Angle1 = getSVal(txtA1.Text, 0)
        myValues.Angle2 = getSVal(txtA2.Text, 0)
        myValues.NbItems = getIVal(txtNb1.Text, 0)
    End Sub

    Private Sub SetVisible()
        hideAll()
        Dim LStart As Integer = 41
        Dim ptHidden As New Point(0, 0)
        Select Case actToolType
            Case ToolKindType.Shape_Rechteck 'Rechteck
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
            Case ToolKindType.Shape_Rechteck_gerundet 'Rechteck
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblR1, txtR1, LStart)
            Case ToolKindType.Shape_Rechteck_mit_Fase 'Rechteck
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblC1, txtC1, LStart)
            Case ToolKindType.Shape_Trapezoid 'Trapezoid
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblL3, txtL3, LStart)
            Case ToolKindType.Shape_Parallelogramm 'Parallelogramm
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblL3, txtL3, LStart)
            Case ToolKindType.Shape_Rechteck_1_Rundung 'Rechteck 1 Rundung
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblR1, txtR1, LStart)
            Case ToolKindType.Shape_Rechteck_1_Fase 'Rechteck 1 Fase
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
                SetVisible(lblC1, txtC1, LStart)
            Case ToolKindType.Shape_Vollkreis
                SetVisible(lblD1, txtD1, LStart)
            Case ToolKindType.Shape_Halbkreis
                SetVisible(lblD1, txtD1, LStart)
            Case ToolKindType.Shape_Kreissegment
                SetVisible(lblD1, txtD1, LStart)
                SetVisible(lblA1, txtA1, LStart)
            Case ToolKindType.Shape_Teilkreis
                SetVisible(lblD1, txtD1, LStart)
                SetVisible(lblD2, txtD2, LStart)
                SetVisible(lblNb1, txtNb1, LStart)
            Case ToolKindType.Shape_Dreieck_Gleichseitig
                SetVisible(lblL1, txtL1, LStart)
            Case ToolKindType.Shape_Dreieck_Gleichschenklig
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
            Case ToolKindType.Shape_Dreieck_rechtwinklig
                SetVisible(lblL1, txtL1, LStart)
                SetVisible(lblL2, txtL2, LStart)
            Case ToolKindType.Shape_Stern
                SetVisible(lblD1, txtD1, LStart)
                SetVisible(lblD2, txtD2, LStart)
                SetVisible(lblNb1, txtNb1, LStart)
            Case ToolKindType.Shape_Polygon
                SetVisible(lblD1, txtD1, LStart)
                SetVisible(lblNb1, txtNb1, LStart)
            ' Unrecognised codes leave every input hidden.
            Case Else
                'unknown, no special shape!
        End Select
    End Sub

    ''' <summary>
    ''' Position_Y is ByRef so each call moves the next pair 25 pixels lower.
    ''' </summary>
    Private Sub SetVisible(ByVal ItemA As Control, ByVal ItemB As Control, ByRef Position_Y As Integer)
        ItemA.Location = New Point(ItemA.Location.X, Position_Y)
        ItemB.Location = New Point(ItemB.Location.X, Position_Y)
        ItemA.Visible = True
        ItemB.Visible = True
        Position_Y = Position_Y + 25
    End Sub

    ''' <summary>
    ''' Returns True for the listed shape codes, 8, 10 to 19 and 20, and False otherwise. Code 20
    ''' also reveals the angle pair. Select Case takes the first matching branch, so an enum value
    ''' inside 10 To 19 ends there.
    ''' </summary>
    Private Function CheckParam() As Boolean
        CheckParam = True
        Select Case actToolType
            Case ToolKindType.Shape_Rechteck, ToolKindType.Shape_Rechteck_gerundet, ToolKindType.Shape_Rechteck_mit_Fase, ToolKindType.Shape_Trapezoid, ToolKindType.Shape_Parallelogramm
            Case 8
            Case 10 To 19

            Case 20
                Me.lblA1.Visible = True
                Me.txtA1.Visible = True

            Case ToolKindType.Shape_Vollkreis
            Case ToolKindType.Shape_Halbkreis
            Case ToolKindType.Shape_Kreissegment
            Case ToolKindType.Shape_Teilkreis
            Case Else
                CheckParam = False
        End Select

    End Function

    ''' <summary>
    ''' Matches by name prefix with Like, so every control named lbl* or txt* is hidden, including
    ''' ones no shape uses.
    ''' </summary>
    Private Sub hideAll()
        For ii As Integer = 0 To Me.Controls.Count - 1
            If Me.Controls.Item(ii).Name Like "lbl*" Or Me.Controls.Item(ii).Name Like "txt*" Then
                Me.Controls.Item(ii).Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The selected index maps straight into ToolTypes. The preview image is looked up as
    ''' "Shape_Type_" plus the code, e.g. "Shape_Type_5". ResourceManager.GetObject returns Nothing
    ''' for an unknown name, which clears the picture.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        actToolType = ToolTypes(cmbType.SelectedIndex)

        PreviewContour.Clear()
        pbPreview.Image = My.Resources.ResourceManager.GetObject("Shape_Type_" & actToolType.ToString)
        SetVisible()
        ' Loads saved values for the new shape after the visible fields are chosen, so the user
        ' sees the last stored entries.
        LoadSetting(cmbType.SelectedIndex)
        Oripic = Nothing
        ShowShapePreview = False
        Call RefreshDrawings()

    End Sub

    Private Sub txtL1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL1.Validating
        NumericTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Delegates the text check to CheckSingleText with DefVal and reports any error instead of
    ''' throwing into the validation event.
    ''' </summary>
    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As Single = 0)
        On Error GoTo Fehler

        Call CheckSingleText(sender, DefVal)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtL2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL2.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtL3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL3.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtLAT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL4.Validating
        NumericTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Handler names do not match their controls; the Handles clause decides which box each one
    ''' serves (here txtL5).
    ''' </summary>
    Private Sub txtD1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL5.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtD2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD1.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtD3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD2.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtDAT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD3.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtR4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD4.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtF1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD5.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtA_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtA1.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub lblL2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblL2.Click

    End Sub
End Class
