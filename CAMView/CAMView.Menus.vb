' Menu and toolbar handlers for the main CAMView form, each turning a click into a call on
' form-level state or shared helpers. Many handlers follow one pattern: ClearControl is asked
' about a control name, and only when it returns False is a new control of that type docked to
' fill the GBEigenschaften panel. Other handlers open modal batch dialogs, set ActLanguage and
' reapply texts, launch entries of PPC_Configuration, or pass a fixed key to a helper. Several
' handlers check a flag in Licence.Licences first and set Vars.PGMState before building a preview
' control.
Option Strict Off
Option Explicit On
Imports System.Math
Partial Public Class CAMView
	Inherits System.Windows.Forms.Form

#Region "Setup"
	
	''' <summary>
	''' Opens the origin settings control in the properties panel, and creates it only when
	''' ClearControl reports False for the name "Spec_Origin".
	''' </summary>
	Private Sub AxixToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxixToolStripMenuItem.Click
		' Unstructured error handling: any failure jumps to ErrorHandler, which reports it and
		' resumes at the statement after the one that failed.
		On Error GoTo ErrorHandler
        ' ClearControl receives the same string as the type that is then created, so that name is
        ' how it matches this control with one already hosted.
        If Not ClearControl("Spec_Origin") Then

            ' The control is added to the panel first and docked afterwards; Dock = Fill makes it
            ' take the whole client area of GBEigenschaften.
            Dim TheControl As New Spec_Origin
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
		End If
		' Exit Sub keeps the success path from falling through into the error label below.
		Exit Sub
ErrorHandler: 
        ' ErrorReporting takes no arguments, so it must read the current error state itself; it
        ' runs before Resume Next clears that state.
        Call ErrorReporting()
		' Resume Next goes back to the statement after the one that failed, so later steps, such
		' as docking after a failed Add, still run.
		Resume Next
	End Sub
	
	
