Imports System.IO
Imports System.Net
''' <summary>
''' Reports through events instead of exceptions: the size first, then running progress, and finally
''' either completion or failure with the caught exception.
''' </summary>
Public Class WebFileDownloader
  Public Event FileDownloadSizeObtained(ByVal iFileSize As Long)
  Public Event AmountDownloadedChanged(ByVal iNewProgress As Long)
  Public Event FileDownloadComplete()
  Public Event FileDownloadFailed(ByVal ex As Exception)

  Public Function DownloadFileWithProgress(ByVal URL As String, ByVal Location As String) As Boolean
    Dim aResponse As WebResponse = Nothing
    Dim FS As FileStream = Nothing
    Try
      Dim aRequest As WebRequest = WebRequest.Create(URL)
      aRequest.Method = "GET"
      aResponse = aRequest.GetResponse
      ' When the response gives no length, ContentLength is -1, and Math.Min then makes every
      ' progress report -1.
      Dim iSize As Long = aResponse.ContentLength
      RaiseEvent FileDownloadSizeObtained(iSize)
      Dim aStream As Stream = aResponse.GetResponseStream
      ' FileMode.Create overwrites an existing file at Location.
      FS = New FileStream(Location, FileMode.Create, FileAccess.Write)
      Dim Buffer(4095) As Byte
      Dim iTotal As Long = 0
      Dim iRead As Int32 = aStream.Read(Buffer, 0, Buffer.Length)
      While iRead > 0
        FS.Write(Buffer, 0, iRead)
        iTotal += iRead
        RaiseEvent AmountDownloadedChanged(Math.Min(iTotal, iSize))
        iRead = aStream.Read(Buffer, 0, Buffer.Length)
      End While
      FS.Close()
      aResponse.Close()
      RaiseEvent FileDownloadComplete()
      Return True
    Catch ex As Exception
      ' On failure, whatever was already written stays at Location; the handles are closed and
      ' False is returned.
      If Not IsNothing(FS) Then FS.Close()
      If Not IsNothing(aResponse) Then aResponse.Close()
      RaiseEvent FileDownloadFailed(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Example: 1536 gives "1.50 KB", and 1048576 gives "1.00 MB". Format uses the current culture's
  ''' decimal separator.
  ''' </summary>
  Public Shared Function FormatFileSize(ByVal Size As Long) As String
    If Size < 1024 Then
      Return Size.ToString & " bytes"
    ElseIf Size < 1024 * 1024 Then
      Return Format(Size / 1024, "0.00") & " KB"
    Else
      Return Format(Size / 1024 / 1024, "0.00") & " MB"
    End If
  End Function
End Class
