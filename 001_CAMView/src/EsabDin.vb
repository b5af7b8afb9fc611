Imports System.IO
Imports System.Security
Imports GeometryEX

Module EsabDin
  Dim DecSeparator As Char

  Public Sub ReadEsabDinFile(Filename As String)
    Try
      ' Exits before any file access when the DIN licence is missing.
      If Licence.Licences(eLic.ConvDIN) = False Then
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

  Private Sub GetContoursFromFile(Filename As String)
  End Sub
End Module
