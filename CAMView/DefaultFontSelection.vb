' Provides a dialog for choosing the default text font family, color and scale, all held in the
' shared Vars settings. The constructor fills the font list from the installed families and
' preselects the current family. Init must then be called to record the color and family that
' Cancel restores. Picking a font or a color writes straight into Vars, so those changes apply
' before OK is pressed. OK stores the scale, saves all three values under the current user's
' registry key, clears AllContours and redraws, while hiding the dialog resets the drawing state.
Imports System.Linq
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports System.Convert

Public Class DefaultFontSelection
    ''' <summary>
    ''' Enumerated once per form, and both InitFonts and the selection handler search its Families
    ''' by name.
    ''' </summary>
    Dim fonts As Drawing.Text.InstalledFontCollection = New Drawing.Text.InstalledFontCollection()
    Dim FontFamily As Drawing.FontFamily
    Dim ActFontFamily As Drawing.FontFamily
    Dim Direction As Boolean = True
    Dim actDrawDepth As Single = 0.0
    Dim SavedFontColor As Drawing.Color
    Dim SavedFontFamily As Drawing.FontFamily
    Public Sub New()
        On Error GoTo L0

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        InitFonts()

        txtScale.Text = Vars.Ini_FontScale.ToString
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Sub Init()
        On Error GoTo L0
        Translate_Childform(Me)
        cmdColor.BackColor = Vars.Ini_FontColor
        ' The snapshot is taken here rather than in New, so each opening of the dialog records the
        ' values Cancel returns to.
        SavedFontColor = Vars.Ini_FontColor
        SavedFontFamily = Vars.Ini_FontFamily
        gpText.Visible = True
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub cmdColor_Click(sender As System.Object, e As System.EventArgs) Handles cmdColor.Click
        On Error GoTo L0
        If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        cmdColor.BackColor = ColorDialog1.Color
        Vars.Ini_FontColor = cmdColor.BackColor
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Private Sub InitFonts()
        On Error GoTo L0
        Dim DefLayerText As String
        ' Zero is FontStyle.Regular, so families without a regular style are left out of the list.
        Dim FontStyleInt = 0
        Dim idx As Integer = 0
        DefLayerText = Vars.Ini_FontFamily.Name.ToString
        cmbFont.Items.Clear()
        For i = 0 To fonts.Families.Count - 1
            If fonts.Families(i).IsStyleAvailable(FontStyleInt) Then
                cmbFont.Items.Add(fonts.Families(i).Name.ToString)
                ' idx tracks the list position, not the family index, because skipped families
                ' shift positions; if no name matches, entry 0 is selected.
                If fonts.Families(i).Name.ToString = DefLayerText Then idx = cmbFont.Items.Count - 1
            End If
        Next

        ' Setting SelectedIndex raises SelectedIndexChanged, which writes the chosen family back
        ' into Vars.Ini_FontFamily.
        cmbFont.SelectedIndex = idx
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub


    Private Sub cmbFont_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFont.SelectedIndexChanged
        On Error GoTo L0
        If cmbFont.SelectedIndex >= 0 Then
            For i = 0 To fonts.Families.Count - 1
                ' The loop does not stop at a match, so if two families share a name the last one
                ' wins.
                If fonts.Families(i).Name.ToString = cmbFont.SelectedItem Then
                    Vars.Ini_FontFamily = fonts.Families(i)
                End If
            Next
        Else
            ' When nothing is selected, the family falls back to that of CAMView's Font.
            Vars.Ini_FontFamily = CAMView.Font.FontFamily
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Drawing_Properties_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo L0
        If Me.Visible = False Then
            ' However the dialog is hidden, any pending drawing action ends and the standard
            ' cursor returns.
            DrawState = DrawStateEnum.NoAction
            DrawingFunctions.InitStartDrawpos()
            CursorTypes.SetCursor(EnumCursorTypes.Standard)
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub ChangeDirection()
        ' Flips the flag on each call, starting from True.
        Direction = Not Direction
    End Sub

    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo L0
        If IsNumeric(txtScale.Text) = False Then txtScale.Text = "100"
        Vars.Ini_FontColor = cmdColor.BackColor
        ' CInt rounds the parsed value, so an entry of "12.6" is stored as 13.
        Vars.Ini_FontScale = CInt(CDbl(txtScale.Text))
        SavedFontColor = Vars.Ini_FontColor
        SavedFontFamily = Vars.Ini_FontFamily
        SaveSettings()
        If IsNothing(AllContours) = False Then
            AllContours.Clear()
            Call RefreshDrawings(Nothing, True, True)
        End If

        Me.Visible = False
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        cmdColor.BackColor = SavedFontColor
        ' IndexOf gives -1 if the saved name is not listed, which clears the selection and makes
        ' the handler assign CAMView's font family, so the next lines must restore the saved
        ' values afterwards.
        cmbFont.SelectedIndex = cmbFont.Items.IndexOf(SavedFontFamily.Name.ToString)
        Vars.Ini_FontColor = SavedFontColor
        Vars.Ini_FontFamily = SavedFontFamily
        Me.Visible = False
    End Sub

    Private Sub SaveSettings()
        Try
            Dim sSubKey = "Settings"
            Dim Settings As RegistryKey
            ' CreateSubKey opens the key if it exists or creates it; the color is stored as an
            ' ARGB integer and the family by name only.
            Settings = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")
            If Settings Is Nothing Then Exit Sub
            Settings.SetValue("Ini_FontColor", Vars.Ini_FontColor.ToArgb)
            Settings.SetValue("Ini_FontFamily", Vars.Ini_FontFamily.Name.ToString)
            Settings.SetValue("Ini_FontScale", Vars.Ini_FontScale)
            Settings.Flush()
            Settings.Close()
            Settings.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
End Class
