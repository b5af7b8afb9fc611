' A dialog for configuring and previewing a raster conversion. The user picks a converter in
' cmbForm and sets the raster spacing, four borders, and size levels; the levels are either
' automatic (a maximum width and a minimum) or up to eight manual values. Vorschau clears the
' shared contour collections and passes these values to the conversion routine that matches the
' selected entry. Values are stored per converter under the current user's registry and reloaded
' whenever the selection changes. OK saves them and copies them into ActSetting, while closing any
' other way runs the cancel path, which clears the generated contours.
Imports Microsoft.Win32
Public Class Gravurbild
    ''' <summary>
    ''' Holds the eight manual size levels in slots 0 to 7, which mirror txtVal1 to txtVal8; slot 8
    ''' is never read or written by this form. A value of 0 means the level is unused and shows as
    ''' an empty box.
    ''' </summary>
    Dim Sizes(8) As Single
    Dim NullSize As Single
    Dim MaxDim As Single
    Dim Raster As Single
    Dim Rastery As Single
    ''' <summary>
    ''' The current culture's decimal separator, used so that users can type either ',' or '.' in
    ''' numeric boxes.
    ''' </summary>
    Dim DecSeparator As Char
    Dim Converters() As String
    Dim Algorithms() As String
    ''' <summary>
    ''' Set only by OK just before disposing, so that the VisibleChanged handler does not treat the
    ''' closing as a cancel; it is reset after every visibility change.
    ''' </summary>
    Dim KeepConts As Boolean = False

    Sub New()
        ' This call is required by the designer.
        On Error GoTo ErrorHandler
        InitializeComponent()

        Dim TempS As Single = 0.5
        ' Formatting 0.5 in the current culture yields "0.5" or "0,5", so the second character is
        ' the separator, for example ',' on a German system.
        DecSeparator = Mid(TempS.ToString, 2, 1)

        ReDim Algorithms(12)
        Dim ActSearch As Integer = 0
        Dim Found As Integer = 0
        ' Copies each non-empty entry of Algorithms into Converters, growing Converters with ReDim
        ' Preserve as entries are found.
        For I As Integer = 0 To UBound(Algorithms)
            ActSearch += 1
            If Algorithms(ActSearch - 1) <> "" Then
                Found += 1
                ReDim Preserve Converters(Found)
                Converters(Found - 1) = Algorithms(ActSearch - 1)
            End If
        Next I
        ' With no usable entries, the combo still gets a list, holding a single notice text.
        If Found = 0 Then
            ReDim Converters(1)
            Converters(1) = "No Licences Available"
        End If
        cmbForm.DataSource = Converters
        ' Default levels are 9, 7, 5, 4, 3, 2 and 1, with the eighth unused; the defaults are a
        ' minimum of 0.2, a raster of 10 and a maximum width of 9. LoadSetting below may overwrite
        ' all of them with stored values.
        Sizes(0) = 9
        Sizes(1) = 7
        Sizes(2) = 5
        Sizes(3) = 4
        Sizes(4) = 3
        Sizes(5) = 2
        Sizes(6) = 1
        Sizes(7) = 0
        NullSize = 0.2
        Raster = 10
        MaxDim = 9
        txtRaster.Text = Raster.ToString
        txtVal99.Text = NullSize.ToString
        txtMaxBreite.Text = MaxDim.ToString
        RefreshSizes()
        ' Starts in automatic mode; if this changes the box, CheckedChanged fills txtMaxBreite
        ' with 90 % of the raster, for example 9 for the default 10.
        CheckBox1.Checked = True
        LoadSetting()
        ' Loaded or empty border values are normalised to numbers, with "0" for anything
        ' non-numeric, because Vorschau converts them with CInt.
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")
        Translate_Childform(Me)

        ' Falls back to the first converter entry when neither the data binding nor the stored
        ' selection produced a text.
        If cmbForm.Text = "" Then cmbForm.Text = Converters(0)
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Builds the preview. It empties all contour collections, then calls the routine that matches
    ''' the selected converter, passing the current raster, size, and border values.
    ''' </summary>
    Public Sub Vorschau()
        'Vorschau der Gravur
        On Error GoTo ErrorHandler
        GravContours.Clear()
        LaserContours.Clear()
        PunchContours.Clear()
        AllContours.Clear()
        PreviewContour.Clear() 'Kontur der Dimension 9+1 löschen
        ' In manual mode the levels are de-duplicated and sorted in descending order first, and
        ' the boxes are refreshed to show that order.
        If Not CheckBox1.Checked Then
            SortSizeArray()
            RefreshSizes()
        End If
        ' CInt rounds to whole units, so a border typed as 12.6 is used as 13 and is written back
        ' as 13 below.
        Dim AxisMinX As Integer = CInt(txtBorderLeft.Text)
        Dim AxisMinY As Integer = CInt(txtBorderTop.Text)
        Dim AxisMaxX As Integer = CInt(txtBorderRight.Text)
        Dim AxisMaxY As Integer = CInt(txtBorderBottom.Text)
        ' The selected item is lowercased and compared with the lowercased result of GetText plus
        ' any suffix, so matching ignores case. An item that matches no case, such as the notice
        ' text, produces no contours.
        Select Case LCase(cmbForm.SelectedItem)
            Case LCase(GetText("_1030_400", "Rund"))
                Stanzbild(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, True, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_401", "Linien Vertikal"))
                ' The integer after Sizes selects the variant: for the line converters 0 is
                ' vertical, 1 is horizontal and 2 is a grid; the other converters use only 0 and
                ' 1.
                ConvertToLines(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_402", "Linien Horizontal"))
                ConvertToLines(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 1, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_403", "Linien Gitter"))
                ConvertToLines(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 2, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_404", "Gravur Vertikal") & " (Z)")
                ConvertToZickZack(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_405", "Gravur Horizontal") & " (Z)")
                ConvertToZickZack(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 1, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_406", "Lasergravur Vertikal") & " (O)")
                ConvertToLaser(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_407", "Lasergravur Horizontal") & " (O)")
                ConvertToLaser(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 1, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)

            ' The (O), (S) and (Z) laser entries share the same GetText keys and differ only in
            ' their suffix, so the suffix alone decides which laser routine runs.
            Case LCase(GetText("_1030_406", "Lasergravur Vertikal") & " (S)")
                ConvertToLaserS(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_407", "Lasergravur Horizontal") & " (S)")
                ConvertToLaserS(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 1, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_406", "Lasergravur Vertikal") & " (Z)")
                ConvertToLaserZ(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 0, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
            Case LCase(GetText("_1030_407", "Lasergravur Horizontal") & " (Z)")
                ConvertToLaserZ(CheckBox1.Checked, CSng(txtRaster.Text), CSng(txtRasterY.Text), Sizes, 1, CSng(txtVal99.Text), CSng(txtMaxBreite.Text), True, AxisMinX, AxisMaxX, AxisMinY, AxisMaxY)
        End Select
        ' The border variables are written back so that the boxes show the rounded integers, plus
        ' any change the conversion routine made if it takes them by reference.
        txtBorderBottom.Text = AxisMaxY.ToString
        txtBorderTop.Text = AxisMinY.ToString
        txtBorderLeft.Text = AxisMinX.ToString
        txtBorderRight.Text = AxisMaxX.ToString
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Hiding the dialog by any means other than OK runs the cancel logic, which discards the
    ''' generated contours.
    ''' </summary>
    Private Sub Gravurbild_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo ErrorHandler
        If Me.Visible = False Then
            'If not OK Button was clicked.... 
            If Not KeepConts Then cmdCancel_Click(Nothing, Nothing) 'Cancel
        End If
        KeepConts = False
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Copies Sizes slots 0 to 7 into the eight boxes, showing absolute values and leaving a box
    ''' empty when its slot is 0.
    ''' </summary>
    Private Sub RefreshSizes()
        On Error GoTo ErrorHandler
        If Sizes(0) <> 0 Then txtVal1.Text = Math.Abs(Sizes(0)).ToString Else txtVal1.Text = ""
        If Sizes(1) <> 0 Then TxtVal2.Text = Math.Abs(Sizes(1)).ToString Else TxtVal2.Text = ""
        If Sizes(2) <> 0 Then txtVal3.Text = Math.Abs(Sizes(2)).ToString Else txtVal3.Text = ""
        If Sizes(3) <> 0 Then txtVal4.Text = Math.Abs(Sizes(3)).ToString Else txtVal4.Text = ""
        If Sizes(4) <> 0 Then txtVal5.Text = Math.Abs(Sizes(4)).ToString Else txtVal5.Text = ""
        If Sizes(5) <> 0 Then txtVal6.Text = Math.Abs(Sizes(5)).ToString Else txtVal6.Text = ""
        If Sizes(6) <> 0 Then txtVal7.Text = Math.Abs(Sizes(6)).ToString Else txtVal7.Text = ""
        If Sizes(7) <> 0 Then txtVal8.Text = Math.Abs(Sizes(7)).ToString Else txtVal8.Text = ""
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Automatic mode disables the eight manual boxes and shows the maximum-width field; manual
    ''' mode enables them and hides that field.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error GoTo ErrorHandler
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
            ' Re-derives the maximum width as 90 % of the raster, rounded to one decimal: a raster
            ' of 3 gives 2.7.
            txtMaxBreite.Text = Math.Round(CSng(txtRaster.Text) * 0.9, 1).ToString
        Else
            txtMaxBreite.Visible = False
            Label5.Visible = False
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Vorschau()
    End Sub


    ''' <summary>
    ''' Saves the settings under the selected converter's name and fills ActSetting before closing.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler
        SaveSettings(cmbForm.SelectedIndex)

        ' This must be set before Dispose, so that the VisibleChanged handler, if it fires while
        ' the form closes, skips the cancel path.
        KeepConts = True
        Me.Dispose()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Clears the engraving and laser contours, marks ActSetting as not available, calls ZoomIn(1),
    ''' and closes the dialog.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo ErrorHandler
        GravContours.Clear()
        LaserContours.Clear()
        ActSetting.Vars_Available = False
        ZoomIn(1)
        Me.Dispose()
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' Duplicate values among slots 0 to 7 are set to 0, and the slots are then bubble-sorted in
    ''' descending order. For example, 9,7,5,7,3,0,0,0 becomes 9,7,5,0,3,0,0,0 and then
    ''' 9,7,5,3,0,0,0,0, so the zeros collect at the end. Slot 8 is left untouched.
    ''' </summary>
    Private Sub SortSizeArray()
        'Doppelte Werte in Array Sizes() löschen und neu sortieren
        On Error GoTo ErrorHandler
        Dim m As Single
        For I As Integer = 0 To UBound(Sizes) - 1
            For J As Integer = I + 1 To UBound(Sizes) - 1
                If Sizes(I) = Sizes(J) Then Sizes(J) = 0
            Next J
        Next I
        Dim Flag As Boolean = True
        ' The passes repeat until one full pass makes no swap.
        While Flag
            'Sortierung gemäss Array
            Flag = False
            For i As Integer = 0 To UBound(Sizes) - 2
                If Sizes(i) < Sizes(i + 1) Then
                    m = Sizes(i)
                    Sizes(i) = Sizes(i + 1)
                    Sizes(i + 1) = m
                    Flag = True
                End If
            Next
        End While
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtRaster_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaster.TextChanged
        ' An empty or non-numeric raster is immediately replaced by "1".
        NumericTextChanged(sender, "1")
    End Sub

    Private Sub txtRasterY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRasterY.TextChanged
        NumericTextChanged(sender, "1")
    End Sub

    Private Sub TxtVal2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtVal2.Validating
        ' Each manual size box passes its own Sizes slot, so a valid entry is stored directly into
        ' the array.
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

    Private Sub txtMaxBreite_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxBreite.Validating
        NumericTextChanged(sender, "0")
    End Sub

    ''' <summary>
    ''' Normalises the separator and replaces non-numeric text with "0". Only numeric text is copied
    ''' into Sizes(index), so a rejected entry leaves the previous array value in place. An index
    ''' below 0 only checks the text.
    ''' </summary>
    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer) 'ohne Trennzeichenfehler
        On Error GoTo ErrorHandler
        ' Both ',' and '.' are turned into the culture's separator, so typing "2.5" on a comma
        ' culture becomes "2,5" and stays numeric.
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.Text = "0"
        Else
            If index >= 0 Then Sizes(index) = sender.text
        End If
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub txtVal99_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVal99.Validating
        NumericTextChanged(sender, "0")
    End Sub
    ''' <summary>
    ''' Writes the dialog values to the registry and then into ActSetting. With an index, it also
    ''' stores the combo's selected index and uses that converter's name as the subkey; without one,
    ''' it writes to the subkey "Startup".
    ''' </summary>
    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Try
            Dim ParamName As String = "Startup"
            Dim regSubKey As RegistryKey
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then ParamName = Converters(aFunction)
                regSubKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Gravur")
                regSubKey.SetValue("Selection", cmbForm.SelectedIndex)
                regSubKey.Flush()
                regSubKey.Close()
                regSubKey.Dispose()
            End If

            ' Every value is stored as the text shown in its box, and CheckBox1 is stored as its
            ' Boolean state. LoadSetting reads them back under the same names.
            regSubKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Gravur\" & ParamName)
            regSubKey.SetValue("txtRaster", txtRaster.Text)
            regSubKey.SetValue("txtRaster", txtRaster.Text)
            regSubKey.SetValue("txtRasterY", txtRasterY.Text)
            regSubKey.SetValue("CheckBox1", CheckBox1.Checked)
            regSubKey.SetValue("txtVal1", txtVal1.Text)
            regSubKey.SetValue("txtVal2", TxtVal2.Text)
            regSubKey.SetValue("txtVal3", txtVal3.Text)
            regSubKey.SetValue("txtVal4", txtVal4.Text)
            regSubKey.SetValue("txtVal5", txtVal5.Text)
            regSubKey.SetValue("txtVal6", txtVal6.Text)
            regSubKey.SetValue("txtVal7", txtVal7.Text)
            regSubKey.SetValue("txtVal8", txtVal8.Text)
            regSubKey.SetValue("txtMaxBreite", txtMaxBreite.Text)
            regSubKey.SetValue("txtVal99", txtVal99.Text)
            regSubKey.SetValue("txtBorderBottom", txtBorderBottom.Text)
            regSubKey.SetValue("txtBorderLeft", txtBorderLeft.Text)
            regSubKey.SetValue("txtBorderRight", txtBorderRight.Text)
            regSubKey.SetValue("txtBorderTop", txtBorderTop.Text)
            regSubKey.Flush()
            regSubKey.Close()
            regSubKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
        ' The registry step and the ActSetting step sit in separate Try blocks, so a registry
        ' failure is reported and ActSetting is still filled.
        Try
            ActSetting.Vars_Available = True
            ActSetting.AutomaticDimension = CheckBox1.Checked
            ActSetting.BorderBottom = txtBorderBottom.Text
            ActSetting.BorderLeft = txtBorderLeft.Text
            ActSetting.BorderRight = txtBorderRight.Text
            ActSetting.BorderTop = txtBorderTop.Text
            ActSetting.ConverterType = cmbForm.Text
            ActSetting.RasterX = txtRaster.Text
            ActSetting.RasterY = txtRasterY.Text
            ' In automatic mode the range comes from the maximum-width and minimum boxes. In
            ' manual mode the eight boxes are copied into Dims, with the first box taken as the
            ' maximum and the eighth as the minimum, matching the descending order that
            ' SortSizeArray produces.
            If CheckBox1.Checked Then
                ActSetting.DimMax = txtMaxBreite.Text
                ActSetting.DimMin = txtVal99.Text
            Else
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
                ActSetting.Vars_Available = True
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the values stored for a converter. Without an argument, it first reads the stored
    ''' selection index; a missing key or a stored -1 loads nothing and keeps the current values.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Dim regSubKey As RegistryKey = Nothing
        Try
            Dim ParamName As String = "Startup"
            If aFunction < 0 Then
                regSubKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Gravur")
                If regSubKey IsNot Nothing Then
                    aFunction = CInt(regSubKey.GetValue("Selection", -1))
                    regSubKey.Close()
                End If
            End If

            If aFunction >= 0 Then
                ' An index past the end of Converters keeps the subkey name "Startup".
                If aFunction <= UBound(Converters) AndAlso Converters(aFunction) <> "" Then ParamName = Converters(aFunction)
                ' Selecting the index in the combo may raise SelectedIndexChanged, which calls
                ' LoadSetting again for the same entry.
                If cmbForm.Items.Count > aFunction Then
                    cmbForm.SelectedIndex = aFunction
                    regSubKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Gravur\" & ParamName)
                    ' If nothing has been stored for this converter, the current box values stay
                    ' unchanged; Finally still runs.
                    If regSubKey Is Nothing Then Exit Sub

                    ' Missing values read as Nothing, so CStr gives an empty box and CBool gives
                    ' an unchecked box.
                    txtRaster.Text = CStr(regSubKey.GetValue("txtRaster"))
                    txtRasterY.Text = CStr(regSubKey.GetValue("txtRasterY"))
                    CheckBox1.Checked = CBool(regSubKey.GetValue("CheckBox1"))
                    txtVal1.Text = CStr(regSubKey.GetValue("txtVal1"))
                    TxtVal2.Text = CStr(regSubKey.GetValue("txtVal2"))
                    txtVal3.Text = CStr(regSubKey.GetValue("txtVal3"))
                    txtVal4.Text = CStr(regSubKey.GetValue("txtVal4"))
                    txtVal5.Text = CStr(regSubKey.GetValue("txtVal5"))
                    txtVal6.Text = CStr(regSubKey.GetValue("txtVal6"))
                    txtVal7.Text = CStr(regSubKey.GetValue("txtVal7"))
                    txtVal8.Text = CStr(regSubKey.GetValue("txtVal8"))
                    txtMaxBreite.Text = CStr(regSubKey.GetValue("txtMaxBreite"))
                    txtVal99.Text = CStr(regSubKey.GetValue("txtVal99"))
                    txtBorderBottom.Text = CStr(regSubKey.GetValue("txtBorderBottom"))
                    txtBorderTop.Text = CStr(regSubKey.GetValue("txtBorderTop"))
                    txtBorderLeft.Text = CStr(regSubKey.GetValue("txtBorderLeft"))
                    txtBorderRight.Text = CStr(regSubKey.GetValue("txtBorderright"))
                    ' Runs the stored size texts through CheckNumericText, so that empty entries
                    ' become "0" and valid ones are copied into Sizes.
                    CheckNumericText(txtVal1, 0)
                    CheckNumericText(TxtVal2, 1)
                    CheckNumericText(txtVal3, 2)
                    CheckNumericText(txtVal4, 3)
                    CheckNumericText(txtVal5, 4)
                    CheckNumericText(txtVal6, 5)
                    CheckNumericText(txtVal7, 6)
                    CheckNumericText(txtVal8, 7)
                    regSubKey.Close()
                    regSubKey.Dispose()
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        Finally
            If regSubKey IsNot Nothing Then regSubKey.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each selection change loads that converter's stored values and then forces the four borders
    ''' to numeric text for Vorschau's CInt conversions.
    ''' </summary>
    Private Sub cmbForm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForm.SelectedIndexChanged
        LoadSetting(cmbForm.SelectedIndex)
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")
    End Sub
    ''' <summary>
    ''' Used by the raster, border, minimum and maximum-width boxes. It rewrites the separator in
    ''' the same way as CheckNumericText but never touches Sizes, and it falls back to DefVal for
    ''' non-numeric text.
    ''' </summary>
    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As String = "0") 'ohne Trennzeichenfehler
        On Error GoTo ErrorHandler
        ' Assigning Text moves the caret, so the position is saved and restored; this lets typing
        ' in a TextChanged handler continue where it was.
        Dim Caret As Integer = sender.SelectionStart
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        sender.SelectionStart = Caret
        If Not IsNumeric(sender.Text) Then sender.text = DefVal
        Exit Sub
ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub txtBorderLeft_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderLeft.Validating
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
