Imports System.IO
Imports System.Security
Imports GeometryEX

Module EsabDin
  Dim DecSeparator As Char

  Public Sub ReadEsabDinFile(Filename As String)
    Try
      ' Exits before any file access when the DIN licence is missing.
      If Licence.Licences(Licence.LicenceType.CAMVIEW_Import_EsabDIN) = False Then
        MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", vbOKOnly + vbInformation, "Lizenzschutzverletzung")
        Exit Sub
      End If

      InitDecSep()
      If File.Exists(Filename) Then
        GetContoursFromFile(Filename)

        My.Forms.CAMView.MultiFilesForm.RefreshFiles()
      End If
    Catch ex As Exception
      ErrorReporting()
    End Try
    ' Runs even if reading failed.
    ZoomBest()
  End Sub

  ''' <summary>
  ''' DIN program: G00 rapids go into pink contours, G01-G03 cuts into blue ones; I/J are the
  ''' centre relative to the start point; G90/G91 absolute or incremental. Y is stored negated
  ''' as in the other DIN readers.
  ''' </summary>
  Private Sub GetContoursFromFile(Filename As String)
    Try
      AllContours.Clear()
      PunchContours.Clear()
      LaserContours.Clear()
      GravContours.Clear()
      CNFileContours.Clear()
      If IniFileContours IsNot Nothing Then ReDim IniFileContours(0)

      Dim sr As New StreamReader(Filename, System.Text.Encoding.Default)
      Dim Line As String = sr.ReadLine
      Dim LastG As Integer = 0
      Dim Absolute As Boolean = True
      Dim ActCtr As Integer = -1
      Dim IsRapid As Boolean
      Dim Moved As Boolean
      Dim LastPos As New PointF(0, 0)
      Dim ActPos, Center As PointF
      Dim Radius As Single

      While Line IsNot Nothing
        ' Comments "( )" and ";" are dropped, then every letter starts a code: "G01X10" and "G01 X 10" give G01, X10.
        Line = UCase(Line)
        If InStr(Line, "(") > 0 Then Line = Left(Line, InStr(Line, "(") - 1)
        If InStr(Line, ";") > 0 Then Line = Left(Line, InStr(Line, ";") - 1)
        Line = Replace(Line, " ", "")
        For Each Buchstabe As Char In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray
          Line = Replace(Line, Buchstabe, " " & Buchstabe)
        Next

        ActPos = LastPos
        Center = LastPos
        Moved = False
        For Each Code As String In Split(Trim(Line), " ")
          Select Case Left(Code, 1)
            Case "G"
              Select Case getIVal(Mid(Code, 2), -1)
                Case 0, 1, 2, 3 : LastG = getIVal(Mid(Code, 2))
                Case 90 : Absolute = True
                Case 91 : Absolute = False
                Case 4 : Exit For ' G04 X is a dwell time, not a move
              End Select
            Case "X"
              ActPos.X = If(Absolute, 0, LastPos.X) + getSVal(Mid(Code, 2))
              Moved = True
            Case "Y"
              ActPos.Y = If(Absolute, 0, LastPos.Y) - getSVal(Mid(Code, 2))
              Moved = True
            Case "I"
              Center.X = LastPos.X + getSVal(Mid(Code, 2))
              Moved = True
            Case "J"
              Center.Y = LastPos.Y - getSVal(Mid(Code, 2))
              Moved = True
          End Select
        Next

        If Moved Then
          ' A change between rapid and cut opens a new contour.
          If ActCtr < 0 OrElse IsRapid <> (LastG = 0) Then
            IsRapid = (LastG = 0)
            ActCtr = CNFileContours.addContour(If(IsRapid, Color.Pink, Color.DarkBlue))
            CNFileContours.Contours(ActCtr).ToolType = If(IsRapid, ToolsType.NoTool, ToolsType.Cut1)
          End If
          If LastG <= 1 Then
            CNFileContours.Contours(ActCtr).addLine(LastPos, ActPos)
          Else
            ' The sign of the radius is the direction: G02 positive, G03 negative; start = end is a full circle.
            Radius = Math.Sqrt((ActPos.X - Center.X) ^ 2 + (ActPos.Y - Center.Y) ^ 2)
            CNFileContours.Contours(ActCtr).AddArc3PtNC(LastPos, ActPos, Center, If(LastG = 2, Radius, -Radius))
          End If
          LastPos = ActPos
        End If
        Line = sr.ReadLine
      End While

      sr.Close()
      sr.Dispose()
    Catch ex As Exception
      ErrorReporting()
    End Try
  End Sub
End Module
