Imports System.Security.AccessControl
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Public Class frmMain
  ''' <summary>
  ''' Placeholder text for the URL box; the focus handlers below clear it on entry and restore it
  ''' when the box is left empty.
  ''' </summary>
  Private Const URL_MESSAGE As String = "http://www.updateserver.example/download/update/CamView2021/CamView.exe"
  ''' <summary>
  ''' Placeholder text for the target folder box, handled like the URL placeholder.
  ''' </summary>
  Private Const DIR_MESSAGE As String = "c:\temp"

#Region " Handles for Downloader-Object "
  ''' <summary>
  ''' Declared WithEvents so the handlers at the end of the class follow whichever instance is
  ''' assigned; each update run assigns a new one.
  ''' </summary>
  Private WithEvents _Downloader As WebFileDownloader
#End Region

  Private Const DownloadDir As String = "http://www.updateserver.example/download/update/CamView2021/"
  Private Const ApplicationName As String = "CamView.exe"
  ''' <summary>
  ''' Filled from the server's version list by FillRemoteFiles, then read by GetVersions for the
  ''' "version" entry and by cmdDownload_Click for the "file" entries.
  ''' </summary>
  Private RemoteFileList As New List(Of RemoteFileStruct)
  Dim Request As WebRequest
  Dim Response As WebResponse
  Dim aWebClient As New WebClient
  ''' <summary>
  ''' Set before each file is fetched so the progress handler can name the file being downloaded.
  ''' </summary>
  Private actFileToDownload As String

  ''' <summary>
  ''' One "type=name" entry from the server's version list; the constructor lowercases and trims the
  ''' type and removes quotes from the name, so "File=\"a.dll\"" becomes type "file" and name a.dll.
  ''' </summary>
  Public Class RemoteFileStruct
    Public Type As String
    Public Filename As String
    Public Filesize As String
    Public Complete As Boolean
    Public Sub New(ByVal aType As String, ByVal aFilename As String)
      Type = aType.ToLower.Trim
      Filename = aFilename.Replace("""", "").Trim
    End Sub
  End Class

  Public Sub New()
    MyBase.New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

  ''' <summary>
  ''' Entry point: enables visual styles, then runs the main form until it closes.
  ''' </summary>
  Public Shared Sub Main()
    Application.EnableVisualStyles()
    Application.DoEvents()
    Application.Run(New frmMain)
    Application.Exit()
  End Sub

  Private Sub txtURL_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.GotFocus
    If txtURL.Text = URL_MESSAGE Then txtURL.Text = String.Empty
  End Sub

  Private Sub txtURL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.LostFocus
    If txtURL.Text = String.Empty Then txtURL.Text = URL_MESSAGE
  End Sub

  Private Sub txtDownloadTo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDownloadTo.GotFocus
    If txtDownloadTo.Text = DIR_MESSAGE Then txtDownloadTo.Text = String.Empty
  End Sub

  Private Sub txtDownloadTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDownloadTo.LostFocus
    If txtDownloadTo.Text = String.Empty Then txtDownloadTo.Text = DIR_MESSAGE
  End Sub

  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

    Me.Close()

  End Sub

  ''' <summary>
  ''' Returns True when files should be downloaded: the remote version is higher, either version has
  ''' fewer than four dot-separated parts, or chkAnyVersion is checked. A missing local program with
  ''' the box unchecked throws, and the caller shows that as a message.
  ''' </summary>
  Private Function GetVersions() As Boolean
    Dim installedVersion As String = ""
    GetVersions = False
    Try

      If (GetRemoteFileVersions()) Then
        If (RemoteFileList.Count >= 1) Then
          ' Find returns Nothing when no "version" entry exists, which leaves installedVersion
          ' empty.
          Dim VersionFile As RemoteFileStruct = RemoteFileList.Find(Function(f) f.Type.Equals("version"))
          If (IsNothing(VersionFile)) Then
          Else
            installedVersion = VersionFile.Filename
          End If
          If (installedVersion <> "") Then
            installedVersion = VersionFile.Filename
            AddStateInfo("Remote Version: " & installedVersion)
          Else
            AddStateInfo("Error while gathering Version")
          End If
        End If
      End If

      ' An empty remote version skips the comparison entirely, so the method returns False.
      If (installedVersion <> "") Then
        Dim ActVersion As String = GetActVersionInfo()

        If (ActVersion <> "") Then
          AddStateInfo("Local Version: " & ActVersion)
          Dim SplitActVersion As New List(Of String)
          SplitActVersion.AddRange(ActVersion.Split(".".ToCharArray()))
          Dim SplitInstalled As New List(Of String)
          SplitInstalled.AddRange(installedVersion.Split(".".ToCharArray()))

          Dim aVLi As New List(Of Int32)
          For Each a As String In SplitActVersion
            ' CInt throws on a non-numeric part; the exception reaches the caller's handler
            ' through the rethrow below.
            aVLi.Add(CInt(a))
          Next

          Dim iVLi As New List(Of Int32)
          For Each a As String In SplitInstalled
            iVLi.Add(CInt(a))
          Next

          If (aVLi.Count < 4 Or iVLi.Count < 4) Then
            Return True
          End If

          If (iVLi.Item(0) > aVLi.Item(0)) Then
            Return True
          ElseIf (iVLi.Item(0) = aVLi.Item(0)) Then
            If (iVLi.Item(1) > aVLi.Item(1)) Then
              Return True
            ElseIf (iVLi.Item(1) = aVLi.Item(1)) Then
              If (iVLi.Item(2) > aVLi.Item(2)) Then
                Return True
              ElseIf (iVLi.Item(2) = aVLi.Item(2)) Then
                If (iVLi.Item(3) > aVLi.Item(3)) Then
                  Return True
                End If
              End If
            End If
          End If
        ElseIf (chkAnyVersion.Checked = False) Then
          Throw New FileNotFoundException("No local Installation found. Abort execution")
        End If
        If (chkAnyVersion.Checked = True) Then Return True
      Else
        AddStateInfo("No local Installation found. Abort execution")
      End If
    Catch ex As Exception
      Throw
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Downloads version.txt from the download folder and parses it into RemoteFileList. Returns
  ''' False only when the download throws; an empty reply still returns True but leaves the list
  ''' unchanged.
  ''' </summary>
  Public Function GetRemoteFileVersions() As Boolean
    Dim content As String = ""
    Dim getok As Boolean = True

    Dim VersionFileURL As String = DownloadDir & "version.txt"

    AddStateInfo("Open connection to server")
    Try
      content = aWebClient.DownloadString(VersionFileURL)
    Catch ex As Exception
      AddStateInfo("Error while connecting to server: " & ex.Message)
      getok = False
    End Try

    If (getok = True And (Not content = "")) Then
      FillRemoteFiles(content)
    End If

    Return getok
  End Function

  ''' <summary>
  ''' Rebuilds RemoteFileList from the text one line at a time, then asks the server for the size of
  ''' each "file" entry.
  ''' </summary>
  Private Sub FillRemoteFiles(ByVal RemoteFile As String)
    Dim SplitData As New List(Of String)
    RemoteFileList.Clear()
    ' Splitting on LF alone leaves a trailing CR on CRLF text; the Trim in RemoteFileStruct
    ' removes it.
    SplitData.AddRange(RemoteFile.Split(vbLf.ToCharArray()))

    For Each a As String In SplitData
      If (a.Contains("=")) Then
        ' Only the first two parts are used, so anything after a second "=" is dropped.
        Dim Temp() As String = a.Split("=".ToCharArray)
        Dim s As New RemoteFileStruct(Temp(0), Temp(1))
        RemoteFileList.Add(s)
      End If
    Next

    ' Sizes are fetched only when the list holds more than one entry.
    If (RemoteFileList.Count > 1) Then
      For i As Int32 = 0 To RemoteFileList.Count - 1
        If (RemoteFileList(i).Type = "file") Then
          Dim dlink As String = DownloadDir & RemoteFileList(i).Filename
          Try
            Request = WebRequest.Create(dlink)
            Request.Method = "GET"
            Request.Timeout = 10000
            Response = Request.GetResponse
            ' For example, a ContentLength of 3,145,728 bytes gives 3072 KB. That is above 1024,
            ' so the size is shown as "3.00 Mb".
            Dim length As Int64 = CType(Response.ContentLength / 1024, Int64)
            If length > 1024 Then
              RemoteFileList(i).Filesize = Format(length / 1024, "######0.00") & " Mb"
            Else
              RemoteFileList(i).Filesize = Format(length, "") & " Kb"
            End If
            Response.Close()
            Request.Abort()
          Catch ex As Exception
          End Try

        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Reads the file version of the program that sits next to this executable. Returns an empty
  ''' string when the file is missing or unreadable, which GetVersions treats as no local
  ''' installation.
  ''' </summary>
  Private Function GetActVersionInfo() As String
    Dim FilePath As String
    Dim Version As String = ""
    Try
      FilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), ApplicationName)
      If IO.File.Exists(FilePath) Then
        Version = FileVersionInfo.GetVersionInfo(FilePath).FileVersion
      End If
    Catch ex As Exception

    End Try
    Return Version
  End Function

  Private Sub cmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
    txtState.Text = ""
    ' The target is reset to the executable's own folder on every click, so a folder picked
    ' through cmdGetFolder is replaced here.
    txtDownloadTo.Text = System.IO.Path.GetDirectoryName(Application.ExecutablePath)

    txtDownloadTo.Refresh()

    AddStateInfo("Trying to update")

    If Not System.IO.Directory.Exists(txtDownloadTo.Text) Then
      MessageBox.Show("Not a valid directory to download to, please pick a valid directory", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else

      Try
        If (GetVersions()) Then

          _Downloader = New WebFileDownloader
          ' Type was lowercased in RemoteFileStruct, so "File" and "file" entries are both
          ' included.
          Dim FilesToDownload As List(Of RemoteFileStruct) = RemoteFileList.FindAll(Function(f) f.Type.ToLower.Equals("file"))
          DGVFiles.Rows.Clear()
          For Each aFileDesc As RemoteFileStruct In FilesToDownload
            Dim j As Int32 = DGVFiles.Rows.Add()
            DGVFiles.Rows.Item(j).SetValues(New Object() {aFileDesc.Type, aFileDesc.Filename, aFileDesc.Filesize, False})
            DGVFiles.Refresh()
          Next
          Dim aCounter As Int32 = 0
          ' Rows were added in the same order as FilesToDownload, so aCounter indexes the grid row
          ' that belongs to the current file.
          For Each aFileDesc As RemoteFileStruct In FilesToDownload

            Dim aDownloadURI As String = DownloadDir & aFileDesc.Filename
            actFileToDownload = aFileDesc.Filename
            AddStateInfo("Updating file: " & aFileDesc.Filename)
            Dim TargetFile As String = System.IO.Path.Combine(txtDownloadTo.Text, aFileDesc.Filename)

            ' A file name that resolves outside the target folder, such as "..\x.exe", is marked
            ' incomplete and is not fetched; subfolders inside the target are created as needed.
            If IsInsideFolder(txtDownloadTo.Text, TargetFile) Then
              If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(TargetFile)) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(TargetFile))
              End If

              aFileDesc.Complete = _Downloader.DownloadFileWithProgress(aDownloadURI, TargetFile)
            Else
              aFileDesc.Complete = False
            End If

            DGVFiles.Rows.Item(aCounter).SetValues(New Object() {aFileDesc.Type, aFileDesc.Filename, aFileDesc.Filesize, aFileDesc.Complete})
            If (aFileDesc.Complete = True) Then
              AddStateInfo(" --> Download OK!")
            Else
              DGVFiles.Rows(aCounter).ErrorText = "Error during Download"
              AddStateInfo(" --> Error while download!")
            End If
            DGVFiles.Refresh()
            aCounter += 1
          Next
        Else
          AddStateInfo("Local Version is up to date.")
        End If
        ' Printed after both branches, including after downloads that failed.
        AddStateInfo("Finished. Your Application is up to date.")
      Catch ex As Exception
        MessageBox.Show("Error: " & ex.Message)
      End Try


    End If

  End Sub

  Private Sub AddStateInfo(ByVal aText As String)
    ' Refresh repaints the box at once, so each message shows while the long-running work
    ' continues.
    txtState.Text &= aText & vbCrLf
    txtState.Refresh()
  End Sub

  ''' <summary>
  ''' Both paths are fully resolved before they are compared, without regard to case. The trailing
  ''' separator keeps "C:\AppOld\x" from matching base "C:\App"; an empty base means the current
  ''' directory.
  ''' </summary>
  Private Function IsInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
    Dim fullBase As String = System.IO.Path.GetFullPath(If(baseFolder = "", ".", baseFolder))
    If Not fullBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
      fullBase &= System.IO.Path.DirectorySeparatorChar
    End If
    Return System.IO.Path.GetFullPath(target).StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
  End Function

  Private Function GetFileNameFromURL(ByVal URL As String) As String
    If URL.IndexOf("/"c) = -1 Then
      Return String.Empty
    Else
      Return "\" & URL.Substring(URL.LastIndexOf("/"c) + 1)
    End If
  End Function

  Private Sub cmdGetFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetFolder.Click

    If dlgFolderBrowse.ShowDialog(Me) <> DialogResult.Cancel Then
      txtDownloadTo.Text = dlgFolderBrowse.SelectedPath
    End If

  End Sub

#Region " Handlers for Downloader-Object "
  ''' <summary>
  ''' Resets the bar for each new file and uses its byte count as the maximum, so later progress
  ''' values map directly onto the bar.
  ''' </summary>
  Private Sub _Downloader_FileDownloadSizeObtained(ByVal iFileSize As Long) Handles _Downloader.FileDownloadSizeObtained
    ProgBar.Value = 0
    ProgBar.Maximum = Convert.ToInt32(iFileSize)
  End Sub

  Private Sub _Downloader_FileDownloadComplete() Handles _Downloader.FileDownloadComplete
    ProgBar.Value = ProgBar.Maximum
  End Sub

  Private Sub _Downloader_FileDownloadFailed(ByVal ex As System.Exception) Handles _Downloader.FileDownloadFailed
    MessageBox.Show("An error has occured during download: " & ex.Message)
  End Sub

  Private Sub _Downloader_AmountDownloadedChanged(ByVal iNewProgress As Long) Handles _Downloader.AmountDownloadedChanged
    ProgBar.Value = Convert.ToInt32(iNewProgress)
    lblProgress.Text = actFileToDownload & "  -  " & WebFileDownloader.FormatFileSize(iNewProgress) & " of " & WebFileDownloader.FormatFileSize(ProgBar.Maximum) & " downloaded"
    ' DoEvents lets the form repaint and respond while the download keeps raising progress events.
    Application.DoEvents()
  End Sub
#End Region

  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    lblProgress.Text = String.Empty
    txtURL.Text = URL_MESSAGE
    txtDownloadTo.Text = DIR_MESSAGE
    ' The form is shown before the focus call, because a control can only take focus once it is
    ' visible.
    Me.Show()
    cmdGetFolder.Focus()
  End Sub

End Class
