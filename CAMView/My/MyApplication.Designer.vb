Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = false
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CAMView.CAMView
        End Sub
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.CAMView.SplashScreen1
			
			'check for the -b switch to suppress splash screen
			Dim args() As String = System.Environment.GetCommandLineArgs().ToArray()
			
			If args.Count > 1 Then
				For Each itm As String In args
					If itm.Length > 2 Then
						If Mid(itm.ToString.Trim.ToLower, 1, 2) = "-b" Or Mid(itm.ToString.Trim.ToLower, 1, 2) = "/b" Then
							Me.SplashScreen = Nothing
						End If
					End If
				Next
			End If
        End Sub
    End Class
End Namespace
