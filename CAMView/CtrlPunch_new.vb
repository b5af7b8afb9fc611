''' <summary>
''' A settings panel for punch patterns. The user picks a shape in cmbForm, an X and Y raster, four
''' borders, and either an automatic size range (max width plus txtVal99) or up to eight explicit
''' sizes mirrored into Sizes. Field text is rewritten to the culture decimal separator while typing
''' or on leaving a field. Vorschau clears the contour collections and hands the values to Stanzbild
''' with a shape code. Settings persist under HKCU in RegFolder\Punch\&lt;shape name&gt;, and the
''' selected index is kept under a Startup subkey; the constructor reads Startup, which selects the
''' shape and loads its values. OK saves and copies the values into ActSetting, while Cancel, or
''' hiding without OK, clears PunchContours and disposes the panel.
''' </summary>
Public Class CtrlPunch_new
    ''' <summary>
    ''' Nine slots, but only 0 to 7 are bound to the size fields txtVal1 to txtVal8; slot 8 is never
    ''' written here. Values stay signed: RefreshSizes shows their absolute value and shows 0 as an
    ''' empty field.
    ''' </summary>
    Dim Sizes(8) As Single
    Dim NullSize As Single
    Dim MaxDim As Single
    Dim Raster As Single
    Dim Rastery As Single
    ''' <summary>
    ''' Set in the constructor from the current culture. Every numeric field is rewritten to use it
    ''' before IsNumeric and the implicit string-to-Single conversions run, and both of those follow
    ''' the current culture.
    ''' </summary>
    Dim DecSeparator As Char
    ''' <summary>
    ''' Shape names shown in cmbForm; the entry at the selected index also names the per-shape
    ''' registry subkey in SaveSettings and LoadSetting.
    ''' </summary>
    Dim Converters() As String
    Dim Algorithms() As String
    ''' <summary>
    ''' Set only by cmdOk_Click just before disposing, so the VisibleChanged handler skips the
    ''' cancel path once; that handler resets it to False on every call.
    ''' </summary>
    Dim KeepConts As Boolean = False

    Public Sub New()
        MyBase.New()
        On Error GoTo Fehler
        InitializeComponent()
        Dim x As Single = 0.5
        ' Second character of the formatted 0.5: "0,5" gives a comma and "0.5" gives a dot.
        DecSeparator = Mid(x.ToString, 2, 1)
        Dim Counter As Integer
        Dim Counter2 As Integer
        Dim Index As Integer
        'Finde alle Algorithmen von diesem Punch
        ReDim Algorithms(1)
        Counter2 = 0
        For Index = 0 To UBound(Algorithms)
            Counter2 = Counter2 + 1
            If Algorithms(Counter2 - 1) <> "" Then
                Counter = Counter + 1
                ReDim Preserve Converters(Counter)
                Converters(Counter - 1) = Algorithms(Counter2 - 1)
            End If
        Next
        ' When nothing was copied, Converters gets two slots and only slot 1 holds the placeholder
        ' text, so slot 0 stays empty.
        If Counter = 0 Then
            ReDim Converters(1)
            Converters(1) = "No Licences Available"
        End If
        cmbForm.DataSource = Converters

        ' Default manual sizes, already ordered large to small; slot 7 is 0 and therefore shows as
        ' an empty field.
        Sizes(0) = 9
        Sizes(1) = 7
        Sizes(2) = 5
        Sizes(3) = 4
        Sizes(4) = 3
        Sizes(5) = 2
        Sizes(6) = 1
        Sizes(7) = 0

        NullSize = 1.0
        Raster = 10
        MaxDim = 9

        txtRaster.Text = Raster.ToString
        txtVal99.Text = NullSize.ToString
        txtMaxBreite.Text = MaxDim.ToString
        RefreshSizes()

        ' If this changes the check state, CheckBox1_CheckedChanged runs and replaces the txtVal99
        ' and txtMaxBreite text just written with "0" and with 90 percent of the raster.
        CheckBox1.Checked = True

        ' Reads "Selection" from the Startup key and loads that shape's values through
        ' cmbForm_SelectedIndexChanged. If the key is missing, the defaults stay.
        LoadSetting()

        ' Borders may still be empty or hold loaded text; text that is not numeric becomes "0", so
        ' the border fields hold numeric text before Vorschau converts them with CInt.
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")

        Translate_Childform(Me)

        ' Falls back to the first Converters entry when loading left no shape text in the combo
        ' box.
        If cmbForm.Text = "" Then
            cmbForm.Text = Converters(0)
        End If
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub Vorschau()
        On Error GoTo Fehler

        ' Each preview starts from empty contour collections, so repeated previews do not pile
        ' contours on top of each other.
        GravContours.Clear()
        LaserContours.Clear()
        PunchContours.Clear()
        AllContours.Clear()
        PreviewContour.Clear()

        ' In manual mode the sizes are de-duplicated and sorted before drawing, and the fields are
        ' rewritten to match, so the user sees the same order that is passed to Stanzbild.
        If CheckBox1.Checked = False Then
            SortSizeArray()
            RefreshSizes()
        End If

        ' The selected entry is matched case-insensitively against the translated shape names. The
        ' fifth Stanzbild argument is the shape code: 0 for round and 1 for square. Any other
        ' entry draws nothing.
        Select Case LCase(cmbForm.SelectedItem)
            Case LCase(GetText("_1030_302", "Rund"))
                ' CInt rounds to the nearest integer with ties to even, so a raster of 10.5 is
                ' passed as 10 and a raster of 11.5 as 12.
                Stanzbild(CheckBox1.Checked, CInt(txtRaster.Text), CInt(txtRasterY.Text), Sizes, 0, False, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), CInt(txtBorderLeft.Text), CInt(txtBorderRight.Text), CInt(txtBorderTop.Text), CInt(txtBorderBottom.Text))
            Case LCase(GetText("_1030_303", "Quadrat"))
                Stanzbild(CheckBox1.Checked, CInt(txtRaster.Text), CInt(txtRasterY.Text), Sizes, 1, False, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), CInt(txtBorderLeft.Text), CInt(txtBorderRight.Text), CInt(txtBorderTop.Text), CInt(txtBorderBottom.Text))
        End Select
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CtrlPunch_new_VisibleChanged(sender As System.Object, e As EventArgs) Handles Me.VisibleChanged
        On Error GoTo Fehler
        ' Hiding the panel without OK discards the punch contours through the cancel path.
        If Me.Visible = False Then
            If Not KeepConts Then
                cmdCancel_Click(Nothing, Nothing)
            End If
        End If
        ' Reset so that the next hide cancels again unless OK sets the flag first.
        KeepConts = False
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub RefreshSizes()
        On Error GoTo Fehler
        ' Example: a slot holding -4 shows "4", and a slot holding 0 shows an empty field.
        If Sizes(0) <> 0 Then
            txtVal1.Text = Math.Abs(Sizes(0)).ToString
        Else
            txtVal1.Text = ""
        End If
        If Sizes(1) <> 0 Then
            TxtVal2.Text = Math.Abs(Sizes(1)).ToString
        Else
            TxtVal2.Text = ""
        End If
        If Sizes(2) <> 0 Then
            txtVal3.Text = Math.Abs(Sizes(2)).ToString
        Else
            txtVal3.Text = ""
        End If
        If Sizes(3) <> 0 Then
            txtVal4.Text = Math.Abs(Sizes(3)).ToString
        Else
            txtVal4.Text = ""
        End If
        If Sizes(4) <> 0 Then
            txtVal5.Text = Math.Abs(Sizes(4)).ToString
        Else
            txtVal5.Text = ""
        End If
        If Sizes(5) <> 0 Then
            txtVal6.Text = Math.Abs(Sizes(5)).ToString
        Else
            txtVal6.Text = ""
        End If
        If Sizes(6) <> 0 Then
            txtVal7.Text = Math.Abs(Sizes(6)).ToString
        Else
            txtVal7.Text = ""
        End If
        If Sizes(7) <> 0 Then
            txtVal8.Text = Math.Abs(Sizes(7)).ToString
        Else
            txtVal8.Text = ""
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error GoTo Fehler
        ' Automatic mode disables the eight explicit size fields and shows max width and min value
        ' instead; manual mode does the reverse.
        txtVal1.Enabled = Not CheckBox1.Checked
        TxtVal2.Enabled = Not CheckBox1.Checked
        txtVal3.Enabled = Not CheckBox1.Checked
        txtVal4.Enabled = Not CheckBox1.Checked
        txtVal5.Enabled = Not CheckBox1.Checked
        txtVal6.Enabled = Not CheckBox1.Checked
        txtVal7.Enabled = Not CheckBox1.Checked
        txtVal8.Enabled = Not CheckBox1.Checked

        If CheckBox1.Checked Then
            txtMaxBreite.Visible = True
            txtMaxBreite.Enabled = True
            Label5.Visible = True
            ' Max width defaults to 90 percent of the X raster, rounded to one decimal: a raster
            ' of 12 gives 10.8. Both branches reset txtVal99 to "0".
            txtMaxBreite.Text = Math.Round(CSng(txtRaster.Text) * 0.9, 1).ToString
            txtVal99.Visible = True
            txtVal99.Text = "0"
            Label4.Visible = True
        Else
            txtMaxBreite.Visible = False
            Label5.Visible = False
            txtVal99.Visible = False
            txtVal99.Text = "0"
            Label4.Visible = False
        End If
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        ' Vars_Available is cleared before the preview; SaveSettings sets it again when OK is
        ' pressed.
        vars.ActSetting.Vars_Available = False
        Vorschau()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo Fehler
        ' Saves in two steps. First the per-shape values go under the shape's subkey, then the
        ' selected index goes under Startup. Both calls also refill ActSetting from the fields.
        SaveSettings(cmbForm.SelectedIndex)
        SaveSettings()
        ' Set before Dispose so that, if disposing hides the panel and raises VisibleChanged, the
        ' cancel path does not clear the previewed contours.
        KeepConts = True
        Me.Dispose()
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Fehler
        ' Discards the previewed punch contours, calls ZoomIn(1) and disposes the panel.
        ' VisibleChanged also reaches this handler, passing Nothing for both arguments.
        PunchContours.Clear()
        ZoomIn(1)
        Me.Dispose()
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Zeroes equal values among slots 0 to 7, then bubble-sorts slots 0 to 7 from large to
    ''' small, so zeros end up last. Example: 9,7,5,7,3 becomes 9,7,5,0,3 and then 9,7,5,3,0.
    ''' Sizes(8) takes no part.
    ''' </summary>
    Private Sub SortSizeArray()
        'to sort the sizes by size
        On Error GoTo Fehler
        Dim Counter As Integer
        Dim Counter2 As Integer
        Dim Zwischenspeicher As Single

        ' Counter2 stops at UBound - 1 = 7, so only slots 0 to 7 are compared.
        For Counter = 0 To UBound(Sizes) - 1
            For Counter2 = Counter + 1 To UBound(Sizes) - 1
                If Sizes(Counter) = Sizes(Counter2) Then Sizes(Counter2) = 0
            Next
        Next

        Dim Changes As Boolean = True
        Do While Changes = True
            'to sort this array from large to small
            Changes = False
            ' Compares pairs up to slots 6 and 7. The comparison is signed, so a negative size
            ' sorts behind the zeros: 5, -3, 0 becomes 5, 0, -3.
            For Counter = 0 To UBound(Sizes) - 2
                If Sizes(Counter) < Sizes(Counter + 1) Then
                    Zwischenspeicher = Sizes(Counter)
                    Sizes(Counter) = Sizes(Counter + 1)
                    Sizes(Counter + 1) = Zwischenspeicher
                    Changes = True
                End If
            Next
        Loop
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtRaster_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRaster.TextChanged
        ' An empty or non-numeric raster is replaced with "1" while typing, so clearing the field
        ' shows "1" at once.
        NumericTextChanged(sender, "1")
    End Sub
    Private Sub txtRasterY_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRasterY.TextChanged
        NumericTextChanged(sender, "1")
    End Sub
    ''' <summary>
    ''' When a size field loses focus it writes back into its own Sizes slot: txtValN goes to slot
    ''' N-1.
    ''' </summary>
    Private Sub TxtVal2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtVal2.Validating
        CheckNumericText(sender, 1)
    End Sub
    Private Sub txtVal1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal1.Validating
        CheckNumericText(sender, 0)
    End Sub
    Private Sub txtVal3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal3.Validating
        CheckNumericText(sender, 2)
    End Sub
    Private Sub txtVal4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal4.Validating
        CheckNumericText(sender, 3)
    End Sub
    Private Sub txtVal5_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal5.Validating
        CheckNumericText(sender, 4)
    End Sub
    Private Sub txtVal6_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal6.Validating
        CheckNumericText(sender, 5)
    End Sub
    Private Sub txtVal7_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal7.Validating
        CheckNumericText(sender, 6)
    End Sub
    Private Sub txtVal8_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal8.Validating
        CheckNumericText(sender, 7)
    End Sub
    ''' <summary>
    ''' Max width, min value and the borders only get text normalization; unlike the size fields,
    ''' they are not mirrored into Sizes.
    ''' </summary>
    Private Sub txtMaxBreite_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxBreite.Validating
        NumericTextChanged(sender, "0")
    End Sub
    ''' <summary>
    ''' Both comma and dot become the culture separator, so "0.5" and "0,5" both parse, but "1.000"
    ''' reads as 1. Invalid text becomes "0" and clears the Sizes slot to 0. A negative index
    ''' only normalizes the text.
    ''' </summary>
    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer)
        On Error GoTo Fehler
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.Text = "0"
            If index >= 0 Then
                Sizes(index) = 0
            End If
        Else
            If index >= 0 Then
                ' The late-bound assignment converts the text to Single with the current culture,
                ' which is why the separators were normalized first.
                Sizes(index) = sender.text
            End If
        End If
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub txtVal99_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVal99.Validating
        NumericTextChanged(sender, "0")
    End Sub

    ''' <summary>
    ''' With an index, writes every field of that shape under its own subkey; without one, writes
    ''' only the selected index under "Startup". An index whose Converters entry is empty falls back
    ''' to "Startup" as the subkey name.
    ''' </summary>
    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Dim regkey As Microsoft.Win32.RegistryKey
        Dim Converter As String = "Startup"

        Try
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then
                    Converter = Converters(aFunction)
                End If
            End If
            ' CreateSubKey opens the key, or creates it if it is missing. SetValue stores the
            ' Boolean checkbox state as text, and LoadSetting converts it back.
            regkey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Punch\" & Converter)
            If aFunction < 0 Then
                regkey.SetValue("Selection", cmbForm.SelectedIndex)
            Else
                regkey.SetValue("txtRaster", txtRaster.Text)
                regkey.SetValue("txtRasterY", txtRasterY.Text)
                regkey.SetValue("CheckBox1", CheckBox1.Checked)
                regkey.SetValue("txtVal1", txtVal1.Text)
                regkey.SetValue("txtVal2", TxtVal2.Text)
                regkey.SetValue("txtVal3", txtVal3.Text)
                regkey.SetValue("txtVal4", txtVal4.Text)
                regkey.SetValue("txtVal5", txtVal5.Text)
                regkey.SetValue("txtVal6", txtVal6.Text)
                regkey.SetValue("txtVal7", txtVal7.Text)
                regkey.SetValue("txtVal8", txtVal8.Text)
                regkey.SetValue("txtMaxBreite", txtMaxBreite.Text)
                regkey.SetValue("txtVal99", txtVal99.Text)
                regkey.SetValue("txtBorderBottom", txtBorderBottom.Text)
                regkey.SetValue("txtBorderLeft", txtBorderLeft.Text)
                regkey.SetValue("txtBorderRight", txtBorderRight.Text)
                regkey.SetValue("txtBorderTop", txtBorderTop.Text)
            End If
            regkey.Flush()
            regkey.Close()
            regkey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
        Try
            ' ActSetting is refilled from the field text after the registry write, even when that
            ' write failed.
            ActSetting.Vars_Available = True
            ActSetting.AutomaticDimension = CheckBox1.Checked
            ActSetting.BorderBottom = txtBorderBottom.Text
            ActSetting.BorderLeft = txtBorderLeft.Text
            ActSetting.BorderRight = txtBorderRight.Text
            ActSetting.BorderTop = txtBorderTop.Text
            ActSetting.ConverterType = "Punch " & cmbForm.Text
            ActSetting.RasterX = txtRaster.Text
            ActSetting.RasterY = txtRasterY.Text
            If CheckBox1.Checked Then
                ActSetting.DimMax = txtMaxBreite.Text
                ActSetting.DimMin = txtVal99.Text
            Else
                ' Nine entries, of which only 0 to 7 are filled. The first size field and the last
                ' filled size field serve as max and min.
                ReDim ActSetting.Dims(8)
                ActSetting.Dims(0) = txtVal1.Text
                ActSetting.Dims(1) = TxtVal2.Text
                ActSetting.Dims(2) = txtVal3.Text
                ActSetting.Dims(3) = txtVal4.Text
                ActSetting.Dims(4) = txtVal5.Text
                ActSetting.Dims(5) = txtVal6.Text
                ActSetting.Dims(6) = txtVal7.Text
                ActSetting.Dims(7) = txtVal8.Text
                ActSetting.DimMax = txtVal1.Text
                ActSetting.DimMin = txtVal8.Text
                ' Scans from the last field upward. With 9, 7 and 5 filled and the rest empty,
                ' DimMin becomes "5"; if every field is empty, DimMin keeps txtVal8's empty text.
                For Each SizeField As Object In New Object() {txtVal8, txtVal7, txtVal6, txtVal5, txtVal4, txtVal3, TxtVal2, txtVal1}
                    If SizeField.Text <> "" Then
                        ActSetting.DimMin = SizeField.Text
                        Exit For
                    End If
                Next
                ActSetting.Vars_Available = True
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of SaveSettings. Without an index it restores the selected shape; with one it fills
    ''' the fields from that shape's subkey. A missing key leaves the fields unchanged, and any
    ''' exception ends loading silently.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Dim regkey As Microsoft.Win32.RegistryKey

        Dim Converter As String = "Startup"
        Try

            If aFunction >= 0 Then
                'Einstellung lesen
                If Converters(aFunction) <> "" Then
                    Converter = Converters(aFunction)
                End If
            End If
            regkey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Punch\" & Converter)
            If regkey Is Nothing Then
                Exit Sub
            End If

            If aFunction < 0 Then
                ' Assigning the same index raises no SelectedIndexChanged, so the handler is
                ' called directly to load that shape's values; otherwise the assignment raises it.
                ' A missing Selection value converts to 0.
                If cmbForm.SelectedIndex = CInt(regkey.GetValue("Selection")) Then
                    cmbForm_SelectedIndexChanged(cmbForm, EventArgs.Empty)
                Else
                    cmbForm.SelectedIndex = regkey.GetValue("Selection")
                End If
            Else
                ' Missing values read as Nothing, which leaves empty text, or False for the
                ' checkbox.
                txtRaster.Text = regkey.GetValue("txtRaster")
                txtRasterY.Text = regkey.GetValue("txtRasterY")
                ' Loaded after txtRaster and before txtMaxBreite and txtVal99. If the check state
                ' changes, CheckBox1_CheckedChanged derives max width from the loaded raster and
                ' resets txtVal99, and the next lines then restore the saved values.
                CheckBox1.Checked = regkey.GetValue("CheckBox1")
                txtVal1.Text = regkey.GetValue("txtVal1")
                TxtVal2.Text = regkey.GetValue("txtVal2")
                txtVal3.Text = regkey.GetValue("txtVal3")
                txtVal4.Text = regkey.GetValue("txtVal4")
                txtVal5.Text = regkey.GetValue("txtVal5")
                txtVal6.Text = regkey.GetValue("txtVal6")
                txtVal7.Text = regkey.GetValue("txtVal7")
                txtVal8.Text = regkey.GetValue("txtVal8")
                txtMaxBreite.Text = regkey.GetValue("txtMaxBreite")
                txtVal99.Text = regkey.GetValue("txtVal99")
                txtBorderBottom.Text = regkey.GetValue("txtBorderBottom")
                txtBorderTop.Text = regkey.GetValue("txtBorderTop")
                txtBorderLeft.Text = regkey.GetValue("txtBorderLeft")
                ' Registry value names are case-insensitive, so "txtBorderright" finds the value
                ' saved as "txtBorderRight".
                txtBorderRight.Text = regkey.GetValue("txtBorderright")
                'Werte prüfen und ggf korrigieren
                CheckNumericText(txtVal1, 0)
                ' Together with the txtVal1 call above, these rebuild Sizes slots 0 to 7 from the
                ' loaded text; empty or invalid fields become "0" and clear their slot.
                CheckNumericText(TxtVal2, 1)
                CheckNumericText(txtVal3, 2)
                CheckNumericText(txtVal4, 3)
                CheckNumericText(txtVal5, 4)
                CheckNumericText(txtVal6, 5)
                CheckNumericText(txtVal7, 6)
                CheckNumericText(txtVal8, 7)
            End If

            regkey.Close()
            regkey.Dispose()

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    Private Sub cmbForm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForm.SelectedIndexChanged
        On Error GoTo Fehler
        ' Loads the newly selected shape's values. Borders that are then empty or invalid get "0",
        ' for example when the subkey lacked them.
        LoadSetting(cmbForm.SelectedIndex)
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As String = "0")
        On Error GoTo Fehler
        ' Replacing Text moves the caret to the start, so its position is saved and restored; this
        ' matters because the raster fields run this on every keystroke.
        Dim Caret As Integer = sender.SelectionStart
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        sender.SelectionStart = Caret
        ' Unlike CheckNumericText, this never touches Sizes; it only replaces non-numeric text
        ' with DefVal.
        If Not IsNumeric(sender.Text) Then
            sender.text = DefVal
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtBorderLeft_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderLeft.Validating
        ' Borders fall back to "0" when the field is left, the same default used after loading a
        ' shape.
        NumericTextChanged(sender, "0")
    End Sub
    Private Sub txtBorderTop_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderTop.Validating
        NumericTextChanged(sender, "0")
    End Sub
    Private Sub txtBorderRight_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderRight.Validating
        NumericTextChanged(sender, "0")
    End Sub
    Private Sub txtBorderBottom_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderBottom.Validating
        NumericTextChanged(sender, "0")
    End Sub
End Class
