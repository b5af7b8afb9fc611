' Reads a semicolon-separated tool list, turns each row with at least 15 fields into a
' ToolInfoClass entry, and exports DXF drawings of each tool's shape into an output folder.
' ReadCSVFile checks a licence flag and fills ToolInfoList through GetAllLinesFromFile and
' InsertValues. It then draws each entry with myAlphaToolShapes, calling it with 0 and with 90,
' and exports each drawing with myDxf. Afterwards the list and AllContours are cleared and the
' drawing is refreshed.
Imports LxDxf.dxf

Imports System
Imports System.Drawing
Imports System.IO
Module DorveTia_CSV
  Public ToolInfoList As New List(Of AlphaToolShapes.ToolInfoClass)
  Public myAlphaToolShapes As New AlphaToolShapes

  Private DecSeparator As Char
  Private myDxf As New DXFExport

  Private ToolNumber As Integer = 0
  Private WidthFactor As Single = 1.0!
  Private FixedWidth As Single = 0.0!

  Private LastZ As Single
  Private LastPos As New PointF(0, 0)

  Private ActCtr As Integer
  Private aItem As AlphaToolShapes.ToolInfoClass
  Private vars = ""

#Region "Add Werkzeugdaten zu Toolinfo"
  Public Function AddInfosFromCSV(ByVal TmpText() As String, Optional ByVal Oritext As String = "") As AlphaToolShapes.ToolInfoClass
    ' Rows with fewer than 15 fields (upper bound below 14) give Nothing; InsertValues applies the
    ' same test before calling.
    If UBound(TmpText) < 14 Then
      Return Nothing
    End If
    Dim neItem As New AlphaToolShapes.ToolInfoClass
    Try
      neItem.Ident = TmpText(0) 'Ident
      neItem.Name = TmpText(1) 'Name

      neItem.L1 = getSVal(TmpText(2)) 'L1
      neItem.L2 = getSVal(TmpText(3)) 'L2
      neItem.L3 = getSVal(TmpText(4)) 'L3
      neItem.LAT = getSVal(TmpText(5)) 'LAT

      neItem.A = getSVal(TmpText(6)) 'A

      neItem.D1 = getSVal(TmpText(7)) 'D1
      neItem.D2 = getSVal(TmpText(8)) 'D2
      neItem.D3 = getSVal(TmpText(9)) 'D3
      neItem.DAT = getSVal(TmpText(10)) 'DAT

      neItem.R4 = getSVal(TmpText(11)) 'R4

      neItem.F1 = getSVal(TmpText(12)) 'F1

      neItem.aType = getIVal(TmpText(13)) 'Type
      neItem.Systemid = TmpText(14) 'Systemid

      ' The raw line is kept so that log messages can show the row that failed.
      neItem.csvValues = Oritext

    Catch ex As Exception
      ErrorReporting()
    End Try

    ' Returned even when a conversion fails, with the fields after the failing one left at their
    ' defaults.
    Return neItem

  End Function

#End Region

#Region "Einlesen von DorveTia Perforator R Monofile/csv Dateien"

  Public Sub ReadCSVFile(ByVal Filename As String, Optional ByVal OutputDir As String = "")
    Try

      If Licences(94) = False Then
        MsgBox("Diese Funktion ist Lizenzgeschützt. Bitte wenden Sie sich an den Hersteller!", MsgBoxStyle.Information, "Lizenzschutzverletzung")
        Exit Sub
      End If

      InitDecSep()

      If File.Exists(Filename) = True Then
        GetAllLinesFromFile(Filename)
      End If
    Catch ex As Exception
      ErrorReporting()
    End Try

    Try
      For Each taInf In ToolInfoList
        If Not taInf Is Nothing Then
          Try
          If taInf.aType > 0 Then
            ' Called with 0 and then 90, giving two drawings per tool; both are exported under
            ' Ident_Name with different export flags.
            Dim flag = myAlphaToolShapes.DrawToolshapeToFile(taInf, 0)
            If flag = True Then
              myDxf.ExportDxfAutomatically(OutputDir, taInf.Ident + "_" + taInf.Name, False, False, True, True)
            Else
              LogOutput("Can´t create Toolshape from Values: " + taInf.csvValues)
            End If
            flag = myAlphaToolShapes.DrawToolshapeToFile(taInf, 90)
            If flag = True Then
              myDxf.ExportDxfAutomatically(OutputDir, taInf.Ident + "_" + taInf.Name, False, True, False, True)
            Else
              LogOutput("Can´t create Toolshape from Values: " + taInf.csvValues)
            End If
          Else
            ' Tools with a type of zero or below are only logged, never drawn.
            LogOutput("No Type found in Values: " + taInf.csvValues)
          End If
          Catch ex As Exception
            LogOutput("Can´t create Toolshape from Values: " + taInf.csvValues)
            ErrorReporting()
          End Try
        End If
      Next
    Catch ex As Exception
      ErrorReporting()
    End Try

    ' Clears shared state so the next call starts from an empty list and no contours.
    ToolInfoList.Clear()
    AllContours.Clear()

    Dim img As Image = Nothing
    RefreshDrawings(img, True, True)

    ZoomBest()

  End Sub

  Private Sub GetAllLinesFromFile(ByVal Filename As String)
    Try
      AllContours.Clear()
      PunchContours.Clear()
      LaserContours.Clear()
      GravContours.Clear()
      GravContours.Clear()

      ToolInfoList.Clear()

      If IsNothing(IniFileContours) = False Then ReDim IniFileContours(0)
      Dim sr As New StreamReader(Filename)

      DecSeparator = Mid(0.5, 2, 1)

      Dim astr As String = Trim(sr.ReadLine)

      ' The loop reads one line ahead, so the last line read is handled by the call after the
      ' loop.
      Do While sr.EndOfStream = False
        InsertValues(astr)
        astr = Trim(sr.ReadLine)
      Loop
      InsertValues(astr)

      sr.Close()

    Catch ex As Exception
      ErrorReporting()
    End Try
  End Sub

  Private Sub InsertValues(ByRef astr As String)
    If IsNothing(astr) = True Then
      Exit Sub
    End If

    If astr.Trim = "" Then
      Exit Sub
    End If

    Dim StartStr As String = "*"
    Dim SecStr As String = "#"

    ' The whole line is upper-cased, so Ident, Name and Systemid are stored in upper case.
    astr = UCase(astr)

    ' Text from the first * or # onward is cut off as a comment, e.g. "A;B;...;X # note" keeps
    ' "A;B;...;X".
    If InStr(astr, StartStr) > 0 Then astr = Left(astr, InStr(astr, StartStr) - 1)
    If InStr(astr, SecStr) > 0 Then astr = Left(astr, InStr(astr, SecStr) - 1)


    astr = Trim(astr)
    If Not astr = "" Then
      vars = Split(astr, ";")
      If UBound(vars) >= 14 Then ToolInfoList.Add(AddInfosFromCSV(vars, astr))
    End If
  End Sub

#End Region


End Module
