''' <summary>
''' Builds the list of machine configurations from the XML files in the Machineconfiguration folder
''' beside the executable, and runs exports from them. GetConfigurations hides every item of the
''' machine configuration menu. It then calls GetAvailableSettings to fill the shared
''' PPC_Configuration array, and shows and labels one menu item per filled slot. Each
''' MachConfigClass holds one file's machine settings plus one PPC_ConfigurationClass per
''' postprocessor block marked Use. LaunchMachine applies the origin and axis settings, optionally
''' optimizes sequences, redraws, and hands each block's Value array to the matching exporter.
''' Unless _DEBUG is defined, errors go to ErrorReporting and execution resumes at the next
''' statement.
''' </summary>
Module MachineConfiguration
    ''' <summary>
    ''' After GetAvailableSettings runs with the folder present, slot 0 holds an empty
    ''' MachConfigClass and real configurations start at index 1. Slots after the last file with a
    ''' used postprocessor stay Nothing.
    ''' </summary>
    Public PPC_Configuration() As MachConfigClass

    Public Sub GetConfigurations()
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Ermittlung der verfügbaren Einstellungen
        ' ----------------------------------------------------------------------------------

#If Not _DEBUG Then
        ' When _DEBUG is not defined, a failing statement is reported and Resume Next continues
        ' with the following one, so the menu update carries on past errors.
        On Error GoTo ErrorHandler
#End If
        Dim i As Integer
        Dim ii As Integer

        'Alle MachConfig aus dem Menuepunkt löschen
        i = 0
        ' Hiding every item first means that items not shown again below stay hidden.
        For ii = 0 To CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems.Count - 1
            CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems(ii).Visible = False
        Next

        GetAvailableSettings()

        ' If the Machineconfiguration folder is missing, GetAvailableSettings leaves the array as
        ' it was; if it was never dimensioned, all menu items stay hidden.
        If IsNothing(PPC_Configuration) = True Then Exit Sub

        'Eintraege in das Menue
        For i = 1 To UBound(PPC_Configuration)
            ' Starting at 1 skips the empty slot 0, and Nothing slots are skipped here.
            If Not PPC_Configuration(i) Is Nothing Then
                For ii = 0 To CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems.Count - 1
                    ' Items are matched by name, so i = 1 gives the pattern MachConfig1ToolStrip*.
                    ' It matches MachConfig1ToolStripMenuItem but not
                    ' MachConfig10ToolStripMenuItem, because ToolStrip must follow the number
                    ' directly. A configuration without a matching item gets no menu entry.
                    If CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems(ii).Name Like "MachConfig" & i & "ToolStrip*" Then
                        CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems(ii).Text = PPC_Configuration(i).ConfigName
                        CAMView.MachineConfigurationsToolStripMenuItem.DropDownItems(ii).Visible = True
                        Exit For
                    End If
                Next
            End If
        Next
        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next

    End Sub

    Private Sub GetAvailableSettings()
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Ermittlung der verfügbaren Einstellungen
        ' ----------------------------------------------------------------------------------

#If Not _DEBUG Then
        On Error GoTo ErrorHandler
