' Dialog for rescaling the background picture Oripic to a typed width and height. The constructor
' fills both boxes with Oripic's size and captures the local decimal separator. The text-changed
' handlers clean the input through CheckNumericText. When chkProportional is checked, they
' recompute the other box from Oripic's aspect ratio, and DoCalc stops the two handlers from
' triggering each other. Preview passes the numbers to FuncHintergrund.ScaleBackground. OK
' previews, then calls InitOripic before disposing the form. Cancel, which also runs whenever the
' form is hidden, restores PBPicture from a clone of Oripic.
Option Explicit On

Public Class ScaleBackground
    ''' <summary>
    ''' Formatting 0.5 in the current culture gives "0.5" or "0,5", and the second character is
    ''' taken, e.g. ',' under a German culture.
    ''' </summary>
    Private DecSeparator As Char

    ''' <summary>
    ''' True while one handler writes into the other box, so that box's TextChanged handler returns
    ''' at once.
    ''' </summary>
    Private DoCalc As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        On Error GoTo ErrHandler
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Oripic Is Nothing = True Then Exit Sub

        Dim Test As Single = 0.5
        DecSeparator = CChar(Mid(Test.ToString, 2, 1))
        txtHor.Text = Oripic.Width.ToString
        txtVer.Text = Oripic.Height.ToString
        Translate_Childform(Me)


Cleanup:
        Exit Sub

' Logs through ErrorReporting, then Resume Next continues after the failing statement instead of
' leaving the constructor.
ErrHandler:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub cmdPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        Dim W As Integer
        Dim H As Integer

        On Error GoTo ErrHandler

        ' CheckNumericText empties a box holding non-numeric text, so an empty box here means
        ' nothing to preview.
        If txtHor.Text <> "" And txtVer.Text <> "" Then
            ' Both ',' and '.' become the local separator before CInt, so either typed form
            ' converts; CInt rounds, e.g. "800,6" gives 801.
            W = CInt(Replace(Replace(txtHor.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)))
            H = CInt(Replace(Replace(txtVer.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)))

            FuncHintergrund.ScaleBackground(W, H)
            ZoomIn(1)
        End If
Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        On Error GoTo ErrHandler

        If Oripic Is Nothing = False Then
            ' The clone gives PBPicture its own bitmap, so later scaling does not touch Oripic.
            PBPicture = CType(Oripic.Clone, System.Drawing.Bitmap)
            ZoomIn(1)
        End If

        Me.Dispose()

Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------

        On Error GoTo ErrHandler

        ' The box values are applied as in Preview first, so the scaled picture exists before
        ' InitOripic runs.
        cmdPreview_Click(sender, e)
        InitOripic()
        Me.Dispose()

Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtHor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHor.KeyPress
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        On Error GoTo ErrHandler

        ' Enter updates the partner box and previews, then focuses OK so that the next Enter
        ' clicks it.
        If e.KeyChar = CChar(ChrW(Keys.Return)) Then
            txtHor_TextChanged(sender, e)
            cmdPreview_Click(sender, e)
            cmdOk.Focus()
        End If
Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub txtHor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHor.TextChanged
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        Dim NewWidth As Integer
        Dim MyRat As Double

        On Error GoTo ErrHandler

        If DoCalc = True Then Exit Sub
        ' May clear the box; the "" check below then skips the recalculation.
        CheckNumericText(sender, 5)

        If chkProportional.Checked = True Then
            If txtHor.Text <> "" Then
                NewWidth = CInt(Replace(Replace(txtHor.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)))
                If NewWidth > 0 Then
                    DoCalc = True
                    ' E.g. Oripic 1000×600 with a new width of 500 gives a ratio of 0.5 and a
                    ' height of 300.
                    MyRat = NewWidth / Oripic.Width
                    ' This assignment fires txtVer_TextChanged, which exits at once because DoCalc
                    ' is True.
                    txtVer.Text = CInt(Oripic.Height * MyRat).ToString
                    DoCalc = False
                End If
            End If
        End If

Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' This handler has no error trap, so a conversion error here is not logged.
    ''' </summary>
    Private Sub txtVer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVer.KeyPress
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------

        If e.KeyChar = CChar(ChrW(Keys.Return)) Then
            txtVer_TextChanged(sender, e)
            cmdPreview_Click(sender, e)
            cmdOk.Focus()
        End If
    End Sub

    Private Sub txtVer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVer.TextChanged
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        Dim NewHeight As Integer
        Dim MyRat As Double

        On Error GoTo ErrHandler

        If DoCalc = True Then Exit Sub
        CheckNumericText(sender, 5)

        If chkProportional.Checked = True Then
            If txtVer.Text <> "" Then
                NewHeight = CInt(Replace(Replace(txtVer.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator)))

                If NewHeight > 0 Then
                    DoCalc = True
                    ' E.g. Oripic 1000×600 with a new height of 300 gives a ratio of 0.5 and a
                    ' width of 500.
                    MyRat = NewHeight / Oripic.Height
                    txtHor.Text = CInt(Oripic.Width * MyRat).ToString
                    DoCalc = False
                End If
            End If
        End If

Cleanup:
        Exit Sub

ErrHandler:
        ErrorReporting()
        Resume Next
        
    End Sub

    Private Sub txtVer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVer.Validating
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        CheckNumericText(sender, 5)
    End Sub

    ''' <summary>
    ''' sender is late-bound and must offer Text and SelectionStart. Setting Text moves the caret,
    ''' so it is saved and restored. Anything IsNumeric rejects is cleared.
    ''' </summary>
    Private Sub CheckNumericText(ByVal sender As Object, ByVal index As Integer)
        Dim Caret As Integer = sender.SelectionStart
        sender.Text = Replace(Replace(sender.Text, ",", CStr(DecSeparator)), ".", CStr(DecSeparator))
        sender.SelectionStart = Caret
        If IsNumeric(sender.Text) = False Then
            sender.Text = ""
        End If
    End Sub

    Private Sub chkProportional_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProportional.CheckedChanged
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        Try
            ' Turning proportional mode on resets both boxes to Oripic's size, restoring a
            ' consistent starting ratio.
            If chkProportional.Checked = True Then
                DoCalc = True
                txtHor.Text = Oripic.Width.ToString
                txtVer.Text = Oripic.Height.ToString
                DoCalc = False
            End If

        Catch ex As Exception

        Finally
            ' Also reset here, because an exception (e.g. Oripic being Nothing) would skip the
            ' reset inside the Try.
            DoCalc = False
        End Try
    End Sub

    ''' <summary>
    ''' Any hiding of the form, not only the Cancel button, runs the cancel path and restores
    ''' PBPicture from Oripic.
    ''' </summary>
    Private Sub ScaleBackground_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        '-> Input:  -
        '-> Returns:  -
        '----------------------------------
        If Me.Visible = False Then
            ' Nothing is passed because cmdCancel_Click does not use its arguments.
            cmdCancel_Click(Nothing, Nothing)
        End If
    End Sub


End Class