#End Region
	
    ''' <summary>
    ''' Opens the bundled PDF manual from the Help folder beside the executable through the shell's
    ''' file association.
    ''' </summary>
    Private Sub HilfeToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem4.Click
        Try

            ' Process.Start with a document path depends on an application being registered for
            ' .pdf files; with none registered, the call throws and the Catch below runs.
            System.Diagnostics.Process.Start(Application.StartupPath & "\Help\Help.pdf")

        Catch ex As Exception
            ' The error is logged first, then the user gets a warning box.
            ErrorReporting()
            ' The text asks the user to check that a PDF reader is installed.
            MsgBox("Beim Aufruf des PDF-Dokuments ist ein Fehler aufgetreten!" & vbNewLine & "Bitte prüfen Sie ob auf Ihrem System ein PDF-Reader installiert ist.", MsgBoxStyle.Exclamation)
        End Try
    End Sub


	''' <summary>
	''' Shows the about screen; what the argument 3 selects is decided inside Showme.
	''' </summary>
	Private Sub ÜberToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÜberToolStripMenuItem1.Click
        SplashScreen1.Showme(3)
	End Sub
	
	''' <summary>
	''' Quits the program: the form is disposed, then End stops the process at once.
	''' </summary>
	Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        ' Dispose releases the main form and its controls before End ends execution, so no code
        ' after these two lines runs.
        Me.Dispose()
        End
	End Sub

    ''' <summary>
    ''' Lets the user pick a licence file, copies it next to the executable as Licence.lic, removes
    ''' the "Default" registry value, and then ends the program so it starts again with the new
    ''' licence.
    ''' </summary>
    Private Sub LizenzInstallierenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles LizenzInstallierenToolStripMenuItem.Click
        Try
            Dim GoForIt As Boolean
            GoForIt = False

            ' Filter and Title are set on the shared FileOpen dialog each time, because other
            ' handlers may leave it set for different file types.
            FileOpen.Filter = "Lizenzdatei|*.lic"

            FileOpen.Title = "Lizenzdatei auswählen"
            With FileOpen

                ' ShowDialog blocks until the dialog closes; its result decides whether the copy
                ' happens at all.
                Select Case .ShowDialog

                    ' OK or Yes counts as a confirmed choice; any other result, such as Cancel,
                    ' leaves the handler without touching any file or registry key.
                    Case DialogResult.OK, DialogResult.Yes

                        GoForIt = True

                    ' Exit Sub inside the With block leaves the handler directly, so no message
                    ' box appears when the user cancels.
                    Case Else

                        Exit Sub

                End Select
                ' GoForIt can only be True here, because the only other path has already left
                ' through Exit Sub.
                If GoForIt = True Then

                    ' Overwrite is True, so a licence file already present is replaced without
                    ' asking; a locked or read-only target throws and ends in the outer Catch.
                    System.IO.File.Copy(FileOpen.FileName, _
                                   System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Licence.lic", _
                                    True)
                Else
                    ' Raising error 100 throws into the outer Catch, which checks for this number
                    ' to add a line saying the import is blocked.
                    Information.Err.Raise(100)
                End If

                ' The registry cleanup has its own empty Try, so any failure here is ignored and
                ' the success message still appears.
                Try

                    ' CreateSubKey opens the Settings key under the current user's hive, or
                    ' creates it when it does not exist, so sk is an open key from here on.
                    Dim sk As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser. _
                    CreateSubKey(Vars.RegFolder & "\Settings")

                    ' With True as the second argument, DeleteValue throws when "Default" is
                    ' absent; the inner Catch swallows that, so a missing value is not an error.
                    sk.DeleteValue("Default", True)


                    ' Flush writes the change before the key is closed and disposed.
                    sk.Flush()
                    sk.Close()
                    sk.Dispose()

                Catch ex As Exception


                End Try
                ' The message says the licence was installed and that the program now closes to
                ' finish the install; End follows at once, so the new file is picked up on the
                ' next start.
                MsgBox("Die Lizenz wurde erfolgreich installiert." & vbNewLine & "Die Anwendung wird beendet um die Installation abzuschließen!", MsgBoxStyle.OkOnly, "Lizenzimport")
                End

            End With

        Catch ex As Exception
            ' Any failure from the dialog, the copy or the raise lands here, is logged, and the
            ' user is shown a generic retry message.
            ErrorReporting()
            Dim s As String = "Fehler beim Installieren der Lizenz, bitte versuchen Sie es erneut. Bei wiederholtem Auftreten dieses Fehlers wenden Sie sich bitte an den Hersteller"
            ' In a Catch block, VB sets the Err object from the caught exception, so Err.Number is
            ' 100 only when the exception came from the Err.Raise call above.
            If Information.Err.Number = 100 Then s &= vbNewLine & "Lizenzimport ist blockiert!"
            MsgBox(s, , "Fehler beim Lizenzimport")
        End Try
    End Sub

	''' <summary>
	''' Request for a licence; all the work happens inside CreateLicence.
	''' </summary>
	Private Sub LizenzAnfordernToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LizenzAnfordernToolStripMenuItem.Click
		CreateLicence
	End Sub
	
    ''' <summary>
    ''' Opens the product website in the default browser through the shell.
    ''' </summary>
    Private Sub CAMViewImWebToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAMViewImWebToolStripMenuItem.Click

        Try
            ' Passing a URL to Process.Start leaves the choice of program to the shell; if nothing
            ' is registered to handle it, the call throws.
            System.Diagnostics.Process.Start("http://www.cutting-software.example")

        Catch ex As Exception
            ErrorReporting()
            ' Same pattern as the help PDF: the error is logged, then a warning box says the URL
            ' could not be opened.
            MsgBox("Beim Aufruf der URL ist ein Fehler aufgetreten!", MsgBoxStyle.Exclamation)
        End Try
    End Sub

	#Region "Help"
	''' <summary>
	''' Each help item passes a fixed topic key to ShowHelpFile; a new help entry needs a key that
	''' ShowHelpFile can handle.
	''' </summary>
	Private Sub ÜberToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÜberToolStripMenuItem.Click
		ShowHelpFile("Help")
	End Sub
	Private Sub HilfeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem1.Click
		ShowHelpFile("Hintergrund")
	End Sub
	Private Sub HilfeToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem2.Click
		ShowHelpFile("File")
	End Sub
	Private Sub HilfeToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HilfeToolStripMenuItem3.Click
		ShowHelpFile("Zeichnen")
	End Sub
	#End Region

	#Region "Language"

	''' <summary>
	''' Each language item sets a two-letter code in ActLanguage and then calls InitTexts.
	''' </summary>
	Private Sub DeutschToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeutschToolStripMenuItem.Click
		' ActLanguage must be set before InitTexts, because InitTexts is called without arguments
		' and so reads the current language from shared state.
		ActLanguage = "DE"
		InitTexts()
	End Sub

	Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
		ActLanguage = "EN"
		InitTexts()
	End Sub

	Private Sub NederlandsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NederlandsToolStripMenuItem.Click
		ActLanguage = "NL"
		InitTexts()
	End Sub

	''' <summary>
	''' This item stores the code "TK"; InitTexts must understand that exact string for the switch
	''' to have any effect.
	''' </summary>
	Private Sub TurkeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TurkeyToolStripMenuItem.Click
		ActLanguage = "TK"
		InitTexts()
	End Sub

	#End Region