#End If
        Dim File As String
        Dim n As System.Xml.XmlNode
        Dim Node_Path As String
        Dim Xml_Doc As System.Xml.XmlDocument
        Dim MM_found As Boolean
        Dim i As Integer
        Dim act_ppc_config As Integer
        Dim ii As Integer

        i = 0
        act_ppc_config = 0
        ' Without the folder the array is not redimensioned, so any earlier contents of
        ' PPC_Configuration remain.
        If Not FileIO.FileSystem.DirectoryExists(IO.Path.Combine(Application.StartupPath, "Machineconfiguration")) Then Exit Sub

        'Anzahl der Postprocessordefinitionen ermitteln
        ReDim PPC_Configuration(FileIO.FileSystem.GetFiles(IO.Path.Combine(Application.StartupPath, "Machineconfiguration"), FileIO.SearchOption.SearchTopLevelOnly, "*.xml").Count)
        ' The ReDim above sizes the array to the number of top-level .xml files, giving indices 0
        ' to that count. For example, three files give slots 0 to 3: slot 0 is filled here, and a
        ' later slot is filled only by a file with at least one used postprocessor.
        PPC_Configuration(i) = New MachConfigClass


        ' i advances at most once per file, so filled slots are contiguous from 1.
        For Each File In FileIO.FileSystem.GetFiles(IO.Path.Combine(Application.StartupPath, "Machineconfiguration"), FileIO.SearchOption.SearchTopLevelOnly, "*.xml")
            MM_found = False
            Xml_Doc = New System.Xml.XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' while loading.
            Xml_Doc.XmlResolver = Nothing
            Xml_Doc.Load(File)

            'Ermittlung der Konfigurationen im XML
            For Each n In Xml_Doc.SelectSingleNode("Machine/MachineConfiguration/Postprocessors").ChildNodes
                ' Node_Path is relative to Machine/MachineConfiguration, as GetText expects; a
                ' child element DIN gives Postprocessors/DIN.
                Node_Path = "Postprocessors/" & n.Name
                'Prüfen, ob der Block Use 1 enthält
                If CBool(GetText(Xml_Doc, Node_Path, "Use", "0")) = True Then
                    ' Only the first used postprocessor of a file creates the MachConfigClass and
                    ' reads the machine-wide attributes. Later used blocks in the same file are
                    ' added to that same entry.
                    If Not MM_found Then
                        i = i + 1
                        PPC_Configuration(i) = New MachConfigClass
                        ' An empty Area reads MachineName straight from the MachineConfiguration
                        ' element.
                        PPC_Configuration(i).ConfigName = GetText(Xml_Doc, "", "MachineName", "NoConfigurationName")
                        PPC_Configuration(i).UseSequenceOptimization = CBool(GetText(Xml_Doc, "Sequence", "Optimization", "0"))
                        ' Missing attributes fall back to origin 0 and axis direction 1. A
                        ' non-numeric value makes CInt fail, the assignment is skipped after the
                        ' error handler, and the field keeps its class default.
                        PPC_Configuration(i).OriginPosition = CInt(GetText(Xml_Doc, "AxisDefinition", "OriginPosition", "0"))
                        PPC_Configuration(i).X_Axis_Direction = CInt(GetText(Xml_Doc, "AxisDefinition", "X-Axis-Direction", "1"))
                        PPC_Configuration(i).Y_Axis_Direction = CInt(GetText(Xml_Doc, "AxisDefinition", "Y-Axis-Direction", "1"))
                        PPC_Configuration(i).Z_Axis_Direction = CInt(GetText(Xml_Doc, "AxisDefinition", "Z-Axis-Direction", "1"))
                        MM_found = True
                    End If

                    ' Add_PPC_Configuration returns the index of the new block, starting at 0 for
                    ' the first used postprocessor of a file.
                    act_ppc_config = PPC_Configuration(i).Add_PPC_Configuration
                    PPC_Configuration(i).PostprocessorConfigurations(act_ppc_config).PPCName = n.Name
                    ' The presets are written before the loop below, which assigns every index
                    ' from 1 to 50 from the file.
                    InitPPC_Configuration(i, act_ppc_config)

                    'Werte übergeben
                    For ii = 1 To UBound(PPC_Configuration(i).PostprocessorConfigurations(act_ppc_config).Value)
                        ' Each value is the Value attribute of child element Value1 to Value50
                        ' under the block; for example, index 3 reads Postprocessors/DIN/Value3. A
                        ' missing element or attribute yields an empty string, and index 0 is
                        ' never read.
                        PPC_Configuration(i).PostprocessorConfigurations(act_ppc_config).Value(ii) = GetText(Xml_Doc, Node_Path & "/Value" & ii, "Value", "")
                    Next
                End If
            Next
        Next

        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next

    End Sub

    ''' <summary>
    ''' Presets Value(41) to Value(45) to 1 and Value(46) to 0 for block Act_ppc_config of
    ''' configuration i. Both indices must already exist, which GetAvailableSettings ensures by
    ''' calling Add_PPC_Configuration first.
    ''' </summary>
    Private Sub InitPPC_Configuration(i As Integer, Act_ppc_config As Integer)
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Standard-Einstellungen bereitstellen
        ' ----------------------------------------------------------------------------------

        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(41) = 1
        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(42) = 1
        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(43) = 1
        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(44) = 1
        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(45) = 1
        PPC_Configuration(i).PostprocessorConfigurations(Act_ppc_config).Value(46) = 0

    End Sub

    ''' <summary>
    ''' Reads attribute Ident from Machine/MachineConfiguration, extended by /Area when Area is not
    ''' empty. For example, Area AxisDefinition with Ident OriginPosition reads that attribute of
    ''' Machine/MachineConfiguration/AxisDefinition. A missing element or attribute returns
    ''' Defaultvalue, and so does a reported exception.
    ''' </summary>
    Private Function GetText(ByRef aXml As System.Xml.XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Einstellung ermitteln
        ' ----------------------------------------------------------------------------------

        If Area <> "" Then Area = "/" & Area
        Try
            ' SelectSingleNode returns the first matching element, so only the first of several
            ' same-named elements is read.
            If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area) IsNot Nothing Then
                If aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then
                    Return aXml.SelectSingleNode("Machine/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

        Return Defaultvalue

    End Function

End Module

''' <summary>
''' Holds one postprocessor block of a machine configuration: its element name and its setting
''' strings.
''' </summary>
Public Class PPC_ConfigurationClass

    Public PPCName As String
    ''' <summary>
    ''' Holds indices 0 to 50 after construction; GetAvailableSettings fills 1 to 50, and
    ''' LaunchMachine passes the whole array to the exporter's Batch.
    ''' </summary>
    Public Value() As String

    Public Sub New()

#If Not _DEBUG Then
        On Error GoTo ErrorHandler
#End If
        Dim i As Integer

        PPCName = ""
        ' All 51 entries start as empty strings rather than Nothing.
        ReDim Value(50)
        For i = 0 To UBound(Value)
            Value(i) = ""
        Next

        Exit Sub

ErrorHandler:
        ErrorReporting()
        Resume Next

    End Sub

End Class

''' <summary>
''' Holds the settings of one machine configuration file and its list of used postprocessor blocks.
''' </summary>
Public Class MachConfigClass

    Public ConfigName As String
    Public PostprocessorConfigurations() As PPC_ConfigurationClass
    ''' <summary>
    ''' Holds the highest used index of PostprocessorConfigurations, so -1 means no blocks and loops
    ''' from 0 to it run zero times. Declared without a type, it is an Object.
    ''' </summary>
    Public nbPostprocessorConfigurations = -1
    Public UseSequenceOptimization As Boolean = False
    Public OriginPosition As Integer = 0
    Public X_Axis_Direction As Integer = 1
    Public Y_Axis_Direction As Integer = 1
    Public Z_Axis_Direction As Integer = 1

    ''' <summary>
    ''' Grows the array by one while keeping existing blocks, and returns the new last index: the
    ''' first call returns 0, the second 1.
    ''' </summary>
    Public Function Add_PPC_Configuration() As Integer
        ' ---------------------------------------------------------------------
        ' Funktion    : Add_PPC_Configuration
        ' Beschreibung: Ergänzung einer Konfig

