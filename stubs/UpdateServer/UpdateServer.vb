' Stand-in for TelbeRen's update server (http://www.updateserver.example/download/update/CamView2021/).
' It serves the files of one folder (version.txt and the files it lists) with a Content-Length,
' on 127.0.0.1 only, to requests in proxy form (absolute URL in the request line):
' start it with  mono UpdateServer.exe <folder> <port>  and TelbeRen with  http_proxy=http://127.0.0.1:<port>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Public Class UpdateServer
  Private Const DownloadPath As String = "/download/update/CamView2021/"
  Private Folder As String
  Private Listener As TcpListener

  Public Sub New(ByVal aFolder As String, ByVal aPort As Int32)
    Folder = Path.GetFullPath(aFolder).TrimEnd(Path.DirectorySeparatorChar)
    Listener = New TcpListener(IPAddress.Loopback, aPort)
  End Sub

  Public Shared Sub Main(ByVal args() As String)
    If args.Length < 2 Then
      Console.WriteLine("Usage: mono UpdateServer.exe <folder> <port>")
      Environment.Exit(2)
    End If
    Dim aServer As New UpdateServer(args(0), CInt(args(1)))
    aServer.Start()
    Console.WriteLine("Serving " & aServer.Folder & " on 127.0.0.1:" & args(1))
    Thread.Sleep(Timeout.Infinite)
  End Sub

  Public Sub Start()
    Listener.Start()
    Dim aThread As New Thread(AddressOf AcceptLoop)
    aThread.IsBackground = True
    aThread.Start()
  End Sub

  Public Sub [Stop]()
    Listener.Stop()
  End Sub

  Private Sub AcceptLoop()
    Try
      While True
        Dim aClient As TcpClient = Listener.AcceptTcpClient()
        ThreadPool.QueueUserWorkItem(AddressOf Answer, aClient)
      End While
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Answer(ByVal aState As Object)
    Dim aClient As TcpClient = CType(aState, TcpClient)
    Try
      Dim aStream As NetworkStream = aClient.GetStream()
      Dim aReader As New StreamReader(aStream, Encoding.ASCII)
      Dim RequestLine As String = aReader.ReadLine()
      While aReader.ReadLine() <> ""
      End While
      Dim Parts() As String = RequestLine.Split(" "c)
      Dim FilePath As String = ""
      Dim aUri As Uri = Nothing
      If Parts.Length >= 2 AndAlso Uri.TryCreate(Parts(1), UriKind.Absolute, aUri) AndAlso aUri.AbsolutePath.StartsWith(DownloadPath) Then
        FilePath = Path.GetFullPath(Path.Combine(Folder, Uri.UnescapeDataString(aUri.AbsolutePath.Substring(DownloadPath.Length))))
      End If
      Dim Head As String
      Dim Body() As Byte
      If FilePath.StartsWith(Folder & Path.DirectorySeparatorChar) AndAlso File.Exists(FilePath) Then
        Body = File.ReadAllBytes(FilePath)
        Head = "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf
      Else
        Body = Encoding.ASCII.GetBytes("Not Found")
        Head = "HTTP/1.1 404 Not Found" & vbCrLf & "Content-Type: text/plain" & vbCrLf
      End If
      Console.WriteLine(RequestLine & " -> " & Head.Substring(9, 3))
      Head &= "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
      Dim HeadBytes() As Byte = Encoding.ASCII.GetBytes(Head)
      aStream.Write(HeadBytes, 0, HeadBytes.Length)
      aStream.Write(Body, 0, Body.Length)
      aStream.Flush()
    Catch ex As Exception
    Finally
      aClient.Close()
    End Try
  End Sub
End Class
