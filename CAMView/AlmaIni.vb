' Loads contours from a text file whose lines carry tokens such as /pa, *id and *ge into the
' IniFileContours array, then refreshes the file list and zooms to fit. ReadIniFile checks a
' licence flag and sets up the decimal separator, then hands the file to GetContoursFromInifile,
' which first clears the other contour collections. The parser keeps two flags across lines.
' m_slash, set by *ge, switches on geometry parsing, and LineType says the next geometry line is
' the text for a preceding record with code 9.
Imports System.IO
Imports System.Drawing
Imports CAMView.Language
Imports LxDxf.dxf


Module AlmaIni

  ''' <summary>
  ''' Decimal separator of the current culture: the second character of 0.5 once it is turned into a
  ''' string.
  ''' </summary>
  Private DecSeparator As Char

  Public Sub ReadIniFile(ByVal Filename As String)
    Try
      If Licences(80) = False Then
        MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
        Exit Sub
      End If
      InitDecSep()
      If File.Exists(Filename) = True Then
        GetContoursFromInifile(Filename)
        CAMView.MultiFilesForm.RefreshFiles()
      End If
    Catch ex As Exception
      ErrorReporting()
    End Try
    ' Runs after a load or after a caught error, but not after the licence exit, because Exit Sub
    ' leaves the sub directly.
    ZoomBest()
  End Sub

  Private Sub GetContoursFromInifile(ByVal Filename As String)
    Dim ContCol As Color
    Try
      AllContours.Clear()
      PunchContours.Clear()
      LaserContours.Clear()
      GravContours.Clear()
      CNFileContours.Clear()
      ' Starts with one empty part at index 0, so ContourCounter can index it before any /pa line
      ' is read.
      ReDim IniFileContours(0)
      IniFileContours(0) = New theContours(Color.Black, ContoursType.tmpContour)
      IniFileContours(0).Clear()

      Dim sr As New StreamReader(Filename)
      Dim values As Object = ""
      Dim ContourCounter As Integer = 0
      ' Converting 0.5 to a string uses the current culture, so the second character is "." or
      ' ",".
      DecSeparator = Mid(0.5, 2, 1)
      Dim m_slash As Boolean = False
      Dim LineType As Integer = 0

      Dim astr As String = Trim(sr.ReadLine)
      Dim inserted As Integer

      ' Keeps looping while there is a non-empty current line or more to read, so blank lines are
      ' skipped without ending the loop and the last line is still handled.
      Do While astr <> "" OrElse sr.EndOfStream = False
        If astr <> "" Then
          Dim TmpText = Trim(LCase(astr))
          If TmpText = "/pa" Then
            m_slash = False
            LineType = 0
            ' An empty current part is reused, so repeated /pa lines add no empty entries.
            If IniFileContours(ContourCounter).ContoursCount > 0 Then
              ContourCounter += 1
              ReDim Preserve IniFileContours(ContourCounter)
              IniFileContours(ContourCounter) = New theContours(Color.Black, ContoursType.tmpContour)
              IniFileContours(ContourCounter).Clear()
            End If
          ElseIf TmpText = "/end" Then
            m_slash = False
            LineType = 0
          End If

          If m_slash = True Then
            ' Collapses runs of spaces so that Split on a single space gives exactly one field per
            ' value.
            Do While InStr(astr, "  ") > 0
              astr = Replace(astr, "  ", " ")
            Loop

            If LineType = 0 Then
              values = Split(astr, " ")
              ' Code 9 marks a text record: its fields stay in values and the next line is read as
              ' the text string itself.
              If values(0) = "9" Then
                LineType = 1
              Else
                ' For line (0) and arc (1) records, the second field picks the colour: 0 gives
                ' blue, 1 gives green, anything else black.
                If values(0) = "0" Or values(0) = 1 Then
                  If values(1) = "0" Then
                    inserted = IniFileContours(ContourCounter).addContour(Color.Blue, ContCol)
                  ElseIf values(1) = "1" Then
                    inserted = IniFileContours(ContourCounter).addContour(Color.Green, ContCol)
                  Else
                    inserted = IniFileContours(ContourCounter).addContour(Color.Black, ContCol)
                  End If
                End If

                If values(0) = "0" Then
                  ' Fields 2–5 are start and end points, with Y negated so the file's Y axis is
                  ' flipped in the drawing.
                  IniFileContours(ContourCounter).Contours(inserted).addLine(New PointF(getSVal(values(2)), -(getSVal(values(3)))), New PointF(getSVal(values(4)), -(getSVal(values(5)))))
                ElseIf values(0) = "1" Then
                  ' Squared distance between the points in fields 2,3 and 6,7, then scaled by the
                  ' integer in field 8; e.g. (0,0) and (3,4) with field 8 = 1 gives 25 and m_len
                  ' 5.
                  Dim myAngle As Single = (getSVal(values(6)) - getSVal(values(2))) * (getSVal(values(6)) - getSVal(values(2))) + (-getSVal(values(7)) + getSVal(values(3))) * (-getSVal(values(7)) + getSVal(values(3)))
                  Dim m_len As Double = (Math.Sqrt(myAngle)) * CInt(values(8))

                  IniFileContours(ContourCounter).Contours(inserted).addArc2Pt(New PointF(getSVal(values(2)), -(getSVal(values(3)))), New PointF(getSVal(values(4)), -(getSVal(values(5)))), New PointF(getSVal(values(6)), -(getSVal(values(7)))), m_len)
                End If
              End If

            ElseIf LineType = 1 Then
              inserted = IniFileContours(ContourCounter).addContour(Ini_FontColor, Ini_FontColor)
              ' Uses the fields kept from the preceding 9 record: points 2,3 and 4,5 give the
              ' position and, through CalcAngle on the flipped Y values, the rotation. Field 7
              ' scaled by 60 × Ini_FontScale / 100 gives the size, e.g. scale 100 and field 7 = 2
              ' give 120.
              IniFileContours(ContourCounter).Contours(inserted).addText(New PointF(getSVal(values(2)), -(getSVal(values(3)))), New PointF(getSVal(values(4)), -(getSVal(values(5)))), Trim(astr), ((60 * Ini_FontScale) / 100) * getSVal(values(7)), -CalcAngle(getSVal(values(2)), -(getSVal(values(3))), getSVal(values(4)), -(getSVal(values(5)))))
              LineType = 0
            End If

          Else
            Dim t1 As String = Trim(LCase(astr))

            ' Header tokens read the following line as their value, while *ge instead switches on
            ' geometry parsing and empties the current part.
            If t1 = "*id" Then
              astr = Trim(sr.ReadLine)
              IniFileContours(ContourCounter).Id = Trim(astr)
              LineType = 0
            ElseIf t1 = "*ge" Then
              m_slash = True
              LineType = 0
              IniFileContours(ContourCounter).Clear()
            ElseIf t1 = "*th" Then
              astr = Trim(sr.ReadLine)
              IniFileContours(ContourCounter).Thickness = Trim(astr)
              LineType = 0
            ElseIf t1 = "*gr" Then
              astr = Trim(sr.ReadLine)
              IniFileContours(ContourCounter).Material = Trim(astr)
              LineType = 0
            ElseIf t1 = "*re" Then
              astr = Trim(sr.ReadLine)
              IniFileContours(ContourCounter).Position = Trim(astr)
              LineType = 0
            End If
          End If
        End If
        astr = Trim(sr.ReadLine)
      Loop

      sr.Close()
      sr.Dispose()
    Catch ex As Exception
      ErrorReporting()
    End Try
  End Sub
End Module
