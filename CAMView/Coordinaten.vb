''' <summary>
''' Shows the cursor position of the drawing area (GBKoordinaten on the main form).
''' </summary>
Public Class Coordinaten
    Inherits UserControl

    Private lblX As New Label With {.Name = "lblX", .AutoSize = True, .Location = New Point(3, 3)}
    Private lblY As New Label With {.Name = "lblY", .AutoSize = True, .Location = New Point(3, 20)}

    Public Sub New()
        Me.Name = "Coordinaten"
        Me.Controls.Add(lblX)
        Me.Controls.Add(lblY)
        ' Sets both labels to zero so the control shows values before the first cursor position
        ' arrives.
        SetPosition(0, 0)
    End Sub

    Public Sub SetPosition(ByVal XPos As Single, ByVal YPos As Single)
        ' Always shows three decimals in the current culture, e.g. 12.5 becomes "X: 12.500".
        lblX.Text = "X: " & Format(XPos, "0.000")
        lblY.Text = "Y: " & Format(YPos, "0.000")
    End Sub

    Public Sub RefreshCtrl(ByVal XPos As Single, ByVal YPos As Single)
        SetPosition(XPos, YPos)
        ' Repaints immediately; SetPosition alone only changes the label texts.
        Me.Refresh()
    End Sub
End Class
