''' <summary>
''' Writes log and error entries to a per-day file in the TEMP folder. InitLog opens one shared
''' StreamWriter in append mode on first use. LogOutput and ErrorReporting each write a header
''' naming the calling method, taken from StackFrame(1), then a detail line, and flush. ExitLog
''' flushes and closes the writer and clears it, so a later call opens the file again. Each method
''' swallows all exceptions, so logging never raises an error to callers.
''' </summary>
Module Reporting
    ''' <summary>
    ''' Shared writer; Nothing means not yet opened or already closed by ExitLog.
    ''' </summary>
    Dim logfile As System.IO.StreamWriter
    Dim StreamNum As Integer = -1

    Private Sub InitLog()

        Dim LogName As String
        Dim mydate As String
        Dim mytemp As String

        Try
            If logfile Is Nothing Then
                mytemp = Environ$("TEMP")
                ' The file name carries the day, but only when the file is opened, so a
                ' long-running session keeps writing to the file it opened first.
                mydate = Format(Now(), "yyyy_MM_dd")
                LogName = Microsoft.VisualBasic.FileIO.FileSystem.CombinePath(mytemp, "LX_CAMView_" & mydate & ".log")

                ' True appends, so several sessions on one day share one file.
                logfile = New System.IO.StreamWriter(LogName, True)
            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub ExitLog()
        Try

            If Not logfile Is Nothing Then
                logfile.Flush()
                logfile.Close()
                logfile = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub LogOutput(ByVal what As String)
        Dim myfunc As String
        Try
            ' Frame 1 is the method that called LogOutput, giving entries like "Namespace.Type  -
            ' Method".
            Dim myframe As New StackFrame(1)
            myfunc = myframe.GetMethod.DeclaringType.FullName & "  -  " & myframe.GetMethod.Name

            InitLog()
            If Not logfile Is Nothing Then
                logfile.WriteLine("Log " & Format(Now(), "yyyy.MM.dd") & " --> " & myfunc)
                logfile.WriteLine("                 --> " & what)
            End If

            logfile.Flush()

        Catch ex As Exception

        End Try


    End Sub

    Sub ErrorReporting()
        Dim myfunc As String
        Try
            Dim myframe As New StackFrame(1)
            myfunc = myframe.GetMethod.DeclaringType.FullName & "  -  " & myframe.GetMethod.Name

            InitLog()
            If Not logfile Is Nothing Then
                logfile.WriteLine("Error " & Format(Now(), "yyyy.MM.dd") & " --> " & myfunc)
                ' Reads the Visual Basic Err object, so the text describes an error only when this
                ' is called from an On Error handler, as the forms do.
                logfile.WriteLine("                 --> " & Err.Description)

                logfile.Flush()

            End If

        Catch ex As Exception

        End Try

    End Sub


End Module
