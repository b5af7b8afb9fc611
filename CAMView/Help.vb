' Opens a PDF help file from the Help folder under the application directory. It prefers the
' version suffixed with the current language, Name_Lang.pdf, falls back to Name.pdf, and does
' nothing if neither exists.
Imports System
Imports System.IO
Module Help
  Public Sub ShowHelpFile(ByVal Helpfile As String)
    Dim tmps As String = ""
    Dim HelpPath As String = Application.StartupPath + "\Help\"
    Dim dat As String = ".pdf"
    Try
      If File.Exists(HelpPath + Helpfile + "_" + ActLanguage + dat) Then
        tmps = Helpfile + "_" + ActLanguage
      ElseIf File.Exists(HelpPath + Helpfile + dat) Then
        tmps = Helpfile
      End If
    Catch ex As Exception
      ErrorReporting()
    End Try
    If tmps <> "" Then
      Try
        ' Opens the file with the system's associated program, so a missing PDF reader shows up as
        ' an exception here.
        Process.Start(HelpPath + tmps + dat)
      Catch ex As Exception
        ErrorReporting()
        MsgBox("Beim Aufruf des PDF-Dokuments ist ein Fehler aufgetreten!" + vbNewLine + _
                "Bitte prüfen Sie ob auf Ihrem System ein PDF-Reader installiert ist.", MsgBoxStyle.Exclamation)
      End Try
    End If
  End Sub

End Module
