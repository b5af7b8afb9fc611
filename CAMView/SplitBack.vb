''' <summary>
''' Side panel that cuts the background picture into columns by rows pieces. OK saves each piece
''' as a PNG beside the image, named &lt;image&gt;_&lt;row&gt;_&lt;column&gt;.png; the last
''' column and row take what is left over.
''' </summary>
Public Class SplitBack

    Public Sub New()
        On Error GoTo Fehler

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Translate_Childform(Me)

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo Fehler

        Dim Cols As Integer = CInt(nudColumns.Value)
        Dim Rows As Integer = CInt(nudRows.Value)
        Dim PieceW As Integer = PBPicture.Width \ Cols
        Dim PieceH As Integer = PBPicture.Height \ Rows
        Dim BaseName As String = IO.Path.Combine(IO.Path.GetDirectoryName(Vars.Filename), IO.Path.GetFileNameWithoutExtension(Vars.Filename))
        For r As Integer = 0 To Rows - 1
            For c As Integer = 0 To Cols - 1
                CutPictureToSize(c * PieceW, r * PieceH, If(c = Cols - 1, PBPicture.Width - c * PieceW, PieceW), If(r = Rows - 1, PBPicture.Height - r * PieceH, PieceH)).Save(BaseName & "_" & (r + 1) & "_" & (c + 1) & ".png", Imaging.ImageFormat.Png)
            Next
        Next
        cmdCancel_Click(sender, e)

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error GoTo Fehler

        PGMState = PGMStateEnum.NoAction
        Me.Dispose()

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SplitBack_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Hiding the panel closes it like cancel.
        If Me.Visible = False Then cmdCancel_Click(Nothing, Nothing)
    End Sub

End Class
