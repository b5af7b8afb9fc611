' Drives a dialog that builds contours with a chosen algorithm. The combo box picks the algorithm,
' and text boxes hold a raster, eight sizes, txtMaxBreite, txtVal99 and four borders. Vorschau
' fills PreviewContour through Stanzbild for the round entry or Tracing.FindContours for the
' square entry. Field values are stored per entry in the current user's registry under
' RegFolder\Punch\<entry>, and the last selected index is stored under a Startup key. OK saves
' both, joins the preview pieces end to end into AllContours and disposes the control; Cancel, or
' hiding without OK, clears AllContours.
Option Explicit On

Imports System.ComponentModel
Imports System.Math
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.Win32


Public Class CtrlFindContour
    ''' <summary>
    ''' Nine slots, but only indices 0 to 7 are tied to txtVal1 to txtVal8; SortSizeArray and
    ''' RefreshSizes work on those eight, and Stanzbild gets the whole array.
    ''' </summary>
    Private Sizes(8) As Single
    Private NullSize As Single
    Private MaxDim As Single
    Private Raster As Single
    Private Rastery As Single
    ''' <summary>
    ''' The current culture's decimal separator, used to rewrite a typed ',' or '.' so that
    ''' IsNumeric and implicit conversions parse input the same way on any locale.
    ''' </summary>
    Private DecSeparator As Char
    Private Converters() As String
    Private Algorithms() As String
    ''' <summary>
    ''' OK sets this just before Dispose so the VisibleChanged handler skips the cancel path; it is
    ''' reset on every visibility change.
    ''' </summary>
    Private KeepConts As Boolean = False
    ''' <summary>
    ''' Performs the square-case contour search in Vorschau.
    ''' </summary>
    Dim Tracing As New Tracing_Functions


    Sub New()


        On Error GoTo ErrorHandler
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Formats 0.5 in the current culture and takes its second character, e.g. '.' from "0.5"
        ' or ',' from "0,5".
        DecSeparator = Mid(0.5F.ToString, 2, 1)

        ReDim Algorithms(1) 'muss größer stanzausfaelle! 2.52 03.04.2009 removed stanzausfaelle
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        I = 0
        J = 0
        For K = 0 To UBound(Algorithms)
            J = J + 1
            If Algorithms(J - 1) <> "" Then
                I = I + 1
                ReDim Preserve Converters(I)
                Converters(I - 1) = Algorithms(J - 1)
            End If
        Next K
        ' With nothing copied, Converters gets two slots, the message goes into index 1, and index
        ' 0 is left unset.
        If I = 0 Then
            ReDim Converters(1)
            Converters(1) = "No Licences Available"
        End If
        cmbForm.DataSource = Converters

        ' Default sizes in descending order with a trailing zero, the same order SortSizeArray
        ' produces.
        Sizes(0) = 9
        Sizes(1) = 7
        Sizes(2) = 5
        Sizes(3) = 4
        Sizes(4) = 3
        Sizes(5) = 2
        Sizes(6) = 1
        Sizes(7) = 0
        NullSize = 1
        Raster = 10
        MaxDim = 9

        txtRaster.Text = Raster.ToString
        txtVal99.Text = NullSize.ToString
        txtMaxBreite.Text = MaxDim.ToString

        ' Shows the defaults first; LoadSetting may overwrite the boxes afterwards.
        RefreshSizes()
        CheckBox1.Checked = True

        ' Without an argument this reads the Startup key and restores the selected index, which
        ' then loads that entry's stored values.
        LoadSetting()

        ' Borders may have been loaded empty or non-numeric, so each is forced to a number, with 0
        ' as fallback.
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")

        Translation.Translate_Childform(Me)

        If cmbForm.Text = "" Then
            cmbForm.Text = Converters(0)
        End If
        Exit Sub

ErrorHandler:
        ErrorReporting()
        ' Resume Next continues at the statement after the failing one, so a single error does not
        ' stop the remaining setup; every handler here follows this pattern.
        Resume Next
    End Sub

    ''' <summary>
    ''' Rebuilds the preview from scratch; every contour collection is cleared first so old results
    ''' never mix with new ones.
    ''' </summary>
    Public Sub Vorschau()
        On Error GoTo ErrorHandler
        GravContours.Clear()
        LaserContours.Clear()
        PunchContours.Clear()
        AllContours.Clear()
        PreviewContour.Clear()

        ' In manual mode the typed sizes are deduplicated and sorted, then written back, so the
        ' boxes show exactly what Stanzbild receives.
        If Not CheckBox1.Checked Then
            SortSizeArray()
            RefreshSizes()
        End If

        ' The selected item is compared case-insensitively with the texts Translation.GetText
        ' returns for the round and square entries; any other item produces no preview.
        Select Case LCase(cmbForm.SelectedItem)

            Case LCase(Translation.GetText("_1030_302", "Rund"))  'Rund
                ' CInt rounds to the nearest integer with ties to even, so a raster of 10.5
                ' becomes 10 and 11.5 becomes 12; txtVal99 and txtMaxBreite are passed as text.
                Stanzbild(CheckBox1.Checked, CInt(txtRaster.Text), CInt(txtRasterY.Text), Sizes, 0, False, txtVal99.Text, txtMaxBreite.Text, CInt(txtBorderLeft.Text), CInt(txtBorderRight.Text), CInt(txtBorderTop.Text), CInt(txtBorderBottom.Text))

            Case LCase(Translation.GetText("_1030_303", "Quadrat")) 'Quadrat
                ' The square case uses only the four borders, passed as text.
                Tracing.FindContours(txtBorderLeft.Text, txtBorderRight.Text, txtBorderTop.Text, txtBorderBottom.Text)

        End Select
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Hiding the control without OK discards the computed contours through the cancel handler;
    ''' clearing KeepConts afterwards means it protects only one hide.
    ''' </summary>
    Private Sub CtrlPunch_new_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo ErrorHandler
        If Not Me.Visible Then
            If Not KeepConts Then cmdCancel_Click(Nothing, Nothing)
        End If
        KeepConts = False
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Shows Sizes(0..7) as absolute values, and a zero slot shows as an empty box; after sorting
    ''' to {7,5,3,0,0,0,0,0}, the last five boxes are empty.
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
    ''' Checked locks the eight size boxes and shows txtMaxBreite and txtVal99; unchecked lets the
    ''' sizes be entered by hand.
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
            ' Derived from the raster as 90% rounded to one decimal, e.g. raster 10 gives 9 and
            ' raster 7 gives 6.3.
            txtMaxBreite.Text = Round(CSng(txtRaster.Text) * 0.9, 1).ToString

            txtVal99.Visible = True
            ' txtVal99 is reset to 0 in both branches.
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

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Vorschau()
    End Sub

    ''' <summary>
    ''' The order matters: the indexed call stores the fields under the current entry's key, the
    ''' plain call stores the selected index under Startup, and only then are the preview pieces
    ''' merged.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler
        SaveSettings(cmbForm.SelectedIndex)
        SaveSettings()
        ConnectCalculatedContours()
        ' Set before Dispose so that a VisibleChanged raised during disposal keeps the merged
        ' contours.
        KeepConts = True
        Me.Dispose()
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Drops the merged contours and resets the zoom to 1 before disposing.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo ErrorHandler
        AllContours.Clear()
        ZoomIn(1.0)
        Me.Dispose()
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Two passes over Sizes(0..7): first every later duplicate of a value is set to 0, then a
    ''' bubble sort repeats until no swap occurs, ordering the values descending with zeros at the
    ''' end. Example: {5,3,5,0,7,0,0,0} becomes {5,3,0,0,7,0,0,0} and then {7,5,3,0,0,0,0,0}. A
    ''' negative entry sorts behind the zeros.
    ''' </summary>
    Private Sub SortSizeArray()
        On Error GoTo ErrorHandler
        Dim I As Integer
        Dim J As Integer
        Dim Wechsel As Boolean
        Dim bueff As Single
        ' UBound(Sizes) - 1 stops at index 7, leaving Sizes(8) out of both passes.
        For I = 0 To UBound(Sizes) - 1
            For J = I + 1 To UBound(Sizes) - 1
                If Sizes(I) = Sizes(J) Then Sizes(J) = 0.0
            Next J
        Next I

        Wechsel = True
        While Wechsel
            Wechsel = False
            For I = 0 To UBound(Sizes) - 2
                If Sizes(I) < Sizes(I + 1) Then
                    bueff = Sizes(I)
                    Sizes(I) = Sizes(I + 1)
                    Sizes(I + 1) = bueff
                    Wechsel = True
                End If
            Next I
        End While
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Runs on every keystroke, so a non-numeric raster, including an empty box, is replaced at
    ''' once by 1.
    ''' </summary>
    Private Sub txtRaster_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRaster.TextChanged
        NumericTextChanged(sender, "1")
    End Sub

    Private Sub txtRasterY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRasterY.TextChanged
        NumericTextChanged(sender, "1")
    End Sub

    ''' <summary>
    ''' Each size box writes its parsed value into its own slot, with txtValN mapped to Sizes(N-1).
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

    Private Sub txtMaxBreite_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxBreite.Validating
        NumericTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Normalizes both separators and stores the number in Sizes(index); non-numeric text becomes 0
    ''' in both the box and the array. With ',' as separator, "2.5" becomes "2,5" and the slot gets
    ''' 2.5. A negative index only cleans the text.
    ''' </summary>
    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer)
        On Error GoTo ErrorHandler
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.Text = "0"
            If index >= 0 Then Sizes(index) = 0
        Else
            ' The assignment converts the text implicitly with the current culture, which is why
            ' the separators are normalized first.
            If index >= 0 Then Sizes(index) = sender.text
        End If
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtVal99_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVal99.Validating
        NumericTextChanged(sender)
    End Sub

    ''' <summary>
    ''' Without an argument, only the selected index is written, under Startup. With an index, every
    ''' field is written under the key named after that entry, or under Startup when the entry is
    ''' empty. Registry errors are swallowed, so a failed save is silent.
    ''' </summary>
    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Dim registryKey As String
        Dim punchkey As Microsoft.Win32.RegistryKey

        Try
            registryKey = "Startup"
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then registryKey = Converters(aFunction)
            End If

            ' CreateSubKey opens the key for writing and creates it if it is missing.
            punchkey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Punch\" & registryKey)
            If aFunction < 0 Then
                punchkey.SetValue("Selection", cmbForm.SelectedIndex)
            Else
                punchkey.SetValue("txtRaster", txtRaster.Text)
                punchkey.SetValue("txtRasterY", txtRasterY.Text)
                ' SetValue stores a Boolean in its string form, and LoadSetting converts it back
                ' through assignment.
                punchkey.SetValue("CheckBox1", CheckBox1.Checked)
                punchkey.SetValue("txtVal1", txtVal1.Text)
                punchkey.SetValue("txtVal2", TxtVal2.Text)
                punchkey.SetValue("txtVal3", txtVal3.Text)
                punchkey.SetValue("txtVal4", txtVal4.Text)
                punchkey.SetValue("txtVal5", txtVal5.Text)
                punchkey.SetValue("txtVal6", txtVal6.Text)
                punchkey.SetValue("txtVal7", txtVal7.Text)
                punchkey.SetValue("txtVal8", txtVal8.Text)
                punchkey.SetValue("txtMaxBreite", txtMaxBreite.Text)
                punchkey.SetValue("txtVal99", txtVal99.Text)
                punchkey.SetValue("txtBorderBottom", txtBorderBottom.Text)
                punchkey.SetValue("txtBorderLeft", txtBorderLeft.Text)
                punchkey.SetValue("txtBorderRight", txtBorderRight.Text)
                punchkey.SetValue("txtBorderTop", txtBorderTop.Text)

            End If
            punchkey.Flush()
            punchkey.Close()
            punchkey.Dispose()

        Catch Excpt As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of SaveSettings: a missing key leaves every field unchanged; without an argument it
    ''' restores the selection, and with one it fills the fields and re-parses the size boxes.
    ''' </summary>
    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Dim registryKey As String
        Dim punchkey As Microsoft.Win32.RegistryKey

        Try
            registryKey = "Startup"
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then registryKey = Converters(aFunction)
            End If

            punchkey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Punch\" & registryKey)
            If punchkey Is Nothing Then Exit Sub
            If aFunction < 0 Then
                ' Setting SelectedIndex to its current value raises no SelectedIndexChanged, so
                ' the handler is called directly to load that entry's values anyway.
                If cmbForm.SelectedIndex = punchkey.GetValue("Selection") Then
                    cmbForm_SelectedIndexChanged(cmbForm, EventArgs.Empty)
                Else
                    cmbForm.SelectedIndex = punchkey.GetValue("Selection")
                End If
            Else
                ' A missing value comes back as Nothing and leaves the box empty; the
                ' CheckNumericText calls below turn empty size boxes into 0, and the caller
                ' normalizes the borders.
                txtRaster.Text = punchkey.GetValue("txtRaster")
                txtRasterY.Text = punchkey.GetValue("txtRasterY")
                ' Setting CheckBox1 can raise CheckedChanged, which overwrites txtMaxBreite and
                ' txtVal99, so those two are read afterwards and their stored values win;
                ' txtRaster is read earlier so any derived width uses the loaded raster.
                CheckBox1.Checked = punchkey.GetValue("CheckBox1")
                txtVal1.Text = punchkey.GetValue("txtVal1")
                TxtVal2.Text = punchkey.GetValue("txtVal2")
                txtVal3.Text = punchkey.GetValue("txtVal3")
                txtVal4.Text = punchkey.GetValue("txtVal4")
                txtVal5.Text = punchkey.GetValue("txtVal5")
                txtVal6.Text = punchkey.GetValue("txtVal6")
                txtVal7.Text = punchkey.GetValue("txtVal7")
                txtVal8.Text = punchkey.GetValue("txtVal8")
                txtMaxBreite.Text = punchkey.GetValue("txtMaxBreite")
                txtVal99.Text = punchkey.GetValue("txtVal99")
                txtBorderBottom.Text = punchkey.GetValue("txtBorderBottom")
                txtBorderTop.Text = punchkey.GetValue("txtBorderTop")
                txtBorderLeft.Text = punchkey.GetValue("txtBorderLeft")
                txtBorderRight.Text = punchkey.GetValue("txtBorderright")
                ' Setting Text raises no Validating, so the loaded sizes are pushed into Sizes
                ' explicitly.
                CheckNumericText(txtVal1, 0)
                CheckNumericText(TxtVal2, 1)
                CheckNumericText(txtVal3, 2)
                CheckNumericText(txtVal4, 3)
                CheckNumericText(txtVal5, 4)
                CheckNumericText(txtVal6, 5)
                CheckNumericText(txtVal7, 6)
                CheckNumericText(txtVal8, 7)


            End If
            punchkey.Close()
            punchkey.Dispose()

        Catch Excpt As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each entry keeps its own stored values: switching loads them, then forces the borders back
    ''' to numbers with 0 as fallback.
    ''' </summary>
    Private Sub cmbForm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbForm.SelectedIndexChanged
        On Error GoTo ErrorHandler
        LoadSetting(cmbForm.SelectedIndex)
        NumericTextChanged(txtBorderBottom, "0")
        NumericTextChanged(txtBorderLeft, "0")
        NumericTextChanged(txtBorderRight, "0")
        NumericTextChanged(txtBorderTop, "0")
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Replaces ',' and '.' with the culture's separator and falls back to DefVal when the result
    ''' is not numeric. Assigning Text resets the caret, so its position is saved and restored; each
    ''' replacement swaps one character for one, so the saved position still fits.
    ''' </summary>
    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As String = "0")
        On Error GoTo ErrorHandler
        Dim Caret As Integer = sender.SelectionStart
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        sender.SelectionStart = Caret
        If Not IsNumeric(sender.Text) Then
            sender.text = DefVal
        End If
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtBorderLeft_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderLeft.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtBorderTop_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderTop.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtBorderRight_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderRight.Validating
        NumericTextChanged(sender)
    End Sub

    Private Sub txtBorderBottom_Validating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBorderBottom.Validating
        NumericTextChanged(sender)
    End Sub


    ''' <summary>
    ''' Chains preview pieces into longer contours in AllContours, and returns at once when there
    ''' are fewer than two pieces. For each non-empty piece, a merged contour is started from its
    ''' elements, then the other pieces are scanned repeatedly. A piece whose start lies within 0.1
    ''' of the current end is appended as it is; a piece whose end lies there is appended backwards.
    ''' Each consumed piece is handed its own element count through delLastElement, and the later
    ''' ElementCount checks rely on that.
    ''' </summary>
    Private Sub ConnectCalculatedContours()
        On Error GoTo ErrorHandler
        Dim Cntr As Integer
        Dim Cntr1 As Integer
        Dim Cntr2 As Integer
        Dim actIndex As Integer

        'check if there are more than 1 contours
        If PreviewContour.ContoursCount < 2 Then Exit Sub

        ' Progress follows the outer loop, and Maximum is one above the piece count.
        CAMView.ProgressBar.Value = 0
        CAMView.lblStatus.Text = "Zusammenfassen der Konturen"
        CAMView.ProgressBar.Maximum = PreviewContour.ContoursCount + 1
        CAMView.lblStatus.Refresh()

        For Cntr = 0 To PreviewContour.ContoursCount - 2
            Dim hs As Boolean
            CAMView.ProgressBar.Value = Cntr
            Dim newContour As Boolean = False
            'hier nur Iteration!
            hs = True
            If PreviewContour.Contours(Cntr).ElementCount > 0 Then
                ' hs is set whenever a piece is joined, and the scan repeats because the new end
                ' may match a piece passed earlier. With A (0,0)-(1,0), B (2,0)-(3,0) and C
                ' (1,0)-(2,0), the first scan skips B and joins C, and the second scan joins B.
                While hs
                    hs = False
                    For Cntr2 = 1 To PreviewContour.ContoursCount - 1
                        If PreviewContour.Contours(Cntr2).ElementCount > 0 Then
                            If Not newContour Then
                                ' The merged contour is created only when a non-empty candidate is
                                ' found, and it is created only once per outer piece.
                                actIndex = AllContours.addContour
                                For Cntr1 = 0 To PreviewContour.Contours(Cntr).ElementCount - 1
                                    AllContours.Contours(actIndex).AddElement(PreviewContour.Contours(Cntr).Elements(Cntr1))
                                Next Cntr1
                                PreviewContour.Contours(Cntr).delLastElement(PreviewContour.Contours(Cntr).ElementCount)
                                newContour = True
                            End If '!newContour
                            ' Forward case: the merged end and the candidate's start agree within
                            ' 0.1.
                            If IsEqualPoint(AllContours.Contours(actIndex).LastElement.Endpoint, _
                                PreviewContour.Contours(Cntr2).FirstElement.Startpoint, 0.1) Then
                                For Cntr1 = 0 To PreviewContour.Contours(Cntr2).ElementCount - 1
                                    AllContours.Contours(actIndex).AddElement(PreviewContour.Contours(Cntr2).Elements(Cntr1))
                                Next Cntr1
                                PreviewContour.Contours(Cntr2).delLastElement(PreviewContour.Contours(Cntr2).ElementCount)
                                hs = True
                            Else 'rückwärts?
                                ' Reverse case: the candidate ends where the merged contour ends,
                                ' so its elements are taken last to first and added reversed, and
                                ' the merged contour then ends at the candidate's old start.
                                If IsEqualPoint(AllContours.Contours(actIndex).Elements(AllContours.Contours(actIndex).ElementCount - 1).Endpoint, _
                                    PreviewContour.Contours(Cntr2).LastElement.Endpoint, 0.1) Then
                                    'neue reversing!
                                    For Cntr1 = PreviewContour.Contours(Cntr2).ElementCount - 1 To 0 Step -1
                                        AllContours.Contours(actIndex).AddReversedElement(PreviewContour.Contours(Cntr2).Elements(Cntr1))
                                    Next Cntr1
                                    PreviewContour.Contours(Cntr2).delLastElement(PreviewContour.Contours(Cntr2).ElementCount)
                                    hs = True
                                End If 'rückwärts
                            End If 'vorwärts
                        End If 'ElementCount
                    Next Cntr2 'Contour loop cntr2
                End While 'Hilfsschleife
            End If 'ElementCount Cntr*
        Next Cntr 'Contour loop Cntr
        ' Any piece that still holds elements was never joined and becomes its own contour, so no
        ' preview element is lost.
        For Cntr = 0 To PreviewContour.ContoursCount - 1
            If PreviewContour.Contours(Cntr).ElementCount > 0 Then
                actIndex = AllContours.addContour
                For Cntr1 = 0 To PreviewContour.Contours(Cntr).ElementCount - 1
                    AllContours.Contours(actIndex).AddElement(PreviewContour.Contours(Cntr).Elements(Cntr1))
                Next Cntr1
            End If
        Next Cntr
        PreviewContour.Clear()

        CAMView.lblStatus.Text = ""
        CAMView.ProgressBar.Value = 0
        ' Redraws with the merged result after the preview and status are cleared.
        RefreshDrawings(Nothing)
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next
    End Sub

End Class
