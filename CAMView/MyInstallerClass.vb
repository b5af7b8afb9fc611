' Installer component run by the setup at install time. After the base commit it copies a Custom
' folder from the setup source directory into the install target, then starts an Install.vbs
' script found there. Both directories come from the DP_TargetDir and DP_SourceDir context
' parameters.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Runtime.InteropServices
''' <summary>
''' RunInstaller(True) lets installer tools find and run this class.
''' </summary>
<RunInstaller(True)> _
Public Class MyInstallerClass
    Inherits Installer

    Public Sub New()
        MyBase.New()

    End Sub

    'Installer overrides -- you can provide some custom behavior by
    'overriding the Commit, Rollback, Install, and Uninstall methods.
    Private Sub MyInstaller_Committing(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles MyBase.Committing

    End Sub

    Private Sub MyInstaller_Committed(sender As Object, e As System.Configuration.Install.InstallEventArgs) Handles MyBase.Committed
    
    End Sub

    Public Overrides Sub Install(savedState As System.Collections.IDictionary)
        MyBase.Install(savedState)

    End Sub

    Public Overrides Sub Commit(savedState As System.Collections.IDictionary)
        MyBase.Commit(savedState)
        ' From here on every failure is skipped, so a missing folder or a script that cannot start
        ' does not fail the commit.
        On Error Resume Next
        Dim s, t As String
        s = "" : t = ""
        If Context.Parameters.ContainsKey("DP_TargetDir") Then
            t = Trim$(Context.Parameters("DP_TargetDir").ToString)
        End If
        If Context.Parameters.ContainsKey("DP_SourceDir") Then
            s = FileIO.FileSystem.CombinePath(Trim$(Context.Parameters("DP_SourceDir").ToString), "Custom")
        End If
        ' Copying needs both parameters set and both directories present; existing files in the
        ' target are overwritten.
        If s <> "" And t <> "" Then
            If FileIO.FileSystem.DirectoryExists(s) Then
                If FileIO.FileSystem.DirectoryExists(t) Then
                    FileIO.FileSystem.CopyDirectory(s, t, True)
                End If
            End If
        End If
        ' The script receives the quoted target path followed by fixed arguments.
        If FileIO.FileSystem.FileExists(t & "\Install.vbs") Then
            Process.Start(t & "\Install.vbs", """" & t & """ CamView CAMView.exe CAMView Update TelbeRen.exe")
        End If
    End Sub

    Public Overrides Sub Rollback(savedState As System.Collections.IDictionary)
        MyBase.Rollback(savedState)
    End Sub

    Public Shared Sub Main()
        'empty Main necessary for INstaller-project
    End Sub

End Class
