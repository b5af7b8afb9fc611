' Handles the main form's start-up, shutdown and menu events. On load it fetches licences,
' initialises the program, scales the form, docks the coordinate panel and scans command-line
' arguments for batch switches that hide the form and show a modal batch dialog. When the window
' handle is destroyed it writes toolbar visibility and positions, axis directions, origin position
' and language to the current user's registry. Most menu handlers open a tool panel inside
' GBEigenschaften through ClearControl, which shows the child with a matching name and hides the
' rest, and a new panel is created and docked only when no child of that name exists. Many
' secondary menu items just forward to a primary handler. Handlers that use On Error report
' through ErrorReporting and then Resume Next, which continues at the statement after the one that
' failed.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Microsoft.Win32


Partial Public Class CAMView
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Programmende
    ''' </summary>
    Private Sub CAMView_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Settings are written when the form's handle is destroyed, so the stored values are the
        ' toolbar state at close.
        Try
            SaveSettings()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Opens RegFolder\Settings under HKEY_CURRENT_USER with CreateSubKey, which opens the key if
    ''' it exists or creates it otherwise, so the first save needs no prior key. Each toolbar gets
    ''' three values: its name for visibility and the name plus _LocX and _LocY for its position.
    ''' Any code that reads them back must use exactly these names.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Dim RegistrySettings As RegistryKey

            RegistrySettings = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")

            ' Visible is a Boolean, so SetValue stores it as its string form; the Integer
            ' coordinates in the following lines are stored as DWORD values.
            RegistrySettings.SetValue("TSAnpassen", TSAnpassen.Visible)
            RegistrySettings.SetValue("TSAnpassen_LocX", TSAnpassen.Location.X)
            RegistrySettings.SetValue("TSAnpassen_LocY", TSAnpassen.Location.Y)
            RegistrySettings.SetValue("TSAnsicht", TSAnsicht.Visible)
            RegistrySettings.SetValue("TSAnsicht_LocX", TSAnsicht.Location.X)
            RegistrySettings.SetValue("TSAnsicht_LocY", TSAnsicht.Location.Y)
            RegistrySettings.SetValue("TSBearbeiten", TSBearbeiten.Visible)
            RegistrySettings.SetValue("TSBearbeiten_LocX", TSBearbeiten.Location.X)
            RegistrySettings.SetValue("TSBearbeiten_LocY", TSBearbeiten.Location.Y)
            RegistrySettings.SetValue("TSBemassung", TSBemassung.Visible)
            RegistrySettings.SetValue("TSBemassung_LocX", TSBemassung.Location.X)
            RegistrySettings.SetValue("TSBemassung_LocY", TSBemassung.Location.Y)
            RegistrySettings.SetValue("TSFile", TSFile.Visible)
            RegistrySettings.SetValue("TSFile_LocX", TSFile.Location.X)
            RegistrySettings.SetValue("TSFile_LocY", TSFile.Location.Y)
            RegistrySettings.SetValue("TSHintergrund", TSHintergrund.Visible)
            RegistrySettings.SetValue("TSHintergrund_LocX", TSHintergrund.Location.X)
            RegistrySettings.SetValue("TSHintergrund_LocY", TSHintergrund.Location.Y)
            RegistrySettings.SetValue("TSPlatzieren", TSPlatzieren.Visible)
            RegistrySettings.SetValue("TSPlatzieren_LocX", TSPlatzieren.Location.X)
            RegistrySettings.SetValue("TSPlatzieren_LocY", TSPlatzieren.Location.Y)
            RegistrySettings.SetValue("TSZeichnen", TSZeichnen.Visible)
            RegistrySettings.SetValue("TSZeichnen_LocX", TSZeichnen.Location.X)
            RegistrySettings.SetValue("TSZeichnen_LocY", TSZeichnen.Location.Y)

            RegistrySettings.SetValue("X_Axis_Direction", X_Axis_Direction)
            RegistrySettings.SetValue("Y_Axis_Direction", Y_Axis_Direction)
            ' CInt stores the origin position as its numeric value rather than as the enum's name
            ' text.
            RegistrySettings.SetValue("OriginPosition", CInt(MachineOriginPosition))
            RegistrySettings.SetValue("actLanguage", ActLanguage)

            ' Flush writes the values out before the handle is closed and released.
            RegistrySettings.Flush()
            RegistrySettings.Close()
            RegistrySettings.Dispose()

        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    Private Sub CAMView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any error in Load jumps to Fehler, is reported, and Resume Next continues with the
        ' following statement, so one failing step does not stop the rest of start-up.
        On Error GoTo Fehler
        Me.Icon = My.Resources.lx128
        Me.ShowIcon = True

        Dim Starten As Boolean = True
        GetLicences()
        InitProgram(True)

        ' Scale multiplies the sizes and positions of the form and its current child controls by
        ' AppScale in both directions, e.g. 1.25 turns a 400-pixel-wide control into 500.
        ' Coordform is added after this call, so this scaling does not apply to it.
        Me.Scale(New System.Drawing.SizeF(AppScale, AppScale))
        GBKoordinaten.Controls.Add(Coordform)
        Coordform.Dock = DockStyle.Fill
        Dim lsCommandLineargs() As String
        ' The first element is the program path, so Count > 1 means at least one real argument;
        ' the loops still visit that first element, which normally matches no switch.
        lsCommandLineargs = Environment.GetCommandLineArgs()
        If lsCommandLineargs.Count > 1 Then
            For Each s As String In lsCommandLineargs
                ' Switches are compared after Trim and ToLower, so "-T", " /t" and "/S" all set
                ' Starten to False.
                If s.ToString.Trim.ToLower = "-t" Or s.ToString.Trim.ToLower = "/t" Then
                    Starten = False
                ElseIf s.ToString.Trim.ToLower = "-s" Or s.ToString.Trim.ToLower = "/s" Then
                    Starten = False
                End If
            Next
        End If

        If lsCommandLineargs.Count > 1 Then
            For Each s As String In lsCommandLineargs
                ' Requiring more than two characters skips a bare "/b" or "-b". The length is
                ' checked on the untrimmed text while Mid works on the trimmed, lowered text.
                If s.Length > 2 Then
                    If Mid(s.ToString.Trim.ToLower, 1, 2) = "-b" Or Mid(s.ToString.Trim.ToLower, 1, 2) = "/b" Then
                        ' The colon check means Split returns at least two parts, so index 1
                        ' always exists. For "/b:calbera_1" it gives "calbera_1". For "/b:calbera_1:x" it
                        ' still gives "calbera_1", because only the text between the first and second
                        ' colon is compared.
                        If s.Contains(":") Then

                            ' Both the switch prefix and the value are lowered, so "-B:SuperBatch"
                            ' matches "superbatch". Each match hides the main form and shows the
                            ' batch form with ShowDialog, which blocks here until that dialog
                            ' closes; the loop and the rest of Load then continue.
                            If Split(s, ":")(1).ToLower = "calbera_1" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.Batch_Calbera1.TopMost = True
                                My.Forms.Batch_Calbera1.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "calbera_2" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.Batch_Calbera2.TopMost = True
                                My.Forms.Batch_Calbera2.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "calbera_3" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.Batch_Calbera3.TopMost = True
                                My.Forms.Batch_Calbera3.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "calbera_4" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.Batch_Calbera4.TopMost = True
                                My.Forms.Batch_Calbera4.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "superbatch" Then
                                Me.Visible = False
                                Me.Hide()
                                ' superbatch and superbatchtm open the same SuperBatch form and
                                ' differ only in whether it is kept on top.
                                My.Forms.SuperBatch.TopMost = False
                                My.Forms.SuperBatch.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "superbatchtm" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.SuperBatch.TopMost = True
                                My.Forms.SuperBatch.ShowDialog()
                            ElseIf Split(s, ":")(1).ToLower = "dorvetia" Then
                                Me.Visible = False
                                Me.Hide()
                                My.Forms.Batch_DorveTia_1.TopMost = False
                                My.Forms.Batch_DorveTia_1.ShowDialog()
                            End If
                        End If
                    End If
                End If

            Next
        End If

        ' These steps run after argument handling whether or not a batch dialog was shown.
        ' ColorSelection is created once here and reused by FarbdefinitionToolStripMenuItem_Click.
        CutoutContour.Clear()

        ColorSelection = New Color_Definition
        MultiFilesForm = New Multifiles
        DefaultFontSelector = New DefaultFontSelection
        ' Exit Sub keeps normal flow from falling into the Fehler label.
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub CAMView_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CAMView_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' ResizeEnd fires once when the user finishes a resize drag, not on each intermediate
        ' size, so the view is redrawn with FuncHintergrund.ZoomIn(1) only once.
        FuncHintergrund.ZoomIn(1)
    End Sub

    ''' <summary>
    ''' Shows the panel that ClearControl last hid. Because that call records the panel it hides
    ''' now, calling RestoreControl twice switches back and forth between two panels; an empty
    ''' LastControl means nothing was recorded.
    ''' </summary>
    Private Sub RestoreControl()
        If LastControl <> "" Then
            ClearControl(LastControl)
        End If
    End Sub

    ''' <summary>
    ''' Shows the GBEigenschaften child whose Name equals ItemName and hides all others, returning
    ''' True only if such a child exists. Example: with A visible and B hidden, ClearControl("B")
    ''' hides A, sets LastControl to "A", shows B and returns True. ClearControl("C") hides
    ''' everything and returns False, and callers then add a new C. With no children it returns
    ''' False.
    ''' </summary>
    Public Function ClearControl(ByVal ItemName As String) As Boolean
        On Error GoTo Fehler

        ' Starts as False and turns True only when a child with the matching name is found.
        ClearControl = False
        If GBEigenschaften.Controls.Count > 0 Then
            For Each ctrl As Control In GBEigenschaften.Controls
                If ctrl.Name <> ItemName Then
                    If ctrl.Visible = True Then
                        ' Only a child that was visible updates LastControl, so already hidden
                        ' panels do not overwrite it. If several were visible, the last one in
                        ' collection order wins.
                        LastControl = ctrl.Name
                    End If
                    ctrl.Visible = False
                Else
                    ctrl.Visible = True
                    ClearControl = True
                End If
            Next
        End If
        Exit Function
