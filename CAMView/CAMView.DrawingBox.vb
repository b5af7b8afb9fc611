' Adds the PBDraw picture box field to the partial CAMView form.
Partial Public Class CAMView
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets methods marked Handles PBDraw receive its events.
    ''' </summary>
    Public WithEvents PBDraw As System.Windows.Forms.PictureBox
#End Region

End Class
