Imports System
Imports System.Configuration.Install
Imports Microsoft.Win32
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Reflection.Assembly
Imports System.Security.Cryptography
Imports System.IO
Imports System.Security.Permissions
Imports System.Diagnostics
Imports LGlobal
''' <summary>
''' Decides which program features are enabled by filling the Licences flag array from a licence
''' file beside the executable, a binary registry value under the current user, and identifiers read
''' through WMI. GetLicences drives the flow: LoadSetting restores the previous validity flag and
''' last date, initLicences clears every flag, LoadLicence parses the file and checks its embedded
''' ids, dates and two copies of the feature bytes, and SaveSettings writes the new state back.
''' DefineDemoMode then adds a fixed set of menu and import flags when IsDemoMode is set.
''' CreateLicence writes a request file that places this machine's identifier at spaced positions
''' among random bytes. The shared fields ValidLic, LastLicDate and Dongles carry state between
''' these steps, so LoadSetting must run before the checks and GetAllDongleIDs before the id
''' comparison.
''' </summary>
Module Licence


    ''' <summary>
    ''' Indexed by LicenceType values; a True entry enables that feature. LoadLicence replaces the
    ''' whole array with one whose upper bound is 251.
    ''' </summary>
    Public Licences(252) As Boolean
    ''' <summary>
    ''' Filled by LoadSetting from the registry; GetLicences skips the file check when this lies
    ''' more than two hours in the future.
    ''' </summary>
    Private LastLicDate As Date
    ''' <summary>
    ''' When True, GetLicences returns right after clearing the flags, and SaveSettings stores
    ''' &amp;H4 at byte 1.
    ''' </summary>
    Private LockLicence As Boolean = False ' shoud demomode be overwritten
    ''' <summary>
    ''' Restored by LoadSetting; LoadLicence sets it True only after every check on the file passes.
    ''' </summary>
    Private ValidLic As Boolean
    ''' <summary>
    ''' Filled by GetAllDongleIDs; LoadLicence compares each entry with the plant id in the file.
    ''' </summary>
    Dim Dongles() As String 'Array for all dongle ids, the computer id is always the last entry

    ''' <summary>
    ''' Values are indices into Licences and are not contiguous, e.g. EsabEssi_9 is 125 while
    ''' exports start at 100, so unnamed indices stay False unless the file sets them.
    ''' </summary>
    Enum LicenceType
        CAMVIEW_Menu_Datei = 73
        CAMVIEW_Menu_Bearbeiten = 74
        CAMVIEW_Menu_Fertigung = 75
        CAMView_Menu_Shapecreator = 76
        CAMVIEW_Import_INI = 80
        CAMVIEW_Import_P2P = 81
        CAMVIEW_Import_MicrostepDIN = 82
        CAMVIEW_Import_EsabDIN = 83
        CAMVIEW_Import_TrumpfLST = 84
        CAMVIEW_Import_Morbidelli = 85
        CAMVIEW_Import_Kimla = 86
        CAMVIEW_Import_Multicam = 87
        CAMVIEW_Import_EsabEssi_1 = 88
        CAMVIEW_Import_EsabEssi_2 = 89
        CAMVIEW_Import_EsabEssi_3 = 90
        CAMVIEW_Import_EsabEssi_4 = 91
        CAMVIEW_Import_EsabEssi_5 = 92
        CAMVIEW_Import_EsabEssi_6 = 93
        CAMVIEW_Import_DorveTia_CSV = 94
        CAMVIEW_Import_Demo_CSV = 95
        CAMVIEW_Import_MesserDin = 96
        CAMVIEW_Import_EsabEssi_7 = 97
        CAMVIEW_Import_EsabEssi_8 = 98
        CAMVIEW_Import_EsabEssi_9 = 125
        CAMVIEW_Export_Dxf = 100
        CAMVIEW_Export_Din = 101
        CAMVIEW_Export_Morbidelli_XXL = 102
        CAMVIEW_Export_SCM_Tria = 103
        CAMVIEW_Export_Holzher = 104
        CAMVIEW_Export_Homag = 105
        CAMVIEW_Export_Maka = 106
        CAMVIEW_Export_NC_FRS = 107
        CAMVIEW_Export_Reichenbacher = 108
        CAMVIEW_Export_RANC_3m = 109
        CAMVIEW_Export_Calbera_Erlcut540 = 110
        CAMVIEW_Export_Trumpf_3030 = 111
        Batch_Calbera1 = 145
        Batch_Calbera2 = 146
        Batch_Calbera3 = 147
        Batch_Calbera4 = 148
        Batch_DorveTia1 = 149
        Batch_ShapeDemo = 150
        SuperBatch1 = 160
    End Enum

    ' =============== get all the license keys from the license files ====================
    Sub GetLicences()
        ' Each runtime error is reported and execution resumes at the next statement, so one
        ' failing step does not stop the remaining steps.
        On Error GoTo Errorhandler

        Dim LastValidLic As Boolean = False
        ' get the last saved settings
        LoadSetting()

        ' init licences to false
        initLicences()

        ' With the lock set, all flags stay False because DefineDemoMode is never reached.
        If LockLicence Then Exit Sub ' everything locked
        'if the last saved date is more than 2 hours ahead, not current, use demo mode
        If LastLicDate > Now.AddHours(2) Then
            ' Stores today's date and the current ValidLic, then leaves every flag False since
            ' DefineDemoMode is skipped; a stored date of tomorrow triggers this path.
            SaveSettings()
            Exit Sub
        End If

        ' read the license file
        LastValidLic = ValidLic

        ' Clearing first means only a fully passing file sets ValidLic again; the earlier value is
        ' kept in LastValidLic.
        ValidLic = False
        initLicences()

        If File.Exists(Path.GetDirectoryName(Application.ExecutablePath) & "\Licence.lic") Then
            LoadLicence()
            ' unvalidate the license
            If LastValidLic And (ValidLic = False) Then
                SaveSettings()
                Exit Sub
            End If
            ' license is ok, switch off demo mode
            If ValidLic Then IsDemoMode = False
        Else
            ' Same handling when the file is absent but the last run was valid: state saved as
            ' invalid, all flags left off.
            If LastValidLic Then
                SaveSettings()
                Exit Sub
            End If
        End If

        ' Reached when the file is valid, or when neither the old nor the new state was valid;
        ' demo flags are added only here.
        SaveSettings()
        DefineDemoMode()
        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    Private Sub initLicences()
        ' initialize all licences to false
        On Error GoTo Errorhandler

        Dim i As Integer = 0
        ' UBound follows the current array, so the loop covers whatever size LoadLicence last
        ' assigned.
        For i = 0 To UBound(Licences)
            Licences(i) = False
        Next

        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Only sets flags, never clears them, so flags loaded from a valid file are kept. Bearbeiten,
    ''' Fertigung, all exports, the batch entries and DorveTia_CSV are not included.
    ''' </summary>
    Private Sub DefineDemoMode()
        'switch on or lock all for demomode

        If IsDemoMode Then
            Licences(LicenceType.CAMVIEW_Menu_Datei) = True
            Licences(LicenceType.CAMVIEW_Menu_Datei) = True
            Licences(LicenceType.CAMView_Menu_Shapecreator) = True

            Licences(LicenceType.CAMVIEW_Import_INI) = True
            Licences(LicenceType.CAMVIEW_Import_P2P) = True
            Licences(LicenceType.CAMVIEW_Import_MicrostepDIN) = True
            Licences(LicenceType.CAMVIEW_Import_EsabDIN) = True
            Licences(LicenceType.CAMVIEW_Import_TrumpfLST) = True
            Licences(LicenceType.CAMVIEW_Import_Morbidelli) = True
            Licences(LicenceType.CAMVIEW_Import_Kimla) = True
            Licences(LicenceType.CAMVIEW_Import_Multicam) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_1) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_2) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_3) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_4) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_5) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_6) = True
            Licences(LicenceType.CAMVIEW_Import_Demo_CSV) = True
            Licences(LicenceType.CAMVIEW_Import_MesserDin) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_7) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_8) = True
            Licences(LicenceType.CAMVIEW_Import_EsabEssi_9) = True

        End If
    End Sub
    ' =============== Licence load Procedure ================
    Private Function GetByteArray(ByVal expression As String) As Byte()
        On Error GoTo Errorhandler

        Dim Counter As Integer
        Dim Timu As Integer
        Dim Byar() As Byte = New Byte(0) {}

        ' Converts each character with Asc into one byte, leaving one extra zero byte at the end:
        ' "ABC" yields upper bound 3 with the codes at 0 to 2 and 0 at index 3. ComparePCID relies
        ' on both sides being built this way, since it compares upper bounds.
        For Timu = 1 To Len(expression)
            Counter = Counter + 1
            ReDim Preserve Byar(Counter)
            Byar(Counter - 1) = Asc(Mid(expression, Timu, 1))
        Next

        GetByteArray = Byar
        Exit Function

