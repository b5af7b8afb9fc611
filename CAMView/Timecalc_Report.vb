' Builds a time and cost report for the loaded drawing in a ReportViewer form. On load it renders
' a preview picture into the temp folder and reads each XML profile in the Timecalc folder beside
' the executable into Settings, listing them in cmbSettings. It then passes drawing and converter
' data to the report as parameters. Restoring the saved selection changes cmbSettings, whose
' handler hands the chosen profile's blocks to aTimeCalc, recalculates and refreshes the report.
' Settings indices and combobox indices are kept in step, with index 0 holding built-in defaults.
Imports System.IO
Imports Microsoft.Reporting.WinForms

Public Class Timecalc_Report

    ''' <summary>
    ''' Guards CreatePicture; Load resets it to False, so the preview is regenerated each time the
    ''' form loads.
    ''' </summary>
    Private Prepared As Boolean = False

    Private Settings() As Calculation_Settings_Class
    Private AvailableSettings() As String

    Private myrect As RectangleF
    ''' <summary>
    ''' Base name of the preview image in the temp folder; CreatePicture may append a number, and
    ''' the report's picture path is built from the result.
    ''' </summary>
    Private myPicFile As String = "Previewa"

    ''' <summary>
    ''' Calculator whose axis, cost and company blocks are replaced from the chosen profile before
    ''' each calculation; its CalculationResults feed the report parameters.
    ''' </summary>
    Private aTimeCalc As New Timecalculation

    Private Sub Timecalc_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A failing step is reported and execution resumes at the next statement, so the later
        ' parameters are still set.
        On Error GoTo errhandler

        Translation.Translate_Childform(Me)
        Me.Text = translation.GetText(Me.Tag, Me.Text)
        Prepared = False
        ' Must run before rpPicturePath is built, because it may change myPicFile to a numbered
        ' name.
        CreatePicture()

        ' The report reads the preview from a local file path, which LocalReport only loads when
        ' external images are enabled.
        ReportViewer1.LocalReport.EnableExternalImages = True

        ' Fills Settings and cmbSettings; LoadSetting below needs the items present before it sets
        ' SelectedIndex.
        GetAvailableSettings()

        Dim ReportImagePath As New ReportParameter("rpPicturePath", Path.Combine(Environ("TEMP"), myPicFile & ".jpg"))
        ReportViewer1.LocalReport.SetParameters(ReportImagePath)

        Dim myreportParameter As New ReportParameter("Filename", Vars.OriFilename)
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("Date", Format(Now, "dd.MM.yyyy"))
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        ' Width and height are rounded to whole millimetres and usage to two decimals, e.g. 1200.4
        ' by 599.6 with 0.7197 gives "1200mm X 600mm  : -> 0.72m²". SetActiveSetting rewrites this
        ' after recalculating.
        myreportParameter = New ReportParameter("NewDim", Math.Round(Me.aTimeCalc.CalculationResults.MaterialDimensions.Width, 0).ToString & "mm X " & Math.Round(Me.aTimeCalc.CalculationResults.MaterialDimensions.Height) & "mm  : -> " & Math.Round(Me.aTimeCalc.CalculationResults.MaterialUsage, 2).ToString & "m²")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("Elemente", Me.aTimeCalc.CalculationResults.ElementsCount)
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("Contours", Me.aTimeCalc.CalculationResults.ContoursCount)
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("Gravurtyp", Vars.ActSetting.ConverterType)
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("RasterX", Vars.ActSetting.RasterX & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("RasterY", Vars.ActSetting.RasterY & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("BorderTop", Vars.ActSetting.BorderTop & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("BorderLeft", Vars.ActSetting.BorderLeft & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("BorderRight", Vars.ActSetting.BorderRight & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("BorderBottom", Vars.ActSetting.BorderBottom & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("MinVal", Vars.ActSetting.DimMin & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        myreportParameter = New ReportParameter("MaxVal", Vars.ActSetting.DimMax & "mm")
        ReportViewer1.LocalReport.SetParameters(myreportParameter)

        ' Selecting an index raises SelectedIndexChanged, which runs the calculation and refreshes
        ' the report; this is what fills the cost parameters.
        LoadSetting()

        Exit Sub
errhandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub TimeCalculation()
        Try
            ' Errors are reported and swallowed so the caller still pushes whatever results are
            ' present into the report.
            aTimeCalc.Calculate()

        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    Private Sub CreatePicture()
        On Error GoTo errhandler
        If Prepared Then Exit Sub

        ' Removes the preview from an earlier run; if the delete fails, the handler resumes and
        ' the loop below picks a free name instead.
        If File.Exists(Path.Combine(Environ("TEMP"), myPicFile & ".jpg")) Then
            File.Delete(System.IO.Path.Combine(Environ("TEMP"), myPicFile & ".jpg"))
        End If

        Dim z As Integer = 1
        Dim tempFile As String = myPicFile

        ' Appends 2, 3 and so on until the name is free, e.g. a Previewa.jpg that could not be
        ' deleted leads to Previewa2.jpg.
        Do While File.Exists(System.IO.Path.Combine(Environ("TEMP"), tempFile & ".jpg"))
            z = z + 1
            tempFile = myPicFile + z.ToString
        Loop
        myPicFile = tempFile

        Utils.SaveAsPicture(Path.Combine(Environ("TEMP"), myPicFile & ".jpg"), 4.0, False)
        Exit Sub
errhandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    Private Sub GetAvailableSettings()
        On Error GoTo errhandler

        Dim aFilename As String
        Dim aDoc As Xml.XmlDocument
        Dim Setting As Integer = 0
        ' Without the Timecalc folder, Settings stays unallocated and cmbSettings gets no items.
        If Not FileIO.FileSystem.DirectoryExists(Path.Combine(Application.StartupPath, "Timecalc")) Then Exit Sub
        ' ReDim takes the upper bound, so n files give n + 2 slots: slot 0 for the built-in
        ' defaults, slots 1 to n for the files, and one spare.
        ReDim Settings(FileIO.FileSystem.GetFiles(Path.Combine(Application.StartupPath, "Timecalc"), FileIO.SearchOption.SearchTopLevelOnly, {"*.xml"}).Count + 1)
        ReDim AvailableSettings(Settings.Count)

        ' Index 0 is a default profile, so the combobox has an entry even when the folder holds no
        ' XML files; each filled slot adds exactly one item, which keeps the indices aligned.
        Settings(Setting) = New Calculation_Settings_Class
        cmbSettings.Items.Add(Settings(Setting).Name)

        For Each aFilename In FileIO.FileSystem.GetFiles(Path.Combine(Application.StartupPath, "Timecalc"), FileIO.SearchOption.SearchTopLevelOnly, {"*.xml"})
            Setting += 1
            aDoc = New Xml.XmlDocument
            aDoc.Load(aFilename)
            Settings(Setting) = New Calculation_Settings_Class

            ' The profile name and, below, the company name both come from the MachineName
            ' attribute on the MachineConfiguration element itself.
            Settings(Setting).Name = GetText(aDoc, "", "MachineName", "Machinename not defined")

            '''''''''''''''Company'''''''''''''''''''''
            Settings(Setting).Company.Name = GetText(aDoc, "", "MachineName", "Machinename not defined")
            Settings(Setting).Company.Adress1 = GetText(aDoc, "Company", "Adress1", "")
            Settings(Setting).Company.Adress2 = GetText(aDoc, "Company", "Adress2", "")
            Settings(Setting).Company.Adress3 = GetText(aDoc, "Company", "Adress3", "")
            Settings(Setting).Company.Homepage = GetText(aDoc, "Company", "Homepage", "")

            '''''''''''''''Machine'''''''''''''''''''''
            Settings(Setting).MachineCosts.LeadinTime = getSVal(GetText(aDoc, "MachiningCosts", "LeadinTime", ""), 0.0)
            Settings(Setting).MachineCosts.LeadoutTime = getSVal(GetText(aDoc, "MachiningCosts", "LeadoutTime", ""), 0.0)
            Settings(Setting).MachineCosts.MachineName = Settings(Setting).Name
            Settings(Setting).MachineCosts.PreparationCost = getSVal(GetText(aDoc, "MachiningCosts", "PreparationCost", ""), 0.0)
            ' Files give a per-minute price; e.g. 2.0 per minute becomes 120 per hour.
            Settings(Setting).MachineCosts.PricePerHour = getSVal(GetText(aDoc, "MachiningCosts", "PricePerMinute", ""), 0.0) * 60
            ' Printout is on only when the value parses to nonzero; an absent attribute gives the
            ' empty default, so printing is off for it, unlike the class default of True.
            Settings(Setting).MachineCosts.Printout = IIf(getSVal(getSVal(GetText(aDoc, "MachiningCosts", "Printout", ""), 0.0), 0.0) = 0, False, True)
            Settings(Setting).MachineCosts.PricePerContour = getSVal(GetText(aDoc, "MachiningCosts", "PricePerContour", ""), 0.0)
            Settings(Setting).MachineCosts.PricePerElement = getSVal(GetText(aDoc, "MachiningCosts", "PricePerElement", ""), 0.0)

            '''''''''''''''Material'''''''''''''''''''''
            Settings(Setting).MaterialCosts.PreparationCost = getSVal(GetText(aDoc, "MaterialCosts", "PreparationCost", ""), 0.0)
            Settings(Setting).MaterialCosts.PricePerSquaremeter = getSVal(GetText(aDoc, "MaterialCosts", "PricePerSquaremeter", ""), 0.0)
            Settings(Setting).MaterialCosts.Printout = IIf(getSVal(getSVal(GetText(aDoc, "MaterialCosts", "Printout", ""), 0.0), 0.0) = 0, False, True)
            Settings(Setting).MaterialCosts.WasteMaterial = getSVal(GetText(aDoc, "MaterialCosts", "WasteMaterial", ""), 0.0)

            '''''''''''''''Software'''''''''''''''''''''
            Settings(Setting).SoftwareCosts.PreparationCost = getSVal(GetText(aDoc, "SoftwareCost", "PreparationCost", ""), 0.0)
            Settings(Setting).SoftwareCosts.PricePerContour = getSVal(GetText(aDoc, "SoftwareCost", "PricePerContour", ""), 0.0)
            Settings(Setting).SoftwareCosts.PricePerElement = getSVal(GetText(aDoc, "SoftwareCost", "PricePerElement", ""), 0.0)
            Settings(Setting).SoftwareCosts.Printout = IIf(getSVal(getSVal(GetText(aDoc, "SoftwareCost", "Printout", ""), 0.0), 0.0) = 0, False, True)

            '''''''''''''''Axis'''''''''''''''''''''
            Settings(Setting).XY_Axis.Feedrate = getSVal(GetText(aDoc, "MachiningCosts", "Feedrate_XY", ""), 0.0)
            Settings(Setting).XY_Axis.Velocity = getSVal(GetText(aDoc, "MachiningCosts", "Velocity_XY", ""), 0.0)

            Settings(Setting).Z_Axis.Feedrate = getSVal(GetText(aDoc, "MachiningCosts", "Feedrate_Z", ""), 0.0)
            Settings(Setting).Z_Axis.Velocity = getSVal(GetText(aDoc, "MachiningCosts", "Velocity_Z", ""), 0.0)

            Settings(Setting).Rapid.Feedrate = getSVal(GetText(aDoc, "MachiningCosts", "Feedrate_Rapid", ""), 0.0)
            Settings(Setting).Rapid.Velocity = getSVal(GetText(aDoc, "MachiningCosts", "Velocity_Rapid", ""), 0.0)

            ' Added after the slot is filled, so item k names Settings(k).
            cmbSettings.Items.Add(Settings(Setting).Name)
        Next
        Exit Sub
errhandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Reads attribute Ident from Timecalc/MachineConfiguration, or from its child Area when one is
    ''' given; e.g. Area "Company" with Ident "Homepage" reads the Homepage attribute of
    ''' Timecalc/MachineConfiguration/Company. A missing element, a missing attribute or an XPath
    ''' error yields Defaultvalue.
    ''' </summary>
    Private Function GetText(ByRef aXml As Xml.XmlDocument, ByVal Area As String, ByVal Ident As String, Optional ByVal Defaultvalue As String = "") As String
        If Area <> "" Then Area = "/" & Area
        Try
            If Not aXml.SelectSingleNode("Timecalc/MachineConfiguration" & Area) Is Nothing Then
                If aXml.SelectSingleNode("Timecalc/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident) IsNot Nothing Then Return aXml.SelectSingleNode("Timecalc/MachineConfiguration" & Area).Attributes.GetNamedItem(Ident).Value
            End If
        Catch ex As Exception
            Call ErrorReporting()
        End Try
        Return Defaultvalue
    End Function

    Private Sub cmbSettings_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSettings.SelectedIndexChanged
        Try
            ' The combobox index doubles as the Settings index, as set up by GetAvailableSettings.
            SetActiveSetting(cmbSettings.SelectedIndex)
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the calculation with profile Settings(Index) and hands the results to the report.
    ''' Times are in minutes; a cost whose Printout is off is left empty but still counts in the
    ''' total.
    ''' </summary>
    Private Sub SetActiveSetting(ByVal Index As Integer)
        On Error GoTo errhandler

        ' All blocks are assigned before TimeCalculation so the calculation sees the chosen
        ' profile.
        aTimeCalc.Z_Axis = Settings(Index).Z_Axis
        aTimeCalc.XY_Axis = Settings(Index).XY_Axis
        aTimeCalc.Rapid = Settings(Index).Rapid
        aTimeCalc.MaterialCost = Settings(Index).MaterialCosts
        aTimeCalc.SoftwareCost = Settings(Index).SoftwareCosts
        aTimeCalc.MachineCost = Settings(Index).MachineCosts
        aTimeCalc.Company = Settings(Index).Company
        TimeCalculation()

        Dim p As New List(Of ReportParameter)
        With aTimeCalc.CalculationResults
            p.Add(New ReportParameter("NewDim", Math.Round(.MaterialDimensions.Width, 0).ToString & "mm X " & Math.Round(.MaterialDimensions.Height) & "mm  : -> " & Math.Round(.MaterialUsage, 2).ToString & "m²"))
            p.Add(New ReportParameter("Elemente", .ElementsCount))
            p.Add(New ReportParameter("Contours", .ContoursCount))
            p.Add(New ReportParameter("Company", aTimeCalc.Company.Name))
            p.Add(New ReportParameter("Adress1", aTimeCalc.Company.Adress1))
            p.Add(New ReportParameter("Adress2", aTimeCalc.Company.Adress2))
            p.Add(New ReportParameter("Adress3", aTimeCalc.Company.Adress3))
            p.Add(New ReportParameter("Homepage", aTimeCalc.Company.Homepage))
            p.Add(New ReportParameter("ToolingLength", Format(.Total_ToolingLength, "0.0") & "mm"))
            p.Add(New ReportParameter("MachineTime", Format(.Total_MachineTime, "0.00") & "min"))
            ' IIf evaluates both branches, so the formatted value is computed either way; Printout
            ' only decides whether it is shown.
            p.Add(New ReportParameter("MachineCost", IIf(aTimeCalc.MachineCost.Printout, Format(.Total_MachineCost, "0.00"), "")))
            p.Add(New ReportParameter("MaterialCost", IIf(aTimeCalc.MaterialCost.Printout, Format(.MaterialCost, "0.00"), "")))
            p.Add(New ReportParameter("SoftwareCost", IIf(aTimeCalc.SoftwareCost.Printout, Format(.Total_SoftwareCosts, "0.00"), "")))
            p.Add(New ReportParameter("TotalCost", Format(.Total_MachineCost + .MaterialCost + .Total_SoftwareCosts, "0.00")))
        End With
        ' One SetParameters call for the whole list, then RefreshReport to redraw with the new
        ' values.
        ReportViewer1.LocalReport.SetParameters(p)
        ReportViewer1.RefreshReport()
        Exit Sub
errhandler:
        Call ErrorReporting()
        Resume Next
    End Sub

    '#######################################################################
    '   Save Settings to registry
    Private Sub SaveSettings()
        Dim aSubkey As Microsoft.Win32.RegistryKey
        Try
            ' Stores the selected profile index as Selection under the current user's
            ' RegFolder\Timecalculation key, where LoadSetting reads it back.
            aSubkey = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Timecalculation")
            aSubkey.SetValue("Selection", cmbSettings.SelectedIndex)

            aSubkey.Flush()
            aSubkey.Close()
            aSubkey.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub
    '-----------------------------------------------------------------------
    '   Load Settings
    Private Sub LoadSetting()
        Dim aSubKey As Microsoft.Win32.RegistryKey
        Try
            ' OpenSubKey returns Nothing when the key was never written, so the first profile is
            ' used.
            aSubKey = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Timecalculation")
            If aSubKey Is Nothing Then
                cmbSettings.SelectedIndex = 0
                Exit Sub
            End If
            ' Stored indices outside the current item range fall back to 0, e.g. Selection 5 with
            ' three profiles selects the defaults; the profile count changes as XML files are
            ' added or removed.
            If aSubKey.GetValue("Selection") >= cmbSettings.Items.Count Or aSubKey.GetValue("Selection") < 0 Then
                cmbSettings.SelectedIndex = 0
            Else
                cmbSettings.SelectedIndex = aSubKey.GetValue("Selection")
            End If
            aSubKey.Close()
            aSubKey.Dispose()
        Catch ex As Exception
            Call ErrorReporting()
        End Try
    End Sub
    '-----------------------------------------------------------------------

End Class
