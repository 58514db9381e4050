''' <summary>
''' Checks a shared table of published versions (firmwareVersions) against what is installed, then
''' downloads and installs newer versions of the regions list, the desktop program and
''' connected-device firmware. FindVersion must run first because it sets versionPtr, and every
''' later step reads firmwareVersions(versionPtr). A typical path runs from FindVersion to a version
''' test (NewVersion or NewSS9000XVersion), then a confirmation dialog, then GetFtpFile to fetch
''' into a local cache folder, then a device loader or a zip extractor. Module-level flags such as
''' softwareVersion and the ss9000x* upgrade flags carry decisions from the version tests to the
''' install steps.
''' </summary>
Module Upgrade
    ''' <summary>
    ''' Index of the firmwareVersions entry chosen by the last FindVersion call; equals MAX_VERSIONS
    ''' when no entry matched.
    ''' </summary>
    Public versionPtr As Integer
    ''' <summary>
    ''' Only its emptiness is tested in this module: empty makes NewVersion compare against the
    ''' desktop program's own version, and any other value makes it compare against the device's
    ''' sw_version.
    ''' </summary>
    Public softwareVersion As String
    ''' <summary>
    ''' Shared by DownLoadFirmware's read loop: byteCount is the size of each read request and
    ''' bytesRead is what the last read returned.
    ''' </summary>
    Public bytesRead As Integer
    Public byteCount As Integer
    ''' <summary>
    ''' Returns True only when a newer regions list was fetched and written; otherwise the result
    ''' stays False.
    ''' </summary>
    Public Function CheckForRegionUpdates() As Boolean
        Dim region As CountryRegions
        Dim newRegions As New ArrayList
        FindVersion("Regions")
        ' The "Regions" entry's version is compared with RegionsDatabaseVersion, so nothing is
        ' fetched when the local list is already current.
        If firmwareVersions(versionPtr).version > RegionsDatabaseVersion Then
            ' GetCountryRegions fills newRegions; the file is rewritten only when that call
            ' reports success.
            If GetCountryRegions(newRegions) = True Then
                Try
                    If System.IO.Directory.Exists(System.Environment.GetFolderPath _
                    (Environment.SpecialFolder.CommonApplicationData) & "\daldevan") = False Then
                        System.IO.Directory.CreateDirectory(System.Environment.GetFolderPath _
                        (Environment.SpecialFolder.CommonApplicationData) & "\daldevan")
                    End If
                    ' The folder is created first because StreamWriter does not create missing
                    ' directories; regions.db is overwritten on each run.
                    Using sr As New System.IO.StreamWriter(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\regions.db")
                        ' The header row puts the new version in the second of four
                        ' comma-separated fields, so that the next run can compare against it.
                        sr.WriteLine("0," & firmwareVersions(versionPtr).version & ",,")
                        For Each region In newRegions
                            ' The fields are joined with commas and no quoting, giving four fields
                            ' per region in the same order as the header row.
                            sr.WriteLine(region.CountryCode & "," & region.CountryName & "," & region.RegionCode & "," & region.RegionName)
                        Next
                        sr.Close()
                    End Using
                    CheckForRegionUpdates = True
                Catch
                    ' Any failure from the folder check onward ends up here; the function then
                    ' returns False.
                    MessageBox.Show("The regions.db file could not be written" & vbNewLine & _
                    "to the common application data folder. " & vbNewLine & vbNewLine & _
                    "Check that you have write access to the " & vbNewLine & _
                    "All Users/Application folder.", _
                    "Error writing regions.db", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs in two phases chosen by ssCommand: "upgrade_unit" skips the program upgrade,
    ''' "upgrade_software" skips the device firmware phase, and any other value runs both.
    ''' </summary>
    Public Function CheckForUpdates(ByVal hwDetails As deviceDetail) As Boolean
        ' Clearing this first makes NewVersion compare the listed version against
        ' Application.ProductVersion instead of device data.
        softwareVersion = ""
        FindVersion(Application.ProductName)
        If ssCommand <> "upgrade_unit" Then
            ' hwDetails is passed but not read here, because softwareVersion is empty at this
            ' point.
            If NewVersion(firmwareVersions(versionPtr).version, hwDetails) Then
                If Update.ShowDialog = DialogResult.Yes Then
                    UpdateProgressBar(True, "Downloading software upgrade - please wait", 50)
                    If GetFtpFile(firmwareVersions(versionPtr).url, firmwareVersions(versionPtr).filename, firmwareVersions(versionPtr).subdir, firmwareVersions(versionPtr).username, firmwareVersions(versionPtr).password) Then
                        Dim fileName As String
                        fileName = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & firmwareVersions(versionPtr).subdir & "\" & firmwareVersions(versionPtr).filename
                        ' The installer runs through msiexec with a basic UI, and the function
                        ' exits at once, so the firmware phase is skipped whenever an installer
                        ' was launched.
                        Shell("msiexec.exe /i " & Chr(34) & fileName & Chr(34) & " /qb", AppWinStyle.MinimizedFocus)
                        Exit Function
                    Else
                        MessageBox.Show("File download failed.", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If
        If ssCommand <> "upgrade_software" Then
            ' Each case sets softwareVersion to a non-empty value before the version test, which
            ' switches NewVersion to reading the device's sw_version.
            Select Case ssUserDetails.model_id
                Case C1040
                    softwareVersion = C1040
                    ' This model is looked up by the fixed entry name "ssfirmware" rather than by
                    ' its hardware id.
                    FindVersion("ssfirmware")
                    InstallFirmware(selnevexDetails)
                Case C7000
                    softwareVersion = C7000
                    FindVersion(selnevexDetails.hw_id)
                    InstallFirmware(selnevexDetails)
                Case C9001, C9500
                    softwareVersion = C9001
                    ' The install runs only when an entry matching the hardware id exists.
                    If FindVersion(selnevexDetails.hw_id) = True Then
                        InstallSS9000XFirmware(selnevexDetails)
                    End If
                Case C5000
                    ' When Remote is set, three devices are checked one after another, each with
                    ' its own FindVersion lookup, so versionPtr is overwritten between them.
                    If Remote = True Then
                        softwareVersion = C5000
                        ' GetRemoteBinaryVersion runs before the first two lookups; no such call
                        ' is made before the third device.
                        GetRemoteBinaryVersion(BINARY_TYPE_SELNEVEX_FIRMWARE)
                        If FindVersion(selnevexDetails.hw_id) = True Then
                            InstallFirmware(selnevexDetails)
                        End If
                        softwareVersion = C8000
                        GetRemoteBinaryVersion(BINARY_TYPE_MC_FIRMWARE)
                        If FindVersion(BuggyDetails.hw_id) = True Then
                            InstallFirmware(BuggyDetails)
                        End If
                        softwareVersion = C6000
                        If FindVersion(RemoteDetails.hw_id) = True Then
                            InstallFirmware(RemoteDetails)
                        End If
                    Else
                        softwareVersion = C5000
                        GetRemoteBinaryVersion(BINARY_TYPE_SELNEVEX_FIRMWARE)
                        FindVersion(selnevexDetails.hw_id)
                        InstallFirmware(selnevexDetails)
                    End If
            End Select
        End If
    End Function

    ''' <summary>
    ''' The result reflects whichever install step assigned it last; with no upgrade and no demo
    ''' upgrade it stays False.
    ''' </summary>
    Public Function InstallSS9000XFirmware(ByVal hwDevice As deviceDetail) As Boolean
        Dim fn As Integer
        InstallSS9000XFirmware = False
        ' Besides returning the result, NewSS9000XVersion sets ss9000xFirmwareUpgrade and
        ' ss9000xApUpgrade, and the blocks below test those flags.
        If NewSS9000XVersion(firmwareVersions(versionPtr).version, firmwareVersions(versionPtr).ap_version, hwDevice) Then
            If Update.ShowDialog = DialogResult.Yes Then
                If ss9000xFirmwareUpgrade Then
                    UpdateProgressBar(True, "Downloading Golf AP upgrade - please wait", 30,, True)
                    ' The golf app archive is extracted into the ecaddie subfolder of the device
                    ' drive.
                    If InstallApp("ecaddie\", firmwareVersions(versionPtr).golf_filename) Then
                        InstallSS9000XFirmware = True
                    Else
                        ' The flag is cleared on failure so that the closing "Update complete"
                        ' message does not report this part.
                        ss9000xFirmwareUpgrade = False
                    End If
                End If
                If ss9000xApUpgrade Then
                    UpdateProgressBar(True, "Downloading AP upgrade - please wait", 30,, True)
                    If GetFtpFile(firmwareVersions(versionPtr).url, firmwareVersions(versionPtr).ap_filename, firmwareVersions(versionPtr).subdir, firmwareVersions(versionPtr).username, firmwareVersions(versionPtr).password) Then
                        ' The AP archive is fetched, then unpacked to the root of the device
                        ' drive.
                        If DownLoadSS9000XApFirmware(firmwareVersions(versionPtr).ap_filename, firmwareVersions(versionPtr).subdir, "") Then
                            InstallSS9000XFirmware = True
                        Else
                            InstallSS9000XFirmware = False
                        End If
                    Else
                        MessageBox.Show("File download failed.", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If
        fn = 0
        ss9000xDemoAppVersion = "0"
        ' ss9000xDemoAppVersion stays "0" when the device has no APP folder, so any listed demo
        ' version greater than "0" offers an install.
        If System.IO.Directory.Exists(eCaddieDriveId & "APP") Then
            If System.IO.File.Exists(eCaddieDriveId & "APP\version.ini") Then
                ' The version is the line that follows "[VERSION]", read from character 5 on, so
                ' "ver=3" gives "3".
                Dim myString As String() = System.IO.File.ReadAllLines(eCaddieDriveId & "APP\version.ini")
                For fn = 0 To myString.Length - 1
                    If InStr(myString(fn), "[VERSION]") > 0 Then
                        ss9000xDemoAppVersion = Mid(myString(fn + 1), 5)
                        Exit For
                    End If
                Next
            Else
                ' When APP exists but has no version.ini, one is created marking version 1, and
                ' that value is used for the comparison.
                System.IO.File.WriteAllText(eCaddieDriveId & "APP\version.ini", "[VERSION]" & vbNewLine & "ver=1")
                ss9000xDemoAppVersion = "1"
            End If
        End If
        ' The demo prompt is separate from the first one, so the user confirms each set of
        ' upgrades independently.
        If firmwareVersions(versionPtr).demo_ap_version > ss9000xDemoAppVersion Then
            ss9000xDemoApUpgrade = True
            If Update.ShowDialog = DialogResult.Yes Then
                UpdateProgressBar(True, "Downloading Golf Demo upgrade - please wait", 30,, True)
                If InstallApp("", firmwareVersions(versionPtr).demo_filename) Then
                    InstallSS9000XFirmware = True
                Else
                    InstallSS9000XFirmware = False
                    ss9000xDemoApUpgrade = False
                End If
            Else
                ss9000xDemoApUpgrade = False
            End If
        End If

        ' The AP message takes precedence because the device finishes that upgrade by itself after
        ' it is unplugged and switched on.
        If ss9000xApUpgrade Then
            MessageBox.Show("To complete the upgrade click OK then unplug your SS9000X from your" & vbNewLine & _
                   "computer and turn the unit on." & vbNewLine & vbNewLine & _
                    "Your SS9000X will automatically enter upgrade mode and update your " & vbNewLine & _
                    "SS9000X with the new AP software.", _
                    "SS9000X AP Upgrade", _
                     MessageBoxButtons.OK, _
                     MessageBoxIcon.Information)
        ElseIf ss9000xFirmwareUpgrade Or ss9000xDemoApUpgrade Then
            MessageBox.Show("Update complete. Click OK to continue.", _
                "SS9000X Update", _
                 MessageBoxButtons.OK, _
                 MessageBoxIcon.Information)
        End If
    End Function

    ''' <summary>
    ''' Uses the FTP details of the current versionPtr entry; when the download fails it shows an
    ''' error and the result stays False.
    ''' </summary>
    Public Function InstallApp(ByVal directory As String, ByVal fileName As String) As Boolean
        If GetFtpFile(firmwareVersions(versionPtr).url, fileName, firmwareVersions(versionPtr).subdir, firmwareVersions(versionPtr).username, firmwareVersions(versionPtr).password) Then
            If DownLoadSS9000XGolfApp(fileName, firmwareVersions(versionPtr).subdir, directory) Then
                Return True
            Else
                Return False
            End If
        Else
            MessageBox.Show("File download failed - InstallApp", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Returns False when no newer version exists, when the user declines, or when the download or
    ''' the load fails.
    ''' </summary>
    Public Function InstallFirmware(ByVal hwDevice As deviceDetail) As Boolean
        If NewVersion(firmwareVersions(versionPtr).version, hwDevice) Then
            If Update.ShowDialog = DialogResult.Yes Then
                UpdateProgressBar(True, "Downloading software upgrade - please wait", 5)
                If GetFtpFile(firmwareVersions(versionPtr).url, firmwareVersions(versionPtr).filename, firmwareVersions(versionPtr).subdir, firmwareVersions(versionPtr).username, firmwareVersions(versionPtr).password) Then
                    If DownLoadFirmware(firmwareVersions(versionPtr).filename, firmwareVersions(versionPtr).subdir, hwDevice) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    MessageBox.Show("File download failed.", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Performs a linear search of firmwareVersions by name; the first match wins and leaves
    ''' versionPtr pointing at it.
    ''' </summary>
    Public Function FindVersion(ByVal ProductName As String) As Boolean
        FindVersion = False
        versionPtr = 0
        ' When nothing matches, the loop leaves versionPtr at MAX_VERSIONS and the result stays
        ' False.
        While versionPtr < MAX_VERSIONS
            If ProductName = firmwareVersions(versionPtr).name Then
                FindVersion = True
                Exit While
            End If
            versionPtr = versionPtr + 1
        End While
    End Function

    ''' <summary>
    ''' Compares firmware as "&lt;first character&gt;&lt;decimal&gt;b&lt;build&gt;" and the AP
    ''' version as three dot-separated integers; either part being newer returns True, and each sets
    ''' its own module flag.
    ''' </summary>
    Public Function NewSS9000XVersion(ByVal firmwareVersion As String, ByVal apVersion As String, ByVal hwDevice As deviceDetail) As Boolean
        Dim LoopControl As Boolean
        Dim deviceFirmware() As String = Split(hwDevice.fm_version, "b")
        Dim updateFirmware() As String = Split(firmwareVersion, "b")
        Dim deviceApVersion() As String = Split(hwDevice.ap_version, ".")
        Dim updateApVersion() As String = Split(apVersion, ".")
        Dim newerApVersion As Boolean
        NewSS9000XVersion = False
        LoopControl = True
        newerApVersion = False
        ss9000xFirmwareUpgrade = False
        ' The first character of the part before "b" is dropped, so "x1.5b12" compares 1.5 as a
        ' Double, then build 12 as an Integer.
        deviceFirmware(0) = Mid(deviceFirmware(0), 2)
        updateFirmware(0) = Mid(updateFirmware(0), 2)
        ' The loop runs once; Exit While simply ends the comparison early. For example, 2.0
        ' against 1.9 is an upgrade without checking builds, while 1.5b12 against 1.5b10 is an
        ' upgrade on the build.
        While LoopControl
            If CDbl(updateFirmware(0)) < CDbl(deviceFirmware(0)) Then
                Exit While ' no update
            ElseIf CDbl(updateFirmware(0)) > CDbl(deviceFirmware(0)) Then
                newerApVersion = True
                ss9000xFirmwareUpgrade = True
                Exit While 'major upgrade
            End If
            If CInt(updateFirmware(1)) > CInt(deviceFirmware(1)) Then
                newerApVersion = True
                ss9000xFirmwareUpgrade = True
            End If
            LoopControl = False
        End While
        LoopControl = True
        ss9000xApUpgrade = False
        ' The AP parts are compared from left to right, and the first part that differs decides;
        ' for example, an update of 1.3.0 over 1.2.9 is an upgrade at the second part.
        While LoopControl
            If CInt(updateApVersion(0)) < CInt(deviceApVersion(0)) Then
                Exit While ' no update
            ElseIf CInt(updateApVersion(0)) > CInt(deviceApVersion(0)) Then
                newerApVersion = True
                ss9000xApUpgrade = True
                Exit While 'major upgrade
            End If
            If CInt(updateApVersion(1)) < CInt(deviceApVersion(1)) Then
                Exit While ' no update
            ElseIf CInt(updateApVersion(1)) > CInt(deviceApVersion(1)) Then
                newerApVersion = True
                ss9000xApUpgrade = True
                Exit While 'major upgrade
            End If
            If CInt(updateApVersion(2)) > CInt(deviceApVersion(2)) Then
                newerApVersion = True
                ss9000xApUpgrade = True
            End If
            LoopControl = False
        End While
        ' The firmware and AP results are returned together, so a True here does not say which of
        ' them is newer.
        Return newerApVersion


    End Function


    ''' <summary>
    ''' Compares at most three leading dot-separated parts; a higher current part at any level ends
    ''' the test with False.
    ''' </summary>
    Public Function NewVersion(ByVal firmwareVersion As String, ByVal hwDevice As deviceDetail) As Boolean
        Dim VersionIdx As Integer
        Dim firmwareIdx As Integer
        Dim LoopControl As Integer
        Dim curVersion As String
        NewVersion = False
        ' When empty, the desktop program's own version is used; otherwise a "major.minor" string
        ' is built from elements 3 and 1 of the device's sw_version.
        If softwareVersion = "" Then
            curVersion = Application.ProductVersion()
        Else
            curVersion = Val(hwDevice.sw_version(3)) & "." & Val(hwDevice.sw_version(1))
        End If
        For LoopControl = 1 To 2
            VersionIdx = InStr(curVersion, ".")
            firmwareIdx = InStr(firmwareVersion, ".")
            ' A string without a dot at this level ends the comparison as "not newer".
            If VersionIdx = 0 Or firmwareIdx = 0 Then
                NewVersion = False
                Exit For
            End If
            If Val(Mid(curVersion, 1, VersionIdx - 1)) > Val(Mid(firmwareVersion, 1, firmwareIdx - 1)) Then
                'app version is more than firmware
                Exit For
            ElseIf Val(Mid(curVersion, 1, VersionIdx - 1)) < Val(Mid(firmwareVersion, 1, firmwareIdx - 1)) Then
                'a new version exists
                NewVersion = True
                Exit For
            End If
            ' Both strings are cut past their first dot, so the next pass and the check below work
            ' on the remaining parts.
            curVersion = Mid(curVersion, VersionIdx + 1)
            firmwareVersion = Mid(firmwareVersion, firmwareIdx + 1)
            ' Only the next part counts here, so 2.10 is not read as 2.1.
            If Int(Val(curVersion)) < Int(Val(firmwareVersion)) Then
                NewVersion = True
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Downloads an FTP file in binary mode into the cache subfolder named by localsubdir and
    ''' returns False on any exception.
    ''' </summary>
    Public Function GetFtpFile(ByVal host As String, ByVal remotefile As String, ByVal localsubdir As String, ByVal username As String, ByVal password As String) As Boolean
        Dim Dbuffer(2047) As Byte ' Read the content into a buffer
        Dim length As Integer = 0
        Dim localFile As String
        Dim ind As Integer
        GetFtpFile = True
        Try
            ' The subfolder is created when missing, and the file keeps its remote name inside it.
            localFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & localsubdir
            If System.IO.Directory.Exists(localFile) Then
                localFile = localFile & "\" & remotefile
            Else
                System.IO.Directory.CreateDirectory(localFile)
                localFile = localFile & "\" & remotefile
            End If
            Dim ftpRequest As System.Net.FtpWebRequest = DirectCast(System.Net.WebRequest.Create(host & "/" & remotefile), System.Net.FtpWebRequest)
            ftpRequest.Credentials = New System.Net.NetworkCredential(username, password)
            ' A new connection is used for each file, and the system proxy is bypassed.
            ftpRequest.KeepAlive = False
            ftpRequest.UseBinary = True
            ftpRequest.Proxy = Nothing
            UpdateProgressBar(True, "", 0, , False)
            ftpRequest.Method = System.Net.WebRequestMethods.Ftp.DownloadFile
            Using ftpresponse As System.Net.FtpWebResponse = DirectCast(ftpRequest.GetResponse(), System.Net.FtpWebResponse)
                UpdateProgressBar(True, "", 0, , False)
                Using ftpStream As System.IO.Stream = ftpresponse.GetResponseStream
                    Using writeStream As New System.IO.FileStream(localFile, System.IO.FileMode.Create)
                        ' Reads in 2048-byte chunks until Read returns 0; each chunk is written
                        ' before the loop tests for the end.
                        Do
                            length = ftpStream.Read(Dbuffer, 0, Dbuffer.Length)
                            writeStream.Write(Dbuffer, 0, length)
                            ind += 1
                            ' The progress bar is ticked once every 101 chunks, which is about
                            ' 206,848 bytes.
                            If ind > 100 Then
                                ind = 0
                                UpdateProgressBar(True, "", 0, , False)
                            End If
                        Loop While length <> 0
                        ftpStream.Close()
                        writeStream.Flush()
                        writeStream.Close()
                    End Using
                    ftpStream.Close()
                End Using
                ftpresponse.Close()
            End Using
            ' This call is the only one in the method that passes True in the fourth argument, and
            ' it runs after the file has been fully written.
            UpdateProgressBar(True, "", 0, True, False)
        Catch ex As Exception
            GetFtpFile = False
        End Try
    End Function
    ''' <summary>
    ''' The remotefile argument is used directly when it already names an existing file; otherwise
    ''' the same cache path that GetFtpFile writes to is used.
    ''' </summary>
    Public Function DownLoadSS9000XApFirmware(ByVal remotefile As String, ByVal localsubdir As String, ByVal directory As String) As Boolean
        Dim localFile As String
        Try
            If System.IO.File.Exists(remotefile) Then
                localFile = remotefile
            Else
                localFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & localsubdir & "\" & remotefile
            End If
            UpdateProgressBar(True, "Downloading update to SS9000X - please wait", 230, , True)
            ' Every archive entry is extracted to the root of the device drive, and existing files
            ' are overwritten.
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(localFile)
                Dim e As Ionic.Zip.ZipEntry
                For Each e In zip
                    e.Extract(eCaddieDriveId, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    ' here, we extract every entry
                    UpdateProgressBar(True, "", 0, , False)
                Next
            End Using
            ' The old root update.xml is deleted first because File.Move throws when the
            ' destination already exists.
            If System.IO.File.Exists(eCaddieDriveId & "update.xml") Then
                System.IO.File.Delete(eCaddieDriveId & "update.xml")
            End If
            System.IO.File.Move(eCaddieDriveId & "update\update.xml", eCaddieDriveId & "update.xml")
            DownLoadSS9000XApFirmware = True
        Catch ex As Exception
            MessageBox.Show("Fatal error in DownLoadSS9000XApFirmware." & vbNewLine & "Error Message: " & ex.Message, "Fatal Error Detected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works like DownLoadSS9000XApFirmware, but extracts into the given subfolder of the device
    ''' drive and does not move update.xml.
    ''' </summary>
    Public Function DownLoadSS9000XGolfApp(ByVal remotefile As String, ByVal localsubdir As String, ByVal directory As String) As Boolean
        Dim localFile As String
        Try
            If System.IO.File.Exists(remotefile) Then
                localFile = remotefile
            Else
                localFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & localsubdir & "\" & remotefile
            End If

            UpdateProgressBar(True, "Downloading update to SS9000X - please wait", 12, , True)
            Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(localFile)
                Dim e As Ionic.Zip.ZipEntry
                For Each e In zip
                    e.Extract(eCaddieDriveId & directory, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                    ' here, we extract every entry
                    UpdateProgressBar(True, "", 0, , False)
                    ' The maximum doubles whenever the bar fills, so an archive with more entries
                    ' than expected keeps the bar moving; DoEvents lets the bar repaint during
                    ' extraction.
                    If CommsProgressBar.ProgressBar.Maximum = CommsProgressBar.ProgressBar.Value Then
                        CommsProgressBar.ProgressBar.Maximum = CommsProgressBar.ProgressBar.Maximum * 2
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next
            End Using
            DownLoadSS9000XGolfApp = True
        Catch ex As Exception
            MessageBox.Show("Fatal error in DownLoadSS9000XGolfApp." & vbNewLine & "Error Message: " & ex.Message, "Fatal Error Detected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the whole firmware file into memory, then sends it through one of two device loaders
    ''' chosen by hardware id.
    ''' </summary>
    Public Function DownLoadFirmware(ByVal remotefile As String, ByVal localsubdir As String, ByVal hwDevice As deviceDetail) As Boolean
        Dim localFile As String
        Dim firmware_size As Long
        Dim firmwareLoadPos As Integer
        ' The array is resized below once the file length is known.
        Dim selnevexFirmware(0) As Byte
        Try
            If System.IO.File.Exists(remotefile) Then
                localFile = remotefile
            Else
                localFile = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & localsubdir & "\" & remotefile
            End If
            byteCount = 2047
            firmwareLoadPos = 0
            firmware_size = FileLen(localFile)
            ' The buffer holds the file length plus 2048 bytes, so the final 2047-byte read
            ' request always fits even when the file is an exact multiple of the request size.
            ReDim selnevexFirmware(CInt(firmware_size) + byteCount)
            bytesRead = byteCount
            Using fileStream As New System.IO.FileStream(localFile, IO.FileMode.Open)
                ' The loop ends on the first short read. For example, a 5000-byte file reads 2047,
                ' 2047 and then 906, ending with firmwareLoadPos at 5000, which is the byte count
                ' passed on.
                Do While (bytesRead = byteCount)
                    bytesRead = fileStream.Read(selnevexFirmware, firmwareLoadPos, byteCount)
                    firmwareLoadPos = firmwareLoadPos + bytesRead
                Loop
                fileStream.Close()
            End Using
            ' These two hardware ids use DownloadSelnevexFirmware, and every other device uses
            ' DownloadBinaryImage with its own image type and upgrade command.
            If hwDevice.hw_id = H0401 Or hwDevice.hw_id = H0700 Then
                If DownloadSelnevexFirmware(selnevexFirmware, firmwareLoadPos) = True Then
                    Return True
                Else
                    Return False
                End If
            End If
            If DownloadBinaryImage(selnevexFirmware, firmwareLoadPos, hwDevice.binary_image_type, hwDevice.upgrade_command) = True Then
                Return True
            Else
                Return False
            End If
        Catch
            ' Every exception lands here, including failures raised by the loaders, but the
            ' message always says the file was not found.
            MessageBox.Show("Fatal error in DownloadFirmware. File not found.", "Fatal Error Detected.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

End Module
