''' <summary>
''' Loads a sheet program in LST format into IniFileContours. The public entry point checks a
''' licence flag, then GetContoursFromFile reads the file line by line. Only lines inside the
''' BEGIN_PROGRAMM section that are not table rows are handed to EsabDin.ReadDinMove and, for cuts,
''' to EsabDin.AddDinMove, so the DIN move parsing is shared with that module. Subprogram markers
''' open a new slot, and cuts go to the last contour of the current slot; after reading, the detail
''' contours are also copied into slot 0.
''' </summary>
Module TrumpfLST

    Private DecSeparator As Char

    Public Sub ReadTrumpfLSTFile(ByVal Filename As String)
        Try
            ' As in the other loader, a missing licence flag ends the sub before ZoomBest is
            ' reached.
            If Licence.Licences(84) = False Then
                MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
                Exit Sub
            End If
            Call InitDecSep()
            If IO.File.Exists(Filename) Then
                GetContoursFromFile(Filename)
                ' The file list form is refreshed only after a file was actually read.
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
            ' Slot 0 holds the whole sheet. Each detail, a subprogram between "; Start Subpgm" and
            ' "; End Subpgm" as the LST export writes it, gets a slot of its own from 1 on.
            ReDim IniFileContours(0)
            ' Slot 0 is created afresh on each load, because ReDim without Preserve first drops
            ' the details of an earlier file.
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
            ' Moves before any BEGIN_ line are read as program lines, since inProgramm starts
            ' true.
            Dim inProgramm As Boolean = True
            ' lastG, Absolute and LastPos persist from line to line and are passed to ReadDinMove
            ' together with each line.
            Dim Absolute As Boolean = True
            Dim Moved As Boolean
            Dim LastPos As New PointF(0, 0)
            Dim ActPos, Center As PointF
            Dim Slot, i As Integer

            Dim Textstr = Trim(sr.ReadLine)
            While Textstr <> "" OrElse Not sr.EndOfStream
                Textstr = UCase(Textstr)
                ' Only BEGIN_PROGRAMM holds NC moves; the other sections are tables.
                If Textstr.StartsWith("BEGIN_") Then inProgramm = (Textstr = "BEGIN_PROGRAMM")
                If Textstr.StartsWith("ENDE_") Then inProgramm = False
                ' Subprogram markers are checked before the ";" comment is stripped, since they
                ' are comment lines themselves; each start grows the array by one, keeping earlier
                ' slots, and closes any open contour.
                If Textstr.StartsWith("; START SUBPGM") Then
                    NrEdited += 1
                    ReDim Preserve IniFileContours(NrEdited)
                    IniFileContours(NrEdited) = New theContours(Color.Black, ContoursType.tmpContour, False)
                    IniFileContours(NrEdited).Clear()
                    inDetail = True
                    inAktCNT = False
                ElseIf Textstr.StartsWith("; END SUBPGM") Then
                    inDetail = False
                    inAktCNT = False
                End If
                If InStr(Textstr, ";") > 0 Then Textstr = Left(Textstr, InStr(Textstr, ";") - 1)

                ' Table lines (ZA, MM, DA and their "*" continuations) hold commas, section and
                ' cycle names an underscore: both are skipped.
                If inProgramm And InStr(Textstr, ",") = 0 And InStr(Textstr, "_") = 0 Then
                    Moved = EsabDin.ReadDinMove(Textstr, lastG, Absolute, LastPos, ActPos, Center)

                    ' A rapid (G00) ends the contour; cuts (G01-G03) are drawn.
                    If Moved And lastG = 0 Then inAktCNT = False
                    ' Example: inside the third subprogram NrEdited = 3, so cuts go to slot 3;
                    ' outside any subprogram they go to slot 0.
                    If Moved And lastG > 0 Then
                        Slot = If(inDetail, NrEdited, 0)
                        If Not inAktCNT Then
                            IniFileContours(Slot).addContour(Color.Black, col)
                            inAktCNT = True
                        End If
                        EsabDin.AddDinMove(IniFileContours(Slot).LastContour, lastG, LastPos, ActPos, Center)
                    End If
                    ' The position advances after rapids as well, so the next cut starts where the
                    ' rapid ended.
                    If Moved Then LastPos = ActPos
                End If
                Textstr = Trim(sr.ReadLine)
            End While

            sr.Close()
            sr.Dispose()

            ' The sheet in slot 0 shows the details too.
            For i = 1 To NrEdited
                ' Runs after the file is closed, so slot 0 holds all of its own contours before
                ' the detail contours are handed to its Insertcontour.
                For Each Detail As aContour In IniFileContours(i).Contours
                    IniFileContours(0).Insertcontour(Detail)
                Next
            Next

        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub


End Module
