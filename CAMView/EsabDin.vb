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
      Dim LastPos As New PointF(0, 0)
      Dim ActPos, Center As PointF

      While Line IsNot Nothing
        ' Comments "( )" and ";" are dropped.
        Line = UCase(Line)
        If InStr(Line, "(") > 0 Then Line = Left(Line, InStr(Line, "(") - 1)
        If InStr(Line, ";") > 0 Then Line = Left(Line, InStr(Line, ";") - 1)

        If ReadDinMove(Line, LastG, Absolute, LastPos, ActPos, Center) Then
          ' A change between rapid and cut opens a new contour.
          If ActCtr < 0 OrElse IsRapid <> (LastG = 0) Then
            IsRapid = (LastG = 0)
            ActCtr = CNFileContours.addContour(If(IsRapid, Color.Pink, Color.DarkBlue))
            CNFileContours.Contours(ActCtr).ToolType = If(IsRapid, ToolsType.NoTool, ToolsType.Cut1)
          End If
          AddDinMove(CNFileContours.Contours(ActCtr), LastG, LastPos, ActPos, Center)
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

  ''' <summary>
  ''' One DIN line, in upper case without comments: G00-G03 set LastG, G90/G91 absolute or
  ''' incremental, X/Y the target (Y stored negated) and I/J the centre relative to LastPos.
  ''' True when the line moves. Used by the ESAB-Din and the Trumpf LST reader.
  ''' </summary>
  Function ReadDinMove(ByVal Line As String, ByRef LastG As Integer, ByRef Absolute As Boolean, ByVal LastPos As PointF, ByRef ActPos As PointF, ByRef Center As PointF) As Boolean
    Dim Moved As Boolean = False
    ' Every letter starts a code: "G01X10" and "G01 X 10" give G01, X10.
    Line = Replace(Line, " ", "")
    For Each Buchstabe As Char In "ABCDEFGHIJKLMNOPQRSTUVWXYZ".ToCharArray
      Line = Replace(Line, Buchstabe, " " & Buchstabe)
    Next

    ActPos = LastPos
    Center = LastPos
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
    Return Moved
  End Function

  ''' <summary>
  ''' Adds the move read by ReadDinMove: G00/G01 a line, G02/G03 an arc whose radius sign is the
  ''' direction (G02 positive, G03 negative); start = end is a full circle.
  ''' </summary>
  Sub AddDinMove(ByVal aContour As aContour, ByVal LastG As Integer, ByVal LastPos As PointF, ByVal ActPos As PointF, ByVal Center As PointF)
    If LastG <= 1 Then
      aContour.addLine(LastPos, ActPos)
    Else
      Dim Radius As Single = Math.Sqrt((ActPos.X - Center.X) ^ 2 + (ActPos.Y - Center.Y) ^ 2)
      aContour.AddArc3PtNC(LastPos, ActPos, Center, If(LastG = 2, Radius, -Radius))
    End If
  End Sub
End Module
