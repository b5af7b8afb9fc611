Imports System.Threading

''' <summary>
''' Brings the program into its started state once (the main form created and loaded through
''' its own Load), then gives every test empty drawings and no licences.
''' </summary>
Public Module TestSupport
    Private Started As Boolean = False

    Public Sub Init()
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("TEMP")) Then
            Environment.SetEnvironmentVariable("TEMP", Path.GetTempPath())
        End If
        If Not Started Then
            Started = True
            MainForm.Show()
            Application.DoEvents()
            Dim Watch As New Thread(AddressOf CloseForgottenDialogs) With {.IsBackground = True}
            Watch.Start()
        End If
        For i As Integer = 0 To UBound(Global.CAMView.Licence.Licences)
            Global.CAMView.Licence.Licences(i) = False
        Next
        For Each c As Global.CAMView.theContours In {Global.CAMView.Vars.AllContours, Global.CAMView.Vars.GravContours, Global.CAMView.Vars.LaserContours, Global.CAMView.Vars.PunchContours, Global.CAMView.Vars.PreviewContour, Global.CAMView.Vars.CutoutContour, Global.CAMView.Vars.CNFileContours, Global.CAMView.Vars.CutToSizeContour}
            c.Clear()
        Next
    End Sub

    ''' <summary>
    ''' A modal window that no test closes (an unexpected message box) is closed after a few
    ''' seconds, so that the test fails instead of the run hanging.
    ''' </summary>
    Private Sub CloseForgottenDialogs()
        Dim Seen As New List(Of Form)
        Do
            Thread.Sleep(3000)
            Try
                Dim Open As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                For Each f As Form In Open.Where(Function(x) Seen.Contains(x))
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                Next
                Seen = Open
            Catch
            End Try
        Loop
    End Sub

    Public ReadOnly Property MainForm As Global.CAMView.CAMView
        Get
            Return Global.CAMView.My.MyProject.Forms.CAMView
        End Get
    End Property

    ''' <summary>A new empty folder under TEMP.</summary>
    Public Function NewFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "camview_test_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' Runs Action while closing every modal window (message boxes, file dialogs) that it opens,
    ''' as a user would press Escape; with Accept, as a user would press Enter (a file dialog then
    ''' takes the name it offers).
    ''' </summary>
    Public Sub DismissDialogs(ByVal Action As Action, Optional ByVal Accept As Boolean = False)
        Dim Closer As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal And Accept And f.AcceptButton IsNot Nothing Then
                                            f.AcceptButton.PerformClick()
                                        ElseIf f.Modal Then
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        Closer.Start()
        Try
            Action()
        Finally
            Closer.Stop()
            Closer.Dispose()
        End Try
    End Sub
End Module
