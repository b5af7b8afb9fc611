' Runs an export dialog that turns the program's global contour collections into machine NC output
' files, with every format-specific text written by the late-bound postprocessor object passed to
' the constructor. The constructor has the postprocessor fill one descriptor per dialog item, then
' lays out only the visible controls and restores saved values from the registry. On OK,
' CreateNC_File gathers each of four contour collections in turn, flattens their curves into arcs
' and hands them to LaunchTheContours and OutputTheContours. Before each postprocessor write
' callback, those methods set actContours, actContourNumber and actElementNumber on the
' postprocessor, so it knows which element to emit. When an element limit is set, output is split
' into numbered part files.
Imports System.IO

Public Class PPC_General
    ''' <summary>
    ''' One descriptor per DlgItems member, sized from the enum's member count and indexed by the
    ''' enum value itself, as GetDlgValue does with MyDlgItems(item); ShowDlgItems walks the same
    ''' indices.
    ''' </summary>
    Dim MyDlgItems(0 To [Enum].GetValues(GetType(DlgItems)).GetLength(0) - 1) As DlgItemClass
    Dim mySubprograms() As SubPrograms
    Dim actModuleLicence As Licence.LicenceType = Licence.LicenceType.CAMVIEW_Export_Trumpf_3030
    Dim actModuleFiletype As String = "LST-Datei|*.lst"

    ''' <summary>
    ''' Vertical pitch in pixels of one dialog row; SetDlgItemPosition places rows with it and
    ''' ShowDlgItems uses it to count how many extra rows a tall control occupies.
    ''' </summary>
    Const SingleLabelDist As Integer = 25

    Dim DecSeparator As Char
    Dim DepthLaserEngrave As Single
    Dim RealDecSeparator As Char
    Dim TotContCount As Integer
    Dim TotElmtCount As Integer

    Dim MaxElmtCount As Integer
    Dim Outfile As String
    Dim OutfilePartNr As Integer = 0

    Dim DepthFaktor As Single
    ''' <summary>
    ''' Declared without a type, so every member used on it (Init_DLG, WriteHeader, isPunchContour,
    ''' SpgType and the rest) is resolved at run time; its actContours, actContourNumber and
    ''' actElementNumber are the state this form shares with it.
    ''' </summary>
    Dim actPPC

    Dim apt As Point
    ''' <summary>
    ''' Holds +1 or -1; cmdDirection_Z flips the sign and GetDlgValue returns it for Direction_Z.
    ''' </summary>
    Dim myZ_Axis_Direction As Integer = 1
    ''' <summary>
    ''' actPPC must be assigned before Init_DlgItems, because that step calls actPPC.Init_DLG. Under
    ''' On Error with Resume Next, a failing step is reported and the constructor carries on with
    ''' the following line.
    ''' </summary>
    Public Sub New(ByRef ppcToUse As Object)
        ' Dieser Aufruf ist für den Designer erforderlich.
        actPPC = ppcToUse

        On Error GoTo ErrorHandler
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        InitializeComponent()

        Init_DlgItems()

        actPPC.Init_Licence()
        actPPC.Init_Filetype()
        actPPC.Init_Outputoptions()

        Dim totbox As RectangleF
        Dim tmpPBPictureVisible As Boolean
        ' PBPictureVisible is forced to True only for the getTotalBox call and then restored to
        ' its previous value.
        tmpPBPictureVisible = PBPictureVisible
        PBPictureVisible = True

        totbox = getTotalBox()

        PBPictureVisible = tmpPBPictureVisible


        DecSeparator = "."c

        ' Reads the current culture's decimal separator by formatting 0.5 and taking the second
        ' character, e.g. "0.5" gives "." and "0,5" gives ",".
        RealDecSeparator = Mid(CSng(0.5).ToString(), 2, 1)
        ' Runs after Init_DlgItems, so the restored registry values fill controls that are already
        ' laid out.
        LoadSetting()
        TotElmtCount = getTotalElementCount()

        CAMView.lblInfo.Text = "Anzahl Elemente: " & TotElmtCount.ToString("N0")

        CAMView.lblStatus.Text = "Export " & Me.Name

        Translate_Childform(Me)
        ' Shows the arrow for the initial direction +1, which is up.
        SetAxisDirection()
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' The default property, so form(item) yields a value. It reads the matching control, then
    ''' converts it according to the Format that Init_DLG gave the item's descriptor. Text boxes
    ''' give their text, Write_ZVal, File_Split and CoolLine give Booleans, and Direction_Z gives
    ''' the +1/-1 field.
    ''' </summary>
    Default ReadOnly Property GetDlgValue(ByVal item As DlgItems)
        Get
            Dim Value
            Select Case item
                Case DlgItems.Toolnumber
                    Value = txtToolnumber.Text
                Case DlgItems.RotSpeed
                    Value = txtRotSpeed.Text
                Case DlgItems.Origin_X
                    Value = txtOrigin_X.Text
                Case DlgItems.Origin_Y
                    Value = txtOrigin_Y.Text
                Case DlgItems.Thick_Succerplate
                    Value = txtThick_Succerplate.Text
                Case DlgItems.Thick_Mountingplate
                    Value = txtThick_Mountingplate.Text
                Case DlgItems.Feed_XY
                    Value = txtFeed_XY.Text
                Case DlgItems.Plate_X
                    Value = txtPlate_X.Text
                Case DlgItems.Plate_Y
                    Value = txtPlate_Y.Text
                Case DlgItems.Plate_Z
                    Value = txtPlate_Z.Text
                Case DlgItems.Tool_Angle
                    Value = txtTool_Angle.Text
                Case DlgItems.Retract
                    Value = txtRetract.Text
                Case DlgItems.Rapidmoveheight
                    Value = txtRapidmoveheight.Text
                Case DlgItems.Start_Rapid
                    Value = txtStart_Rapid.Text
                Case DlgItems.End_Rapid
                    Value = txtEnd_Rapid.Text
                Case DlgItems.Start_Cut
                    Value = txtStart_Cut.Text
                Case DlgItems.End_Cut
                    Value = txtEnd_Cut.Text
                Case DlgItems.Write_ZVal
                    Value = Radio_YesWrite_ZVal.Checked
                Case DlgItems.Scaling
                    Value = TxtScaling.Text
                Case DlgItems.Leadinlength
                    Value = txtLeadinlength.Text
                Case DlgItems.Offset_BX
                    Value = txtOffset_BX.Text
                Case DlgItems.Offset_BY
                    Value = txtOffset_BY.Text
                Case DlgItems.Quantity
                    Value = txtQuantity.Text
                Case DlgItems.Feed_Z
                    Value = txtFeed_Z.Text
                Case DlgItems.Millstepdepth
                    Value = txtMillstepdepth.Text
                Case DlgItems.Direction_Z
                    Value = myZ_Axis_Direction
                Case DlgItems.File_Split
                    Value = chkFile_Split.Checked
                Case DlgItems.CoolLine
                    Value = chkCoolLine.Checked
                Case DlgItems.ProgramNumber
                    Value = txtProgramNumber.Text
                Case DlgItems.TechnoTable
                    Value = txtTechnoTable.Text
                Case Else
                    ' Items without a control here yield an empty string before the format
                    ' conversion below.
                    Value = ""
            End Select

            ' Integer and Single formats go through getIVal and getSVal with 0 as the second
            ' argument. Other formats return the raw value, so Boolean items stay Boolean.
            Select Case MyDlgItems(item).Format
                Case DlgItemTypeEnum.asInteger
                    Return getIVal(Value, 0)
                Case DlgItemTypeEnum.asSingle
                    Return getSVal(Value, 0)
                Case DlgItemTypeEnum.asString
                    Return CStr(Value)
                Case Else
                    Return Value

            End Select
        End Get

    End Property

    ''' <summary>
    ''' Each descriptor is created here before actPPC.Init_DLG fills in its visibility and format;
    ''' ShowDlgItems then depends on those filled values.
    ''' </summary>
    Private Sub Init_DlgItems()
        On Error GoTo ErrorHandler

        Dim i As Integer
        For i = 0 To UBound(MyDlgItems, 1)
            MyDlgItems(i) = New DlgItemClass
        Next

        actPPC.Init_DLG(MyDlgItems)

        ShowDlgItems()

        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Places every visible dialog item on its own row, top to bottom in enum order. Anz counts
    ''' rows used so far: one per visible item, plus one extra for each full 25 px of a matched
    ''' control's height beyond the first 25. For example, a 60 px control gives ya 35, then 10, so
    ''' two extra rows. y takes Anz after each item, so the next item starts below everything
    ''' counted.
    ''' </summary>
    Private Sub ShowDlgItems()
        On Error GoTo ErrorHandler
        Dim y As Integer
        Dim i As Integer
        Dim ii As Integer
        Dim ya As Integer
        Dim Anz As Integer = 0
        For i = 0 To UBound(MyDlgItems, 1)      ' Anzahl versteckte Controls
            For ii = 0 To Me.Controls.Count - 1
                ' GetEnumName returns Nothing when no member has the value i, so gaps in the enum
                ' values are skipped.
                If GetType(DlgItems).GetEnumName(i) IsNot Nothing Then
                    If GetType(DlgItems).GetEnumName(i) <> "" Then
                        ' Matches by name suffix, so a label, text box and check box whose names
                        ' all end in the item name are shown or hidden together and put on the
                        ' same row.
                        If Me.Controls(ii).Name Like "*" & GetType(DlgItems).GetEnumName(i) Then
                            Me.Controls(ii).Visible = MyDlgItems(i).visible
                            If MyDlgItems(i).visible Then
                                Call SetDlgItemPosition(Me.Controls(ii), y)

                                ya = Me.Controls(ii).Height - SingleLabelDist
                                Do While ya > 0
                                    Anz += 1
                                    ya -= SingleLabelDist
                                Loop
                            End If
                        End If
                    End If
                End If
            Next
            If MyDlgItems(i).visible Then
                Anz += 1
            End If
            y = Anz
        Next
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Only the Y coordinate changes; X stays where the designer put it. Row 3, for example, gives
    ''' Y = 5 + 25 * 3 = 80.
    ''' </summary>
    Private Sub SetDlgItemPosition(ByRef aDlgItem As Object, ByVal Itempos As Integer)
        apt = aDlgItem.location
        apt.Y = 5 + SingleLabelDist * Itempos
        aDlgItem.location = apt
    End Sub

    ''' <summary>
    ''' Checks the licence first and closes the form without exporting if it fails. Settings are
    ''' saved whether or not a file was chosen.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        On Error GoTo ErrorHandler

        If Licences(actPPC.aLicence) = False Then
            MsgBox("Keine Lizenz!")
            Me.Dispose()
            Exit Sub
        End If

        ' Counters are reset so the split limit and totals start from zero for this export.
        TotElmtCount = 0
        TotContCount = 0
        Module_SaveDialog.Filter = actPPC.aFiletype
        Module_SaveDialog.FileName = ""

        ' OriFilename, shared outside this form, seeds the dialog with the last source folder and
        ' base name and is replaced afterwards by the chosen base name.
        If OriFilename <> "" Then
            Module_SaveDialog.InitialDirectory = Path.GetDirectoryName(OriFilename)
            Module_SaveDialog.FileName = Path.GetFileNameWithoutExtension(OriFilename)
        End If

        Dim myresult As DialogResult = Module_SaveDialog.ShowDialog()
        ' -1 means no splitting. A limit is set only when the split field is visible and checked,
        ' and zero or a negative entry falls back to -1.
        MaxElmtCount = -1
        If myresult = DialogResult.OK Or myresult = DialogResult.Yes Then
            If txtFile_Split.Visible Then
                If chkFile_Split.Checked Then
                    MaxElmtCount = txtFile_Split.Text     ' max. Anzahl Elemente in Datei
                End If
            End If
            If MaxElmtCount <= 0 Then MaxElmtCount = -1
            Outfile = Module_SaveDialog.FileName
            ' Part numbering restarts at 0, so the first split file gets the suffix _1.
            OutfilePartNr = 0
            Call CreateNC_File(Outfile)
            OriFilename = Path.GetFileNameWithoutExtension(Module_SaveDialog.FileName)
        End If

        SaveSettings()
        Me.Dispose()
        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns before any file is created if the name is blank or the tool angle check fails.
    ''' Output is passed ByRef down the chain, so after a split this variable refers to the last
    ''' part file, and the closing WriteMainAfterSub and WriteFooter go there.
    ''' </summary>
    Private Sub CreateNC_File(ByVal Filename As String)
        On Error GoTo ErrorHandler

        If Trim(Filename) = "" Then Exit Sub
        If CheckToolAngle() = False Then Exit Sub

        Dim Output As StreamWriter
        Output = New StreamWriter(Filename, False)

        Dim tmpContours As theContours
        tmpContours = New theContours(Color.Black, ContoursType.tmpContour, False)


        ' Passed as the start contour; a negative value makes OutputTheContours begin at contour
        ' 0.
        Dim LastGraphCount As Integer = -1
        Dim i As Integer

        actPPC.WriteHeader(Output)  ' Überschriften / Programmköpfe in Ausgabedatei
        ' The four collections are written in a fixed order, engraving, punching, laser, then all,
        ' each gathered into the shared temporary collection and flattened before output.
        If GravContours.ContoursCount > 0 Then
            tmpContours.Clear()
            For i = 0 To GravContours.ContoursCount - 1
                tmpContours.Insertcontour(GravContours.Contours(i))
            Next
            Prepare_Contours_Array(tmpContours)
            TotContCount += tmpContours.ContoursCount
            LastGraphCount = LaunchTheContours(tmpContours, Output, LastGraphCount)
        End If

        If PunchContours.ContoursCount > 0 Then
            tmpContours.Clear()
            For i = 0 To PunchContours.ContoursCount - 1
                tmpContours.Insertcontour(PunchContours.Contours(i))
            Next
            Prepare_Contours_Array(tmpContours)
            TotContCount += tmpContours.ContoursCount
            LastGraphCount = LaunchTheContours(tmpContours, Output, LastGraphCount)
        End If

        If LaserContours.ContoursCount > 0 Then
            tmpContours.Clear()
            For i = 0 To LaserContours.ContoursCount - 1
                tmpContours.Insertcontour(LaserContours.Contours(i))
            Next
            Prepare_Contours_Array(tmpContours)
            TotContCount += tmpContours.ContoursCount
            LastGraphCount = LaunchTheContours(tmpContours, Output, LastGraphCount)
        End If

        If AllContours.ContoursCount > 0 Then
            tmpContours.Clear()
            For i = 0 To AllContours.ContoursCount - 1
                tmpContours.Insertcontour(AllContours.Contours(i))
            Next
            Prepare_Contours_Array(tmpContours)
            TotContCount += tmpContours.ContoursCount
            LastGraphCount = LaunchTheContours(tmpContours, Output, LastGraphCount)
        End If

        ' SpgType 1 wraps each contour in a subprogram and 2 wraps each launched collection;
        ' either way the text after the subprograms is written before the footer.
        If actPPC.SpgType > 0 Then
            actPPC.WriteMainAfterSub(Output)            ' Footer nach Unterprogrammen , z.B Mxxx
        End If
        actPPC.WriteFooter(Output)

        Output.Flush()

        Output.Close()
        Output = Nothing
        tmpContours.Clear()
        tmpContours = Nothing

        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub


    ''' <summary>
    ''' Points the postprocessor at the collection, writes it from contour x, and opens further part
    ''' files while contours remain. Because Output is ByRef, the caller receives the newest writer.
    ''' </summary>
    Private Function LaunchTheContours(ByRef Contours_to_Launch As theContours, ByRef Output As StreamWriter, ByVal x As Integer) As Integer
        On Error GoTo ErrorHandler
        If Contours_to_Launch.ContoursCount > 0 Then
            actPPC.actContours = Contours_to_Launch
            actPPC.actContourNumber = 0
            actPPC.actElementNumber = 0
            TotContCount += Contours_to_Launch.ContoursCount

            ' In mode 2 the whole collection is one subprogram, and every part file gets its own
            ' start and end.
            If actPPC.SpgType = 2 Then
                actPPC.Start_Subprogram(Output)   ' beginn Unterprogramm bei Allen Ausgaben , z.B:LBL 2 bei geschützten Formeln
            End If
            x = OutputTheContours(Contours_to_Launch, Output, x, -1)


            If actPPC.SpgType = 2 Then       ' Ende des Unterprogramms und annullieren der geschützen Formeln
                actPPC.End_Subprogram(Output)
            End If
            ' A positive x below the contour count means contours remain. The current file gets its
            ' footer, the next part file is opened with a fresh header and element count, and output
            ' resumes at contour x.
            Do While x > 0 AndAlso x < Contours_to_Launch.ContoursCount
                If actPPC.SpgType > 0 Then
                    actPPC.WriteMainAfterSub(Output)            ' Footer nach Unterprogrammen , z.B Mxxx
                End If
                actPPC.WriteFooter(Output)

                Output.Flush()
                Output.Close()
                ' For example, with Outfile part.lst the first split opens part_1.lst in the same
                ' folder.
                Dim tmpFile As String = Split_File()
                Output = New StreamWriter(tmpFile, False)
                ' The element count restarts so that the limit applies to each part file
                ' separately.
                TotElmtCount = 0
                actPPC.WriteHeader(Output)  ' Überschriften / Programmköpfe in Ausgabedatei

                If actPPC.SpgType = 2 Then       ' Beginn Unterprogramm in der neuen Datei
                    actPPC.Start_Subprogram(Output)
                End If

                x = OutputTheContours(Contours_to_Launch, Output, x, -1)

            Loop
        End If
        Return -1
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Function



    ''' <summary>
    ''' Emits the contours from StartContour onwards. For each non-empty contour it writes a rapid
    ''' move to the start point and switches the tool on, writes every element, then switches the
    ''' tool off. Punch contours use the punch variants of each callback. A leading Point element
    ''' skips the rapid move and switch-on, and a trailing one skips the switch-off. The return
    ''' value is the index of the next contour when the element limit is passed, otherwise -1.
    ''' </summary>
    Private Function OutputTheContours(ByRef Contours As theContours, ByRef Output As StreamWriter, Optional ByVal StartContour As Integer = 0, Optional ByVal LaserDepth As Single = -1) As Integer
        On Error GoTo ErrorHandler

        If Contours.ContoursCount = 0 Then Return 0

        TotContCount += Contours.ContoursCount

        If StartContour < 0 Then StartContour = 0

        Dim i As Integer
        Dim ii As Integer

        For i = StartContour To Contours.ContoursCount - 1
            If Contours.Contours(i).ElementCount > 0 Then
                actPPC.actContourNumber = i
                actPPC.actElementNumber = 0
                ' The contour's whole element count is added before writing it, so the limit check
                ' below sees the contour as already written.
                TotElmtCount += Contours.Contours(i).ElementCount
                If Contours.Contours(i).Elements(0).Type = ElementType.Point Then
                    ' Wenn das erste Element der Kontur ein Text ist, dann muss dieses immer oberste Priorität haben und als Erstes ausgegeben
                    ' werden.

                Else
                    ' Mode 1 opens one subprogram per contour; the matching end is written after
                    ' switch-off.
                    If actPPC.SpgType = 1 Then
                        actPPC.Start_Subprogram(Output)
                    End If

                    If actPPC.isPunchContour Then
                        actPPC.Before_Rapid_Position_to_Punch(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                        actPPC.Rapid_Position_to_Punch(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                        actPPC.After_Rapid_Position_to_Punch(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                    Else
                        actPPC.Before_Rapid_Position(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                        actPPC.Rapid_Position(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                        actPPC.After_Rapid_Position(Output)  ' Ausgabe Rapid Befehl auf Startpunkt
                    End If


                    If actPPC.isPunchContour Then
                        actPPC.Switch_Punching_On(Output)
                    Else
                        actPPC.Switch_Machining_On(Output)
                    End If
                End If

                For ii = 0 To Contours.Contours(i).ElementCount - 1
                    actPPC.actElementNumber = ii

                    Select Case Contours.Contours(i).Elements(ii).Type
                        ' Any curve element still present is flattened into a one-contour
                        ' temporary collection and written by a recursive call. The
                        ' postprocessor's state is then restored to this contour and element, so
                        ' later callbacks refer to the right element.
                        Case ElementType.Bezier
                            Dim tmpContour As theContours
                            tmpContour = New theContours(Color.Black, ContoursType.tmpContour, False)
                            Dim idummy As Color
                            tmpContour.Clear()
                            tmpContour.addContour(idummy, idummy)
                            ConvertBezierToArcs(Contours.Contours(i).Elements(ii).Curvepoints, tmpContour.Contours(0), Contours.Contours(i).Elements(ii).Depth, Contours.Contours(i).Elements(ii).LineWidth, 0.1F)
                            actPPC.actContours = tmpContour
                            OutputTheContours(tmpContour, Output)
                            actPPC.actContours = Contours
                            actPPC.actContourNumber = i
                            actPPC.actElementNumber = ii

                        Case ElementType.Curve
                            Dim tmpContour As theContours
                            tmpContour = New theContours(Color.Black, ContoursType.tmpContour, False)
                            Dim idummy As Color
                            tmpContour.Clear()
                            tmpContour.addContour(idummy, idummy)
                            ConvertCurveToArcs(Contours.Contours(i).Elements(ii), tmpContour.Contours(0), 0.2F)
                            actPPC.actContours = tmpContour
                            OutputTheContours(tmpContour, Output)
                            actPPC.actContours = Contours
                            actPPC.actContourNumber = i
                            actPPC.actElementNumber = ii

                        ' Point elements produce no output of their own.
                        Case ElementType.Point

                        Case Else
                            If actPPC.isPunchContour Then
                                actPPC.Before_Punch_Position(Output)
                                actPPC.Punch_Position(Output)
                                actPPC.After_Punch_Position(Output)
                            Else
                                actPPC.Before_Machining_Position(Output)
                                actPPC.Machining_Position(Output)
                                actPPC.After_Machining_Position(Output)
                            End If

                    End Select
                Next

                ' The last element decides whether a switch-off and subprogram end are written.
                If Contours.Contours(i).Elements(Contours.Contours(i).ElementCount - 1).Type = ElementType.Point Then
                    ' Wenn das letzte Element der Kontur ein Text ist, dann sind keine weiteren Aktionen mehr erforderlich , es wird sofort die nächste Kontur bearbeitet
                Else
                    If actPPC.isPunchContour Then
                        actPPC.Switch_Punching_Off(Output)
                    Else
                        actPPC.Switch_Machining_Off(Output)
                    End If

                    If actPPC.SpgType = 1 Then
                        actPPC.End_Subprogram(Output)
                    End If
                End If

            End If

            ' The check runs only after a whole contour, so a part file can exceed the limit by up
            ' to one contour. For example, with a limit of 30000, a total of 30050 after contour 7
            ' returns 8 and the next part starts at contour 8.
            If MaxElmtCount > 0 Then
                If TotElmtCount > MaxElmtCount Then
                    Return i + 1
                End If
            End If
        Next

        Return -1

ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Increments the part counter and builds a name of the form base_N.ext in the folder of
    ''' Outfile.
    ''' </summary>
    Private Function Split_File() As String
        Dim filename As String

        filename = Path.GetFileNameWithoutExtension(Outfile)
        Try
            OutfilePartNr += 1
            filename &= "_" & OutfilePartNr.ToString
        Catch ex As Exception
            Call ErrorReporting()
        End Try

        Return Path.GetDirectoryName(Outfile) & "\" & filename & Path.GetExtension(Outfile)
    End Function

    ''' <summary>
    ''' Returns True when the angle field is hidden; otherwise the angle must lie strictly between 0
    ''' and 180, so 60 passes and 180 fails. Non-numeric text makes CInt raise an error, and Resume
    ''' Next then leaves the False set just before.
    ''' </summary>
    Private Function CheckToolAngle() As Boolean
        On Error GoTo ErrorHandler
        Dim ReturnValue As Boolean = True

        If txtTool_Angle.Visible Then
            ReturnValue = False

            ReturnValue = CInt(txtTool_Angle.Text) > 0 And CInt(txtTool_Angle.Text) < 180
        End If

        Return ReturnValue
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Rewrites the collection in place so that output only meets simple elements. The first pass
    ''' sets the postprocessor's current contour and element, because isPunchContour and
    ''' SplitFullCircles are read from it. For non-punch contours it splits full circles into
    ''' SplitFullCircles arcs when that is above 1, and turns rectangles into lines.
    ''' </summary>
    Private Sub Prepare_Contours_Array(ByRef Contours_to_Prepare As theContours)
        On Error GoTo ErrorHandler

        If Contours_to_Prepare.ContoursCount <= 0 Then Exit Sub

        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim tmpContour As theContours
        tmpContour = New theContours(Color.Black, ContoursType.tmpContour, False)


        actPPC.actContours = Contours_to_Prepare
        For i = 0 To Contours_to_Prepare.ContoursCount - 1
            actPPC.actContourNumber = i
            For ii = 0 To Contours_to_Prepare.Contours(i).ElementCount - 1
                actPPC.actElementNumber = ii
                If Not actPPC.isPunchContour Then
                    If actPPC.SplitFullCircles > 1 Then
                        Contours_to_Prepare.Contours(i).ConvertCircleToArcs(actPPC.SplitFullCircles)
                    End If
                    Contours_to_Prepare.Contours(i).ConvertRectangleToLines()
                End If
            Next
        Next

        For i = 0 To Contours_to_Prepare.ContoursCount - 1
            actPPC.actContourNumber = i
            For ii = Contours_to_Prepare.Contours(i).ElementCount - 1 To 0 Step -1
                Select Case Contours_to_Prepare.Contours(i).Elements(ii).Type
                    Case ElementType.Bezier
                        tmpContour.Clear()
                        Dim idummy As Color
                        tmpContour.addContour(idummy, idummy)
                        ConvertBezierToArcs(Contours_to_Prepare.Contours(i).Elements(ii).Curvepoints, tmpContour.Contours(0), Contours_to_Prepare.Contours(i).Elements(ii).Depth, Contours_to_Prepare.Contours(i).Elements(ii).LineWidth, 0.1F)
                        ' The curve element is replaced by its arcs, in its place. The loop runs
                        ' backwards, so the arcs are not visited again. Bezier curves use a
                        ' tolerance of 0.1 and other curves 0.2.
                        Contours_to_Prepare.Contours(i).DelElement(ii)
                        ' When the conversion yields no arcs, the curve element is simply removed.
                        If tmpContour.Contours(0).ElementCount > 0 Then
                            For iii = 0 To tmpContour.Contours(0).ElementCount - 1
                                ' Inserting at ii + iii keeps the arcs in their original order
                                ' where the curve stood.
                                Contours_to_Prepare.Contours(i).InsertElement(tmpContour.Contours(0).Elements(iii), ii + iii)
                            Next
                        End If
                    Case ElementType.Curve
                        tmpContour.Clear()
                        Dim idummy As Color
                        tmpContour.addContour(idummy, idummy)
                        ConvertCurveToArcs(Contours_to_Prepare.Contours(i).Elements(ii), tmpContour.Contours(0), 0.2F)
                        Contours_to_Prepare.Contours(i).DelElement(ii)
                        If tmpContour.Contours(0).ElementCount > 0 Then
                            For iii = 0 To tmpContour.Contours(0).ElementCount - 1
                                Contours_to_Prepare.Contours(i).InsertElement(tmpContour.Contours(0).Elements(iii), ii + iii)
                            Next
                        End If
                End Select
            Next
        Next

        Exit Sub
ErrorHandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Saves every direct child control of the form whose name starts with txt (its text) or chk
    ''' (its checked state) under a key per postprocessor name, which LoadSetting reads back.
    ''' Controls nested inside containers are not in Me.Controls and are not saved.
    ''' </summary>
    Public Sub SaveSettings()
        Try

            Dim regkey As Microsoft.Win32.RegistryKey
            regkey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\PPC\" & actPPC.ppcName)
            Dim TmpControl As Object
            For Each TmpControl In Me.Controls
                If InStr(TmpControl.name.ToString, "txt") = 1 Then
                    regkey.SetValue(TmpControl.name.ToString, TmpControl.text)
                Else
                    If InStr(TmpControl.name.ToString, "chk") = 1 Then
                        regkey.SetValue(TmpControl.name.ToString, TmpControl.checked)
                    End If
                End If
            Next

            regkey.Flush()
            regkey.Close()
            regkey.Dispose()

        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    Public Sub LoadSetting()
        Try
            Dim regkey As Microsoft.Win32.RegistryKey
            ' Without a saved key, the designer's values stay and the defaults below are not
            ' applied.
            regkey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\PPC\" & actPPC.ppcName)
            If regkey Is Nothing Then Exit Sub

            Dim TmpControl As Object
            For Each TmpControl In Me.Controls
                If InStr(TmpControl.ToString, "txt") Then
                End If
            Next

            ' Only these fields are restored, each falling back to the listed default when its
            ' value is missing.
            txtToolnumber.Text = regkey.GetValue("txtToolnumber", "105")            ' Werkzeugnummer
            txtRotSpeed.Text = regkey.GetValue("txtRotSpeed", "12000")             ' Rotationsgeschw.
            txtPlate_Z.Text = regkey.GetValue("txtPlate_Z", "19")             ' Platte_Z 
            txtTool_Angle.Text = regkey.GetValue("txtTool_Angle", "60")             ' Werkzeugwinkel
            chkFile_Split.Checked = regkey.GetValue("chkFile_Split", False)             ' Dateisplit
            txtFile_Split.Text = regkey.GetValue("txtFile_Split", "30000")            ' Dateisplit Anzahl Elemente
            txtFeed_XY.Text = regkey.GetValue("txtFeed_XY", "30000")            ' Vorschub
            txtOrigin_X.Text = regkey.GetValue("txtOrigin_X", "0")             ' Nullpunkt X
            txtOrigin_Y.Text = regkey.GetValue("txtOrigin_Y", "0")             ' Nullpunkt Y
            txtThick_Mountingplate.Text = regkey.GetValue("txtThick_Mountingplate", "0")             ' Unterbau Dicke
            txtThick_Succerplate.Text = regkey.GetValue("txtThick_Succerplate", "0")             ' Saugerplatte Dicke 

            regkey.Close()
            regkey.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the dialog without writing a file or saving settings.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Flips the stored Z direction between +1 and -1 and updates the arrow image to match.
    ''' </summary>
    Private Sub cmdDirection_Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirection_Z.Click
        myZ_Axis_Direction *= -1
        Call SetAxisDirection()
    End Sub


    ''' <summary>
    ''' A negative direction shows the down arrow; anything else shows the up arrow.
    ''' </summary>
    Private Sub SetAxisDirection()
        If myZ_Axis_Direction < 0 Then
            cmdDirection_Z.BackgroundImage = My.Resources.ArrowDown
        Else
            cmdDirection_Z.BackgroundImage = My.Resources.Arrowup
        End If
    End Sub
End Class
