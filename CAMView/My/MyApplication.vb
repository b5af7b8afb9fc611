Imports System
Imports System.Xml.XPath
Imports System.IO
Imports System.Management
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Printing
Imports LinxDXF2
Imports CAMView.DataModule
Imports CAMView.USBLib
Imports Microsoft.Office.Interop


Namespace My
    

    Partial Friend Class MyApplication

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, _
            ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) _
            Handles Me.StartupNextInstance
            'this routine is used when someone double clicks on a file and starts the app already running
            On Error GoTo ErrMsg

            ' Only the first argument is used; a second launch with no file does nothing.
            If e.CommandLine.Count < 1 Then Exit Sub
            'process command line arguments
            'if p2p file, assume savepoint
            If LCase(Path.GetExtension(e.CommandLine(0))) = ".p2p" Then
                ' Extension is lowercased first, so ".P2P" also opens as a saved job; any other
                ' extension is tried as a background image.
                Call ReadP2PFile(e.CommandLine(0))

            Else
                'test for background image
                OpenBackgroundImage(e.CommandLine(0))
            End If
            ' Without this exit the normal path would fall into the error handler below.
            Exit Sub
ErrMsg:
            Call ErrorReporting()
            ' After reporting, execution resumes at the statement after the failing call, so the
            ' launch still completes.
            Resume Next
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            'catch all errors
            LogOutput("Unhandled exeption: " & e.Exception.Message & "Application shut down at " & My.Computer.Clock.GmtTime.ToString)
        End Sub

    End Class
End Namespace
