Partial Public NotInheritable Class SplashScreen1
    Dim Waittime As Integer
    Dim TimeToWait As Integer

    ''' <summary>
    ''' AppScale is the form width relative to 410 pixels; a form auto-scaled to 820 pixels wide
    ''' gives 2.0.
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set up the dialog text at runtime according to the application's assembly information.  


        Vars.AppScale = Me.Width / 410
        ' Set up the dialog text at runtime according to the application's assembly information.  

        'Application title
        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            'If the application title is missing, use the application name, without the extension
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        'Format version information
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        ' copyright info
        Copyright.Text = My.Application.Info.Copyright

        Me.Show()
        Me.TopMost = False
        Me.SendToBack()
    End Sub
    Public Sub Showme(ByVal Time_in_S As Integer)
        Waittime = 0
        TimeToWait = Time_in_S

        TimerSplash.Interval = 1000
        TimerSplash.Enabled = True
        Me.ShowDialog()
    End Sub

    Public Sub Hideme(ByVal Time_in_s As Integer)
        Waittime = 0
        TimeToWait = Time_in_s
        TimerSplash.Interval = 1000
        ' This only starts the countdown and does not show the form.
        TimerSplash.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSplash.Tick
        Waittime = Waittime + 1

        If Waittime >= TimeToWait Then
            ' Closing ends ShowDialog in Showme. A wait of 0 or 1 still closes on the first tick,
            ' about one second in.
            TimerSplash.Enabled = False
            Me.Close()
        End If
    End Sub
End Class
