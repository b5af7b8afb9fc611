' A properties panel holding the settings used when drawing contours and text: contour color, draw
' depth, and text settings (font family, bold/italic bits, size, rotation angle, alignment), which
' other code reads through its properties and Get functions. InitFonts rebuilds the font list
' whenever the style checkboxes or the single-line/standard option change, and choosing an entry
' sets ActFontFamily, which GetFontFamily returns. Rotate and ChangeDirection let callers step the
' rotation angle and pass the mouse position on to DrawingFunctions.MouseMove. Hiding the panel
' resets the drawing state and cursor, while OK calls FinishDrawing. Many routines use On Error
' GoTo with Resume Next, so a failing statement is reported and execution continues with the
' following one.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Public Class Drawing_Properties
    ''' <summary>
    ''' InitFonts and cmbFont_SelectedIndexChanged both scan these Families by name.
    ''' </summary>
    Private fonts As New System.Drawing.Text.InstalledFontCollection ' all installed font
    Private FontFamily As FontFamily


    ''' <summary>
    ''' Set only by cmbFont_SelectedIndexChanged and returned unchanged by GetFontFamily.
    ''' </summary>
    Private ActFontFamily As FontFamily

    ''' <summary>
    ''' True makes Rotate add the angle, False makes it subtract; only ChangeDirection toggles it.
    ''' </summary>
    Private Direction As Boolean = True        ' Richtung für die Textrotation

    Public Sub New()
        On Error GoTo errorhandler
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Selecting a list index here raises cmbFont_SelectedIndexChanged, which fills
        ' ActFontFamily before any caller asks for it.
        InitFonts()
        ' The number is converted implicitly to the text "0", matching the initial actDrawDepth.
        TextBox1.Text = 0
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub Init()
        On Error GoTo errorhandler
        ' The color box is reset to the default, and hiding gpText makes Rotate do nothing until
        ' the text group is shown again.
        cmdColor.BackColor = AllContours._DefaultColor 'Farbbox füllen

        gpText.Visible = False
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        On Error GoTo errorhandler
        ' The color changes only on OK, so cancelling the dialog keeps the previous color.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            cmdColor.BackColor = ColorDialog1.Color
        End If
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The color is stored only in the button's BackColor; outside code can read it but not set it.
    ''' </summary>
    Public Property ContourColor As Color
        Get
            Return cmdColor.BackColor
        End Get
        Private Set(ByVal value As Color)
            cmdColor.BackColor = value
        End Set
    End Property

    Private Sub chkConnect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkConnect.CheckedChanged
        PBSelectPoints = chkConnect.Checked
    End Sub


    ''' <summary>
    ''' Fontstyle uses the FontStyle bits: bold adds 1 and italic adds 2, so bold plus italic gives
    ''' 3, which IsStyleAvailable receives as Bold Or Italic.
    ''' </summary>
    Private Sub InitFonts()
        On Error GoTo errorhandler
        Dim i As Integer
        Dim Fontstyle As Integer = 0
        Dim SelectedFontFamily As String ' der momentan gewählte Font
        Dim foundOldFont As Boolean = False

        Dim FontPos As Integer = 0

        ' This is read before Clear, because clearing the items drops the selection that would be
        ' restored.
        SelectedFontFamily = cmbFont.SelectedItem

        If chkBold.Checked Then
            Fontstyle = Fontstyle + 1
        End If

        If chkItalic.Checked Then
            Fontstyle = Fontstyle + 2
        End If


        cmbFont.Items.Clear()
        foundOldFont = False

        ' wenn Singleline gewählt ist, werden nur Schriften mit Namen "lxs*" genommen:

        If optSingleLine.Checked Then
            '             List all the Font-names 
            For i = 0 To fonts.Families.Count - 1
                ' Single-line mode lists only names starting with "lxs" in any case; the standard
                ' branch lists exactly the others, so the two lists never share a family.
                If LCase(fonts.Families(i).Name) Like "lxs*" Then
                    If fonts.Families(i).IsStyleAvailable(Fontstyle) Then
                        cmbFont.Items.Add(fonts.Families(i).Name.ToString)
                        If fonts.Families(i).Name.ToString = SelectedFontFamily Then
                            FontPos = cmbFont.Items.Count - 1
                            foundOldFont = True
                        End If
                    End If
                End If
            Next i
            If foundOldFont Then cmbFont.SelectedIndex = FontPos
        Else
            For i = 0 To fonts.Families.Count - 1
                If fonts.Families(i).IsStyleAvailable(Fontstyle) Then
                    If Not (LCase(fonts.Families(i).Name) Like "lxs*") Then
                        cmbFont.Items.Add(fonts.Families(i).Name.ToString)
                        If fonts.Families(i).Name.ToString = SelectedFontFamily Then
                            FontPos = cmbFont.Items.Count - 1
                            foundOldFont = True
                        End If
                    End If
                End If
            Next i
            ' In standard mode this runs even without a match, and FontPos is still 0 then, so the
            ' first entry is selected.
            cmbFont.SelectedIndex = FontPos
        End If
        If Not foundOldFont Then
            FontPos = 0
            ' Falls back to the first entry; with an empty list this raises an error, which is
            ' reported before continuing to Exit Sub.
            cmbFont.SelectedIndex = 0
        End If
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Changing the style can change which families support it, so the list is rebuilt and the old
    ''' choice kept if still present.
    ''' </summary>
    Private Sub chkBold_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged
        InitFonts()
    End Sub

    Private Sub chkItalic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItalic.CheckedChanged
        InitFonts()
    End Sub


    Public Property DrawDepth As Single
        Get
            Return actDrawDepth
        End Get
        Private Set(ByVal value As Single)
            ' Writing the text box as well keeps the displayed depth and the stored value in step.
            actDrawDepth = value
            TextBox1.Text = actDrawDepth.ToString
        End Set
    End Property


    Public Function GetText() As String
        Return Trim(txtText.Text)
    End Function

    Public Sub SetText(ByVal Text As String)
        txtText.Text = Text
        Me.Refresh()
    End Sub

    Public Function GetFontFamily() As FontFamily
        Return ActFontFamily
    End Function

    ''' <summary>
    ''' Same encoding as in InitFonts: 0 regular, 1 bold, 2 italic, 3 both.
    ''' </summary>
    Public Function GetFontStyle() As Integer
        Dim Fontstyle As Integer = 0

        If chkBold.Checked Then Fontstyle = Fontstyle + 1
        If chkItalic.Checked Then Fontstyle = Fontstyle + 2

        Return Fontstyle
    End Function

    Public Function GetFontSize() As Single
        ' The text is converted implicitly to Single; txtSize_Validating replaces a zero size with
        ' 10.
        Return txtSize.Text
    End Function

    Public Function GetStringFormat() As StringFormat
        On Error GoTo errorhandler
        Dim sf As StringFormat = StringFormat.GenericDefault

        ' Center takes precedence over Right, and with neither checked the text is left-aligned
        ' (Near); the checkbox handlers keep the two exclusive anyway.
        If chkCenter.Checked Then
            sf.Alignment = StringAlignment.Center
        Else
            If chkRight.Checked Then
                sf.Alignment = StringAlignment.Far
            Else
                sf.Alignment = StringAlignment.Near
            End If
        End If

        ' Vertical alignment is always centered, whatever the horizontal choice.
        sf.LineAlignment = StringAlignment.Center

        GetStringFormat = sf

        Exit Function
errorhandler:
        ErrorReporting()
        Resume Next
    End Function

    Public Function GetTextAngle() As Single
        Return txtRot.Text
    End Function

    Private Sub cmbFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFont.SelectedIndexChanged
        On Error GoTo errorhandler
        Dim i As Integer
        If cmbFont.SelectedIndex >= 0 Then
            For i = 0 To fonts.Families.Count - 1
                ' Linear search by exact name; the first matching family is used.
                If fonts.Families(i).Name.ToString = cmbFont.SelectedItem Then
                    ActFontFamily = fonts.Families(i)
                    ' Single-line families are previewed in the panel's own font, while other
                    ' families are previewed in the chosen family at the current size.
                    If LCase(ActFontFamily.Name) Like "lxs*" Then
                        txtText.Font = New Font(Me.Font.FontFamily.Name, txtText.Font.SizeInPoints)
                    Else
                        txtText.Font = New Font(ActFontFamily, txtText.Font.SizeInPoints)
                    End If
                    Exit For
                End If
            Next
        Else
            ' Without a selection the family falls back to that of CAMView.Font.
            ActFontFamily = CAMView.Font.FontFamily
        End If
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub chkRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRight.CheckedChanged
        ' Right and Center uncheck each other, so at most one is set.
        If chkRight.Checked Then
            chkCenter.Checked = False

        End If
    End Sub

    Private Sub chkCenter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCenter.CheckedChanged
        If chkCenter.Checked Then
            chkRight.Checked = False
        End If
    End Sub


    Private Sub Drawing_Properties_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        On Error GoTo errorhandler
        ' Copied on both show and hide, so point selection follows the checkbox whenever
        ' visibility changes.
        PBSelectPoints = chkConnect.Checked
        If Not Me.Visible Then
            ' Hiding the panel abandons any drawing in progress: the state goes to NoAction, the
            ' start position is reset and the standard cursor is restored.
            DrawState = DrawStateEnum.NoAction
            InitStartDrawpos()
            CursorTypes.SetCursor(EnumCursorTypes.Standard)
        End If

        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Dim actDrawDepth As Single = 0


    ' Angezeigtes Layer drehen
    Public Sub Rotate(ByVal RotAngle As Integer, ByVal PosX As Single, ByVal Posy As Single)
        On Error GoTo errorhandler
        If gpText.Visible = False Then Return
        If Direction = True Then            ' normal drehen
            ' Example: txtRot "30" and RotAngle 15 give "45" with Direction True and "15" with
            ' False; the angle is not wrapped into 0 to 360.
            txtRot.Text = (CSng(txtRot.Text) + RotAngle).ToString
        Else                                ' in negative Richtung drehen
            txtRot.Text = (CSng(txtRot.Text) - RotAngle).ToString
        End If
        ' After the angle changes, the given position is passed on to DrawingFunctions.MouseMove.
        DrawingFunctions.MouseMove(PosX, Posy)
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Public Sub ChangeDirection()
        Direction = Not Direction   ' Rotationsrichtung wechseln
    End Sub


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        FinishDrawing()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Visible = False
        ' Set after hiding, because the VisibleChanged handler has just copied the checkbox value
        ' into PBSelectPoints.
        PBSelectPoints = False
    End Sub


    Private Sub txtRot_Validating(sender As Object, e As CancelEventArgs) Handles txtRot.Validating
        CheckSingleText(sender, 0.0, -1)
    End Sub

    Private Sub txtSize_Validating(sender As Object, e As CancelEventArgs) Handles txtSize.Validating
        On Error GoTo errorhandler
        CheckSingleText(sender, 100.0, -1)
        ' Example: an entered "0" becomes "10", so GetFontSize never returns zero after
        ' validation.
        If CSng(txtSize.Text) = 0 Then txtSize.Text = 10
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub TextBox1_TextValidating(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validating
        On Error GoTo errorhandler
        CheckSingleText(sender, 0.0, -1)
        ' Assigning through the property also writes the parsed value back into TextBox1.
        DrawDepth = getSVal(sender.text, 0.0)
        Exit Sub
errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub Drawing_Properties_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Fixed offsets: a panel 500 pixels high gives gpText 362 and txtText 172.
        gpText.Height = Me.Height - 138
        txtText.Height = gpText.Height - 190
    End Sub

    Private Sub optSingleLine_CheckedChanged(sender As Object, e As EventArgs) Handles optSingleLine.CheckedChanged
        ' Switching between the two options raises both handlers, one for unchecking and one for
        ' checking, so InitFonts runs twice.
        InitFonts()
    End Sub

    Private Sub optStandard_CheckedChanged(sender As Object, e As EventArgs) Handles optStandard.CheckedChanged
        InitFonts()
    End Sub

    Private Sub txtText_TextChanged(sender As Object, e As EventArgs) Handles txtText.TextChanged

    End Sub
End Class
