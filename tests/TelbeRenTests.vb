Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports TelbeRen

' TelbeRen against its update-server stand-in (stubs/UpdateServer), started for each test on a free port.
' TelbeRen's folder is that of the running program (Application.ExecutablePath): the tests read the
' CamView.exe there, or put TelbeRen.exe there as a CamView.exe of FileVersion 1.0.0.0 for the test.
Public Class TelbeRenTests
  Implements IDisposable
  ''' <summary>
  ''' Every file the tests put into the program folder carries this prefix, so Dispose can remove
  ''' them all with one pattern and leave the folder's other files alone.
  ''' </summary>
  Private Const Prefix As String = "TelbeRenTest_"
  ''' <summary>
  ''' Requests to this host go through the proxy set in New, so the tests expect the local server to
  ''' answer them with the files in ServeDir.
  ''' </summary>
  Private Const DownloadDir As String = "http://www.updateserver.example/download/update/CamView2021/"
  Private ProgDir As String = Path.GetDirectoryName(Application.ExecutablePath)
  Private CamViewExe As String = Path.Combine(ProgDir, "CamView.exe")
  Private ServeDir As String = Path.Combine(Path.GetTempPath(), Prefix & Guid.NewGuid().ToString("N"))
  ''' <summary>
  ''' This is evaluated at construction, before New copies anything, so Dispose deletes CamView.exe
  ''' only when this test instance created it.
  ''' </summary>
  Private MadeCamView As Boolean = Not File.Exists(CamViewExe)
  Private Server As Global.UpdateServer.UpdateServer
  Private Form As frmMain
  Private LocalVersion As Version

  Public Sub New()
    If MadeCamView Then File.Copy(GetType(frmMain).Assembly.Location, CamViewExe)
    LocalVersion = New Version(FileVersionInfo.GetVersionInfo(CamViewExe).FileVersion)
    Directory.CreateDirectory(ServeDir)
    ' Port 0 lets the system pick a free loopback port, which is read and then released so the
    ' server can bind it.
    Dim aProbe As New TcpListener(IPAddress.Loopback, 0)
    aProbe.Start()
    Dim aPort As Int32 = CType(aProbe.LocalEndpoint, IPEndPoint).Port
    aProbe.Stop()
    Server = New Global.UpdateServer.UpdateServer(ServeDir, aPort)
    Server.Start()
    ' Every WebRequest without a proxy of its own now goes to the local server, including those
    ' with absolute URLs to other hosts.
    WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & aPort)
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Form is set only by ClickDownload, so tests that never click leave it Nothing.
    If Not IsNothing(Form) Then Form.Close()
    Server.Stop()
    Directory.Delete(ServeDir, True)
    ' Downloads land in the program folder under their served names, which all start with Prefix;
    ' files named without it live only in ServeDir.
    For Each f As String In Directory.GetFiles(ProgDir, Prefix & "*")
      File.Delete(f)
    Next
    If MadeCamView Then File.Delete(CamViewExe)
  End Sub

  ' version.txt with the version and file lines, and each served file of the given size.
  Private Sub Serve(ByVal aVersion As String, ParamArray Files() As Object)
    Dim Lines As String = "version=" & aVersion & vbLf
    ' Files alternates name and size, hence Step 2; an odd count makes Files(i + 1) throw
    ' IndexOutOfRangeException.
    For i As Int32 = 0 To Files.Length - 1 Step 2
      Lines &= "file=" & Files(i) & vbLf
      ' A size n gives upper bound n - 1, so exactly n bytes; a size of 0 gives an empty array.
      Dim Data(CInt(Files(i + 1)) - 1) As Byte
      ' Seeding with the argument position makes each file's content repeatable, and files at
      ' different positions get different bytes.
      Call New Random(i).NextBytes(Data)
      File.WriteAllBytes(Path.Combine(ServeDir, Files(i)), Data)
    Next
    File.WriteAllText(Path.Combine(ServeDir, "version.txt"), Lines)
  End Sub

  Private Sub ClickDownload()
    Form = New frmMain
    Form.Show()
    ' The handler is non-public, so it is invoked by reflection with cmdDownload as sender; the
    ' assertions that follow rely on it having finished when Invoke returns.
    GetType(frmMain).GetMethod("cmdDownload_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, New Object() {Form.cmdDownload, EventArgs.Empty})
  End Sub

  Private Function Complete(ByVal aRow As Int32) As Boolean
    Return CBool(Form.DGVFiles.Rows(aRow).Cells("Complete").Value)
  End Function

  <Fact>
  Public Sub NewerVersionDownloadsBothFiles()
    ' Raising only Revision by one makes the remote version the smallest step above the local one.
    Dim Remote As String = New Version(LocalVersion.Major, LocalVersion.Minor, LocalVersion.Build, LocalVersion.Revision + 1).ToString
    Serve(Remote, Prefix & "a.bin", 70000, Prefix & "b.bin", 1500)
    ClickDownload()
    Assert.Contains("Remote Version: " & Remote & vbCrLf & "Local Version: " & LocalVersion.ToString & vbCrLf, Form.txtState.Text)
    Assert.Equal(2, Form.DGVFiles.Rows.Count)
    Assert.True(Complete(0) And Complete(1))
    ' 70000 bytes / 1024 is about 68.4, which the grid shows as 68 Kb.
    Assert.Equal("68 Kb", Form.DGVFiles.Rows(0).Cells("Filesize").Value)
    For Each aName As String In {"a.bin", "b.bin"}
      Assert.Equal(File.ReadAllBytes(Path.Combine(ServeDir, Prefix & aName)), File.ReadAllBytes(Path.Combine(ProgDir, Prefix & aName)))
    Next
  End Sub

  <Fact>
  Public Sub SameVersionDownloadsNothing()
    Serve(LocalVersion.ToString, Prefix & "a.bin", 100, Prefix & "b.bin", 100)
    ClickDownload()
    Assert.Contains("Local Version is up to date.", Form.txtState.Text)
    Assert.Equal(0, Form.DGVFiles.Rows.Count)
    Assert.Empty(Directory.GetFiles(ProgDir, Prefix & "*.bin"))
  End Sub

  <Fact>
  Public Sub CrlfVersionListDownloadsTheFile()
    Serve(New Version(LocalVersion.Major, LocalVersion.Minor, LocalVersion.Build, LocalVersion.Revision + 1).ToString, Prefix & "a.bin", 100)
    ' The same list with CRLF endings checks that a trailing carriage return does not spoil the
    ' version or file names.
    File.WriteAllText(Path.Combine(ServeDir, "version.txt"), File.ReadAllText(Path.Combine(ServeDir, "version.txt")).Replace(vbLf, vbCrLf))
    ClickDownload()
    Assert.True(Complete(0))
    Assert.Equal(File.ReadAllBytes(Path.Combine(ServeDir, Prefix & "a.bin")), File.ReadAllBytes(Path.Combine(ProgDir, Prefix & "a.bin")))
  End Sub

  <Fact>
  Public Sub ServerOutOfReachIsReported()
    ' With the server stopped, the proxy port has no listener, so the connection itself fails.
    Server.Stop()
    ClickDownload()
    Assert.Contains("Open connection to server" & vbCrLf & "Error while connecting to server: ", Form.txtState.Text)
    Assert.Equal(0, Form.DGVFiles.Rows.Count)
  End Sub

  <Fact>
  Public Sub DownloaderEventsReportTheSizes()
    ' Both data.bin and Target are inside ServeDir, so Dispose removes them with that folder.
    Serve("1.0.0.0", "data.bin", 50000)
    Dim Target As String = Path.Combine(ServeDir, "copy.bin")
    Dim Sizes As New List(Of Long), Progress As New List(Of Long), Completed As Boolean
    Dim d As New WebFileDownloader
    AddHandler d.FileDownloadSizeObtained, Sub(n) Sizes.Add(n)
    AddHandler d.AmountDownloadedChanged, Sub(n) Progress.Add(n)
    AddHandler d.FileDownloadComplete, Sub() Completed = True
    Assert.True(d.DownloadFileWithProgress(DownloadDir & "data.bin", Target))
    Assert.Equal({50000L}, Sizes)
    Assert.Equal(50000L, Progress.Last)
    Assert.True(Progress.All(Function(n) n <= 50000) And Completed)
    Assert.Equal(File.ReadAllBytes(Path.Combine(ServeDir, "data.bin")), File.ReadAllBytes(Target))
    ' 50000 / 1024 = 48.828..., rounded to two decimals.
    Assert.Equal("48.83 KB", WebFileDownloader.FormatFileSize(50000))
    ' missing.bin was never served, so the call reports failure by returning False.
    Assert.False(d.DownloadFileWithProgress(DownloadDir & "missing.bin", Target & "2"))
  End Sub
End Class