Fehler:
        ErrorReporting()
        Resume Next
    End Function

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem.Click
        ' Each of these items flips one toolbar's visibility, and SaveSettings stores the result
        ' when the form closes.
        TSFile.Visible = Not TSFile.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem1.Click
        TSAnsicht.Visible = Not TSAnsicht.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem2.Click
        TSBearbeiten.Visible = Not TSBearbeiten.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem3.Click
        TSHintergrund.Visible = Not TSHintergrund.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem4.Click
        TSZeichnen.Visible = Not TSZeichnen.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem5.Click
        TSAnpassen.Visible = Not TSAnpassen.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem6.Click
        TSPlatzieren.Visible = Not TSPlatzieren.Visible
    End Sub

    Private Sub ToolstripAnzeigenausblendenToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolstripAnzeigenausblendenToolStripMenuItem7.Click
        TSBemassung.Visible = Not TSBemassung.Visible
    End Sub

    Private Sub ToolStripMenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem19.Click
        ' Second menu entry for the same action; it forwards sender and e unchanged.
        FilterToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub FilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterToolStripMenuItem.Click
        On Error GoTo Fehler

        ' No panel is opened until OriFilename is set. The string passed to ClearControl must
        ' equal the Name of the created control, or it is never found again and each click adds
        ' another instance.
        If OriFilename = "" Then Exit Sub
        If ClearControl("Filters") = False Then
            Dim ctrl As New Filters
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem24.Click
        ' Unlike AnzeigenToolStripMenuItem_Click, this shows the background picture without
        ' checking OriFilename first.
        PBPictureVisible = True
        ZoomIn(1)
    End Sub

    Private Sub ToolStripMenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem25.Click
        On Error GoTo Fehler
        PBPictureVisible = False
        ' Clearing BackgroundImage removes the picture at once; RefreshDrawings then redraws the
        ' drawings without it.
        PBDraw.BackgroundImage = Nothing
        RefreshDrawings(Nothing, True, True)
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub AnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnzeigenToolStripMenuItem.Click
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PBPictureVisible = True
        ZoomIn(1)
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub VerbergenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerbergenToolStripMenuItem.Click
        PBPictureVisible = False
        ZoomIn(1)
    End Sub

    Private Sub ToolStripMenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem22.Click
        KonturenErkennenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub KonturenErkennenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KonturenErkennenToolStripMenuItem.Click
        On Error GoTo Fehler

        If OriFilename = "" Then Exit Sub
        ' PGMState is set to Preview on every click, even when the panel already exists and is
        ' only shown again.
        PGMState = PGMStateEnum.Preview
        If ClearControl("CtrlFindContour") = False Then
            Dim ctrl As New CtrlFindContour
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub StanzbildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StanzbildToolStripMenuItem.Click
        On Error GoTo Fehler

        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        ' Same pattern as the other panel handlers: an existing CtrlPunch_new is shown again,
        ' otherwise one is created, added and docked to fill the group box.
        If ClearControl("CtrlPunch_new") = False Then
            Dim ctrl As New CtrlPunch_new
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem23.Click
        StanzbildToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        GravurbildErzeugenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub GravurbildErzeugenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GravurbildErzeugenToolStripMenuItem.Click
        On Error GoTo Fehler

        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        If ClearControl("Gravurbild") = False Then
            Dim ctrl As New Gravurbild
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub SkalierenHintergrund_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkalierenHintergrund.Click
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview

        ' The earlier PGMState assignment also happens when an existing ScaleBackground panel is
        ' only made visible again.
        If ClearControl("ScaleBackground") = False Then
            Dim ctrl As New ScaleBackground
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If
        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        SkalierenHintergrund_Click(sender, e)
    End Sub

    Private Sub HintergrundZuschneidenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HintergrundZuschneidenToolStripMenuItem.Click
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        ' Only the first click creates CutToSize_Properties; later clicks reuse it, so its
        ' contents persist between openings.
        If ClearControl("CutToSize_Properties") = False Then
            Dim ctrl As New CutToSize_Properties
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem54_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem54.Click
        HintergrundZuschneidenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub BildZerteilenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BildZerteilenToolStripMenuItem.Click
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        ' SplitBack is found by Name, so the control's Name must stay "SplitBack" for it to be
        ' reused.
        If ClearControl("SplitBack") = False Then
            Dim ctrl As New SplitBack
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem20.Click
        BildZerteilenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub CutoutsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutoutsToolStripMenuItem.Click
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        If ClearControl("Cutout_Properties") = False Then
            Dim ctrl As New Cutout_Properties
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem21.Click
        CutoutsToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the same Cutout_Properties panel as CutoutsToolStripMenuItem_Click, so both share one
    ''' instance.
    ''' </summary>
    Private Sub SpeziellerNullpunktToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo Fehler
        If OriFilename = "" Then Exit Sub
        PGMState = PGMStateEnum.Preview
        If ClearControl("Cutout_Properties") = False Then
            Dim ctrl As New Cutout_Properties
            GBEigenschaften.Controls.Add(ctrl)
            ctrl.Dock = DockStyle.Fill
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub ToolStripMenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SpeziellerNullpunktToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub FarbdefinitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FarbdefinitionToolStripMenuItem.Click
        On Error GoTo Fehler
        ' This handler checks Filename, not OriFilename as the other panel handlers do.
        If Filename = "" Then Exit Sub
        ' The panel is the single ColorSelection created in Load. Init runs only when it is first
        ' added to the group box; later clicks just show it again without re-initialising.
        If ClearControl(ColorSelection.Name) = False Then
            GBEigenschaften.Controls.Add(ColorSelection)
            ColorSelection.Dock = DockStyle.Fill
            ColorSelection.Init()
        End If

        Exit Sub
Fehler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub EinpassenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinpassenToolStripMenuItem.Click
        ' Both this item and ToolStripMenuItem9 fit the drawing to the view through ZoomBest.
        ZoomBest()
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        ' Zoom in and zoom out each have two menu entries that use the same step PBScaleKlick.
        ZoomIn(PBScaleKlick)
    End Sub

    Private Sub ZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem.Click
        ZoomIn(PBScaleKlick)
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        ZoomOut(PBScaleKlick)
    End Sub

    Private Sub ZoomToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem1.Click
        ZoomOut(PBScaleKlick)
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        ZoomBest()
    End Sub

End Class
