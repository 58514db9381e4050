' Finds the attached device, first as a serial COM port whose hardware ID holds one of six
' vendor/product substrings, then as a removable USB drive whose product is GM-130 or GM-132.
' FindSSDevice walks the SetupAPI "Ports" class and opens the first matching port into the shared
' myRS232Handle. It then sets the port parameters and the Remote and Micro flags from that port's
' ID. SSDeviceAttached repeats the scan only to report presence, and closes the shared handle when
' no port matches. Both fall back to FindSS9000X, which sets SS9000X, SS9000, SS9500 and the drive
' and serial fields. Both pass exceptions to HandleException.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module UsbServer

    ''' <summary>
    ''' Passed to HandleException so the message box names this module.
    ''' </summary>
    Const moduleName As String = "UsbServer"

    'get ss serial number - drive id
    Function FindSSDevice() As Boolean

        ' Returns True when a matching port was opened or a GM drive was found. After an exception
        ' it returns False, because the result is never assigned on that path.
        Dim Found As Boolean
        Dim DeviceInfoSet As IntPtr
        Dim ClassGuid() As Guid
        Dim GuidCount As Integer = 0
        Dim SectionSize As Integer
        Dim PropValueBuffer() As Byte
        Dim X As Integer
        Dim DeviceIndex As Integer
        Dim Start As Integer
        Dim ClassName As New System.Text.StringBuilder("Ports")
        Dim Port As Integer
        Dim Path As String
        Dim DeviceBuffer As APIDeclarations.SP_DEVINFO_DATA
        Dim DeviceInfo As Boolean
        Dim sec As FileIODeclarations.SECURITY_ATTRIBUTES
        Dim silabs, rdm, rdmDef, rdm2, mobile, microVid As String
        Dim moreDevices As Boolean

        ' Each substring is searched for in the whole hardware-ID list of a port, so a match on
        ' any entry in the list counts.
        silabs = "vid_10c4&pid_8124"
        rdmDef = "vid_1e6c&pid_0010"
        rdm = "vid_1e6c&pid_0011"
        rdm2 = "vid_1e6c&pid_0030"
        mobile = "vid_1e6c&pid_0020"
        microVid = "vid_067b&pid_2303"
        Port = 0
        Path = ""

        Try
            ' Any handle from an earlier scan is closed first, so scanning again never leaves it
            ' open, and the handle stays 0 when nothing is found.
            If Not myRS232Handle = 0 Then
                Call FileIODeclarations.CloseHandle(myRS232Handle)
                myRS232Handle = 0
                Application.DoEvents()
            End If

            'find the port number that has vender id of 1267(microGolf ss), XAP (new), Remote logger, old sigma, or prolific 2303(FTDI)
            DeviceInfo = APIDeclarations.SetupDiClassGuidsFromName(ClassName, Nothing, 0, GuidCount)
            ' The first call passes no buffer and only reports in GuidCount how many GUIDs "Ports"
            ' maps to. The array is sized to that count for the second call to fill, and only the
            ' first GUID is used.
            ReDim ClassGuid(GuidCount - 1)
            If APIDeclarations.SetupDiClassGuidsFromName(ClassName, ClassGuid(0), GuidCount, GuidCount) Then
                ' DIGCF_PRESENT limits the set to ports that are connected now.
                DeviceInfoSet = APIDeclarations.SetupDiGetClassDevs(ClassGuid(0), Nothing, 0, APIDeclarations.DIGCF_PRESENT)
                moreDevices = True
                DeviceIndex = 0
                Dim hardwareIds As String
                ' moreDevices stays True until SetupDiEnumDeviceInfo returns False, which happens
                ' once DeviceIndex passes the last present port.
                While moreDevices
                    ' cbSize must hold the structure size before each enumeration call.
                    DeviceBuffer.cbSize = Marshal.SizeOf(DeviceBuffer)
                    moreDevices = APIDeclarations.SetupDiEnumDeviceInfo(DeviceInfoSet, DeviceIndex, DeviceBuffer)
                    Application.DoEvents()
                    If moreDevices Then
                        ' This uses the same two-call pattern: the first call returns the needed
                        ' byte count in SectionSize and the second fills the buffer. The
                        ' hardware-ID property holds several null-separated strings, and GetString
                        ' keeps the nulls, so InStr searches across all of them.
                        DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_HARDWAREID, 0&, Nothing, 0&, SectionSize)
                        ReDim PropValueBuffer(0 To SectionSize)
                        DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_HARDWAREID, 0&, PropValueBuffer, SectionSize, SectionSize)
                        hardwareIds = LCase(System.Text.Encoding.ASCII.GetString(PropValueBuffer, 0, SectionSize))

                        ' CompareMethod.Text makes each test ignore case, and any one of the six
                        ' substrings is enough to match.
                        If InStr(hardwareIds, silabs, CompareMethod.Text) > 0 Or InStr(hardwareIds, rdmDef, CompareMethod.Text) > 0 Or InStr(hardwareIds, rdm, CompareMethod.Text) > 0 Or InStr(hardwareIds, rdm2, CompareMethod.Text) > 0 Or _
                          InStr(hardwareIds, mobile, CompareMethod.Text) > 0 Or InStr(hardwareIds, microVid, CompareMethod.Text) > 0 Then

                            'Now after finding out the correct driver loader, we can get the information of the COM_Port.

                            DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_FRIENDLYNAME, 0&, Nothing, 0&, SectionSize)
                            ReDim PropValueBuffer(0 To SectionSize - 1)
                            DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_FRIENDLYNAME, 0&, PropValueBuffer, SectionSize, SectionSize)

                            Start = 0
                            Path = ""
                            ' Friendly-name bytes are copied up to the first zero byte. The first
                            ' byte is taken before any test.
                            Do
                                Path = Path & Chr(PropValueBuffer(Start))
                                Start = Start + 1
                            Loop Until PropValueBuffer(Start) = 0

                            ' Worked example: the name "USB Serial Port (COM12)" gives "COM12)"
                            ' from Mid. Dropping the last character leaves "COM12", so Port is 12,
                            ' and because 12 > 9 the path becomes "\\.\COM12". COM1 to COM9 are
                            ' opened by their plain names.
                            X = InStr(Path, "COM", CompareMethod.Binary)
                            ' A matching device whose name holds no "COM" is passed over, and the
                            ' scan goes on with the next index.
                            If X > 0 Then
                                Path = Mid(Path, X)
                                Path = Mid(Path, 1, Len(Path) - 1)
                                Port = CInt(Mid(Path, 4))
                                If Port > 9 Then Path = "\\.\" & Path
                                'open
                                myRS232Handle = FileIODeclarations.CreateFile(Path, FileIODeclarations.GENERIC_READ Or FileIODeclarations.GENERIC_WRITE, 0&, sec, FileIODeclarations.OPEN_EXISTING, 0&, 0&)
                                ' A port that another program holds cannot be opened: the unit is
                                ' not found.
                                If myRS232Handle = FileIODeclarations.INVALID_HANDLE_VALUE Then
                                    myRS232Handle = 0
                                    Exit While
                                End If
                                ' Only the rdmDef ID gets v4. Every other matching ID, rdm and
                                ' rdm2 included, gets v3.
                                If InStr(hardwareIds, rdmDef, CompareMethod.Text) > 0 Then
                                    SetPortParameters(v4)
                                Else
                                    SetPortParameters(v3)
                                End If
                                ' Remote and Micro are overwritten on each successful open, so
                                ' they describe the port opened last.
                                If InStr(hardwareIds, rdm2, CompareMethod.Text) > 0 Then
                                    Remote = True
                                Else
                                    Remote = False
                                End If
                                If InStr(hardwareIds, microVid, CompareMethod.Text) > 0 Then
                                    Micro = True
                                Else
                                    Micro = False
                                End If
                                ' The loop ends at the first port that opens, so with two devices
                                ' the lower enumeration index wins.
                                Found = True
                                Exit While
                            End If
                        End If
                    End If
                    ' The index also advances after a port that did not match.
                    DeviceIndex = DeviceIndex + 1
                End While
            End If
            'look for smartSwing
            If Not Found Then
                ' The drive scan also runs when a matching port failed to open, since that path
                ' leaves the loop with Found still False.
                If FindSS9000X() = True Then
                    SS9000X = True
                    Found = True
                Else
                    SS9000X = False
                End If
            End If

            FindSSDevice = Found


        Catch ex As Exception
            HandleException(moduleName, ex)
        Finally
            ' The device list is released whether or not a port matched, and after an exception.
            Call APIDeclarations.SetupDiDestroyDeviceInfoList(DeviceInfoSet)
        End Try
    End Function

    Function SSDeviceAttached() As Boolean

        ' Runs the same enumeration as FindSSDevice but opens nothing and leaves Remote, Micro and
        ' the port parameters untouched. While a matching port is present, a handle already held
        ' stays open.
        Dim PropValueBuffer() As Byte
        Dim DeviceInfoSet As IntPtr
        Dim ClassGuid() As Guid
        Dim GuidCount As Integer = 0
        Dim SectionSize As Integer
        Dim X As Integer
        Dim ClassName As New System.Text.StringBuilder("Ports")
        Dim DeviceBuffer As APIDeclarations.SP_DEVINFO_DATA
        Dim DeviceInfo, Found As Boolean
        Dim PortFound As Boolean
        Dim silabs, rdmDef, rdm, rdm2, mobile, microVid As String
        silabs = "vid_10c4&pid_8124"
        rdmDef = "vid_1e6c&pid_0010"
        rdm = "vid_1e6c&pid_0011"
        rdm2 = "vid_1e6c&pid_0030"
        mobile = "vid_1e6c&pid_0020"
        microVid = "vid_067b&pid_2303"
        Dim hardwareIds As String
        Try
            'find the port number that has vender id of 1267(microGolf ss), XAP (new), Remote logger, or old sigma
            DeviceInfo = APIDeclarations.SetupDiClassGuidsFromName(ClassName, Nothing, 0, GuidCount)
            ReDim ClassGuid(GuidCount - 1)
            If APIDeclarations.SetupDiClassGuidsFromName(ClassName, ClassGuid(0), GuidCount, GuidCount) Then
                DeviceInfoSet = APIDeclarations.SetupDiGetClassDevs(ClassGuid(0), Nothing, 0, APIDeclarations.DIGCF_PRESENT)
                Found = True
                X = 0
                While Found
                    DeviceBuffer.cbSize = Marshal.SizeOf(DeviceBuffer)
                    ' Found here only means the enumeration still has entries; PortFound records
                    ' whether a device matched.
                    Found = APIDeclarations.SetupDiEnumDeviceInfo(DeviceInfoSet, X, DeviceBuffer)
                    If Found Then
                        DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_HARDWAREID, 0&, Nothing, 0&, SectionSize)
                        ReDim PropValueBuffer(0 To SectionSize)
                        DeviceInfo = APIDeclarations.SetupDiGetDeviceRegistryProperty(DeviceInfoSet, DeviceBuffer, APIDeclarations.SPDRP_HARDWAREID, 0&, PropValueBuffer, SectionSize, SectionSize)
                        hardwareIds = LCase(System.Text.Encoding.ASCII.GetString(PropValueBuffer, 0, SectionSize))

                        If InStr(hardwareIds, silabs, CompareMethod.Text) > 0 Or _
                            InStr(hardwareIds, rdmDef, CompareMethod.Text) > 0 Or _
                            InStr(hardwareIds, rdm, CompareMethod.Text) > 0 Or _
                            InStr(hardwareIds, rdm2, CompareMethod.Text) > 0 Or _
                            InStr(hardwareIds, mobile, CompareMethod.Text) > 0 Or _
                            InStr(hardwareIds, microVid, CompareMethod.Text) > 0 Then
                            PortFound = True
                            Exit While
                        Else
                            PortFound = False
                        End If
                    End If
                    X = X + 1
                End While
            End If
            'closePort
            If Not PortFound Then
                ' The shared handle is closed only when no port matches, so a later FindSSDevice
                ' starts with it at 0.
                If Not myRS232Handle = 0 Then Call FileIODeclarations.CloseHandle(myRS232Handle) : myRS232Handle = 0
            End If
            Call APIDeclarations.SetupDiDestroyDeviceInfoList(DeviceInfoSet)
            ' When no port matches, SSDeviceAttached falls back to the drive scan in the same way
            ' as FindSSDevice, and SS9000X records its result.
            If Not PortFound Then
                If FindSS9000X() = True Then
                    SS9000X = True
                    PortFound = True
                Else
                    SS9000X = False
                End If
            End If
            SSDeviceAttached = PortFound
        Catch ex As Exception
            HandleException(moduleName, ex)
        End Try
    End Function

    Function FindSS9000X() As Boolean

        ' Only removable drives that report ready are queried through USBLib.USB.FindDriveLetter,
        ' which keeps drives without media out of the check.
        Dim drives() As System.IO.DriveInfo = IO.DriveInfo.GetDrives
        Dim usbDrivesPresent As Boolean = False
        ' SS9000 and SS9500 are cleared so they reflect only this scan. SS9000xSerialNumber,
        ' SS9000xDriveId and eCaddieDriveId are not cleared and keep earlier values when no drive
        ' sets them.
        SS9000 = False
        SS9500 = False
        For Each drive As System.IO.DriveInfo In drives
            If drive.DriveType = IO.DriveType.Removable AndAlso drive.IsReady = True Then
                Dim myDrive As USBLib.USB.USBDevice = USBLib.USB.FindDriveLetter(drive.Name)
                ' Each matching drive overwrites the serial number and the drive ids, so the last
                ' one in GetDrives order wins, and both SS9000 and SS9500 can end True.
                If myDrive.Product = "GM-130" Or myDrive.Product = "GM-132" Then
                    SS9000xSerialNumber = myDrive.SerialNumber.ToUpper
                    ' drive.Name already ends with a backslash, so "E:\" gives "E:\daldevan".
                    If IO.Directory.Exists(drive.Name & "daldevan") Then SS9000xDriveId = drive.Name
                    If IO.Directory.Exists(drive.Name & "ecaddie") Then eCaddieDriveId = drive.Name
                    If myDrive.Product = "GM-130" Then
                        SS9000 = True
                        usbDrivesPresent = True
                    ElseIf myDrive.Product = "GM-132" Then
                        SS9500 = True
                        usbDrivesPresent = True
                    End If
                End If
            End If
        Next
        FindSS9000X = usbDrivesPresent

    End Function

    ''' <summary>
    ''' Shows a modal box with the exception message, the module name and the name of the throwing
    ''' method. TargetSite?.Name yields Nothing when TargetSite is Nothing, so that line is left
    ''' blank. The result is never assigned, so the function returns False.
    ''' </summary>
    Function HandleException(ByVal moduleName As String, ByVal e As Exception) As Boolean


        Dim strError As String

        Try

            strError = "Exception: " & e.Message & vbCrLf & _
                       "Module: " & moduleName & vbCrLf & _
                       "Method: " & e.TargetSite?.Name

            MessageBox.Show(strError, "Unexpected Exception", MessageBoxButtons.OK)


        Finally

            'return false or throw another exception if necessary, 
            'depending on your error handling strategy

        End Try

    End Function


End Module
