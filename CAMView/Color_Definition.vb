' Edits a list of colours, each with a tolerance and a width, held in the shared DefinedColors
' object and shown in the DGVColor grid. The grid is only a view: every add, delete or cell edit
' changes DefinedColors, and RefreshColours then rebuilds the rows from it. Adding takes two
' steps: cmdAdd_Click sets the pipette cursor and the SelectColor draw state, and the picked
' colour arrives later through EnterSelectedColor, which adds it, restores the standard cursor and
' refreshes the grid.
Option Explicit On

Imports System.Collections.Generic

Public Class Color_Definition

    Private DecSeparator As Char

    Public Sub Init()
        On Error GoTo error_

        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub New()
        MyBase.New()
        On Error GoTo error_
        Call InitializeComponent()

        If Me.DGVColor.RowCount > 0 Then
            Me.DGVColor.Rows.Clear()
        End If

        ' 1.4 / 2.8 is 0.5, which the current culture prints as "0.5" or "0,5", so its second
        ' character is the decimal separator.
        Const f As Single = 1.4 / 2.8
        DecSeparator = CChar(Mid(f.ToString, 2, 1))

        Call LoadSetting()

        RefreshColours()

        Translate_Childform(Me)
        Exit Sub
error_:
        ErrorReporting()
        ' After ErrorReporting, execution continues at the statement after the failing one, so the
        ' remaining setup steps still run.
        Resume Next
    End Sub

    Private Sub AddColorToArray(ByVal aColor As System.Drawing.Color)

        ' Adds the colour with the fixed values 1 and -1 as its other two arguments.
        DefinedColors.Add(aColor, 1, -1)

    End Sub

    Private Sub Color_Definition_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.DGVColor.Height = Me.Height - 100
    End Sub

    Private Sub Cutout_Properties_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo error_
        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub RefreshColours()
        On Error GoTo error_
        ' Rows are rebuilt from an empty grid, so row r always shows TheColors(r), with its
        ' tolerance and width as text.
        Me.DGVColor.Rows.Clear()
        Dim c As Integer
        Dim aIndex As Integer


        For c = 1 To DefinedColors.NB_Colors
            aIndex = Me.DGVColor.Rows.Add

            ' The colour is shown as the cell background, not as a cell value.
            Me.DGVColor.Rows(aIndex).Cells("Color").Style.BackColor = DefinedColors.TheColors(c - 1).myColor
            Me.DGVColor.Rows(aIndex).Cells("Tol").Value = DefinedColors.TheColors(c - 1).Tolerance.ToString()
            Me.DGVColor.Rows(aIndex).Cells("aWidth").Value = DefinedColors.TheColors(c - 1).Width.ToString()

        Next
        Me.DGVColor.ClearSelection()

        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo error_

        ' Grid edits have already changed DefinedColors; OK only adds SaveSettings, and Cancel
        ' leaves those changes in place. Both just hide the form, so the same instance is shown
        ' again later.
        Call SaveSettings()

        Drawstate = DrawStateEnum.NoAction
        Me.Visible = False

        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo error_

        Drawstate = DrawStateEnum.NoAction
        Me.Visible = False

        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer)
        On Error GoTo error_

        ' Comma and period both become the culture separator, so "1.5" typed in a comma culture
        ' becomes "1,5" before the IsNumeric test; text that still fails becomes "0".
        sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))

        If Not IsNumeric(sender.Text) Then
            sender.Text = "0"
        End If


        Exit Sub
error_:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SaveSettings(Optional ByVal aFunction As Integer = -1)
    End Sub

    Private Sub LoadSetting(Optional ByVal aFunction As Integer = -1)
    End Sub

    Public Sub EnterSelectedColor(ByVal aColor As System.Drawing.Color)
        AddColorToArray(aColor)

        CursorTypes.SetCursor(EnumCursorTypes.Standard)

        RefreshColours()

    End Sub
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        CursorTypes.SetCursor(EnumCursorTypes.Pipette)
        Drawstate = DrawStateEnum.SelectColor
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        If Me.DGVColor.SelectedCells.Count > 0 Then
            ' The grid row index is zero-based, and DefinedColors is given it plus one, so the
            ' first row removes position 1.
            DefinedColors.Remove(Me.DGVColor.SelectedCells(0).RowIndex + 1)
            RefreshColours()
        End If
    End Sub

    Private Sub DGVColor_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVColor.CellEndEdit
        On Error GoTo error_

        ' Width and tolerance of the first selected cell's row are both rewritten, whichever cell
        ' was edited; CInt rounds the tolerance, so 2.6 is stored as 3.
        DefinedColors.ModLineWidth(Me.DGVColor.SelectedCells(0).RowIndex + 1, CSng(Me.DGVColor.Rows(Me.DGVColor.SelectedCells(0).RowIndex).Cells("aWidth").Value))
        DefinedColors.ModTolerance(Me.DGVColor.SelectedCells(0).RowIndex + 1, CInt(Me.DGVColor.Rows(Me.DGVColor.SelectedCells(0).RowIndex).Cells("Tol").Value))

        Exit Sub
error_:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub Color_Definition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
