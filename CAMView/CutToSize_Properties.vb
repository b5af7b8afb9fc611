''' <summary>
''' Form for cropping the loaded picture to a rectangle. On creation it fills the shape list, seeds
''' the cutout width and height from PBPicture and switches the shared DrawState to cut-to-size. The
''' text boxes clamp entries against Oripic and write Cutout_DimX and Cutout_DimY, while the area to
''' cut lives in the shared CutToSizeContour. OK crops PBPicture to that contour's bounding box and
''' rebuilds Oripic; Cancel, or hiding the form without OK, clears the contours and resets
''' DrawState.
''' </summary>
Public Class CutToSize_Properties
    ''' <summary>
    ''' Decimal separator of the current culture, taken as the second character of 0.5 formatted as
    ''' text, e.g. "0,5" gives ','.
    ''' </summary>
    Dim DecSeparator As Char
    Dim Converters() As String
    Dim Algorithms() As String
    ''' <summary>
    ''' Set by OK so the next hide keeps the result instead of running the cancel path; every
    ''' visibility change clears it again.
    ''' </summary>
    Dim KeepConts As Boolean = False

    Public Sub New()

        ' Errors are reported and Resume Next carries on with the following statement, so one
        ' failing step does not stop the rest of the setup.
        On Error GoTo Err_Renamed

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Machen Sie etwaige Initialisierungen nach dem InitializeComponent()-Aufruf.
        DecSeparator = CChar(Mid(CSng(0.5).ToString, 2, 1))

        ReDim Algorithms(0)
        Algorithms(0) = Translation.GetText("_1030_902", "Rechteck")

        Dim CntAlgo As Integer = 0
        Dim CntConv As Integer = 0
        ' Copies only non-empty names into Converters; ReDim Preserve to CntAlgo leaves one extra
        ' empty slot, so one name gives two entries, the name and "".
        For i As Integer = 0 To UBound(Algorithms)
            CntConv = CntConv + 1
            If Algorithms(CntConv - 1) <> "" Then
                CntAlgo = CntAlgo + 1
                ReDim Preserve Converters(CntAlgo)
                Converters(CntAlgo - 1) = Algorithms(CntConv - 1)
            End If
        Next
        ' With no names, index 0 stays empty and index 1 holds the notice.
        If CntAlgo = 0 Then
            ReDim Converters(1)
            Converters(1) = "No Licences Available"
        End If

        cmbForm.DataSource = Converters

        ' The cutout starts at the full picture size, which the text boxes then show.
        DrawingFunctions.Cutout_DimX = PBPicture.Width
        DrawingFunctions.Cutout_DimY = PBPicture.Height

        Translate_Childform(Me)

        txtVal1.Text = DrawingFunctions.Cutout_DimX.ToString
        TxtVal2.Text = DrawingFunctions.Cutout_DimY.ToString

        ' Falls back to the first list entry when binding left the combo text empty.
        If cmbForm.Text = "" Then cmbForm.Text = Converters(0)

        PreviewContour.Clear()
        DrawState = DrawStateEnum.CutToSize

        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Cutout_Properties_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        On Error GoTo Err_Renamed

        If Me.Visible = False Then
            ' Hiding without a prior OK discards the contours as Cancel would.
            If KeepConts = False Then cmdCancel_Click(Nothing, Nothing)
            Cutout_Type = cSettings.CutoutMode.nonea
        End If

        KeepConts = False
        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        On Error GoTo Err_Renamed

        PreviewContour.Clear()

        DrawState = DrawStateEnum.NoAction
        ZoomIn(1.0F)

        KeepConts = True

        ' Crops only if a contour was drawn; CInt rounds half to even, so a box X of 10.5 becomes
        ' 10, and Clone gives PBPicture its own bitmap before Oripic is rebuilt.
        If CutToSizeContour.ContoursCount > 0 Then
            Dim Box As RectangleF = CutToSizeContour.getBox()
            PBPicture = DirectCast(CutPictureToSize(CInt(Box.X), CInt(Box.Y), CInt(Box.Width), CInt(Box.Height)).Clone, Bitmap)
            InitOripic()
        End If
        CutToSizeContour.Clear()

        ZoomIn(1.0F)
        Me.Dispose()
        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        On Error GoTo Err_Renamed
        CutToSizeContour.Clear()
        PreviewContour.Clear()
        DrawState = DrawStateEnum.NoAction
        ZoomIn(1.0F)

        Me.Dispose()

        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
        Try
            Dim registryKey As Microsoft.Win32.RegistryKey
            Dim FctName As String = "Startup"
            ' A negative index stores the combo selection under "Startup"; an empty converter name
            ' also falls back there, and an index past the array is caught and reported.
            If aFunction >= 0 Then If Converters(aFunction) <> "" Then FctName = Converters(aFunction)

            registryKey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\CutToSize\" & FctName)
            If aFunction < 0 Then
                registryKey.SetValue("Selection", cmbForm.SelectedIndex)
            Else
                registryKey.SetValue("DimX", Cutout_DimX)
                registryKey.SetValue("DimY", Cutout_DimY)
            End If

            registryKey.Flush()
            registryKey.Close()
            registryKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
        Try
            Dim registryKey As Microsoft.Win32.RegistryKey
            Dim FctName As String = "Startup"
            If aFunction >= 0 Then If Converters(aFunction) <> "" Then FctName = Converters(aFunction)
            registryKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\CutToSize\" & FctName)
            ' A missing key leaves all current values unchanged.
            If registryKey Is Nothing Then Return

            If aFunction < 0 Then
                ' A missing value reads as Nothing, which CInt turns into 0, the first entry.
                cmbForm.SelectedIndex = CInt(registryKey.GetValue("Selection"))
            Else
                Dim tmpStr As String = CStr(registryKey.GetValue("DimX"))
                ' A missing or non-numeric value keeps the current dimension.
                If tmpStr <> "" Then If IsNumeric(tmpStr) = True Then Cutout_DimX = CSng(tmpStr)
                tmpStr = CStr(registryKey.GetValue("DimY"))
                If tmpStr <> "" Then If IsNumeric(tmpStr) = True Then Cutout_DimY = CSng(tmpStr)
            End If

            registryKey.Close()
            registryKey.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub


    Private Sub cmbForm_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbForm.SelectedIndexChanged
        On Error GoTo Err_Renamed

        TxtVal2.Enabled = True
        Cutout_Type = cSettings.CutoutMode.Rechteck

        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub TxtVal2_Validating1(sender As Object, e As ComponentModel.CancelEventArgs) Handles TxtVal2.Validating
        On Error GoTo Err_Renamed

        ' Values above the picture height and values of zero or less both become the full height,
        ' e.g. 800 or 0 against a height of 600 give "600"; the rewritten text then sets
        ' Cutout_DimY.
        If getIVal(CStr(sender.text), Oripic.Height) > Oripic.Height Then
            sender.text = Oripic.Height.ToString
        Else
            If getIVal(CStr(sender.text), Oripic.Height) <= 0 Then
                sender.text = Oripic.Height.ToString
            Else
                sender.text = CStr(getIVal(CStr(sender.text), Oripic.Height).ToString)
            End If
        End If
        Cutout_DimY = getIVal(CStr(sender.text), Oripic.Height)

        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtVal1_Validating1(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtVal1.Validating
        On Error GoTo Err_Renamed

        ' Same clamping as the height box, against Oripic.Width, feeding Cutout_DimX.
        If getIVal(CStr(sender.text), Oripic.Width) > Oripic.Width Then
            sender.text = Oripic.Width.ToString
        Else
            If getIVal(CStr(sender.text), Oripic.Width) <= 0 Then
                sender.text = Oripic.Width.ToString
            Else
                sender.text = CStr(getIVal(CStr(sender.text), Oripic.Width).ToString)
            End If
        End If

        Cutout_DimX = getIVal(CStr(sender.text), Oripic.Width)

        Return
Err_Renamed:
        ErrorReporting()
        Resume Next
    End Sub

End Class
