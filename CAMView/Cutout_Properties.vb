' Dialog for choosing a cutout shape and its two dimensions, which it mirrors into the shared
' Cutout_DimX, Cutout_DimY and Cutout_Type values while DrawState is Cutout. The constructor
' builds the shape list and seeds default sizes. It then restores the last selection from the
' registry under RegFolder\CutOut, and selecting a shape loads that shape's stored sizes. OK saves
' the sizes per shape and the selection under Startup, while Cancel, or hiding the form without
' OK, clears CutoutContour. Both buttons clear the preview, set DrawState to NoAction, call
' ZoomIn(1) and dispose the form.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports CAMView.Vars
Imports CAMView.FuncHintergrund

Public Class Cutout_Properties

    ''' <summary>
    ''' Index 0 holds the value of txtVal1 and Cutout_DimX, index 1 that of TxtVal2 and Cutout_DimY;
    ''' they are stored per shape as DimX and DimY.
    ''' </summary>
    Private Sizes() As Single = New Single(1) {}
    Private DecSeparator As Char
    ''' <summary>
    ''' Entries serve both as combo box items and as registry subkey names.
    ''' </summary>
    Private Converters() As String
    Private Algorithms() As String
    ''' <summary>
    ''' Set by OK just before Dispose so the hide handler skips the cancel path; it is reset after
    ''' every visibility change.
    ''' </summary>
    Private KeepConts As Boolean = False

    Public Sub New()
        On Error GoTo Fehler

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Bestimmen, welcher Decimal Separator im aktuellen Windows benützt wird
        Dim Zahl As Single = 0.5
        ' Formatting 0.5 gives "0.5" or "0,5" depending on culture, so the second character is the
        ' local separator that user input is rewritten to.
        DecSeparator = Mid(Zahl.ToString, 2, 1)

        ReDim Algorithms(1)
        Algorithms(0) = Translation.GetText("_1030_902", "Rechteck")
        Algorithms(1) = Translation.GetText("_1030_901", "Rund")

        'Nur die mit Lizenz erstellen!
        Dim LicNum As Integer = 0
        Dim FuncNum As Integer = 0
        For i As Integer = 0 To UBound(Algorithms)
            FuncNum = FuncNum + 1
            If Algorithms(FuncNum - 1) <> "" Then
                LicNum = LicNum + 1
                ' Redimensioning to LicNum leaves one spare trailing element, so with both names
                ' present Converters has three entries and the last one is Nothing.
                ReDim Preserve Converters(LicNum)
                Converters(LicNum - 1) = Algorithms(FuncNum - 1)
            End If
        Next

        ' With no names, index 0 stays Nothing and the message sits at index 1.
        If LicNum = 0 Then
            ReDim Converters(1)
            Converters(1) = "No Licences Available"
        End If

        cmbForm.DataSource = Converters

        'Grundeinstellungen
        Sizes(0) = 100
        Sizes(1) = 50
        RefreshSizes()

        ' Restoring the selection runs cmbForm_SelectedIndexChanged, which loads that shape's
        ' stored sizes over the 100/50 defaults.
        LoadSetting()
        Translation.Translate_Childform(Me)

        If cmbForm.Text = "" Then
            cmbForm.Text = Converters(0)
        End If

        PreviewContour.Clear()
        DrawState = DrawStateEnum.Cutout

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub Cutout_Properties_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo Fehler

        If Not Me.Visible Then
            ' Hiding without OK discards the cutout as Cancel does; Cutout_Type is reset in either
            ' case.
            If Not KeepConts Then cmdCancel_Click(Nothing, Nothing)
            Cutout_Type = cSettings.CutoutMode.nonea
        End If

        KeepConts = False

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub RefreshSizes()
        On Error GoTo Fehler

        ' Zero shows an empty box and negatives show their absolute value, while the globals keep
        ' the signed value.
        If Sizes(0) <> 0 Then txtVal1.Text = Math.Abs(Sizes(0)).ToString Else txtVal1.Text = ""
        If Sizes(1) <> 0 Then TxtVal2.Text = Math.Abs(Sizes(1)).ToString Else TxtVal2.Text = ""

        Cutout_DimX = Sizes(0)
        Cutout_DimY = Sizes(1)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo Fehler

        ' Sizes go to the subkey named after the selected shape, then the selection index goes to
        ' Startup, which LoadSetting reads when the form is built.
        SaveSettings(cmbForm.SelectedIndex)
        SaveSettings()

        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        ZoomIn(1)

        KeepConts = True
        Me.Dispose()

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Fehler

        ' Unlike OK, Cancel also empties CutoutContour.
        CutoutContour.Clear()
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        ZoomIn(1)

        Me.Dispose()

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub TxtVal2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtVal2.Validating
        On Error GoTo Fehler

        CheckNumericText(sender, 1)
        ' For non-numeric text the box shows "0" but Sizes is left unchanged, so the previous
        ' dimension is kept.
        Cutout_DimY = Sizes(1)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtVal1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVal1.Validating
        On Error GoTo Fehler

        CheckNumericText(sender, 0)
        Cutout_DimX = Sizes(0)

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer)
        On Error GoTo Fehler

        ' Both ',' and '.' become the local separator, so on a comma culture "12.5" turns into
        ' "12,5" before IsNumeric and the assignment.
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.Text = "0"
        Else
            ' A negative index only normalizes the text and stores nothing.
            If index >= 0 Then Sizes(index) = sender.text
        End If

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)

        Try
            Dim RegPath As String = "Startup"
            If aFunction >= 0 Then
                ' An empty name, such as the spare trailing entry, falls back to the Startup key,
                ' so its sizes land beside the selection.
                If Converters(aFunction) <> "" Then RegPath = Converters(aFunction)
            End If
            Dim setting = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder + "\CutOut\" + RegPath)
            If aFunction < 0 Then
                ' Writes -1 when nothing is selected.
                setting.SetValue("Selection", cmbForm.SelectedIndex)
            Else
                setting.SetValue("DimX", Sizes(0))
                setting.SetValue("DimY", Sizes(1))
            End If
            setting.Flush()
            setting.Close()
            setting.Dispose()
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

    End Sub

    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)

        Try
            Dim RegPath As String = "Startup"
            If aFunction >= 0 Then
                If Converters(aFunction) <> "" Then RegPath = Converters(aFunction)
            End If
            Dim setting As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder + "\CutOut\" + RegPath)

            ' Without a stored key, the current sizes and selection stay as they are.
            If setting Is Nothing Then Exit Sub
            If aFunction < 0 Then
                ' Assigning the index it already has raises no SelectedIndexChanged, so the
                ' handler is called directly to still load that shape's sizes.
                If cmbForm.SelectedIndex = setting.GetValue("Selection") Then
                    cmbForm_SelectedIndexChanged(cmbForm, EventArgs.Empty)
                Else
                    cmbForm.SelectedIndex = setting.GetValue("Selection")
                End If
            Else
                Dim RegValue As String = setting.GetValue("DimX")
                ' Missing or non-numeric values keep the current size.
                If RegValue <> "" Then
                    If IsNumeric(RegValue) Then Sizes(0) = RegValue
                End If

                RegValue = setting.GetValue("DimY")
                If RegValue <> "" Then
                    If IsNumeric(RegValue) Then Sizes(1) = RegValue
                End If

                RefreshSizes()
            End If

            setting.Close()
            setting.Dispose()
        Catch ex As Exception
            Reporting.ErrorReporting()
        End Try

    End Sub

    Private Sub cmbForm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbForm.SelectedIndexChanged
        On Error GoTo Fehler

        LoadSetting(cmbForm.SelectedIndex)

        ' Items are matched by their translated names in lower case; an item matching neither
        ' name, such as the licence message or the empty entry, leaves Cutout_Type and the boxes
        ' unchanged.
        Select Case LCase(cmbForm.SelectedItem)
            Case LCase(Translation.GetText("_1030_902", "Rechteck"))
                TxtVal2.Enabled = True
                Cutout_Type = cSettings.CutoutMode.Rechteck
            Case LCase(Translation.GetText("_1030_901", "Rund"))
                ' The round shape uses only the first value.
                TxtVal2.Enabled = False
                Cutout_Type = 2
        End Select

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Applies the same normalization as CheckNumericText, but replaces non-numeric text with
    ''' DefVal and stores nothing in Sizes.
    ''' </summary>
    Private Sub NumericTextChanged(ByVal sender As Object, Optional ByVal DefVal As String = "0")
        On Error GoTo Fehler

        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.Text) Then
            sender.text = DefVal
        End If

        Exit Sub
Fehler:
        Reporting.ErrorReporting()
        Resume Next
    End Sub

End Class
