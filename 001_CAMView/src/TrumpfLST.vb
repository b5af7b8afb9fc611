Module TrumpfLST

    Private DecSeparator As Char

    Public Sub ReadTrumpfLSTFile(ByVal Filename As String)
        Try
            ' Licence 84 guards this reader. Exit Sub skips ZoomBest.
            If Licence.Licences(84) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If
            Call InitDecSep()
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                ' The file list is refreshed only when a file was actually read.
                My.Forms.CAMView.MultiFilesForm.RefreshFiles()

            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Call ZoomBest()
    End Sub

    Private Sub GetContoursFromFile(ByVal Filename As String)
        Try
            AllContours.Clear()
            PunchContours.Clear()
            LaserContours.Clear()
            GravContours.Clear()
            CNFileContours.Clear()
            Dim NrEdited As Integer = 0
            ' Slot 0 is an empty container. The outlines go into slots 1 and 2.
            ReDim IniFileContours(0)
            IniFileContours(0) = New theContours(Color.Black, ContoursType.tmpContour, False)
            IniFileContours(0).Clear()

            Dim sr As IO.StreamReader = New IO.StreamReader(Filename)
            Dim ActPara As Object = ""

            ' ********  Separator Detection ********
            DecSeparator = Mid(CStr(0.5), 2, 1)
            ' ********  Separator Detection ********

            Dim inAktCNT As Boolean = False
            Dim inDetail As Boolean = False
            Dim col As System.Drawing.Color

            Dim lastG As Integer = 0
            ' NrEdited counts the filled slots, and ReDim Preserve grows the array by one while
            ' keeping earlier entries.
            NrEdited += 1
            ReDim Preserve IniFileContours(NrEdited)
            IniFileContours(NrEdited) = New theContours(Color.Black, ContoursType.tmpContour, False)
            IniFileContours(NrEdited).Clear()
            IniFileContours(NrEdited).addContour(Color.Black, col)
            ' Each placeholder is a 100 by 100 rectangle with its corner at the origin.
            IniFileContours(NrEdited).Contours.First.addRectangle(New PointF(0, 0), New PointF(100, 100), False, 0, 0)
            NrEdited += 1
            ReDim Preserve IniFileContours(NrEdited)
            IniFileContours(NrEdited) = New theContours(Color.Black, ContoursType.tmpContour, False)
            IniFileContours(NrEdited).Clear()
            IniFileContours(NrEdited).addContour(Color.Black, col)
            IniFileContours(NrEdited).Contours.First.addRectangle(New PointF(0, 0), New PointF(100, 100), False, 0, 0)

            Dim Textstr = Trim(sr.ReadLine)
            While Not sr.EndOfStream
                Textstr = Trim(sr.ReadLine)
            End While

            sr.Close()
            sr.Dispose()

        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub


End Module