Errorhandler:
        ErrorReporting()
        Resume Next
    End Function

    Private Function GenerateUniqueComputerID() As String
        On Error GoTo Errorhandler


        ' The two WMI values are joined with "-"; if both come back empty the result is just "-".
        Dim CPUID As String = Identifier("Win32_Processor", "ProcessorId")

        GenerateUniqueComputerID = CPUID & "-" & Identifier("Win32_DiskDrive", "Signature")
        Exit Function

Errorhandler:
        ErrorReporting()
        Resume Next
    End Function

    Private Function Identifier(ByVal wmiClass As String, _
    ByVal wmiProperty As String) As String

        ' Uses WMI to get a unique key for the computer for use with license code

        Dim result As String = ""
        ' Walks every instance of the WMI class and returns the property of the first instance
        ' where it is not Nothing; returns "" when no instance has it.
        Dim mc As New System.Management.ManagementClass(wmiClass)
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        For Each mo As ManagementObject In moc
            If result = "" Then
                Try
                    If Not (mo(wmiProperty) = Nothing) Then
                        result = mo(wmiProperty).ToString()
                        Exit For
                    End If
                Catch ex As Exception
                    ' An error on one instance is reported and the loop moves to the next
                    ' instance.
                    ErrorReporting()
                End Try
            End If
        Next
        Return result

    End Function
    Private Sub LoadLicence()
        ' reads the licence file
        Dim Licencefile() As Byte
        Dim LicencePath As String = ""
        Dim i As Integer 'standard variable
        Dim ValidLicence As Boolean = False

        Try
            ' === path for licences

            LicencePath = Path.GetDirectoryName(Application.ExecutablePath) & "\Licence.lic"
            If File.Exists(LicencePath) Then
                ' ======== read the licence file ===============
                Licencefile = My.Computer.FileSystem.ReadAllBytes(LicencePath)


                Dim PCID() As Byte
                Dim PCID_SV() As Byte

                ' analysiere licencefile

                PCID_SV = GetByteArray("no Licence")
                GetAllDongleIDs() ' load all dongles und put in array Dongles
                ' Plant id: the byte at offset 2 gives the upper bound, the id bytes follow at
                ' every fourth position from offset 6.
                PCID = GetLicencePCID(2, 4, Licencefile) ' get the plant id
                ' A plant id equal to the bytes of "FreeLicense" passes without matching any
                ' machine; PCID_SV then keeps the bytes of "no Licence".
                If ComparePCID(GetByteArray("FreeLicense"), PCID) Then ' always an valid id
                    ValidLicence = True
                Else
                    ' PCID_SV holds the id last tried, so on success it is the matching dongle or
                    ' computer id, and the owner check below must match that same id.
                    For Each ID As String In Dongles 'check in all dongles
                        PCID_SV = GetByteArray(ID)
                        ValidLicence = ComparePCID(GetByteArray(ID), PCID)
                        If ValidLicence Then Exit For
                    Next
                End If
                If ValidLicence Then
                    ' The owner id sits at offset 12000 with stride 7 and must equal "FreeLicense"
                    ' or the id that matched the plant id.
                    PCID = GetLicencePCID(12000, 7, Licencefile) ' get the owner id
                    If ComparePCID(GetByteArray("FreeLicense"), PCID) Then ' always an valid id
                        ValidLicence = True
                    Else
                        ValidLicence = ComparePCID(PCID_SV, PCID)
                    End If
                End If
                If ValidLicence Then
                    ' check computer date
                    Dim LicDate, LastDate As Date
                    ' The expiry date is read as eight digit bytes at offset 4, stride 4.
                    ' DateSerial gives midnight, so a licence dated today is already earlier than
                    ' Now and fails.
                    LicDate = GetLicenceDate(4, 4, Licencefile)
                    If LicDate < Now Then ValidLicence = False ' go into demo mode
                    LastDate = GetLicenceDate(12005, 7, Licencefile)
                    ' The second copy at offset 12005, stride 7, must equal the first exactly and
                    ' must also not be past.
                    If (LastDate <> LicDate) Or (LastDate < Now) Then ValidLicence = False ' hackers
                End If

                ' ------------ deliver the licence keys ------------------

                If ValidLicence Then
                    ' Flags come from offset 1000, stride 11, enabled when the byte is at most
                    ' &H6E (110); the second copy at offset 13000, stride 17, is enabled at &H8C
                    ' (140) or above. A flag survives only where both copies agree, so the result
                    ' is their logical AND. Reading the second copy needs a file of at least 17251
                    ' bytes, since 13000 + 250 × 17 = 17250.
                    Licences = GetLicenceLicences(1000, 11, Licencefile, 251, True)
                    Dim Lic_test() As Boolean
                    Lic_test = GetLicenceLicences(13000, 17, Licencefile, 251, False)
                    For i = 0 To UBound(Licences)
                        If Licences(i) <> Lic_test(i) Then Licences(i) = False 'hacker check
                    Next
                    ValidLic = True
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Private Function GetLicenceLicences(ByVal Startval As Integer, ByVal aStep As Integer, ByRef licencefile() As Byte, ByVal nbLicences As Integer, ByVal Type As Boolean) As Boolean()
        ' type = true -> code not greater than 110
        Dim Licence(nbLicences) As Boolean
        Dim i, Value As Integer
        Try
            Value = Startval
            For i = 0 To nbLicences - 1
                Licence(i) = False
            Next
            ' ================= licences ==================
            For i = 0 To nbLicences - 1
                If Type Then
                    ' A short file raises an index error that is caught below; flags read before
                    ' the failure are kept, the rest stay False.
                    If licencefile(Value) <= &H6E Then
                        Licence(i) = True
                    Else
                        Licence(i) = False ' no access
                    End If
                Else
                    If licencefile(Value) >= &H8C Then
                        Licence(i) = True
                    Else
                        Licence(i) = False ' no access
                    End If
                End If
                Value = Value + aStep
            Next
        Catch ex As Exception
            ErrorReporting()
            MsgBox("Fehlerhafte Lizenzdatei!")
        End Try
        Return Licence
    End Function
    Private Function GetLicenceDate(ByVal StartVal As Integer, ByVal aStep As Integer, ByRef Licencefile() As Byte) As Date
        Dim myDate As Date
        ' This default, 100 days ago, is returned whenever parsing fails, which makes the caller's
        ' date check fail.
        myDate = Now.AddDays(-100)
        Dim d As String
        Dim i As Integer, j As Integer

        Try
            ' Licence lesen
            d = ""
            j = StartVal
            ' Collects eight characters: the first four are used as year, the next two as month,
            ' the last two as day.
            For i = 1 To 8
                d = d & Chr(Licencefile(j))
                j = j + aStep
            Next

            myDate = DateSerial(CInt(Mid(d, 1, 4)), CInt(Mid(d, 5, 2)), CInt(Mid(d, 7, 2)))

        Catch ex As Exception
            ErrorReporting()
            MsgBox("Fehlerhafte Lizenzdatei")
        End Try
        Return myDate
    End Function
    Private Function GetLicencePCID(ByVal StartVal As Integer, ByVal aStep As Integer, ByRef Licencefile() As Byte) As Byte()
        ' ==================== read PC ID =====================
        Dim PCID(0) As Byte
        Dim Value, i As Integer
        Try
            ' The byte at StartVal sets the upper bound, but the byte at index 2 sets how many
            ' bytes are copied, so both ids read by LoadLicence share that count.
            ReDim PCID(Licencefile(StartVal))
            Value = StartVal + aStep
            For i = 0 To Licencefile(2)
                PCID(i) = Licencefile(Value)
                Value = Value + aStep
            Next
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return PCID
    End Function
    Private Function ComparePCID(ByVal PCIDa() As Byte, ByVal PCIDb() As Byte)
        Dim PcidValidate As Boolean = False
        Dim i As Integer
        Try
            ' Arrays of different length fail at once; equal lengths are compared byte by byte and
            ' stop at the first difference. Any error counts as no match.
            If UBound(PCIDa) = UBound(PCIDb) Then
                PcidValidate = True
                For i = 0 To UBound(PCIDa)
                    If PCIDa(i) <> PCIDb(i) Then
                        PcidValidate = False
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ErrorReporting()
            PcidValidate = False
        End Try
        Return PcidValidate
    End Function
    ' =========== save the licence state =============
    Private Sub SaveSettings()
        ' save PC ID and validate in registry, obfuscate by storing randam positions
        Dim RegLic As Microsoft.Win32.RegistryKey
        Dim ValueData(100), myData() As Byte
        Dim i As Integer
        Try
            RegLic = My.Computer.Registry.CurrentUser.CreateSubKey(RegFolder & "\Settings")
            Dim myrandom As New Random
            ' Fills all 101 bytes with random values, then fixes only the marker bytes and the
            ' date positions.
            myrandom.NextBytes(ValueData)

            If ValidLic Then
                ' Index 3 is &H7A only when valid; a random &H7A is replaced with &H60 so
                ' LoadSetting cannot read a false valid state.
                ValueData(3) = &H7A
            Else
                If (ValueData(3) = &H7A) Then ValueData(3) = &H60
            End If
            If LockLicence Then
                ValueData(1) = &H4
            Else
                ' Values below 12 at index 1 are raised to &H38, so a value below 12 there appears
                ' only when locked.
                If ValueData(1) < 12 Then ValueData(1) = &H38
            End If

            ' The date as eight ASCII digits plus GetByteArray's trailing zero is written to the
            ' odd positions 9, 11, … 25.
            myData = GetByteArray(Now.Year.ToString & Format(Now.Month, "00") & Format(Now.Day, "00"))

            For i = 0 To UBound(myData)
                ValueData(9 + i * 2) = myData(i)
            Next
            RegLic.SetValue("Default", ValueData, RegistryValueKind.Binary)

            RegLic.Flush()
            RegLic.Close()
            RegLic.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Private Sub LoadSetting()
        Dim RegLic As Microsoft.Win32.RegistryKey
        Dim ValueData() As Byte, myData() As Byte
        Dim d As String
        Dim i As Integer
        Try
            RegLic = My.Computer.Registry.CurrentUser.OpenSubKey(RegFolder & "\Settings")
            ' Without the key, ValidLic and LastLicDate keep their current values, so the
            ' future-date test in GetLicences does not trigger.
            If RegLic Is Nothing Then
                'no license
                Exit Sub
            End If
            d = ""
            ValueData = RegLic.GetValue("Default")
            If ValueData Is Nothing Then
                ' something wrong delete everything
                LastLicDate = Now.AddDays(-100)
                ValidLic = False
                Exit Sub
            End If

            If ValueData(1) < 12 Then
            End If
            ' Only the exact marker written by SaveSettings counts as valid; any other byte means
            ' invalid.
            If ValueData(3) = &H7A Then
                ValidLic = True '
            Else
                ValidLic = False
            End If

            ' get last date
            myData = GetByteArray(Now.ToString)
            For i = 0 To UBound(myData)
                d = d & Chr(ValueData(9 + i * 2))
            Next
            LastLicDate = DateSerial(CInt(Mid(d, 1, 4)), CInt(Mid(d, 5, 2)), CInt(Mid(d, 7, 2)))

            RegLic.Close()
            RegLic.Dispose()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub

    '  licences answer =========== create of a licence answerline =============
    Sub CreateLicence()
        On Error GoTo Errorhandler
        ' create PC ID answer file
        Dim myrandom As New Random
        ' 1001 random bytes, indices 0 to 1000, hide the identifier.
        Dim value(1000) As Byte ' up to 252 licences
        Dim FilName As String = ""

        Dim Rv As System.Windows.Forms.DialogResult

        My.Forms.CAMView.FileSave.Filter = "Anforderung|*.get"
        My.Forms.CAMView.FileSave.FileName = "Lizenzanforderung"
        My.Forms.CAMView.FileSave.Title = "Systemdaten speichern unter:"
        Rv = My.Forms.CAMView.FileSave.ShowDialog()
        ' Both OK and Yes are accepted; any other result cancels without writing.
        If (Rv = System.Windows.Forms.DialogResult.OK) Or (Rv = System.Windows.Forms.DialogResult.Yes) Then
            FilName = My.Forms.CAMView.FileSave.FileName
        Else
            Exit Sub
        End If

        Dim pcid() As Byte = GetByteArray(GenerateUniqueComputerID())
        Randomize(CInt(Format(Now, "ms")))

        myrandom.NextBytes(value)

        ' Writes the id's upper bound at index 3 and its bytes at 12, 21, 30 and so on; with 1001
        ' bytes an id of at most 109 characters fits, a longer one raises the error message in
        ' SetLicencePCID.
        SetLicencePCID(3, 9, value, pcid)

        My.Computer.FileSystem.WriteAllBytes(FilName, value, False)
        Exit Sub

