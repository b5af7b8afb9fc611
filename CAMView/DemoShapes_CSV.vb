' Reads a semicolon-separated shape list and exports each group of shapes as a DXF file.
' ReadCSVFile checks the licence, then GetAllLinesFromFile clears all contour lists and passes
' each trimmed line to InsertValues. InsertValues strips comments, upper-cases the line and adds
' it to the module-level aShapeInfo; when CheckNewItem reports a new item, the current group moves
' to ShapeInfos. ReadCSVFile then draws each group with DrawShapeToFile and exports it, clearing
' the contour lists first so each file holds only its own shapes.
Imports System.IO
Imports GeometryEX

Module DemoShapes_CSV
  Public ShapeInfos As New List(Of DemoShapes.MultiShapeInfoClass)
  Dim DecSeparator As Char
  Public myDemoShapes As New DemoShapes
  Dim LastPos As New PointF
  Dim LastZ As Single
  Dim ToolNumber As Integer = 0
  Dim WidthFactor As Single = 1.0
  Dim FixedWidth As Single = 0.0
  Dim ActCtr As Integer
  ''' <summary>
  ''' Group being built; it reaches ShapeInfos only once it holds at least one shape.
  ''' </summary>
  Dim aShapeInfo As New DemoShapes.MultiShapeInfoClass("", "", "")
  Dim myDxf As New DXFExport
  Dim vars As Object = ""

  Public Sub ReadCSVFile(Filename As String, Optional OutputDir As String = "")
    Dim aInfo As DemoShapes.MultiShapeInfoClass
    Try
      If Licence.Licences(LicenceType.CAMVIEW_Import_Demo_CSV) = False Then
        MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", vbOKOnly + vbInformation, "Lizenzschutzverletzung")
        Exit Sub
      End If

      InitDecSep()

      If File.Exists(Filename) Then
        GetAllLinesFromFile(Filename)
      Else
        ' A missing file empties ShapeInfos, so groups from an earlier call are not exported
        ' again.
        ShapeInfos.Clear()
      End If

    Catch ex As Exception
      ErrorReporting()
    End Try

    Try
      For Each aInfo In ShapeInfos
        Try
        If IsNothing(aInfo) = False Then
          ' make sure, that no other outstanding contours will be exportet
          AllContours.Clear()
          PunchContours.Clear()
          LaserContours.Clear()
          GravContours.Clear()
          CNFileContours.Clear()
          If myDemoShapes.DrawShapeToFile(aInfo) Then
            ' An empty Filepath falls back to OutputDir, which itself defaults to an empty string.
            If aInfo.Filepath = "" Then
              aInfo.Filepath = OutputDir
            End If
            myDxf.ExportDxfAutomatically(aInfo.Filepath, aInfo.Filename, False, True, False, False)
          Else
            LogOutput("Error during Shape-Creation. Operation aborted.")
          End If
        Else
          LogOutput("No Shape-Item found in Values")
        End If
        Catch ex As Exception
          ErrorReporting()
        End Try
      Next
    Catch ex As Exception

    End Try

    ' make sure, that no other outstanding contours will be exportet
    AllContours.Clear()
    ' Clears the last export's contours, then redraws and zooms.
    RefreshDrawings(Nothing, True, True)
    ZoomBest()
  End Sub

  Private Sub GetAllLinesFromFile(Filename As String)
    Dim aline As String
    Dim myStream As StreamReader = Nothing
    Try
      AllContours.Clear()
      PunchContours.Clear()
      LaserContours.Clear()
      GravContours.Clear()
      CNFileContours.Clear()
      ShapeInfos.Clear()
      myStream = New StreamReader(Filename)

      Dim comment1 As String = "*"
      Dim comment2 As String = "#"

      ' Get DecSeparator from local Machine
      DecSeparator = Mid(0.5, 2, 1)

      ' The loop reads ahead before testing EndOfStream, so the final line is handled by the call
      ' after the loop; an empty line is skipped by InsertValues.
      aline = Trim(myStream.ReadLine)
      Do Until myStream.EndOfStream
        InsertValues(aline)
        aline = Trim(myStream.ReadLine)
      Loop
      InsertValues(aline)
    Catch ex As Exception
      ErrorReporting()
    Finally
      If myStream IsNot Nothing Then
        myStream.Close()
      End If
    End Try
    ' InsertValues only stores a group when the next one begins, so the last group is stored here
    ' after reading.
    If aShapeInfo.Shapes.Count > 0 Then
      ShapeInfos.Add(aShapeInfo)
      aShapeInfo = New DemoShapes.MultiShapeInfoClass("", "", "")
    End If
  End Sub

  ''' <summary>
  ''' ByRef: the caller's string is rewritten. For example, "rect;10;20 # note" leaves as
  ''' "RECT;10;20".
  ''' </summary>
  Private Sub InsertValues(ByRef astr As String)
    Dim cmtString1, cmtString2 As String

    If IsNothing(astr) Then Exit Sub
    If astr.Trim = "" Then Exit Sub

    cmtString1 = "*"
    cmtString2 = "#"
    astr = UCase(astr)

    'Kommentare entfernen
    If InStr(astr, cmtString1) > 0 Then
      ' Text from the first "*" onward is cut, then from the first "#".
      astr = Left(astr, InStr(astr, cmtString1) - 1)
    End If
    If InStr(astr, cmtString2) > 0 Then
      astr = Left(astr, InStr(astr, cmtString2) - 1)
    End If

    astr = Trim(astr)
    If astr <> "" Then
      ' On a new item, the previous group is kept only if non-empty, and this line opens the fresh
      ' group.
      If aShapeInfo.CheckNewItem(astr, ";") Then
        If aShapeInfo.Shapes.Count > 0 Then
          ShapeInfos.Add(aShapeInfo)
        End If
        aShapeInfo = New DemoShapes.MultiShapeInfoClass("", "", "")
      End If
      aShapeInfo.AddShape(astr, ";")
    Else
      Exit Sub
    End If

  End Sub
End Module
