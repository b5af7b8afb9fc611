''' <summary>
''' Builds a dialog for entering the dimensions of one tool shape, previewing it and passing it on
''' as contours. The constructor's Type picks one family of shape variants, fills the combo box with
''' their texts and keeps a parallel array of tool numbers. Choosing an entry sets actToolType,
''' shows only the fields that number uses, zeros the rest and reloads values stored under the
''' current user's registry. Preview and OK copy every field into myAlphaToolShapes and draw from
''' it, Preview into PreviewContour and OK into four new IniFileContours entries. Hiding the form
''' clears the preview and disposes the form unless KeepConts is set.
''' </summary>
Public Class ShapeDorvetia
    ''' <summary>
    ''' Taken from the current culture's formatting of 0.5: the second character of "0.5" or "0,5",
    ''' so it holds "." or ",".
    ''' </summary>
    Dim DecSeparator As Char
    ''' <summary>
    ''' The non-empty texts from Algorithms, in their original order; this array is the combo box's
    ''' data source, so its indexes are the combo box's SelectedIndex values.
    ''' </summary>
    Dim Converters() As String
    ''' <summary>
    ''' Display texts for the chosen Type; each slot lines up with the ToolTypes slot of the same
    ''' index.
    ''' </summary>
    Dim Algorithms() As String
    ''' <summary>
    ''' One-shot flag read on every visibility change and reset to False right after, so setting it
    ''' spares the teardown only for the next hide.
    ''' </summary>
    Dim KeepConts As Boolean = False
    ''' <summary>
    ''' Tool number of the current combo box entry; SetVisible, CheckParam, the registry key name
    ''' and every DrawToolshape call depend on it.
    ''' </summary>
    Dim actToolType As Integer
    ''' <summary>
    ''' Tool numbers parallel to Algorithms; for example Type 1, entry 2 maps to tool 11.
    ''' </summary>
    Dim ToolTypes() As Integer
    ''' <summary>
    ''' Carries the eleven dimensions from SendValuesToDrawing to the later DrawToolshape calls, so
    ''' it must be filled before drawing.
    ''' </summary>
    Dim myAlphaToolShapes As New AlphaToolShapes

    Sub New(Optional ByVal Type As Integer = 0)
        ' Any failing statement is reported and execution resumes at the next one, so the
        ' constructor always finishes.
        On Error GoTo err_

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Dim a As Single = 0.5
        ' For example, a culture that formats 0.5 as "0,5" yields ",".
        DecSeparator = Mid(a.ToString, 2, 1)

        ' Each ReDim leaves one more slot than is filled, and the extra slot stays Nothing; any
        ' Type other than 0 to 4 fills neither array.
        Select Case Type
            Case 0
                ReDim Algorithms(5)
                Algorithms(0) = Translation.GetText("_8000_002", "nicht abgesetzt")
                Algorithms(1) = Translation.GetText("_8000_003", "zylindrisch abgesetzt")
                Algorithms(2) = Translation.GetText("_8000_004", "konisch abgesetzt")
                Algorithms(3) = Translation.GetText("_8000_005", "nicht abgesetzt II")
                Algorithms(4) = Translation.GetText("_8000_006", "zylindrisch abgesetzt II")

                ReDim ToolTypes(5)
                ToolTypes(0) = 1
                ToolTypes(1) = 2
                ToolTypes(2) = 3
                ToolTypes(3) = 4
                ToolTypes(4) = 5
            Case 1
                ReDim Algorithms(5)
                Algorithms(0) = Translation.GetText("_8001_002", "zylindrisch abgesetzt mit Fase")
                Algorithms(1) = Translation.GetText("_8001_003", "nicht abgesetzt mit Fase")
                Algorithms(2) = Translation.GetText("_8001_004", "nicht abgesetzt scharfkantig")
                Algorithms(3) = Translation.GetText("_8001_005", "zylindrisch abgesetzt mit Fase II")
                Algorithms(4) = Translation.GetText("_8001_006", "zylindrisch abgesetzt scharfkantig")

                ReDim ToolTypes(5)
                ToolTypes(0) = 8
                ToolTypes(1) = 10
                ToolTypes(2) = 11
                ToolTypes(3) = 12
                ToolTypes(4) = 13
            Case 2
                ReDim Algorithms(6)
                Algorithms(0) = Translation.GetText("_8002_002", "nicht abgesetzt")
                Algorithms(1) = Translation.GetText("_8002_003", "zylindrisch abgesetzt")
                Algorithms(2) = Translation.GetText("_8002_004", "konisch abgesetzt")
                Algorithms(3) = Translation.GetText("_8002_005", "nicht abgesetzt II")
                Algorithms(4) = Translation.GetText("_8002_006", "zylindrisch abgesetzt II")
                Algorithms(5) = Translation.GetText("_8002_007", "konisch abgesetzt II")

                ReDim ToolTypes(6)
                ToolTypes(0) = 14
                ToolTypes(1) = 15
                ToolTypes(2) = 16
                ToolTypes(3) = 17
                ToolTypes(4) = 18
                ToolTypes(5) = 19

            Case 3
                ReDim Algorithms(2)
                Algorithms(0) = Translation.GetText("_8003_002", "Fasenfräser")
                Algorithms(1) = Translation.GetText("_8003_003", "Entgratfräser")

                ReDim ToolTypes(2)
                ToolTypes(0) = 20
                ToolTypes(1) = 21


            Case 4
                ReDim Algorithms(3)
                Algorithms(0) = Translation.GetText("_8004_002", "nicht abgesetzt")
                Algorithms(1) = Translation.GetText("_8004_003", "zylindrisch abgesetzt")
                Algorithms(2) = Translation.GetText("_8004_004", "konisch abgesetzt")

                ReDim ToolTypes(3)
                ToolTypes(0) = 22
                ToolTypes(1) = 23
                ToolTypes(2) = 24

        End Select

        ' ActualFunction always equals i + 1, so it reads the slots in order. An unfilled slot is
        ' Nothing, and VB string comparison treats Nothing as equal to "", so it is skipped.
        Dim ValidFunctions As Integer = 0
        Dim ActualFunction As Integer = 0
        For i As Integer = 0 To UBound(Algorithms)
            ActualFunction += 1
            If Algorithms(ActualFunction - 1) <> "" Then
                ValidFunctions += 1
                ' Preserve keeps the entries already copied. For Type 3 the loop runs over three
                ' slots, keeps two texts, and leaves Converters with bounds 0 to 1.
                ReDim Preserve Converters(ValidFunctions - 1)
                ' When every text is non-empty, Converters index k matches Algorithms index k,
                ' which is what lets SelectedIndex index ToolTypes directly.
                Converters(ValidFunctions - 1) = Algorithms(ActualFunction - 1)
            End If
        Next
        ' A one-entry list keeps the combo box and the Converters(0) fallback below from working
        ' on an empty or missing array.
        If ValidFunctions = 0 Then
            ReDim Converters(1)
            Converters(0) = "No Licences Available"
        End If

        ' Binding the array normally selects entry 0 and raises SelectedIndexChanged, which sets
        ' actToolType, adjusts the fields and loads stored values before the form is shown.
        cmbType.DataSource = Converters

        Translate_Childform(Me)

        ' Only sets the first entry's text when binding left the box blank.
        If cmbType.Text = "" Then cmbType.Text = Converters(0)

        ' Starts with an empty preview and no pending drawing action.
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ShapeDorvetia_Properties_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo err_

        ' Teardown runs only on hiding, not on showing, and KeepConts is cleared in both cases.
        If Not Me.Visible Then
            If Not KeepConts Then cmdCancel_Click(Nothing, Nothing)
        End If
        KeepConts = False
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Attached to no event; it runs from the VisibleChanged handler. It clears the preview, resets
    ''' drawing and zoom, then disposes the form, so nothing may use the form after it returns.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo err_

        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        FuncHintergrund.ZoomIn(1)
        Me.Dispose()
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' A negative argument stores the combo box selection under "Startup"; otherwise it stores only
    ''' the visible dimension fields under a subkey named after actToolType, for example
    ''' ...\DorveTia\8 for tool 8.
    ''' </summary>
    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Try
            Dim myReg As Microsoft.Win32.RegistryKey
            Dim RegString As String = "Startup"
            If aFunction >= 0 Then
                ' The check uses the index only to test the entry; the key name comes from
                ' actToolType. An index past Converters' upper bound throws and ends in the Catch
                ' before anything is written.
                If Converters(aFunction) <> "" Then RegString = actToolType

            End If

            ' CreateSubKey opens the key or creates it if missing, so writing never fails for lack
            ' of a key.
            myReg = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\ShapeCreator\DorveTia\" & RegString)

            If aFunction < 0 Then
                myReg.SetValue("Selection", cmbType.SelectedIndex)
            Else
                ' Hidden fields are skipped, so each tool's subkey holds exactly the fields that
                ' tool shows; LoadSetting can then restore them without disturbing the zeros
                ' SetVisible put in the hidden ones.
                If txtL1.Visible Then myReg.SetValue("L1", txtL1.Text)
                If txtL2.Visible Then myReg.SetValue("L2", txtL2.Text)
                If txtL3.Visible Then myReg.SetValue("L3", txtL3.Text)
                If txtLAT.Visible Then myReg.SetValue("LAT", txtLAT.Text)
                If txtD1.Visible Then myReg.SetValue("D1", txtD1.Text)
                If txtD2.Visible Then myReg.SetValue("D2", txtD2.Text)
                If txtD3.Visible Then myReg.SetValue("D3", txtD3.Text)
                ' Written as "DAT" but read back as "Dat"; registry value names are not
                ' case-sensitive, so both refer to the same value.
                If txtDAT.Visible Then myReg.SetValue("DAT", txtDAT.Text)
                If txtR4.Visible Then myReg.SetValue("R4", txtR4.Text)
                If txtF1.Visible Then myReg.SetValue("F1", txtF1.Text)
                If txtA.Visible Then myReg.SetValue("A", txtA.Text)
            End If
        
            ' Flushing and closing end the key's use here; an exception before this point skips
            ' them.
            myReg.Flush()
            myReg.Close()
            myReg.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Reads stored values from RegFolder\ShapeCreator\DorveTia. A negative argument reads
    ''' "Selection" from the "Startup" subkey. Otherwise it reads the dimensions from the subkey
    ''' named after the tool number.
    ''' </summary>
    Private Sub LoadSetting(ByVal aFunction As Integer)
        Try
            Dim myReg As Microsoft.Win32.RegistryKey
            Dim RegString As String = "Startup"
            If aFunction >= 0 Then
                ' The Integer is converted to text for the key name. For example tool 14 reads
                ' from ...\DorveTia\14.
                If Converters(aFunction) <> "" Then RegString = actToolType
            End If

            ' OpenSubKey returns Nothing for a key that does not exist yet, leaving the fields as
            ' SetVisible set them.
            myReg = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\ShapeCreator\DorveTia\" & RegString)
            If Not myReg Is Nothing Then
                If aFunction < 0 Then
                    ' A missing value gives Nothing, and CInt(Nothing) is 0, so the first entry is
                    ' chosen. Setting the index can raise SelectedIndexChanged and reload that
                    ' entry's dimensions.
                    cmbType.SelectedIndex = CInt(myReg.GetValue("Selection"))
                Else
                    Dim ts As String = CStr(myReg.GetValue("L1"))
                    If ts <> "" Then
                        ' Non-numeric or empty values are ignored, and the field keeps its current
                        ' text. The round trip through Single rewrites the text in the culture's
                        ' format, for example "07.50" becomes "7.5".
                        If IsNumeric(ts) Then txtL1.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("L2"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtL2.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("L3"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtL3.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("LAT"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtLAT.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("D1"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtD1.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("D2"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtD2.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("D3"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtD3.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("Dat"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtDAT.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("R4"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtR4.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("F1"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtF1.Text = CSng(ts)
                    End If
                    ts = CStr(myReg.GetValue("A"))
                    If ts <> "" Then
                        If IsNumeric(ts) Then txtA.Text = CSng(ts)
                    End If
                End If
                myReg.Close()
                myReg.Dispose()
            End If

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Attached to no event in this class. It clamps the text to 1 through Oripic.Height and stores
    ''' the result in Cutout_DimY.
    ''' </summary>
    Private Sub TxtVal2_Validating1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        On Error GoTo err_
        ' If getIVal reads 700 and Oripic.Height is 600, the text becomes "600"; a reading of -5
        ' or 0 also becomes "600", and 250 stays "250".
        If getIVal(sender.text, Oripic.Height) > Oripic.Height Then
            sender.text = Oripic.Height.ToString
        ElseIf getIVal(sender.text, Oripic.Height) <= 0 Then
            sender.text = Oripic.Height.ToString
        Else
            sender.text = getIVal(sender.text, Oripic.Height).ToString
        End If
        ' Reads the text written just above, so Cutout_DimY always matches what the box shows.
        Cutout_DimY = getIVal(sender.text, Oripic.Height)
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Same clamping as the height handler, against Oripic.Width and into Cutout_DimX; for example,
    ''' with width 800, a reading of 900 becomes "800".
    ''' </summary>
    Private Sub txtVal1_Validating1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        On Error GoTo err_
        If getIVal(sender.text, Oripic.Width) > Oripic.Width Then
            sender.text = Oripic.Width.ToString
        ElseIf getIVal(sender.text, Oripic.Width) <= 0 Then
            sender.text = Oripic.Width.ToString
        Else
            sender.text = getIVal(sender.text, Oripic.Width).ToString
        End If
        Cutout_DimX = getIVal(sender.text, Oripic.Width)
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' Must run before drawing, because DrawToolshape reads the dimensions from
        ' myAlphaToolShapes, not from the text boxes.
        SendValuesToDrawing()
        ' Both branches are empty, so the result does not change the flow; only CheckParam's side
        ' effect for tool 20, showing the A field, takes effect.
        If CheckParam() Then
        Else
        End If

        ' Replaces the global contour sets with the four new entries before the files list is
        ' refreshed and the properties are shown.
        AddContourToMultiFilesForm("Interactive")
        CAMView.MultiFilesForm.RefreshFiles()
        CAMView.ShowIniProperties()

    End Sub


    ''' <summary>
    ''' Empties every global contour collection, then rebuilds IniFileContours with four entries for
    ''' actToolType. DrawToolshape gets 0 as its second argument for entry 0, and N * 90 for entries
    ''' 1 to 3 (90, 180 and 270).
    ''' </summary>
    Private Sub AddContourToMultiFilesForm(ByVal Filename As String)
        Try
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()

            ReDim IniFileContours(0)
            Dim N As Integer
            ' Each entry gets one black contour, and DrawToolshape draws into that contour through
            ' LastContour.
            IniFileContours(0) = New theContours(Color.Black, ContoursType.tmpContour)
            IniFileContours(0).Clear()
            IniFileContours(0).ShowOrigin = False
            N = 0
            Dim c As Integer = IniFileContours(N).addContour(Color.Black)
            myAlphaToolShapes.DrawToolshape(actToolType, 0, IniFileContours(N).LastContour)

            ' Entry 0's Id uses the literal "Filename-" and not the parameter, so it is always
            ' "Filename-0", with empty Material and Thickness.
            IniFileContours(N).Id = "Filename-" & CStr(N)
            IniFileContours(N).Material = ""
            IniFileContours(N).Thickness = ""
            IniFileContours(N).Position = actToolType.ToString


            For N = 1 To 3
                ' Preserve grows the array one slot per pass and keeps the earlier entries; after
                ' the loop its bounds are 0 to 3.
                ReDim Preserve IniFileContours(N)
                IniFileContours(N) = New theContours(Color.Black, ContoursType.tmpContour)
                IniFileContours(N).Clear()
                IniFileContours(N).ShowOrigin = False
                c = IniFileContours(N).addContour(Color.Black)
                myAlphaToolShapes.DrawToolshape(actToolType, N * 90, IniFileContours(N).LastContour)

                ' For the "Interactive" call these Ids are "Interactive1" to "Interactive3";
                ' Material and Thickness are a single space here, unlike entry 0.
                IniFileContours(N).Id = Filename & CStr(N)
                IniFileContours(N).Material = " "
                IniFileContours(N).Thickness = " "
                ' Position carries the tool number as text, for example "15".
                IniFileContours(N).Position = actToolType.ToString
            Next
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Handles the Cancel button. Hiding first raises VisibleChanged, which, with KeepConts False,
    ''' clears the preview and disposes the form before the lines below run.
    ''' </summary>
    Private Sub cmdCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Visible = False
        PreviewContour.Clear()

        ' Leaves IniFileContours with one Nothing slot, so the refreshed files list gets no
        ' contour from this form.
        ReDim IniFileContours(0)
        IniFileContours(0) = Nothing

        CAMView.MultiFilesForm.RefreshFiles()
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click

        ' Clearing first keeps repeated previews from piling up shapes.
        PreviewContour.Clear()
        SendValuesToDrawing()
        If CheckParam() Then
        Else
        End If

        ' The preview contour has its own two colours; DrawToolshape draws it at 0, like entry 0
        ' on OK.
        Dim Cutting As Integer = PreviewContour.addContour(Color.Brown, Color.Silver)
        myAlphaToolShapes.DrawToolshape(actToolType, 0, PreviewContour.LastContour)

        RefreshDrawings()

        ' Fits the view to the new shape after the drawings are refreshed.
        FuncHintergrund.ZoomBest()

    End Sub

    ''' <summary>
    ''' Copies all eleven fields, visible or not; hidden fields hold "0" from SetVisible, so the
    ''' drawing gets zero for them.
    ''' </summary>
    Private Sub SendValuesToDrawing()
        myAlphaToolShapes.L1 = getSVal(txtL1.Text)
        myAlphaToolShapes.L2 = getSVal(txtL2.Text)
        myAlphaToolShapes.L3 = getSVal(txtL3.Text)
        myAlphaToolShapes.LAT = getSVal(txtLAT.Text)
        myAlphaToolShapes.D1 = getSVal(txtD1.Text)
        myAlphaToolShapes.D2 = getSVal(txtD2.Text)
        myAlphaToolShapes.D3 = getSVal(txtD3.Text)
        myAlphaToolShapes.DAT = getSVal(txtDAT.Text)
        myAlphaToolShapes.R4 = getSVal(txtR4.Text)
        myAlphaToolShapes.F1 = getSVal(txtF1.Text)
        myAlphaToolShapes.A = getSVal(txtA.Text)
    End Sub

    ''' <summary>
    ''' hideAll runs first so only this tool's optional fields are shown; each branch then shows
    ''' what its tool uses and sets every other optional field to "0". For example, tool 23 shows L3
    ''' and D2 and zeros L2, LAT, D3, DAT, R4, F1 and A.
    ''' </summary>
    Private Sub SetVisible()
        hideAll()
        Select Case actToolType
            ' L1 and D1 are not touched by hideAll; tools 1, 4, 11 and 22 show only those two.
            Case 1
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 2
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 3
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblLAT.Visible = True
                txtLAT.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblDAT.Visible = True
                txtDAT.Visible = True
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 4
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 5
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 8
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblF1.Visible = True
                txtF1.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtA.Text = "0"
            Case 10
                lblF1.Visible = True
                txtF1.Visible = True
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtA.Text = "0"
            Case 11
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 12
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblF1.Visible = True
                txtF1.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtA.Text = "0"
            Case 13
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 14
                lblR4.Visible = True
                txtR4.Visible = True
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 15
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblR4.Visible = True
                txtR4.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 16
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblLAT.Visible = True
                txtLAT.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblDAT.Visible = True
                txtDAT.Visible = True
                lblR4.Visible = True
                txtR4.Visible = True
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 17
                lblR4.Visible = True
                txtR4.Visible = True
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 18
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblR4.Visible = True
                txtR4.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 19
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblLAT.Visible = True
                txtLAT.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                lblDAT.Visible = True
                txtDAT.Visible = True
                lblR4.Visible = True
                txtR4.Visible = True
                txtF1.Text = "0"
                txtA.Text = "0"
            ' A is the only optional field shown; it is not zeroed, so a stored or typed value is
            ' kept.
            Case 20
                lblA.Visible = True
                txtA.Visible = True
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"

            Case 21
                lblL2.Visible = True
                txtL2.Visible = True
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblD3.Visible = True
                txtD3.Visible = True
                txtLAT.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 22
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 23
                lblL3.Visible = True
                txtL3.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                txtL2.Text = "0"
                txtLAT.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            Case 24
                ' Shows LAT, D2 and DAT but not L2 or L3, a layout no other tool uses.
                lblLAT.Visible = True
                txtLAT.Visible = True
                lblD2.Visible = True
                txtD2.Visible = True
                lblDAT.Visible = True
                txtDAT.Visible = True
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtD3.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
            ' Only this branch hides L1 and D1, for any tool number not listed above.
            Case Else
                lblL1.Visible = False
                txtL1.Visible = False
                lblD1.Visible = False
                txtD1.Visible = False
                txtL2.Text = "0"
                txtL3.Text = "0"
                txtLAT.Text = "0"
                txtD2.Text = "0"
                txtD3.Text = "0"
                txtDAT.Text = "0"
                txtR4.Text = "0"
                txtF1.Text = "0"
                txtA.Text = "0"
        End Select
    End Sub

    ''' <summary>
    ''' Returns True for each tool number that SetVisible knows and False for any other. For tool 20
    ''' it also shows the A field again.
    ''' </summary>
    Private Function CheckParam() As Boolean
        CheckParam = True
        Select Case actToolType
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
            Case 8
            Case 10
            Case 11
            Case 12
            Case 13
            Case 14
            Case 15
            Case 16
            Case 17
            Case 18
            Case 19
            Case 20
                lblA.Visible = True
                txtA.Visible = True
            Case 21
            Case 22
            Case 23
            Case 24
            Case Else
                CheckParam = False
        End Select
    End Function

    ''' <summary>
    ''' Hides the optional labels and boxes (lblR4 is hidden here along with txtR4); L1 and D1 stay
    ''' as they were.
    ''' </summary>
    Private Sub hideAll()
        lblD2.Visible = False
        lblD3.Visible = False
        lblDAT.Visible = False
        lblL2.Visible = False
        lblL3.Visible = False
        lblLAT.Visible = False
        lblR4.Visible = False
        txtD2.Visible = False
        txtD3.Visible = False
        txtDAT.Visible = False
        txtL2.Visible = False
        txtL3.Visible = False
        txtLAT.Visible = False
        lblF1.Visible = False
        txtF1.Visible = False
        txtR4.Visible = False
        lblA.Visible = False
        txtA.Visible = False
    End Sub

    ''' <summary>
    ''' The order matters: SetVisible zeros the hidden fields, then LoadSetting overwrites only
    ''' fields that have stored values, which are the ones this tool shows.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' Indexes ToolTypes by combo position; this relies on Converters keeping Algorithms'
        ' order.
        actToolType = ToolTypes(cmbType.SelectedIndex)
        SetVisible()
        LoadSetting(cmbType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Every dimension box routes through NumericTextChanged. e.Cancel is never set, so focus can
    ''' always leave the box.
    ''' </summary>
    Private Sub txtL1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL1.Validating
        NumericTextChanged(sender)
    End Sub
    ''' <summary>
    ''' Errors in CheckSingleText are reported and execution resumes, so validation never stops the
    ''' user; DefVal is not passed on.
    ''' </summary>
    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As Single = 0.0)
        On Error GoTo err_
        CheckSingleText(sender)
        Exit Sub
err_:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub txtL2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL2.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtL3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtL3.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtLAT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLAT.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtD1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD1.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtD2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD2.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtD3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtD3.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtDAT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDAT.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtR4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtR4.Validating
        NumericTextChanged(sender)
    End Sub
    Private Sub txtF1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtF1.Validating
        NumericTextChanged(sender)
    End Sub
    ''' <summary>
    ''' Last of the eleven field handlers; each one calls NumericTextChanged in the same way.
    ''' </summary>
    Private Sub txtA_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtA.Validating
        NumericTextChanged(sender)
    End Sub
End Class