Errorhandler:
        ErrorReporting()
        Resume Next

    End Sub
    Private Sub SetLicencePCID(ByVal StartVal As Integer, ByVal aStep As Integer, ByRef Licencefile() As Byte, ByVal PCID() As Byte)
        ' write PC ID
        Dim Value, i As Integer
        Try
            ' Storing UBound rather than the count matches GetLicencePCID, which sizes its array
            ' with this byte as upper bound.
            Licencefile(StartVal) = UBound(PCID)
            Value = StartVal
            For i = 0 To UBound(PCID)
                Value = Value + aStep
                Licencefile(Value) = PCID(i)
            Next
        Catch ex As Exception
            ErrorReporting()
            MsgBox("Fehler bei der Anforderungsgenerierung")
        End Try
    End Sub
    '********* dongle fanctions *******************
    Private Sub GetAllDongleIDs()
        ' This function searches all serial numbers of usb sticks and stores them in the array Dongles()
        ' the computer id is always added as the last entry

        Dim i As Integer = -1
        Dim q As String = ""
        Dim Query As ManagementObjectSearcher

        Dim res As ManagementObject, id As String

        Try
            ' Only USB-connected disk drives are queried; a ManagementException ends the scan but
            ' keeps the ids already found.
            Query = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive WHERE InterfaceType='USB'")
            For Each res In Query.Get()
                id = Trim(GetSerialNumber(res))
                ' Drives without a usable serial are skipped, so indices stay contiguous.
                If (id <> "") Then
                    i = i + 1
                    ReDim Preserve Dongles(i)
                    Dongles(i) = id
                End If
            Next
        Catch ex As ManagementException
        End Try

        Try
            ' The computer id is appended after the USB ids, making it the last entry even when no
            ' drive was found.
            i = i + 1
            ReDim Preserve Dongles(i)
            Dongles(i) = GenerateUniqueComputerID()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Gets the serial number for a Dongle
    ''' </summary>
    Private Function GetSerialNumber(ByRef Stick As ManagementObject) As String

        Dim parts() As String
        Dim result As String = ""
        Try
            Dim pnpId As String = Stick("PnPDeviceID").ToString()
            ' The PnP id is split on both "\" and "&" and the second-to-last piece is taken:
            ' "USBSTOR\DISK&VEN_X&PROD_Y\ABC123&0" yields "ABC123". Fewer than three pieces, or
            ' any error, gives "".
            parts = pnpId.Split("\&".ToCharArray())

            If parts.Length >= 3 Then
                result = parts(parts.Length - 2)
            End If
        Catch ex As Exception
        End Try

        Return result

    End Function

End Module
