''' <summary>
''' Side panel with the picture filters. Preview shows Oripic filtered in PBPicture, OK keeps it
''' through InitOripic, and Cancel or hiding the panel restores Oripic.
''' </summary>
Public Class Filters
    Private KeepConts As Boolean = False

    Public Sub New()
        On Error GoTo Fehler

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        cmbFilter.SelectedIndex = 0
        Translate_Childform(Me)

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        On Error GoTo Fehler

        If Oripic Is Nothing Then Exit Sub
        ' Greyscale uses the brightness weights of the Stanzbild and Gravur conversions; the
        ' threshold makes pixels of at least that brightness white and the others black.
        Dim Pic As Bitmap = DirectCast(Oripic.Clone, Bitmap)
        Dim Bright As Integer
        For x As Integer = 0 To Pic.Width - 1
            For y As Integer = 0 To Pic.Height - 1
                With Pic.GetPixel(x, y)
                    Bright = CInt((.R * 0.3) + (.G * 0.59) + (.B * 0.11))
                End With
                If cmbFilter.SelectedIndex = 1 Then
                    If Bright >= nudThreshold.Value Then Bright = 255 Else Bright = 0
                End If
                Pic.SetPixel(x, y, Color.FromArgb(Bright, Bright, Bright))
            Next
        Next
        PBPicture = Pic
        ZoomIn(1)

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo Fehler

        cmdPreview_Click(sender, e)
        InitOripic()
        KeepConts = True
        Me.Dispose()

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Fehler

        If Oripic IsNot Nothing Then PBPicture = DirectCast(Oripic.Clone, Bitmap)
        ZoomIn(1)
        Me.Dispose()

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Filters_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo Fehler

        ' Hiding the panel counts as cancel unless OK came first.
        If Me.Visible = False And Not KeepConts Then cmdCancel_Click(Nothing, Nothing)
        KeepConts = False

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

End Class