#If Not _DEBUG Then
        On Error GoTo ErrorHandler
#End If
        nbPostprocessorConfigurations = nbPostprocessorConfigurations + 1
        ReDim Preserve PostprocessorConfigurations(nbPostprocessorConfigurations)
        PostprocessorConfigurations(nbPostprocessorConfigurations) = New PPC_ConfigurationClass

        Return nbPostprocessorConfigurations
        Exit Function

ErrorHandler:
        ErrorReporting()
        Resume Next

    End Function

    ''' <summary>
    ''' Applies this configuration to the shared drawing state and runs each matched exporter in
    ''' block order. Returns False when setting the origin fails, since Return Nothing gives False
    ''' for a Boolean; otherwise returns True unless the error handler ran. Blind is passed through
    ''' to each Batch call.
    ''' </summary>
    Public Function LaunchMachine(Optional ByVal Blind As Boolean = False) As Boolean
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Neue Postprocessor-Schnittstelle verwenden
        ' ----------------------------------------------------------------------------------

#If Not _DEBUG Then
        On Error GoTo ErrorHandler
#End If
        Dim i As Integer
        Dim Error_occured As Boolean = False
        Dim Exporter_Class As Object = Nothing

        'Origin setzen
        If Not SetOrigin(OriginPosition) Then
            ErrMessage()
            Return Nothing
        End If

        'X und Y Achsen Aenderung setzen
        Vars.X_Axis_Direction = X_Axis_Direction
        Vars.Y_Axis_Direction = Y_Axis_Direction

        'Sequenz optimieren
        If UseSequenceOptimization Then
            ' Each contour list is optimized separately, and this happens before the redraw and
            ' the exports below.
            OptimizeSequence(AllContours)
            OptimizeSequence(LaserContours)
            OptimizeSequence(PunchContours)
            OptimizeSequence(GravContours)
            OptimizeSequence(CNFileContours)
        End If

        'Datei(en) erzeugen
        RefreshDrawings(Nothing, True, True)

        ' With nbPostprocessorConfigurations at -1 this loop runs zero times and nothing is
        ' exported.
        For i = 0 To nbPostprocessorConfigurations
            Exporter_Class = Nothing

            Select Case True
                ' Like with a plain name and no wildcard characters compares the whole name. An
                ' unmatched block name leaves Exporter_Class as Nothing, and that block is
                ' skipped.
                Case PostprocessorConfigurations(i).PPCName Like "DIN"
                    Exporter_Class = New DinExport
                Case PostprocessorConfigurations(i).PPCName Like "DXF"
                    Exporter_Class = New DXFExport
                Case PostprocessorConfigurations(i).PPCName Like "Maka"
                    Exporter_Class = New Maka
                Case PostprocessorConfigurations(i).PPCName Like "Morbidelli"
                    Exporter_Class = New Morbidelli
                Case PostprocessorConfigurations(i).PPCName Like "NC_FRS"
                    Exporter_Class = New NC_FRS
                Case PostprocessorConfigurations(i).PPCName Like "NC_Hops"
                    Exporter_Class = New NC_Hops
                Case PostprocessorConfigurations(i).PPCName Like "RANC_3M"
                    Exporter_Class = New RANC_3M
                Case PostprocessorConfigurations(i).PPCName Like "Reichenbacher"
                    Exporter_Class = New Reichenbacher
                Case PostprocessorConfigurations(i).PPCName Like "WoodWoop"
                    Exporter_Class = New WoodWoop
                Case PostprocessorConfigurations(i).PPCName Like "CalberaCut"
                    Exporter_Class = New CalberaCut

            End Select

            If Exporter_Class IsNot Nothing Then
                ' Exporter_Class is typed Object, so Z_Axis and Batch are resolved at run time on
                ' whichever exporter was created.
                Exporter_Class.Z_Axis = Z_Axis_Direction
                Exporter_Class.Batch(PostprocessorConfigurations(i).Value, Blind)
            End If
        Next

        Return Not Error_occured
        Exit Function

