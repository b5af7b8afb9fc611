''' <summary>
''' Lists the contour sets held in IniFileContours in a grid and previews the chosen one in the main
''' view. RefreshFiles rebuilds the grid. While it does, ShowNewFile is cleared so that adding rows
''' does not start previews. It then selects the first row, which raises SelectionChanged and calls
''' ShowItem. ShowItem reads the Nr cell to find the set, refills AllContours from it and zooms to
''' fit. Most methods pass runtime errors to ErrorReporting and then resume at the next statement.
''' </summary>
Public Class Multifiles
    Private DecSeparator As Char
    Public Sub Init()
        On Error GoTo ErrorHandler

        If DGVFiles.RowCount > 0 Then
            DGVFiles.Rows.Clear()
        End If
        Me.Visible = False
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub
    Sub New()

        On Error GoTo ErrorHandler
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        If DGVFiles.RowCount > 0 Then
            DGVFiles.Rows.Clear()
        End If

        ' Formatting 0.5 under the current culture gives, for example, "0.5" or "0,5", so the
        ' second character is the local decimal separator.
        Dim Separator As Single = 0.5
        DecSeparator = Mid(Separator.ToString, 2, 1)

        'Translation
        Translation.Translate_Childform(Me)
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub Multifiles_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The grid is kept 10 pixels shorter than the form.
        DGVFiles.Height = Me.Height - 10
    End Sub

    Private Sub Multifiles_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        On Error GoTo ErrorHandler
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub
    ''' <summary>
    ''' SelectionChanged checks this flag, so previews run only when it is True.
    ''' </summary>
    Private ShowNewFile As Boolean = True
    Public Sub RefreshFiles()
        On Error GoTo ErrorHandler
        ShowNewFile = False
        DGVFiles.Rows.Clear()
        Dim i As Integer
        Dim k As Integer

        ' Empty slots in the array get no row, so row positions can differ from array indexes.
        For i = 0 To UBound(IniFileContours, 1)
            If Not IsNothing(IniFileContours(i)) Then
                k = DGVFiles.Rows.Add()
                ' Nr stores the index plus one. For example, slot 0 shows as 1, and ShowItem
                ' subtracts one to get the slot back.
                DGVFiles.Rows(k).Cells("Nr").Value = i + 1
                DGVFiles.Rows(k).Cells("Id").Value = IniFileContours(i).Id
                DGVFiles.Rows(k).Cells("Material").Value = IniFileContours(i).Material
                DGVFiles.Rows(k).Cells("Thickness").Value = IniFileContours(i).Thickness
                DGVFiles.Rows(k).Cells("Pos").Value = IniFileContours(i).Position
                DGVFiles.Rows(k).Selected = False
            End If
        Next i
        ShowNewFile = True
        If DGVFiles.Rows.Count > 0 Then
            ' This selection raises SelectionChanged after the flag is set again, which previews
            ' the first listed set.
            DGVFiles.Rows(0).Selected = True
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs)
        On Error GoTo ErrorHandler
        ' The OK and Cancel handlers do the same thing: they reset DrawState and hide the form.
        DrawState = DrawStateEnum.NoAction
        Me.Visible = False
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub


    Private Sub cmdCancel_Click(sender As Object, e As EventArgs)
        On Error GoTo ErrorHandler
        DrawState = DrawStateEnum.NoAction
        Me.Visible = False
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub CheckNumericText(sender As Object, index As Integer)
        On Error GoTo ErrorHandler

        ' Both comma and dot are replaced by the local separator before the numeric check, and any
        ' text that still fails becomes "0".
        sender.Text = Replace(Replace(sender.Text, ",", DecSeparator), ".", DecSeparator)
        If Not IsNumeric(sender.text) Then
            sender.Text = "0"
            Exit Sub
        End If

        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)

    End Sub

    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)

    End Sub

    Public Sub ShowItem(ByVal Item As Integer)
        On Error GoTo ErrorHandler
        ' Clamps the row position to the grid. For example, with 3 rows a request for 5 becomes 2.
        If Item <= 0 Then Item = 0
        If Item >= DGVFiles.Rows.Count - 1 Then Item = DGVFiles.Rows.Count - 1
        ' The Nr cell holds the contour array index plus one.
        Item = CInt(DGVFiles.Rows(Item).Cells("Nr").Value) - 1

        CursorTypes.SetCursor(EnumCursorTypes.Busy)
        My.Forms.CAMView.lblStatus.Text = "Vorschau erstellen"
        My.Forms.CAMView.lblStatus.Refresh()
        My.Forms.CAMView.ProgressBar.Value = 0
        ' The maximum is ContoursCount + 1, so the values 1 to ContoursCount set in the loop
        ' always fit.
        My.Forms.CAMView.ProgressBar.Maximum = IniFileContours(Item).ContoursCount + 1

        ' The preview is cleared first so it shows only the contours of this set.
        AllContours.Clear()
        For i = 1 To IniFileContours(Item).ContoursCount
            My.Forms.CAMView.ProgressBar.Value = i
            ' The loop counts from 1 but Contours is zero-based, hence i - 1.
            AllContours.Insertcontour(IniFileContours(Item).Contours(i - 1))

        Next

        My.Forms.CAMView.lblStatus.Text = ""
        My.Forms.CAMView.ProgressBar.Value = 0
        My.Forms.CAMView.lblStatus.Refresh()
        Call ZoomBest()
        CursorTypes.SetCursor(EnumCursorTypes.Standard)
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub DGVFiles_SelectionChanged(sender As Object, e As EventArgs) Handles DGVFiles.SelectionChanged
        ' Stops here when nothing is selected, for example after the rows are cleared.
        If DGVFiles.SelectedCells.Count <= 0 Then Exit Sub
        If ShowNewFile Then
            ShowItem(DGVFiles.SelectedCells(0).RowIndex)
        End If
    End Sub


End Class