#Region "Print"
''' <summary>
''' The print menu item hands off to PrintIt; ToolStripMenuItem55 further down calls this handler
''' too, so both share one print path.
''' </summary>
Private Sub DruckenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckenToolStripMenuItem.Click
	PrintIt
End Sub
#End Region

#Region "Fontscale"
''' <summary>
''' Opens the font selection; the toolbar button below forwards to this handler.
''' </summary>
Private Sub ToolStripMenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem56.Click
	ShowFontSelection
End Sub

Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
	' The toolbar button calls the menu handler directly with its own sender and args, so any
	' change made to the menu path also applies to the button.
	ToolStripMenuItem56_Click(sender, e)
End Sub
#End Region

#Region "Batches"
	'******************************************************
	'*****************MakeBatchFiles 1-4*******************
	'******************************************************
    Private Sub Calbera1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calbera1ToolStripMenuItem.Click
        ' Each batch item opens its dialog modally, so the main form stays blocked until that
        ' dialog closes.
        Batch_Calbera1.ShowDialog()
    End Sub
    Private Sub Calbera2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calbera2ToolStripMenuItem.Click
        Batch_Calbera2.ShowDialog()
    End Sub
    Private Sub Calbera3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calbera3ToolStripMenuItem.Click
        Batch_Calbera3.ShowDialog()
    End Sub
    Private Sub Calbera4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calbera4ToolStripMenuItem.Click
        Batch_Calbera4.ShowDialog()
    End Sub
    '******************************************************
    '*****************Supeer Batch*******************
    '******************************************************

    Private Sub SuperBatchToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SuperBatchToolStripMenuItem.Click
        ' The super batch dialog is modal in the same way as the four numbered batch dialogs.
        SuperBatch.ShowDialog()
    End Sub

#End Region

#Region "MaschinenConfiguration"
    ''' <summary>
    ''' Item n launches the nth entry of PPC_Configuration. Index 0 is never used by these items,
    ''' and the guard Count &gt; n checks that index n exists.
    ''' </summary>
    Private Sub MachConfig1ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig1ToolStripMenuItem1.Click
        ' Worked case: with Count = 5, items 1 to 4 launch and items 5 to 30 do nothing, since 5 >
        ' 5 is False. A click with no matching entry gives no feedback.
        If PPC_Configuration.Count > 1 Then PPC_Configuration(1).LaunchMachine(False)
    End Sub
    Private Sub MachConfig2ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig2ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 2 Then PPC_Configuration(2).LaunchMachine(False)
    End Sub
    Private Sub MachConfig3ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig3ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 3 Then PPC_Configuration(3).LaunchMachine(False)
    End Sub
    Private Sub MachConfig4ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig4ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 4 Then PPC_Configuration(4).LaunchMachine(False)
    End Sub
    Private Sub MachConfig5ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig5ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 5 Then PPC_Configuration(5).LaunchMachine(False)
    End Sub
    Private Sub MachConfig6ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig6ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 6 Then PPC_Configuration(6).LaunchMachine(False)
    End Sub
    Private Sub MachConfig7ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig7ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 7 Then PPC_Configuration(7).LaunchMachine(False)
    End Sub
    Private Sub MachConfig8ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig8ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 8 Then PPC_Configuration(8).LaunchMachine(False)
    End Sub
    Private Sub MachConfig9ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig9ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 9 Then PPC_Configuration(9).LaunchMachine(False)
    End Sub
    Private Sub MachConfig10ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig10ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 10 Then PPC_Configuration(10).LaunchMachine(False)
    End Sub
    Private Sub MachConfig11ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig11ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 11 Then PPC_Configuration(11).LaunchMachine(False)
    End Sub
    Private Sub MachConfig12ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig12ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 12 Then PPC_Configuration(12).LaunchMachine(False)
    End Sub
    Private Sub MachConfig13ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig13ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 13 Then PPC_Configuration(13).LaunchMachine(False)
    End Sub
    Private Sub MachConfig14ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig14ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 14 Then PPC_Configuration(14).LaunchMachine(False)
    End Sub
    Private Sub MachConfig15ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig15ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 15 Then PPC_Configuration(15).LaunchMachine(False)
    End Sub
    Private Sub MachConfig16ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig16ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 16 Then PPC_Configuration(16).LaunchMachine(False)
    End Sub
    Private Sub MachConfig17ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig17ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 17 Then PPC_Configuration(17).LaunchMachine(False)
    End Sub
    Private Sub MachConfig18ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig18ToolStripMenuItem1.Click
        If PPC_Configuration.Count > 18 Then PPC_Configuration(18).LaunchMachine(False)
    End Sub
    ''' <summary>
    ''' From item 19 on, the menu item names drop the trailing 1, but the index logic is the same:
    ''' item n uses PPC_Configuration(n).
    ''' </summary>
    Private Sub MachConfig19ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig19ToolStripMenuItem.Click
        If PPC_Configuration.Count > 19 Then PPC_Configuration(19).LaunchMachine(False)
    End Sub
    Private Sub MachConfig20ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig20ToolStripMenuItem.Click
        If PPC_Configuration.Count > 20 Then PPC_Configuration(20).LaunchMachine(False)
    End Sub
    Private Sub MachConfig21ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig21ToolStripMenuItem.Click
        If PPC_Configuration.Count > 21 Then PPC_Configuration(21).LaunchMachine(False)
    End Sub
    Private Sub MachConfig22ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig22ToolStripMenuItem.Click
        If PPC_Configuration.Count > 22 Then PPC_Configuration(22).LaunchMachine(False)
    End Sub
    Private Sub MachConfig23ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig23ToolStripMenuItem.Click
        If PPC_Configuration.Count > 23 Then PPC_Configuration(23).LaunchMachine(False)
    End Sub
    Private Sub MachConfig24ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig24ToolStripMenuItem.Click
        If PPC_Configuration.Count > 24 Then PPC_Configuration(24).LaunchMachine(False)
    End Sub
    Private Sub MachConfig25ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig25ToolStripMenuItem.Click
        If PPC_Configuration.Count > 25 Then PPC_Configuration(25).LaunchMachine(False)
    End Sub
    Private Sub MachConfig26ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig26ToolStripMenuItem.Click
        If PPC_Configuration.Count > 26 Then PPC_Configuration(26).LaunchMachine(False)
    End Sub
    Private Sub MachConfig27ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig27ToolStripMenuItem.Click
        If PPC_Configuration.Count > 27 Then PPC_Configuration(27).LaunchMachine(False)
    End Sub
    Private Sub MachConfig28ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig28ToolStripMenuItem.Click
        If PPC_Configuration.Count > 28 Then PPC_Configuration(28).LaunchMachine(False)
    End Sub
    Private Sub MachConfig29ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig29ToolStripMenuItem.Click
        If PPC_Configuration.Count > 29 Then PPC_Configuration(29).LaunchMachine(False)
    End Sub
    Private Sub MachConfig30ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MachConfig30ToolStripMenuItem.Click
        ' Item 30 is the highest index reached from this menu; configurations at higher indices
        ' have no menu item here.
        If PPC_Configuration.Count > 30 Then PPC_Configuration(30).LaunchMachine(False)
    End Sub
#End Region

    ''' <summary>
    ''' A second print entry that reuses the main print handler.
    ''' </summary>
    Private Sub ToolStripMenuItem55_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem55.Click
        DruckenToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same hosting pattern as the origin control, but behind licence flag 103; without that flag
    ''' the click returns with no message.
    ''' </summary>
    Private Sub SCMTria7500700010500ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SCMTria7500700010500ToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' The licence check comes before ClearControl, so an unlicensed click changes neither the
        ' panel nor any state.
        If Licence.Licences(103) = False Then Exit Sub
        ' ClearControl gets the exact type name "SCM_Tria", which matches this item's control
        ' type.
        If Not ClearControl("SCM_Tria") Then

            Dim TheControl As New SCM_Tria
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Same licence-gated hosting pattern, here using licence flag 106 and the control name "Maka".
    ''' </summary>
    Private Sub MakaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MakaToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' Without licence 106 the handler returns before ClearControl, so whatever the panel shows
        ' stays as it is.
        If Licence.Licences(106) = False Then Exit Sub
        If Not ClearControl("Maka") Then

            Dim TheControl As New Maka
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' The numbered import entries each pass their number as a string to one shared settings
    ''' routine, so the nine entries differ only in that key.
    ''' </summary>
    Private Sub EsabEssi1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi1ToolStripMenuItem.Click
       ShowImportSettings_Esab_Essi("1")
    End Sub

    Private Sub EsabEssi2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi2ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("2")
    End Sub

    Private Sub EsabEssi3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi3ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("3")
    End Sub

    Private Sub EsabEssi4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi4ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("4")
    End Sub

    ''' <summary>
    ''' Checks which contours lie inside or outside others; the work is done by
    ''' CNFileContours.CheckInsideOutside.
    ''' </summary>
    Private Sub IntersectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntersectToolStripMenuItem.Click
        CNFileContours.CheckInsideOutside()
    End Sub


    ''' <summary>
    ''' Entry 5 follows the same pattern as the other numbered import entries; the handlers are not
    ''' in numeric order in this file.
    ''' </summary>
    Private Sub EsabEssi5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi5ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("5")
    End Sub

    ''' <summary>
    ''' This import entry uses its own settings routine, again with key "1".
    ''' </summary>
    Private Sub MesserDinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MesserDinToolStripMenuItem.Click
        ShowImportSettings_Messer_DIN("1")
    End Sub

    ''' <summary>
    ''' DXF export behind licence flag 100: a new export control is placed in the panel for the
    ''' duration of the save, and RestoreControl is called afterwards.
    ''' </summary>
    Private Sub DxfExport2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DxfExport2ToolStripMenuItem.Click
        On Error GoTo EndSub
        ' The licence check comes before ClearControl, so an unlicensed click leaves the panel as
        ' it is.
        If Licence.Licences(100) = False Then Exit Sub
        ' The return value of ClearControl is not used here, so a new export control is always
        ' created, unlike the other handlers, which may skip creation.
        Call ClearControl("DXFExport")

        Dim aNewExport As New DXFExport

        GBEigenschaften.Controls.Add(aNewExport)
        aNewExport.Dock = System.Windows.Forms.DockStyle.Fill
        ' SaveTheFile runs on the control only after it has been added to GBEigenschaften and
        ' docked.
        aNewExport.SaveTheFile()
        ' RestoreControl follows the save; because of Resume Next, it also runs when SaveTheFile
        ' fails.
        RestoreControl()
        Exit Sub