ErrorHandler:
        ErrorReporting()
        ' The flag is set before resuming, so the remaining blocks still run and the final Return
        ' gives False.
        Error_occured = True
        Resume Next

    End Function

    Sub New()

    End Sub

    Private Sub ErrMessage()

        MsgBox("Fehler bei der Ausführung!")

    End Sub

    ''' <summary>
    ''' Maps Position 0 to 8 row by row from top left to bottom right, so 5 gives CenterRight; any
    ''' other value falls back to TopLeft. MoveOriginToCorner is then called. The result is False
    ''' only when the error handler ran.
    ''' </summary>
    Private Function SetOrigin(Position As Integer)
        ' ----------------------------------------------------------------------------------
        ' Beschreibung : Origin bezogen auf die Maschinenkonfiguration verschieben
        ' ----------------------------------------------------------------------------------

#If Not _DEBUG Then
        On Error GoTo ErrorHandler
#End If
        Dim ExitFlag As Boolean = False

        Select Case Position
            Case 0
                MachineOriginPosition = Vars.OriginPosition.TopLeft
            Case 1
                MachineOriginPosition = Vars.OriginPosition.TopCenter
            Case 2
                MachineOriginPosition = Vars.OriginPosition.TopRight
            Case 3
                MachineOriginPosition = Vars.OriginPosition.CenterLeft
            Case 4
                MachineOriginPosition = Vars.OriginPosition.CenterCenter
            Case 5
                MachineOriginPosition = Vars.OriginPosition.CenterRight
            Case 6
                MachineOriginPosition = Vars.OriginPosition.BottomLeft
            Case 7
                MachineOriginPosition = Vars.OriginPosition.BottomCenter
            Case 8
                MachineOriginPosition = Vars.OriginPosition.BottomRight
            Case Else
                MachineOriginPosition = Vars.OriginPosition.TopLeft
        End Select

        MoveOriginToCorner()

        Return Not ExitFlag
        Exit Function

ErrorHandler:
        ErrorReporting()
        ExitFlag = True
        Resume Next

    End Function

End Class