' Errors are reported and execution resumes at the next statement, so the handler carries on
' through the remaining steps.
EndSub:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub EsabEssi6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi6ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("6")
    End Sub

    #Region "DorveTia"

    ''' <summary>
    ''' The five tool items below share one pattern: switch to preview mode, then host a
    ''' ShapeDorvetia control built with the tool's index.
    ''' </summary>
    Private Sub Test1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia_KugelfraeserToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        ' PGMState is set to Preview before ClearControl, so preview mode is entered even when no
        ' new control is created.
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDorvetia") Then
            ' All five tool items use the same ShapeDorvetia type and the same name for
            ' ClearControl, and differ only in the index 0 to 4 they pass. A new tool needs a new
            ' index here and handling for it in ShapeDorvetia.
            Dim TheControl As New ShapeDorvetia(0)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 1 of ShapeDorvetia, same pattern as index 0.
    ''' </summary>
    Private Sub SchaftfräserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia_SchaftfräserToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDorvetia") Then
            Dim TheControl As New ShapeDorvetia(1)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 2 of ShapeDorvetia, same pattern.
    ''' </summary>
    Private Sub TorusfräserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia_TorusfräserToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDorvetia") Then
            Dim TheControl As New ShapeDorvetia(2)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 3 of ShapeDorvetia, same pattern.
    ''' </summary>
    Private Sub FasenfräserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia_FasenfräserToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDorvetia") Then
            Dim TheControl As New ShapeDorvetia(3)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 4 of ShapeDorvetia, the last of the five tool items.
    ''' </summary>
    Private Sub VerlängerungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia_VerlängerungToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDorvetia") Then
            Dim TheControl As New ShapeDorvetia(4)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Opens the batch dialog for this tool group modally, like the other batch entries.
    ''' </summary>
    Private Sub DorveTia1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DorveTia1ToolStripMenuItem.Click
        Batch_DorveTia_1.ShowDialog()
    End Sub

    #End Region
#Region "ShapeDemo"

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemoShapesToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Opens the demo shapes batch dialog modally.
    ''' </summary>
    Private Sub BatchShapeDemoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BatchShapeDemoToolStripMenuItem.Click
        Batch_ShapeDemo.ShowDialog()
    End Sub

    ''' <summary>
    ''' The four demo shape items mirror the tool items above: preview mode is set, then a ShapeDemo
    ''' control is hosted with index 0 to 3.
    ''' </summary>
    Private Sub RechteckToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RechteckToolStripMenuItem1.Click
        On Error GoTo ErrorHandler
        ' As with the tool items, preview mode is set whether or not ClearControl leads to a new
        ' control.
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDemo") Then
            ' Index 0 of ShapeDemo; the four demo items share the name "ShapeDemo" for
            ' ClearControl and differ only in this index.
            Dim TheControl As New ShapeDemo(0)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 1 of ShapeDemo, same pattern.
    ''' </summary>
    Private Sub KreisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KreisToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDemo") Then
            Dim TheControl As New ShapeDemo(1)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 2 of ShapeDemo, same pattern.
    ''' </summary>
    Private Sub DreieckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DreieckToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDemo") Then
            Dim TheControl As New ShapeDemo(2)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Index 3 of ShapeDemo, the last of the four demo items; a new shape needs a new index here
    ''' and handling for it in ShapeDemo.
    ''' </summary>
    Private Sub SpezialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpezialToolStripMenuItem.Click
        On Error GoTo ErrorHandler
        Vars.PGMState = Vars.PGMStateEnum.Preview
        If Not ClearControl("ShapeDemo") Then
            Dim TheControl As New ShapeDemo(3)
            GBEigenschaften.Controls.Add(TheControl)
            TheControl.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub


    #End Region


    ''' <summary>
    ''' Entries 7 to 9 continue the numbered import entries, each passing its own number as a string
    ''' key.
    ''' </summary>
    Private Sub EsabEssi7ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi7ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("7")
    End Sub

    Private Sub EsabEssi8ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi8ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("8")
    End Sub

    ''' <summary>
    ''' Entry 9 is the highest key passed to the import settings routine from this menu.
    ''' </summary>
    Private Sub EsabEssi9ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsabEssi9ToolStripMenuItem.Click
        ShowImportSettings_Esab_Essi("9")
    End Sub
End Class
