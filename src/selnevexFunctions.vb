''' <summary>
''' Exchanges request and reply packets with a unit through FileIO.SendReceivePacket to read and
''' write its details, course lists, courses, games, licences and firmware, keeping results in
''' shared structures such as ssUserDetails, ssCourseList and ssCourseData. Each request starts with
''' the count of bytes after its first two, low byte first, and ends with a FileIO.Crc16 value
''' stored high byte first. Replies are accepted by exact length, stripped of their CMD_LEN-byte
''' header and unpacked by offset constants, with course and list transfers moving in 280-byte
''' payload steps. Long transfers step UpdateProgressBar and stop on disconnection or cancellation.
''' A details reader such as GetSelnevexDetails must run first, since it allocates arrays that later
''' calls fill or read.
''' </summary>
Module selnevexFunctions

    ''' <summary>
    ''' Fills ssUserDetails and selnevexDetails from a 166-byte reply: 8 header bytes, 156 payload
    ''' bytes and 2 CRC bytes. It returns False on any other length, on an all-zero hardware version
    ''' or on an unrecognised hardware id.
    ''' </summary>
    Function GetSelnevexDetails() As Boolean

        Dim userDetailsCommand(9) As Byte
        Dim hwId As String
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim ptr As Integer

        ' ReDim with upper bound 512 gives 513 bytes, enough for the 166-byte reply; every reader
        ' in this module uses a buffer of this size.
        ReDim packetRead(512)
        ' The arrays are allocated before anything else because every later Array.Copy needs an
        ' existing target. That includes GetDeviceDetails and GetRemoteBinaryVersion, which write
        ' into selnevexDetails.
        ReDim ssUserDetails.info_version(1)
        ReDim ssUserDetails.sw_version(3)
        ReDim ssUserDetails.hw_version(3)
        ReDim ssUserDetails.reg_date(1)
        ReDim ssUserDetails.features(3)
        ReDim ssUserDetails.clubs(27)

        ReDim selnevexDetails.info_version(1)
        ReDim selnevexDetails.sw_version(3)
        ReDim selnevexDetails.hw_version(3)
        ReDim selnevexDetails.boot_loader_version(3)
        ReDim selnevexDetails.model_id(1)

        ' Ten bytes. Byte 0 is 8, the count of bytes after the two length bytes. Byte 3 is the
        ' value that differs between the requests in this module; here it is 1, the same value
        ' SetSelnevexUserDetails sends when it writes these details. The two trailing zeros are
        ' replaced by the CRC. This literal replaces the array declared above.
        userDetailsCommand = New Byte() {8, 0, 2, 1, 0, 1, 0, 1, 0, 0}
        ' The CRC starts at offset 2, so the two length bytes are excluded. It must be computed
        ' after every other byte is final, because any later change would invalidate it.
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        ' The CRC goes into the last two bytes high byte first: a CRC of &H1234 gives &H12 and
        ' then &H34.
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        ' The return value of SendReceivePacket is ignored; only bytesRead decides below whether
        ' the reply is used.
        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        ' The strings are cleared before the length check. On a failed read the caller therefore
        ' sees empty strings and freshly zeroed arrays, not values left over from an earlier unit.
        ssUserDetails.owners_address = ""
        ssUserDetails.owners_name = ""
        ssUserDetails.owners_telephone = ""
        ssUserDetails.serial_number = ""

        If bytesRead = 166 Then

            ' Shifting the buffer left by 8 drops the header. The offsets below are therefore
            ' payload offsets, and they match the ones SetSelnevexUserDetails writes.
            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
            Array.Copy(packetRead, INFO_VERSION, ssUserDetails.info_version, 0, szINFO_VERSION)
            Array.Copy(packetRead, SW_VERSION, ssUserDetails.sw_version, 0, szSW_VERSION)
            Array.Copy(packetRead, HW_VERSION, ssUserDetails.hw_version, 0, szHW_VERSION)
            Array.Copy(packetRead, REG_DATE, ssUserDetails.reg_date, 0, szREG_DATE)
            ssUserDetails.owners_name = BinaryToString(packetRead, OWNER_NAME, szOWNER_NAME)
            ssUserDetails.owners_address = BinaryToString(packetRead, OWNER_ADDRESS, szOWNER_ADDRESS)
            ssUserDetails.owners_telephone = BinaryToString(packetRead, OWNER_TELEPHONE, szOWNER_TELEPHONE)
            ' Payload bytes 10-17 become a 16-character upper-case hex serial.
            ' GetDecimalSerialNumber below reads the same eight bytes as one unsigned number.
            ssUserDetails.serial_number = GetSerialNumber(packetRead, 10, 8)
            Array.Copy(packetRead, SS_FEATURES, ssUserDetails.features, 0, szSS_FEATURES)
            Array.Copy(packetRead, SS_CLUBS, ssUserDetails.clubs, 0, szSS_CLUBS)
            ssUserDetails.decimal_serial_number = GetDecimalSerialNumber(packetRead, 10, 8)
            ' hwId is "H" followed by one character per hw_version byte, taken in the order 2, 3,
            ' 0, 1. Each byte has &H30 added, so 0-9 become the digits '0'-'9'. For hw_version {0,
            ' 1, 0, 4} the loop runs with ptr 3 and then 1 and yields "H0401". A byte above 9
            ' gives a non-digit character; 10, for example, gives ':'.
            hwId = "H"
            For ptr = 3 To 1 Step -2
                hwId = hwId + Chr(ssUserDetails.hw_version(ptr - 1) + &H30)
                hwId = hwId + Chr(ssUserDetails.hw_version(ptr) + &H30)
            Next

            ' The hardware id selects the model. When a case returns False here, ssUserDetails has
            ' already been filled, but none of the selnevexDetails fields below have been set.
            Select Case hwId

                Case H1010
                    ssUserDetails.model_id = C1010

                Case H1030
                    ssUserDetails.model_id = C1030

                Case H0401
                    ssUserDetails.model_id = C1040

                Case H0501, H0502
                    ssUserDetails.model_id = C5000

                Case H0700
                    ssUserDetails.model_id = C7000

                ' An all-zero hw_version yields "H0000", which fails without a message, unlike the
                ' unrecognised ids below.
                Case "H0000"
                    Return False

                Case Else
                    MessageBox.Show("There is a fatal error in the valvinor configuration " + vbCrLf + "for this " + DeviceName + " model." + vbCrLf + vbCrLf + "Make sure you using the latest version of valvinor.", "Fatal valvinor Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False

            End Select

            ' The buffer is still shifted, so these are the same payload offsets used for
            ' ssUserDetails.
            Array.Copy(packetRead, SW_VERSION, selnevexDetails.sw_version, 0, szSW_VERSION)
            Array.Copy(packetRead, HW_VERSION, selnevexDetails.hw_version, 0, szHW_VERSION)
            selnevexDetails.hw_id = hwId
            ' This is 0 here, unlike the SET_UPGRADE_TYPE_REMOTE and SET_UPGRADE_TYPE_MC values
            ' set by the remote and buggy readers.
            selnevexDetails.upgrade_command = 0
            ' Image type 2 matches the Case 2 branch of GetRemoteBinaryVersion, which writes into
            ' selnevexDetails.sw_version.
            selnevexDetails.binary_image_type = BINARY_TYPE_SELNEVEX_FIRMWARE

            ' The unit is asked for device records only when the second info_version byte is 2. A
            ' 26-byte GetDeviceDetails reply overwrites the info, software, hardware and
            ' boot-loader versions and the model id in selnevexDetails, including the versions
            ' copied just above. If the first model byte is 4, device 1 is queried and overwrites
            ' them again. The results of these calls are not checked.
            If ssUserDetails.info_version(1) = 2 Then
                selnevexFunctions.GetDeviceDetails(selnevexDetails, &H0)
                If selnevexDetails.model_id(0) = 4 Then
                    selnevexFunctions.GetDeviceDetails(selnevexDetails, &H1)
                End If

                ' A device model id of {2, 1} switches ssUserDetails.model_id to C7001. That sends
                ' GetCourseList, LoadCourse and GetFreeSlotNumber down their unit-side slot paths.
                If (selnevexDetails.model_id(0) = 2 And selnevexDetails.model_id(1) = 1) Then
                    ssUserDetails.model_id = C7001
                End If

            End If

            ' Returns True once the main reply has been parsed and the id matched, whatever the
            ' device queries returned.
            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Fills the same structures for an SS9000X unit from files rather than packets. Version
    ''' numbers come from version.dat, a firmware string from AConf.ini, and the decimal serial from
    ''' a SHA-1 digest of SS9000xSerialNumber. A missing file or a read or parse error shows a
    ''' message box and makes the result False.
    ''' </summary>
    Function GetSS9000XDetails() As Boolean

        Dim i As Integer
        Dim versionDetails() As String
        Dim fileData As String()
        Dim hash As Byte()

        ' The arrays are reallocated exactly as in GetSelnevexDetails, so code that indexes them
        ' afterwards works whichever reader ran.
        ReDim ssUserDetails.info_version(1)
        ReDim ssUserDetails.sw_version(3)
        ReDim ssUserDetails.hw_version(3)
        ReDim ssUserDetails.reg_date(1)
        ReDim ssUserDetails.features(3)
        ReDim ssUserDetails.clubs(27)

        ReDim selnevexDetails.info_version(1)
        ReDim selnevexDetails.sw_version(3)
        ReDim selnevexDetails.hw_version(3)
        ReDim selnevexDetails.boot_loader_version(3)
        ReDim selnevexDetails.model_id(1)

        Dim sha1Obj As System.Security.Cryptography.SHA1CryptoServiceProvider = New System.Security.Cryptography.SHA1CryptoServiceProvider()

        ' SHA-1 gives a 20-byte digest of the ASCII bytes of the serial string.
        hash = sha1Obj.ComputeHash(System.Text.Encoding.ASCII.GetBytes(SS9000xSerialNumber))

        ' Digest bytes 10-19 are folded into a number. GetDecimalSerialNumber keeps only the last
        ' eight bytes it is given, so the result depends on digest bytes 12-19.
        ssUserDetails.decimal_serial_number = GetDecimalSerialNumber(hash, 10, 10)

        Try
            ' SS9000xDriveId is joined to the relative path with no separator added, so it must
            ' already end where the folder name can follow.
            If System.IO.File.Exists(SS9000xDriveId + "daldevan\version\version.dat") Then
                fileData = System.IO.File.ReadAllLines(SS9000xDriveId + "daldevan\version\version.dat")
                ' The second line of the file is split on dots and read from the right. A line
                ' "VER 4.12.7" splits into "VER 4", "12" and "7", giving sw_version {7, 12, 4};
                ' the last value is the final character of the first part. A missing line, fewer
                ' than three parts or a non-numeric part throws and reaches the Catch below.
                versionDetails = Split(fileData(1), ".")
                ssUserDetails.sw_version(0) = CByte(versionDetails(2))
                ssUserDetails.sw_version(1) = CByte(versionDetails(1))
                ssUserDetails.sw_version(2) = CInt(Mid(versionDetails(0), versionDetails(0).Length, 1))

                ' Mid from position 5 drops the first four characters, so the example line gives
                ' "4.12.7".
                selnevexDetails.ap_version = Mid(fileData(1), 5)

                ' If neither SS9000 nor SS9500 is set, hw_id and ssUserDetails.model_id keep
                ' whatever they held before.
                If SS9000 Then
                    selnevexDetails.hw_id = "H0100"
                    ssUserDetails.model_id = C9001
                ElseIf SS9500 Then
                    selnevexDetails.hw_id = "H9500"
                    ssUserDetails.model_id = C9500
                End If

                ' The device model id is fixed at {7, 0} for these units.
                selnevexDetails.model_id(0) = 7
                selnevexDetails.model_id(1) = 0


                GetSS9000XDetails = True
            Else
                MessageBox.Show("Cannot read SS9000X version file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GetSS9000XDetails = False

            End If
        Catch
            MessageBox.Show("Cannot read SS9000X version file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GetSS9000XDetails = False

        End Try

        ' This block runs whatever the first one returned. It can only lower the result to False,
        ' never raise it back to True.
        Try
            If System.IO.File.Exists(eCaddieDriveId + "ecaddie\AConf.ini") Then
                fileData = System.IO.File.ReadAllLines(eCaddieDriveId + "ecaddie\AConf.ini")
                For i = 0 To fileData.Length - 1
                    ' The version is taken from the line after the first "[VERSION]" line,
                    ' starting at its fifth character. If that header is the last line, reading
                    ' the next one throws into the Catch. If there is no header, fm_version and
                    ' the result are left unchanged.
                    If InStr(fileData(i), "[VERSION]") > 0 Then
                        selnevexDetails.fm_version = Mid(fileData(i + 1), 5)
                        Exit For
                    End If
                Next
            Else
                MessageBox.Show("Cannot read Golf AP version file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GetSS9000XDetails = False
            End If
        Catch
            MessageBox.Show("Cannot read Golf AP version file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GetSS9000XDetails = False
        End Try

    End Function

    ''' <summary>
    ''' Reads the remote's details from a 30-byte reply into RemoteDetails and sets the shared
    ''' TorvaTroRemote flag from its model id. Unlike GetSelnevexDetails, it stores the hardware id
    ''' without checking it against known models.
    ''' </summary>
    Function GetRemoteDetails() As Boolean

        Dim userDetailsCommand(11) As Byte
        Dim hwId As String
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim ptr As Integer

        ReDim packetRead(512)
        ReDim RemoteDetails.info_version(1)
        ReDim RemoteDetails.sw_version(3)
        ReDim RemoteDetails.hw_version(3)
        ReDim RemoteDetails.boot_loader_version(3)
        ReDim RemoteDetails.model_id(1)

        ' Twelve bytes, with byte 0 equal to 10 and byte 3 equal to 11; the trailing two bytes
        ' receive the CRC.
        userDetailsCommand = New Byte() {10, 0, 2, 11, 0, 1, 0, 1, 0, 1, 0, 0}
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        ' Cleared before the length check, so a failed read leaves an empty serial alongside the
        ' zeroed arrays from the ReDims.
        RemoteDetails.serial_number = ""

        ' The 30 bytes are the 8-byte header, 20 payload bytes and the 2-byte CRC.
        If bytesRead = 30 Then

            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
            Array.Copy(packetRead, REMOTE_INFO_VERSION, RemoteDetails.info_version, 0, szREMOTE_INFO_VERSION)
            RemoteDetails.serial_number = GetSerialNumber(packetRead, REMOTE_SERIAL_NUMBER, szREMOTE_SERIAL_NUMBER)
            Array.Copy(packetRead, REMOTE_MODEL_ID, RemoteDetails.model_id, 0, szREMOTE_MODEL_ID)
            Array.Copy(packetRead, REMOTE_SW_VERSION, RemoteDetails.sw_version, 0, szREMOTE_SW_VERSION)
            Array.Copy(packetRead, REMOTE_HW_VERSION, RemoteDetails.hw_version, 0, szREMOTE_HW_VERSION)
            Array.Copy(packetRead, REMOTE_BOOTLOADER_VERSION, RemoteDetails.boot_loader_version, 0, szREMOTE_BOOTLOADER_VERSION)
            RemoteDetails.decimal_serial_number = GetDecimalSerialNumber(packetRead, REMOTE_SERIAL_NUMBER, szREMOTE_SERIAL_NUMBER)
            ' Same character scheme as in GetSelnevexDetails: the bytes are taken in the order 2,
            ' 3, 0, 1.
            hwId = "H"
            For ptr = 3 To 1 Step -2
                hwId = hwId + Chr(RemoteDetails.hw_version(ptr - 1) + &H30)
                hwId = hwId + Chr(RemoteDetails.hw_version(ptr) + &H30)
            Next

            RemoteDetails.hw_id = hwId
            RemoteDetails.upgrade_command = SET_UPGRADE_TYPE_REMOTE
            RemoteDetails.binary_image_type = BINARY_TYPE_REMOTE_FIRMWARE

            ' TorvaTroRemote is shared and is rewritten on every successful read, so it follows
            ' the last remote read. A failed read leaves it unchanged.
            If RemoteDetails.model_id(0) = 4 And RemoteDetails.model_id(1) = &H8C Then ' 4, 140
                TorvaTroRemote = True
            Else
                TorvaTroRemote = False
            End If

            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Asks for the record of device deviceID, placed in byte 10. On a 26-byte reply it copies that
    ''' device's versions and model id into the caller's structure. The structure is ByRef, and its
    ''' arrays must already exist because they are Array.Copy targets. On any other length the
    ''' structure is left untouched and the result is False.
    ''' </summary>
    Function GetDeviceDetails(ByRef device As SelnevexDeclarations.deviceDetail, deviceID As Byte) As Boolean

        Dim userDetailsCommand(12) As Byte
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16

        ReDim packetRead(512)
        userDetailsCommand = New Byte() {11, 0, 2, 5, 0, 1, 0, 1, 0, 1, 0, 0, 0}
        userDetailsCommand(10) = deviceID
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        If bytesRead = 26 Then
            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
            Array.Copy(packetRead, DEVICE_INFO_VERSION, device.info_version, 0, szDEVICE_INFO_VERSION)
            Array.Copy(packetRead, DEVICE_SW_VERSION, device.sw_version, 0, szDEVICE_SW_VERSION)
            Array.Copy(packetRead, DEVICE_HW_VERSION, device.hw_version, 0, szDEVICE_HW_VERSION)
            Array.Copy(packetRead, DEVICE_BL_VERSION, device.boot_loader_version, 0, szDEVICE_BL_VERSION)
            Array.Copy(packetRead, DEVICE_MODEL_ID, device.model_id, 0, szDEVICE_MODEL_ID)
            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Reads a four-byte PIN into RemoteDetails.remote_pin from a 16-byte reply. remote_pin is
    ''' reallocated first, so a failed read leaves it all zeros.
    ''' </summary>
    Function GetRemotePin() As Boolean

        Dim userDetailsCommand(11) As Byte
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16

        ReDim packetRead(512)

        ReDim RemoteDetails.remote_pin(3)

        userDetailsCommand = New Byte() {10, 0, 2, 21, 0, 1, 0, 1, 0, 1, 0, 0}

        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        If bytesRead = 16 Then
            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
            Array.Copy(packetRead, REMOTE_PIN_NUMBER, RemoteDetails.remote_pin, 0, szREMOTE_PIN_NUMBER)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads the licence count from a 13-byte reply without shifting the buffer, so raw index 10 is
    ''' payload offset 2 after the 8-byte header. lCount is written only on success.
    ''' </summary>
    Function GetLicenseCount(ByRef lCount As Integer) As Boolean

        Dim userDetailsCommand(11) As Byte
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16

        ReDim packetRead(512)

        userDetailsCommand = New Byte() {10, 0, 2, 28, 0, 1, 0, 1, 0, 1, 0, 0}

        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        If bytesRead = 13 Then
            lCount = packetRead(10)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Reads a version from a 22-byte reply, at payload offsets 4-7. Only types 2 and 4 are stored.
    ''' Any other type still returns True with nothing stored. The target arrays must already exist,
    ''' as allocated by GetSelnevexDetails or GetBuggyDetails.
    ''' </summary>
    Function GetRemoteBinaryVersion(ByVal BinaryType As Integer) As Boolean

        Dim userDetailsCommand(13) As Byte
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16

        ReDim packetRead(512)

        userDetailsCommand = New Byte() {12, 0, 2, 24, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0}

        ' Byte 0 is recomputed from the array length and comes out as the same 12 as the literal:
        ' 14 bytes minus the two length bytes.
        userDetailsCommand(0) = userDetailsCommand.Length - 2
        ' BinaryType goes into byte 11 and must fit in a byte, or the implicit conversion fails.
        userDetailsCommand(11) = BinaryType
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)

        ' The 22 bytes are the 8-byte header, 12 payload bytes and the 2-byte CRC.
        If bytesRead = 22 Then

            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)

            Select Case BinaryType

                Case BINARY_TYPE_SELNEVEX_FIRMWARE
                    Array.Copy(packetRead, SW_BINARY_VERSION, selnevexDetails.sw_version, 0, szSW_BINARY_VERSION)

                Case BINARY_TYPE_MC_FIRMWARE
                    Array.Copy(packetRead, SW_BINARY_VERSION, BuggyDetails.sw_version, 0, szSW_BINARY_VERSION)

            End Select

            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Reads the buggy unit's details into BuggyDetails from a 30-byte reply, using literal payload
    ''' offsets: info version 0-1, serial 2-5, model id 6-7, software 8-11, hardware 12-15 and boot
    ''' loader 16-19. It must run before GetRemoteBinaryVersion for the buggy firmware type, which
    ''' writes into BuggyDetails.sw_version.
    ''' </summary>
    Function GetBuggyDetails() As Boolean

        Dim userDetailsCommand(11) As Byte
        Dim hwId As String
        Dim packetRead() As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim ptr As Integer

        ReDim packetRead(512)
        ReDim BuggyDetails.info_version(1)
        ReDim BuggyDetails.sw_version(3)
        ReDim BuggyDetails.hw_version(3)
        ReDim BuggyDetails.boot_loader_version(3)
        ReDim BuggyDetails.model_id(1)

        userDetailsCommand = New Byte() {10, 0, 2, 16, 0, 1, 0, 1, 0, 1, 0, 0}
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, 12, packetRead, bytesRead)

        BuggyDetails.serial_number = ""

        If bytesRead = 30 Then

            Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
            Array.Copy(packetRead, 0, BuggyDetails.info_version, 0, 2)
            ' A four-byte serial gives eight hex characters. The decimal form below uses the same
            ' bytes.
            BuggyDetails.serial_number = GetSerialNumber(packetRead, 2, 4)
            Array.Copy(packetRead, 6, BuggyDetails.model_id, 0, 2)
            Array.Copy(packetRead, 8, BuggyDetails.sw_version, 0, 4)
            Array.Copy(packetRead, 12, BuggyDetails.hw_version, 0, 4)
            Array.Copy(packetRead, 16, BuggyDetails.boot_loader_version, 0, 4)
            BuggyDetails.decimal_serial_number = GetDecimalSerialNumber(packetRead, 2, 4)
            hwId = "H"
            For ptr = 3 To 1 Step -2
                hwId = hwId + Chr(BuggyDetails.hw_version(ptr - 1) + &H30)
                hwId = hwId + Chr(BuggyDetails.hw_version(ptr) + &H30)
            Next

            BuggyDetails.hw_id = hwId
            BuggyDetails.upgrade_command = SET_UPGRADE_TYPE_MC
            BuggyDetails.binary_image_type = BINARY_TYPE_MC_FIRMWARE
            Return True

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Reads the course in CourseSlot as eleven packets, stacks their payloads in mailboxData and
    ''' unpacks them into ssCourseData. Version is placed in the request and also decides whether
    ''' the stroke index is unpacked.
    ''' </summary>
    Public Function GetCourseData(ByVal CourseSlot As Int16, ByVal Version As Byte) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim SuccessFlag As Boolean
        Dim mailboxPtr As Integer
        Dim packetRead(), mailboxData() As Byte
        Dim packetIndex As Byte

        ' Inside the loop, byte 5 gets the packet number, byte 7 the packet count, byte 9 the
        ' version and bytes 10-11 the slot, high byte first. All of them are set before the CRC is
        ' computed.
        Dim courseDataCommand() As Byte = {12, 0, 3, 2, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0}

        ReDim packetRead(512)
        ' The 2910 bytes hold ten 280-byte payload steps plus a final 110-byte reply: 2800 + 110 =
        ' 2910 exactly. The eleventh reply therefore must not be a full 290 bytes.
        ReDim mailboxData(2909)

        ' Every ssCourseData array is reallocated and every string cleared, so nothing from a
        ' previous course survives a partial read.
        ReDim ssCourseData.info_version(1)
        ReDim ssCourseData.slot_position(1)
        ReDim ssCourseData.course_id(3)
        ReDim ssCourseData.mapped_version(1)
        ReDim ssCourseData.mapped_date(1)
        ssCourseData.name = ""
        ssCourseData.address = ""
        ssCourseData.telephone = ""
        ssCourseData.pro_name = ""
        ReDim ssCourseData.male_par(8)
        ReDim ssCourseData.female_par(8)
        ReDim ssCourseData.course_data(2687)
        ReDim ssCourseData.stroke_index(79)

        SuccessFlag = False
        mailboxPtr = 0

        Array.Clear(packetRead, 0, packetRead.Length)

        ' The bar gets a maximum of 20 (&H14) and is stepped once per packet.
        Call selnevexFunctions.UpdateProgressBar(True, "Retrieving course from " + DeviceName, &H14)

        For packetIndex = 1 To 11

            Call selnevexFunctions.UpdateProgressBar()
            System.Windows.Forms.Application.DoEvents()
            courseDataCommand(5) = packetIndex
            courseDataCommand(7) = &HB
            courseDataCommand(9) = Version
            courseDataCommand(10) = (CourseSlot >> 8) And &HFF
            courseDataCommand(11) = CourseSlot And &HFF
            crc = FileIO.Crc16(courseDataCommand, 2, (courseDataCommand.Length - 2))
            courseDataCommand(courseDataCommand.Length - 1) = crc And &HFF
            courseDataCommand(courseDataCommand.Length - 2) = (crc >> 8) And &HFF
            Call FileIO.SendReceivePacket(courseDataCommand, 14, packetRead, bytesRead)

            ' 290 is a full packet (8 + 280 + 2). 110 and 30 match the final packets
            ' SetSelnevexCourse produces for 2900- and 2820-byte courses, which carry 100 and 20
            ' data bytes. Copying bytesRead bytes from CMD_LEN also takes the CRC and a few
            ' following buffer bytes; the next packet's copy at the next 280-byte step overwrites
            ' them.
            If bytesRead = 290 Or bytesRead = 110 Or bytesRead = 30 Then
                Array.Copy(packetRead, CMD_LEN, mailboxData, mailboxPtr, bytesRead)
                ' SuccessFlag is overwritten on every pass, so the result reflects only the
                ' eleventh reply. An earlier bad reply just leaves its slot without payload.
                SuccessFlag = True
            Else
                SuccessFlag = False
            End If

            ' The pointer advances by 280 whether or not the packet was accepted, which keeps
            ' later packets at their fixed positions.
            mailboxPtr = mailboxPtr + 280
            System.Windows.Forms.Application.DoEvents()

            ' Checked after every packet. The cancel flag is cleared so the next operation starts
            ' fresh, and the bar is hidden.
            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                selnevexFunctions.UpdateProgressBar(False)
                ' The course was not read to its end.
                Return False
            End If

        Next

        ' These offsets are positions in the reassembled payload, because each packet's header was
        ' skipped when it was copied. They are the same offsets UpdateSelneVexCourse writes. They
        ' are unpacked even when SuccessFlag is False.
        Array.Copy(mailboxData, COURSE_INFO, ssCourseData.info_version, 0, szCOURSE_INFO)
        Array.Copy(mailboxData, COURSE_SLOT, ssCourseData.slot_position, 0, szCOURSE_SLOT)
        Array.Copy(mailboxData, COURSE_WEB_ID, ssCourseData.course_id, 0, szCOURSE_WEB_ID)
        Array.Copy(mailboxData, COURSE_MAPPED_VERSION, ssCourseData.mapped_version, 0, szCOURSE_MAPPED_VERSION)
        Array.Copy(mailboxData, COURSE_MAPPED_DATE, ssCourseData.mapped_date, 0, szCOURSE_MAPPED_DATE)
        ssCourseData.name = BinaryToString(mailboxData, COURSE_NAME, szCOURSE_NAME)
        ssCourseData.address = BinaryToString(mailboxData, COURSE_ADDRESS, szCOURSE_ADDRESS)
        ssCourseData.telephone = BinaryToString(mailboxData, COURSE_TELEPHONE, szCOURSE_TELEPHONE)
        ssCourseData.pro_name = BinaryToString(mailboxData, COURSE_PRO_NAME, szCOURSE_PRO_NAME)
        Array.Copy(mailboxData, COURSE_MALE_PAR, ssCourseData.male_par, 0, szCOURSE_MALE_PAR)
        Array.Copy(mailboxData, COURSE_FEMALE_PAR, ssCourseData.female_par, 0, szCOURSE_FEMALE_PAR)
        Array.Copy(mailboxData, COURSE_DATA, ssCourseData.course_data, 0, szCOURSE_DATA)

        ' Only a V2 read unpacks the stroke index; otherwise stroke_index keeps the zeros from its
        ' ReDim.
        If Version = COURSE_INFO_VERSION_V2 Then
            Array.Copy(mailboxData, STROKE_INDEX, ssCourseData.stroke_index, 0, szSTROKE_INDEX)
        End If

        ' Filling the bar and pausing half a second lets the message be seen before the form is
        ' hidden.
        Call selnevexFunctions.UpdateProgressBar(True, "Course retrieved", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return SuccessFlag

    End Function

    ''' <summary>
    ''' Loads the course list into ssCourseList. A C7001 unit reports its capacity and is read in
    ''' blocks of 40 through GetCourseListEnhanced; any other model uses GetShortCourseList. The
    ''' result is True if any block, or the short list, succeeded.
    ''' </summary>
    Function GetCourseList() As Boolean

        Dim x As Integer

        GetCourseList = False

        If ssUserDetails.model_id = C7001 Then

            ' GetMaxCourses returns 0 on a bad reply. In that case only entry 0 is allocated, the
            ' block loop below does not run, and the result stays False.
            MaxNumberOfCourses = GetMaxCourses()
            NumberOfCourses = MaxNumberOfCourses

            ' Entries 0 to MaxNumberOfCourses are prepared, one more than the capacity, so
            ' ssCourseList must already have at least that many elements. Only the member arrays
            ' are resized here.
            For x = 0 To MaxNumberOfCourses

                ReDim ssCourseList(x).course_slot(1)
                ReDim ssCourseList(x).web_id(3)
                ReDim ssCourseList(x).mapped_version(1)
                ReDim ssCourseList(x).mapped_date(1)
                ReDim ssCourseList(x).game_valid(1)
                ' course_name gets 31 elements but only 30 are copied in, so its last byte stays
                ' 0.
                ReDim ssCourseList(x).course_name(30)

            Next

            Call selnevexFunctions.UpdateProgressBar(True, "", 0)
            Call selnevexFunctions.UpdateProgressBar(True, "Retrieving course list from " + DeviceName, 30)

            ' Blocks start at slots 1, 41, 81 and so on. For a capacity of 100, x takes the values
            ' 0, 40 and 80 and requests slots 1, 41 and 81.
            For x = 0 To MaxNumberOfCourses - 1 Step 40

                Call selnevexFunctions.UpdateProgressBar()

                ' 15 is the request type placed in byte 13 of the list request. GetNextFreeSlot
                ' sends the same request with 1 there.
                If GetCourseListEnhanced(15, x + 1) = True Then
                    GetCourseList = True
                End If

            Next

            Call selnevexFunctions.UpdateProgressBar(True, "Course list retrieved complete", , True)

            Call selnevexFunctions.UpdateProgressBar(False)

        Else

            If GetShortCourseList() = True Then
                GetCourseList = True
            End If

        End If

        Return GetCourseList

    End Function

    ''' <summary>
    ''' Reads one block of up to 40 list entries, starting at slotNumber, in seven packets and
    ''' unpacks it into ssCourseList. Bytes 10-11 of the request carry the slot high byte first,
    ''' byte 13 the request type, byte 5 the packet number and byte 7 the packet count.
    ''' </summary>
    Function GetCourseListEnhanced(reqType As Byte, slotNumber As Int16) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim packetRead(), mailboxData() As Byte
        Dim pktIndx, maxLoop As Byte
        Dim mailboxPtr As Integer
        Dim ptr As Integer
        Dim ptr2 As Integer

        Dim coursesCommand() As Byte = {14, 0, 2, 30, 0, 1, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0}

        ReDim packetRead(512)
        ' 5001 bytes is more than seven packets need: six 280-byte steps plus a final copy of at
        ' most 290 bytes end at 1970.
        ReDim mailboxData(5000)

        maxLoop = 7
        mailboxPtr = 0

        Array.Clear(mailboxData, 0, mailboxData.Length)

        GetCourseListEnhanced = False
        coursesCommand(10) = (slotNumber >> 8) And &HFF
        coursesCommand(11) = slotNumber And &HFF
        coursesCommand(13) = reqType

        For pktIndx = 1 To maxLoop
            coursesCommand(5) = pktIndx
            coursesCommand(7) = maxLoop
            crc = FileIO.Crc16(coursesCommand, 2, (coursesCommand.Length - 2))
            coursesCommand(coursesCommand.Length - 1) = crc And &HFF
            coursesCommand(coursesCommand.Length - 2) = (crc >> 8) And &HFF

            Call FileIO.SendReceivePacket(coursesCommand, coursesCommand.Length, packetRead, bytesRead)

            ' 290 is a full packet; 152 and 12 are shorter ones. Each pass overwrites the result,
            ' so only the seventh reply decides it, although good payloads from earlier packets
            ' are still unpacked.
            If bytesRead = 290 Or bytesRead = 152 Or bytesRead = 12 Then
                Array.Copy(packetRead, CMD_LEN, mailboxData, mailboxPtr, bytesRead)
                GetCourseListEnhanced = True
            Else
                GetCourseListEnhanced = False
            End If

            mailboxPtr = mailboxPtr + 280
            System.Windows.Forms.Application.DoEvents()

            ' A cancel returns before unpacking, so ssCourseList keeps whatever it held before.
            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                GetCourseListEnhanced = False
                Return GetCourseListEnhanced
            End If

        Next

        ' Fills 41 entries, from slotNumber-1 through slotNumber+39. The 41st is the first entry
        ' of the next block of 40, and the next call rewrites it. 41 entries need 2 + 41 * 42 =
        ' 1724 bytes, which fits within 7 * 280. Every index touched must already have its arrays
        ' allocated, so the loop stops after index 1070 or after the capacity, the last entry that
        ' GetCourseList allocates. ptr starts at its default of 0.
        For ptr2 = slotNumber - 1 To slotNumber + 39
            ' Each entry is 42 bytes: slot 2, web id 4, mapped version 2, mapped date 2, name 30
            ' and game-valid flag 2. GetFreeSlotNumber turns the slot bytes into a slot number.
            Array.Copy(mailboxData, 2 + ptr, ssCourseList(ptr2).course_slot, 0, 2)
            Array.Copy(mailboxData, 4 + ptr, ssCourseList(ptr2).web_id, 0, 4)
            Array.Copy(mailboxData, 8 + ptr, ssCourseList(ptr2).mapped_version, 0, 2)
            Array.Copy(mailboxData, 10 + ptr, ssCourseList(ptr2).mapped_date, 0, 2)
            ' Only 30 of course_name's 31 bytes are written, so the last stays 0.
            ' GetFreeSlotNumber treats a first name byte of 0 as an empty slot.
            Array.Copy(mailboxData, 12 + ptr, ssCourseList(ptr2).course_name, 0, 30)
            Array.Copy(mailboxData, 42 + ptr, ssCourseList(ptr2).game_valid, 0, 2)
            ptr = ptr + 42
            If ptr2 > 1069 Or ptr2 >= MaxNumberOfCourses Then
                Exit For
            End If
        Next


    End Function

    ''' <summary>
    ''' Reads the list for models other than C7001, whose size is fixed by hardware version and
    ''' model. It allocates the entries, reads maxLoop packets into mailboxData, and unpacks
    ''' NumberOfCourses + 1 entries of 42 bytes each.
    ''' </summary>
    Function GetShortCourseList() As Boolean

        Dim maxLoop As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim index As Byte
        Dim Success As Boolean
        Dim packetRead(), mailboxData() As Byte
        Dim slotStart As Integer
        Dim i As Integer
        Dim j As Integer

        ' Ten bytes, with byte 3 equal to 4. Byte 5 (packet number) and byte 7 (packet count) are
        ' set in the loop.
        Dim coursesCommand() As Byte = {8, 0, 2, 4, 0, 0, 0, 0, 0, 0}

        ReDim packetRead(512)
        ReDim mailboxData(5000)

        MaxNumberOfCourses = 9
        NumberOfCourses = 9  ' Depricate.

        maxLoop = 2

        ' And binds tighter than Or, so this reads (hw_version(2) = 16 And hw_version(3) = 16) Or
        ' hw_version(3) = 48. Either case keeps the nine-course, two-packet defaults.
        If ssUserDetails.hw_version(2) = 16 And ssUserDetails.hw_version(3) = 16 Or ssUserDetails.hw_version(3) = 48 Then
            MaxNumberOfCourses = 9
            NumberOfCourses = 9 ' Depricate.
            maxLoop = 2

        Else
            ' Models not named here keep the defaults of 9 courses and 2 packets. Each packet
            ' count covers its list size: 101 entries need 2 + 101 * 42 = 4244 bytes within 16 *
            ' 280 = 4480, 41 entries need 1724 within 1960, and 10 entries need 422 within 560.
            Select Case ssUserDetails.model_id

                Case C1040, C5000
                    MaxNumberOfCourses = 40
                    maxLoop = 7

                Case C7000
                    MaxNumberOfCourses = 100
                    maxLoop = 16

            End Select

            ' NumberOfCourses, which bounds the unpacking loop below, is taken from the
            ' subscription type here. That value must not exceed MaxNumberOfCourses, because only
            ' entries 0 to MaxNumberOfCourses get arrays.
            NumberOfCourses = mRegistrationDetails.subscription_type

        End If


        For i = 0 To MaxNumberOfCourses

            ReDim ssCourseList(i).course_slot(1)
            ReDim ssCourseList(i).web_id(3)
            ReDim ssCourseList(i).mapped_version(1)
            ReDim ssCourseList(i).mapped_date(1)
            ReDim ssCourseList(i).game_valid(1)
            ReDim ssCourseList(i).course_name(30)

        Next

        slotStart = 0
        Array.Clear(mailboxData, 0, mailboxData.Length)
        Success = False
        Call selnevexFunctions.UpdateProgressBar(True, "Retrieving course list from " + DeviceName, &H5)

        For index = 1 To maxLoop

            Call selnevexFunctions.UpdateProgressBar()
            coursesCommand(5) = index
            coursesCommand(7) = maxLoop
            crc = FileIO.Crc16(coursesCommand, 2, (coursesCommand.Length - 2))
            coursesCommand(coursesCommand.Length - 1) = crc And &HFF
            coursesCommand(coursesCommand.Length - 2) = (crc >> 8) And &HFF

            Call FileIO.SendReceivePacket(coursesCommand, 10, packetRead, bytesRead)

            If bytesRead = 290 Or bytesRead = 152 Or bytesRead = 12 Then
                ' Copies bytesRead bytes from CMD_LEN into this packet's 280-byte step, as
                ' GetCourseListEnhanced does.
                Array.Copy(packetRead, CMD_LEN, mailboxData, slotStart, bytesRead)
                Success = True
            Else
                ' Each pass overwrites Success, so only the last reply decides it.
                Success = False
            End If

            slotStart = slotStart + 280
            System.Windows.Forms.Application.DoEvents()

            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                Success = False
                Return Success

            End If

        Next

        ' j starts at its default of 0, so the first entry is read from mailbox offset 2 and each
        ' later entry 42 bytes further on.
        For i = 0 To NumberOfCourses
            Array.Copy(mailboxData, 2 + j, ssCourseList(i).course_slot, 0, 2)
            Array.Copy(mailboxData, 4 + j, ssCourseList(i).web_id, 0, 4)
            Array.Copy(mailboxData, 8 + j, ssCourseList(i).mapped_version, 0, 2)
            Array.Copy(mailboxData, 10 + j, ssCourseList(i).mapped_date, 0, 2)
            Array.Copy(mailboxData, 12 + j, ssCourseList(i).course_name, 0, 30)
            Array.Copy(mailboxData, 42 + j, ssCourseList(i).game_valid, 0, 2)
            j = j + 42

        Next

        Call selnevexFunctions.UpdateProgressBar(True, "Course list retrieved complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return Success

    End Function

    ''' <summary>
    ''' Asks a C7001 unit for its course capacity. A 16-byte reply carries it in raw bytes 12-13,
    ''' high byte first, so &amp;H01 and &amp;H2C give 300; any other length gives 0. The reply
    ''' length is stored in the shared Upgrade.bytesRead, overwriting its previous value.
    ''' </summary>
    Function GetMaxCourses() As Integer

        Dim crc As UInt16
        Dim maxCourses As Integer
        Dim packetRead() As Byte
        Dim coursesCommand() As Byte = {10, 0, 2, 31, 0, 1, 0, 1, 0, 1, 0, 0}


        ReDim packetRead(512)

        crc = FileIO.Crc16(coursesCommand, 2, (coursesCommand.Length - 2))
        coursesCommand(coursesCommand.Length - 1) = crc And &HFF
        coursesCommand(coursesCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(coursesCommand, coursesCommand.Length, packetRead, Upgrade.bytesRead)

        If Upgrade.bytesRead = 16 Then
            maxCourses = packetRead(12)
            maxCourses <<= 8
            maxCourses = maxCourses Or packetRead(13)
        Else
            maxCourses = 0
        End If

        Return maxCourses

    End Function

    ''' <summary>
    ''' Reads the game list in two packets into mailboxData and unpacks ten 38-byte entries into
    ''' ssGameList. The second reply must be the 112-byte one: it is copied at offset 280, and 280 +
    ''' 112 = 392 fits the 513-byte buffer, while a second 290-byte reply would not.
    ''' </summary>
    Function GetGameList() As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim j As Integer
        Dim Success As Boolean
        Dim slotStart As Integer
        Dim packetRead(), mailboxData() As Byte
        Dim index As Byte
        Dim mailboxPtr As Integer
        ' Byte 5 is set to the packet number in the loop; byte 7 stays 1.
        Dim gamesCommand() As Byte = {8, 0, 2, 7, 0, 1, 0, 1, 0, 0}

        ReDim packetRead(512)
        ReDim mailboxData(512)

        j = 0
        While j < 10
            ' ssGameList must already have at least ten elements; only their member arrays are
            ' allocated here.
            ReDim ssGameList(j).game_list_version(1)
            ReDim ssGameList(j).game_slot(1)
            ReDim ssGameList(j).web_id(3)
            ReDim ssGameList(j).game_date(1)
            ReDim ssGameList(j).course_name(30)
            j = j + 1
        End While

        slotStart = 0
        mailboxPtr = 0
        Array.Clear(mailboxData, 0, mailboxData.Length)

        Success = False
        Call selnevexFunctions.UpdateProgressBar(True, "Retrieving game list from " + DeviceName, &H5)

        For index = 1 To 2

            Call selnevexFunctions.UpdateProgressBar()

            gamesCommand(5) = index
            crc = FileIO.Crc16(gamesCommand, 2, (gamesCommand.Length - 2))
            gamesCommand(gamesCommand.Length - 1) = crc And &HFF
            gamesCommand(gamesCommand.Length - 2) = (crc >> 8) And &HFF

            Call FileIO.SendReceivePacket(gamesCommand, 10, packetRead, bytesRead)

            If bytesRead = 290 Or bytesRead = 112 Then
                Array.Copy(packetRead, CMD_LEN, mailboxData, slotStart, bytesRead)
                Success = True
            Else
                Success = False
            End If

            slotStart = slotStart + 280
            System.Windows.Forms.Application.DoEvents()

            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                Return False
            End If

        Next

        j = 0
        ' Entry j starts at 38 * j in the reassembled payload, and the GAME_* constants are
        ' offsets within an entry. The ten entries span 380 bytes.
        While j < 10

            Array.Copy(mailboxData, GAME_SLOT_POSITION + mailboxPtr, ssGameList(j).game_slot, 0, szGAME_SLOT_POSITION)
            Array.Copy(mailboxData, GAME_COURSE_WEB_ID + mailboxPtr, ssGameList(j).web_id, 0, szGAME_COURSE_WEB_ID)
            Array.Copy(mailboxData, GAME_DATE + mailboxPtr, ssGameList(j).game_date, 0, szGAME_DATE)
            Array.Copy(mailboxData, GAME_COURSE_NAME + mailboxPtr, ssGameList(j).course_name, 0, szGAME_COURSE_NAME)
            mailboxPtr = mailboxPtr + 38
            j = j + 1

        End While

        Call selnevexFunctions.UpdateProgressBar(True, "Game list retrieved complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        ' Success reflects only the second packet.
        Return Success

    End Function

    ''' <summary>
    ''' Reads one game's score into ssGameScore and the first 18 ssHoleScore entries, with the slot
    ''' in byte 11 and Version in byte 9. The request is sent at most twice: the loop ends on a 150-
    ''' or 197-byte reply or after the second attempt, so two bad replies return False.
    ''' </summary>
    Function GetGame(GameSlot As Byte, Version As Byte) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim Success As Boolean
        Dim j As Integer
        Dim packetRead() As Byte
        Dim mailboxPtr As Integer
        Dim LoopCounter As Integer

        Dim gameScoreCommand() As Byte = {12, 0, 3, 6, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0}

        ReDim packetRead(512)

        ReDim ssGameScore.game_version(1)
        ReDim ssGameScore.course_slot_position(1)
        ReDim ssGameScore.male_par(8)
        ReDim ssGameScore.female_par(8)
        ReDim ssGameScore.game_id(3)
        ReDim ssGameScore.game_date(1)
        ReDim ssGameScore.course_web_id(3)
        ReDim ssGameScore.game_date(1)
        ReDim ssGameScore.course_web_id(3)
        ReDim ssGameScore.TimeUtc(3)
        ' StrokeIndex has 40 elements, and only Version 2 replies fill it.
        ReDim ssGameScore.StrokeIndex(39)

        j = 0
        ' ssHoleScore must have at least 18 elements, one per hole.
        While j < 18
            ReDim ssHoleScore(j).DriveDistance(1)
            j = j + 1
        End While

        LoopCounter = 0
        mailboxPtr = 0
        Call selnevexFunctions.UpdateProgressBar(True, "Retrieving game score from " + DeviceName, &H5)

        gameScoreCommand(9) = Version
        gameScoreCommand(11) = GameSlot
        ' The CRC is computed once, because the same request is resent unchanged on a retry.
        crc = FileIO.Crc16(gameScoreCommand, 2, (gameScoreCommand.Length - 2))
        gameScoreCommand(gameScoreCommand.Length - 1) = crc And &HFF
        gameScoreCommand(gameScoreCommand.Length - 2) = (crc >> 8) And &HFF

        Do

            Call FileIO.SendReceivePacket(gameScoreCommand, 14, packetRead, bytesRead)
            Call selnevexFunctions.UpdateProgressBar()

            ' The reply header is stripped in place, so the GAME_SCORE_* constants act as payload
            ' offsets.
            If bytesRead = 150 Or bytesRead = 197 Then
                Array.Copy(packetRead, CMD_LEN, packetRead, 0, packetRead.Length - CMD_LEN)
                Array.Copy(packetRead, GAME_SCORE_VERSION, ssGameScore.game_version, 0, szGAME_SCORE_VERSION)
                Array.Copy(packetRead, GAME_SCORE_SLOT_POSITION, ssGameScore.course_slot_position, 0, szGAME_SCORE_SLOT_POSITION)
                Array.Copy(packetRead, GAME_SCORE_MALE_PAR, ssGameScore.male_par, 0, szGAME_SCORE_MALE_PAR)
                Array.Copy(packetRead, GAME_SCORE_FEMALE_PAR, ssGameScore.female_par, 0, szGAME_SCORE_FEMALE_PAR)
                Array.Copy(packetRead, GAME_SCORE_GAME_ID, ssGameScore.game_id, 0, szGAME_SCORE_GAME_ID)
                Array.Copy(packetRead, GAME_SCORE_GAME_DATE, ssGameScore.game_date, 0, szGAME_SCORE_GAME_DATE)
                Array.Copy(packetRead, GAME_SCORE_WEB_ID, ssGameScore.course_web_id, 0, szGAME_SCORE_WEB_ID)
                Call selnevexFunctions.UpdateProgressBar()
                j = 0
                ' Hole j's four counts and two-byte drive distance sit 6 * j bytes after their
                ' base offsets. mailboxPtr advances only on a good reply, after which the loop
                ' exits, so it is never reused from a non-zero start.
                While j < 18
                    ssHoleScore(j).ScoreBitmap = packetRead(GAME_SCORE_BIT_MAP + mailboxPtr)
                    ssHoleScore(j).ShotsTaken = packetRead(GAME_SCORE_SHOTS_TAKEN + mailboxPtr)
                    ssHoleScore(j).Puttstaken = packetRead(GAME_SCORE_PUTTS_TAKEN + mailboxPtr)
                    ssHoleScore(j).Penalties = packetRead(GAME_SCORE_PENALTIES_TAKEN + mailboxPtr)
                    Array.Copy(packetRead, GAME_SCORE_DRIVE_DISTANCE + mailboxPtr, ssHoleScore(j).DriveDistance, 0, szGAME_SCORE_DRIVE_DISTANCE)
                    mailboxPtr = mailboxPtr + 6
                    j = j + 1
                End While

                ' Time, handicap, score type, gender and stroke index are read only for Version 2.
                If Version = 2 Then
                    Array.Copy(packetRead, GAME_TIME_UTC, ssGameScore.TimeUtc, 0, szGAME_TIME_UTC)
                    ssGameScore.Handicap = packetRead(GAME_HANDICAP)
                    ssGameScore.ScoreType = packetRead(GAME_SCORE_TYPE)
                    ssGameScore.Gender = packetRead(GAME_GENDER)
                    Array.Copy(packetRead, GAME_STROKE_INDEX, ssGameScore.StrokeIndex, 0, szGAME_STROKE_INDEX)
                End If

                Success = True
            Else
                Success = False
            End If

            LoopCounter = LoopCounter + 1
            System.Windows.Forms.Application.DoEvents()

            ' A cancel returns the current Success and hides the bar without showing the
            ' completion message.
            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                Return Success
            End If

        Loop While (bytesRead = 150 Or bytesRead = 197 Or LoopCounter = 2) = False

        Call selnevexFunctions.UpdateProgressBar(True, "Game score retrieved", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return Success

    End Function

    ''' <summary>
    ''' Builds the payload at offset 0, using the same offsets GetSelnevexDetails reads, then shifts
    ''' it right by 8 to make room for the header. The strings are written in full, ASCII-encoded.
    ''' RegisterUnit trims them to 30, 40 and 16 characters so they fit offsets 22-51, 52-91 and
    ''' 92-107. A longer string would run into the next field.
    ''' </summary>
    Function SetSelnevexUserDetails() As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim userDetailsCommand() As Byte
        Dim packetRead() As Byte
        Dim success As Boolean

        ' 513 bytes leave room for the shift right by CMD_LEN below to keep the whole 156-byte
        ' payload, with the CRC following it.
        ReDim userDetailsCommand(512)
        ReDim packetRead(512)
        success = False

        Array.Clear(userDetailsCommand, 0, userDetailsCommand.Length)
        Call selnevexFunctions.UpdateProgressBar(True, "Downloading user details to " + DeviceName, 4)

        ' The ssUserDetails arrays are the copy sources, so they must already exist, allocated by
        ' GetSelnevexDetails or GetSS9000XDetails.
        Array.Copy(ssUserDetails.info_version, 0, userDetailsCommand, INFO_VERSION, szINFO_VERSION)
        Array.Copy(ssUserDetails.sw_version, 0, userDetailsCommand, SW_VERSION, szSW_VERSION)
        Array.Copy(ssUserDetails.hw_version, 0, userDetailsCommand, HW_VERSION, szHW_VERSION)
        Array.Copy(ssUserDetails.reg_date, 0, userDetailsCommand, REG_DATE, szREG_DATE)
        System.Text.Encoding.ASCII.GetBytes(ssUserDetails.owners_name, 0, Len(ssUserDetails.owners_name), userDetailsCommand, OWNER_NAME)
        System.Text.Encoding.ASCII.GetBytes(ssUserDetails.owners_address, 0, Len(ssUserDetails.owners_address), userDetailsCommand, OWNER_ADDRESS)
        System.Text.Encoding.ASCII.GetBytes(ssUserDetails.owners_telephone, 0, Len(ssUserDetails.owners_telephone), userDetailsCommand, OWNER_TELEPHONE)
        Array.Copy(ssUserDetails.features, 0, userDetailsCommand, SS_FEATURES, szSS_FEATURES)
        Array.Copy(ssUserDetails.clubs, 0, userDetailsCommand, SS_CLUBS, szSS_CLUBS)
        Call selnevexFunctions.UpdateProgressBar()
        System.Threading.Thread.Sleep(500)

        ' Array.Copy handles overlapping source and target as if the source had been copied out
        ' first. Shifting the buffer right within itself therefore moves the payload intact to
        ' start at CMD_LEN.
        Array.Copy(userDetailsCommand, 0, userDetailsCommand, CMD_LEN, userDetailsCommand.Length - CMD_LEN)
        ' &HA4 = 164, the count of bytes after the two length bytes in a 166-byte packet. Byte 2
        ' is 1, as in the other sending and deleting requests here, where the reads use 2 or 3.
        ' Byte 3 repeats the 1 used by the read in GetSelnevexDetails.
        userDetailsCommand(0) = &HA4
        userDetailsCommand(1) = 0
        userDetailsCommand(2) = 1
        userDetailsCommand(3) = 1
        userDetailsCommand(4) = 0
        userDetailsCommand(5) = 1
        userDetailsCommand(6) = 0
        userDetailsCommand(7) = 1
        ' The CRC uses the end value 164 (&HA4) and is stored at bytes 164-165, completing the
        ' 166-byte packet sent below.
        crc = FileIO.Crc16(userDetailsCommand, 2, &HA4)
        userDetailsCommand(165) = crc And &HFF
        userDetailsCommand(164) = (crc >> 8) And &HFF

        Call selnevexFunctions.UpdateProgressBar()
        System.Threading.Thread.Sleep(500)

        Call FileIO.SendReceivePacket(userDetailsCommand, 166, packetRead, bytesRead)

        ' bytesRead is not checked. packetRead starts zeroed, so success requires the reply to
        ' actually set bytes 5 and 7 to 1.
        If packetRead(5) = 1 And packetRead(7) = 1 Then
            success = True
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Download complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return success

    End Function

    ''' <summary>
    ''' Packs ssCourseData into a 2820-byte course image, or 2900 bytes with a V2 stroke index, and
    ''' sends it with SetSelnevexCourse. 2820 bytes go as ten 280-byte packets plus a 20-byte
    ''' remainder; 2900 bytes go as ten plus a 100-byte remainder.
    ''' </summary>
    Function UpdateSelneVexCourse() As Boolean

        Dim success As Boolean
        Dim selnevexCourse(2819) As Byte
        Dim courseAddress As String

        ' Len of Nothing is 0 in Visual Basic, so an unset city takes the Else branch.
        If Len(ssCourseData.city) > 0 Then
            courseAddress = ssCourseData.address + ", " + ssCourseData.city
        Else
            courseAddress = ssCourseData.address
        End If

        ' Only the address is trimmed to its field. Name, telephone and pro name are written as
        ' they are, so each must already fit its field, or it runs into the next one.
        courseAddress = Mid(courseAddress, 1, szCOURSE_ADDRESS)

        ' An all-zero course id is replaced by &HFF, 0 and the two slot bytes, so the image does
        ' not carry an empty id.
        If ssCourseData.course_id(0) = 0 And ssCourseData.course_id(1) = 0 And ssCourseData.course_id(2) = 0 And ssCourseData.course_id(3) = 0 Then
            ssCourseData.course_id(0) = &HFF
            ssCourseData.course_id(1) = 0
            ssCourseData.course_id(2) = ssCourseData.slot_position(0)
            ssCourseData.course_id(3) = ssCourseData.slot_position(1)
        End If

        Array.Copy(ssCourseData.info_version, 0, selnevexCourse, COURSE_INFO, szCOURSE_INFO)
        Array.Copy(ssCourseData.slot_position, 0, selnevexCourse, COURSE_SLOT, szCOURSE_SLOT)
        Array.Copy(ssCourseData.course_id, 0, selnevexCourse, COURSE_WEB_ID, szCOURSE_WEB_ID)
        Array.Copy(ssCourseData.mapped_version, 0, selnevexCourse, COURSE_MAPPED_VERSION, szCOURSE_MAPPED_VERSION)
        Array.Copy(ssCourseData.mapped_date, 0, selnevexCourse, COURSE_MAPPED_DATE, szCOURSE_MAPPED_DATE)
        System.Text.Encoding.ASCII.GetBytes(ssCourseData.name, 0, Len(ssCourseData.name), selnevexCourse, COURSE_NAME)
        System.Text.Encoding.ASCII.GetBytes(courseAddress, 0, Len(courseAddress), selnevexCourse, COURSE_ADDRESS)
        System.Text.Encoding.ASCII.GetBytes(ssCourseData.telephone, 0, Len(ssCourseData.telephone), selnevexCourse, COURSE_TELEPHONE)
        System.Text.Encoding.ASCII.GetBytes(ssCourseData.pro_name, 0, Len(ssCourseData.pro_name), selnevexCourse, COURSE_PRO_NAME)
        Array.Copy(ssCourseData.male_par, 0, selnevexCourse, COURSE_MALE_PAR, szCOURSE_MALE_PAR)
        Array.Copy(ssCourseData.female_par, 0, selnevexCourse, COURSE_FEMALE_PAR, szCOURSE_FEMALE_PAR)
        Array.Copy(ssCourseData.course_data, 0, selnevexCourse, COURSE_DATA, szCOURSE_DATA)

        ' For V2 the second image byte is set to the version. The array then grows by
        ' stroke_index.Length (80 when allocated by GetCourseData) before the stroke index is
        ' copied to STROKE_INDEX; the resize must come first, or the copy would run past the end.
        If ssCourseData.info_version(1) = COURSE_INFO_VERSION_V2 Then
            selnevexCourse(1) = COURSE_INFO_VERSION_V2
            Array.Resize(selnevexCourse, selnevexCourse.Length + ssCourseData.stroke_index.Length)
            Array.Copy(ssCourseData.stroke_index, 0, selnevexCourse, STROKE_INDEX, ssCourseData.stroke_index.Length)
        End If

        If selnevexFunctions.SetSelnevexCourse(selnevexCourse) Then
            success = True
        Else
            success = False
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Download complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return success

    End Function

    ''' <summary>
    ''' Sends CourseData as 290-byte packets of 280 data bytes, then a remainder packet, and judges
    ''' success from the final reply only. Bytes 0-1 hold the count after them, low byte first (288
    ''' gives &amp;H20, &amp;H01). Bytes 4-5 hold the packet number and bytes 6-7 the packet count,
    ''' both high byte first. CourseData must hold at least 280 bytes, because the first full packet
    ''' is always sent.
    ''' </summary>
    Function SetSelnevexCourse(ByRef CourseData() As Byte) As Boolean

        Dim crc As UInt16
        Dim ptr As Integer
        Dim bytesRead As Integer
        Dim maxPacketSize As Integer = 290
        Dim mailboxDataSize As Integer = maxPacketSize - 10 ' returns two blank packets if data is used the whole packet
        Dim userDetailsCommand(maxPacketSize) As Byte
        Dim packetRead() As Byte
        Dim dataSize As Integer
        Dim packetCount As Integer
        Dim totalPackets As Integer
        Dim extraBytes As Integer

        ReDim packetRead(512)

        SetSelnevexCourse = False
        ptr = 0
        Array.Clear(userDetailsCommand, 0, userDetailsCommand.Length)
        dataSize = CourseData.Length

        Call selnevexFunctions.UpdateProgressBar(True, "Downloading course to " + DeviceName, &H19)

        ' Worked example for 2820 bytes: 2820 / 280 truncates to 10, and 10 * 280 = 2800 leaves
        ' extraBytes = 20, so totalPackets becomes 11.
        totalPackets = Decimal.Truncate(dataSize / mailboxDataSize)

        ' Calculate the number of leftover bytes.
        If (totalPackets * mailboxDataSize) <> dataSize Then
            extraBytes = dataSize - (totalPackets * mailboxDataSize)
            totalPackets = totalPackets + 1  ' Increment total packets by 1 to deal with leftover bytes.
        End If

        userDetailsCommand(0) = (mailboxDataSize + CMD_LEN) And &HFF
        userDetailsCommand(1) = ((mailboxDataSize + CMD_LEN) >> 8) And &HFF
        userDetailsCommand(2) = &H1
        userDetailsCommand(3) = &H2
        userDetailsCommand(6) = (totalPackets >> 8) And &HFF
        userDetailsCommand(7) = totalPackets And &HFF
        ptr = 0
        packetCount = 1

        Do
            ' Set the packet number
            userDetailsCommand(4) = (packetCount >> 8) And &HFF
            userDetailsCommand(5) = (packetCount And &HFF)

            ' Make a copy of the data into the upload message.
            ' The length will depend on if this is the last packet before the server closes the connection
            Array.Copy(CourseData, ptr, userDetailsCommand, CMD_LEN, mailboxDataSize)
            ptr = ptr + mailboxDataSize

            ' Calculate and insert the checksum.
            crc = FileIO.Crc16(userDetailsCommand, 2, CMD_LEN + mailboxDataSize)
            userDetailsCommand(CMD_LEN + mailboxDataSize + 1) = crc And &HFF
            userDetailsCommand(CMD_LEN + mailboxDataSize) = (crc >> 8) And &HFF

            ' Send the message
            Call FileIO.SendReceivePacket(userDetailsCommand, maxPacketSize, packetRead, bytesRead)
            ' packetCount is advanced after each send so the remainder packet gets the next
            ' number. The loop stops once fewer than 280 bytes remain, which for 2820 bytes is
            ' after packet 10 with 20 bytes left.
            packetCount = packetCount + 1

            Call selnevexFunctions.UpdateProgressBar()
            System.Windows.Forms.Application.DoEvents()

            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                SetSelnevexCourse = False
                Exit Function
            End If

        Loop While (dataSize - ptr) >= mailboxDataSize

        ' Now send the remainder....
        userDetailsCommand(0) = (CMD_LEN + extraBytes) And &HFF
        ' The remainder packet reuses bytes 2-3 and 6-7 from the loop. For 20 extra bytes its
        ' length field is 28 and 30 bytes are sent. When the data is an exact multiple of 280,
        ' extraBytes stays 0, and this packet carries only the header and CRC, numbered one beyond
        ' totalPackets.
        userDetailsCommand(1) = ((CMD_LEN + extraBytes) >> 8) And &HFF
        userDetailsCommand(4) = (packetCount >> 8) And &HFF
        userDetailsCommand(5) = packetCount And &HFF
        ' Bytes after the remainder still hold the previous packet's data, but they lie outside
        ' the length that is sent.
        Array.Copy(CourseData, ptr, userDetailsCommand, CMD_LEN, extraBytes)

        ' Calculate and insert the checksum.
        crc = FileIO.Crc16(userDetailsCommand, 2, extraBytes + CMD_LEN)
        userDetailsCommand(CMD_LEN + extraBytes + 1) = crc And &HFF
        userDetailsCommand(CMD_LEN + extraBytes) = (crc >> 8) And &HFF

        ' The raised timeout stays in the shared CommsPortTimeOut for later calls; nothing here
        ' restores it.
        CommsPortTimeOut = PORT_TIMEOUT_HIGH
        Call FileIO.SendReceivePacket(userDetailsCommand, CMD_LEN + extraBytes + CRC_LEN, packetRead, bytesRead)

        ' Only this last reply is examined; the replies to earlier packets are not checked.
        If packetRead(5) = 11 And (packetRead(7) = 1 Or packetRead(7) = 11) Then
            SetSelnevexCourse = True
        End If

    End Function

    ''' <summary>
    ''' Sends a licence key given as hex text. The decoded bytes go at offset 10 of a 78-byte packet
    ''' whose CRC sits at bytes 76-77. The key must therefore decode to at most 66 bytes (132 hex
    ''' digits), or the CRC overwrites its tail.
    ''' </summary>
    Function SetUpgradeLicense(LicenseKey As String) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim userDetailsCommand() As Byte
        Dim upgradeLicense() As Byte
        Dim packetRead() As Byte
        Dim success As Boolean

        ReDim userDetailsCommand(512)
        ReDim packetRead(512)
        ReDim upgradeLicense(65)
        success = False

        Array.Clear(userDetailsCommand, 0, userDetailsCommand.Length)
        Call selnevexFunctions.UpdateProgressBar(True, "Downloading upgrade license to " + DeviceName, 4)
        ' The array allocated above is replaced by the decoded one. Its length, not 66, decides
        ' how much is copied.
        upgradeLicense = selnevexFunctions.HexStringToByteArray(LicenseKey)
        Call selnevexFunctions.UpdateProgressBar()
        System.Threading.Thread.Sleep(500)

        Array.Copy(upgradeLicense, 0, userDetailsCommand, 10, upgradeLicense.Length)
        ' &H4C = 76 bytes follow the two length bytes, matching the 78 bytes sent below.
        userDetailsCommand(0) = &H4C
        userDetailsCommand(1) = 0
        userDetailsCommand(2) = 1
        userDetailsCommand(3) = &H16
        userDetailsCommand(4) = 0
        userDetailsCommand(5) = 1
        userDetailsCommand(6) = 0
        userDetailsCommand(7) = 1
        userDetailsCommand(8) = 0
        userDetailsCommand(9) = 1
        crc = FileIO.Crc16(userDetailsCommand, 2, &H4C)
        userDetailsCommand(77) = crc And &HFF
        userDetailsCommand(76) = (crc >> 8) And &HFF

        Call selnevexFunctions.UpdateProgressBar()
        System.Threading.Thread.Sleep(500)

        Call FileIO.SendReceivePacket(userDetailsCommand, 78, packetRead, bytesRead)

        If packetRead(5) = 1 And packetRead(7) = 1 Then
            success = True
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Download complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return success

    End Function

    ''' <summary>
    ''' Asks the unit to delete licence License, placed in byte 10. Success is read from raw reply
    ''' bytes 8 and 9 regardless of bytesRead. The local buffer starts zeroed, so no reply means
    ''' False. License is ByRef but is not changed.
    ''' </summary>
    Function SetLicenseDelete(ByRef License As Byte) As Boolean

        Dim userDetailsCommand(12) As Byte
        Dim packetRead(512) As Byte
        Dim bytesRead As Integer
        Dim crc As UInt16

        userDetailsCommand = {11, 0, 1, &H17, 0, 1, 0, 1, 0, 1, 0, 0, 0}
        userDetailsCommand(10) = License
        crc = FileIO.Crc16(userDetailsCommand, 2, (userDetailsCommand.Length - 2))
        userDetailsCommand(userDetailsCommand.Length - 1) = crc And &HFF
        userDetailsCommand(userDetailsCommand.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(userDetailsCommand, userDetailsCommand.Length, packetRead, bytesRead)
        If packetRead(8) = 13 And packetRead(9) = 0 Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Deletes the course in SlotNumber, sent high byte first in bytes 10-11, using the raised
    ''' timeout. Success needs reply bytes 5 and 7 equal to 1 and byte 9 equal to 0.
    ''' </summary>
    Function DeleteSelnevexCourse(SlotNumber As Integer) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim success As Boolean
        Dim courseCommand() As Byte = {12, 0, 1, 5, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0}
        Dim packetRead() As Byte

        ReDim packetRead(512)

        Call selnevexFunctions.UpdateProgressBar(True, "Deleting course from " + DeviceName, 15)

        courseCommand(10) = (SlotNumber >> 8) And &HFF
        courseCommand(11) = SlotNumber And &HFF
        crc = FileIO.Crc16(courseCommand, 2, (courseCommand.Length - 2))
        courseCommand(courseCommand.Length - 1) = crc And &HFF
        courseCommand(courseCommand.Length - 2) = (crc >> 8) And &HFF
        Call selnevexFunctions.UpdateProgressBar()
        CommsPortTimeOut = PORT_TIMEOUT_HIGH
        Call FileIO.SendReceivePacket(courseCommand, 14, packetRead, bytesRead)
        System.Windows.Forms.Application.DoEvents()
        Call selnevexFunctions.UpdateProgressBar()

        If packetRead(5) = 1 And packetRead(7) = 1 And packetRead(9) = 0 Then
            success = True
        Else
            success = False
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Course deleted", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return success

    End Function

    ''' <summary>
    ''' Deletes a game. Unlike a course slot, the game slot occupies only byte 11, so SlotNumber
    ''' must fit in a byte. The success test matches DeleteSelnevexCourse.
    ''' </summary>
    Function DeleteSelnevexGame(SlotNumber As Integer) As Boolean

        Dim bytesRead As Integer
        Dim crc As UInt16
        Dim success As Boolean
        Dim gameCommand() As Byte = {12, 0, 1, 9, 0, 1, 0, 1, 0, 1, 0, 0, 0, 0}
        Dim packetRead() As Byte

        ReDim packetRead(512)

        Call selnevexFunctions.UpdateProgressBar(True, "Deleting game from " + DeviceName, 15)

        gameCommand(11) = SlotNumber
        crc = FileIO.Crc16(gameCommand, 2, (gameCommand.Length - 2))
        gameCommand(gameCommand.Length - 1) = crc And &HFF
        gameCommand(gameCommand.Length - 2) = (crc >> 8) And &HFF
        Call selnevexFunctions.UpdateProgressBar()
        CommsPortTimeOut = PORT_TIMEOUT_HIGH
        Call FileIO.SendReceivePacket(gameCommand, 14, packetRead, bytesRead)
        System.Windows.Forms.Application.DoEvents()
        Call selnevexFunctions.UpdateProgressBar()

        If packetRead(5) = 1 And packetRead(7) = 1 And packetRead(9) = 0 Then
            success = True
        Else
            success = False
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Course deleted", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)

        Return success

    End Function

    ''' <summary>
    ''' Copies the registration record into ssUserDetails, trimmed to the field sizes
    ''' SetSelnevexUserDetails relies on, packs the registration date and sends the details.
    ''' ssUserDetails.reg_date must already be allocated.
    ''' </summary>
    Function RegisterUnit() As Boolean

        ssUserDetails.owners_name = mRegistrationDetails.user_first_name + " " + mRegistrationDetails.user_last_name
        ' Mid(s, 1, n) keeps the first n characters, so the joined name fits szOWNER_NAME.
        ssUserDetails.owners_name = Mid(ssUserDetails.owners_name, 1, szOWNER_NAME)
        ssUserDetails.owners_address = mRegistrationDetails.user_address
        ssUserDetails.owners_address = Mid(ssUserDetails.owners_address, 1, szOWNER_ADDRESS)
        ssUserDetails.owners_telephone = mRegistrationDetails.user_telephone_number
        ssUserDetails.owners_telephone = Mid(ssUserDetails.owners_telephone, 1, szOWNER_TELEPHONE)

        Dim reg_date As Integer
        ' The date is packed into 16 bits as (year - 2000) << 10, month << 6 and day, then split
        ' high byte first into reg_date. SsDateToDateFormat reverses this.
        selnevexFunctions.DateToSsFormat(mRegistrationDetails.registration_date, reg_date)
        ssUserDetails.reg_date(0) = (reg_date >> 8) And &HFF
        ssUserDetails.reg_date(1) = reg_date And &HFF

        If selnevexFunctions.SetSelnevexUserDetails Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Downloads course CourseID from the web service onto the unit. It loads the course list,
    ''' finds a free slot, fetches and parses the course data, writes the slot and id into the
    ''' image, and sends it (through SetMicroCourse for a Micro unit). On success it acknowledges
    ''' the download; failures show a message and return False.
    ''' </summary>
    Function LoadCourse(ByVal CourseID As String) As Boolean

        Dim xmlData As String
        Dim courseData(2819) As Byte
        Dim StrokeIndexData(79) As Byte
        Dim SlotNumber As Integer
        Dim List As Boolean
        Dim Success As Boolean
        Dim blobData(7263) As Byte
        Dim HasStrokeIndex As Boolean

        List = False
        Success = False

        If Micro Then
            If GetMicroCourseList() Then
                List = True
            End If
        Else
            ' A C7001 unit needs no list here, because GetFreeSlotNumber asks the unit for a free
            ' slot directly.
            If ssUserDetails.model_id = C7001 Then
                List = True
            Else
                If GetCourseList() Then
                    List = True
                End If
            End If
        End If

        If List Then

            SlotNumber = GetFreeSlotNumber()

            ' 0 means no free slot, both from the list scan and from GetNextFreeSlot.
            If SlotNumber = 0 Then

                Select Case ssUserDetails.model_id

                    Case C1010, C1030
                        MsgBox("Your " + DeviceName + " course list is full." + vbCrLf + "You must delete a course.", MsgBoxStyle.Critical, DeviceName)

                    Case C1040, C5000, C7000, C9000
                        ' Val of the subscription type is compared with 39 and 99; only other
                        ' values get the upgrade advice.
                        If Val(mRegistrationDetails.subscription_type) = 39 Or Val(mRegistrationDetails.subscription_type) = 99 Then
                            MsgBox("Your " + DeviceName + " course list is full." + vbCrLf + "You must delete a course.", MsgBoxStyle.Critical, DeviceName)
                        Else
                            MsgBox("Your " + DeviceName + " course list is full." + vbCrLf + "You must delete a course or upgrade" + vbCrLf + "your membership to enable your" + vbCrLf + DeviceName + " to hold more courses." + vbCrLf + vbCrLf + "To upgrade your membership click OK" + vbCrLf + "and then Done. Then select membership" + vbCrLf + "from the menu and then the upgrade " + vbCrLf + "option and follow the prompts.", MsgBoxStyle.Critical, DeviceName)
                        End If

                    Case Else
                        MsgBox("Your " + DeviceName + " course list is full." + vbCrLf + "You must delete a course.", MsgBoxStyle.Critical, DeviceName)

                End Select

            Else

                xmlData = ""
                Array.Clear(courseData, 0, courseData.Length)
                Call selnevexFunctions.UpdateProgressBar(True, "Retrieving course from database")
                ' The request carries the course id, the unit's decimal serial, the Micro flag and
                ' the model id. Val turns non-numeric course-id text into 0. xmlData receives the
                ' reply for CourseDetail to parse.
                If MySql.GetMySqlData("course.php?", "CourseID=" & Val(CourseID) & "&SSID=" & ssUserDetails.decimal_serial_number & "&Micro=" & Micro & "&ModelID=" & ssUserDetails.model_id, xmlData) Then
                    HasStrokeIndex = False
                    If MySql.CourseDetail(xmlData, courseData, StrokeIndexData, HasStrokeIndex, blobData) Then

                        If Micro Then
                            If SetMicroCourse(courseData, blobData) Then
                                MySql.SelnevexAckDownload(ssUserDetails.decimal_serial_number, "")
                                Success = True
                            Else
                                MessageBox.Show("Course download to daldevanMicro failed.", "Course Retrieval Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Else

                            ' The image header gets the slot at bytes 2-3 and the course id at
                            ' bytes 4-7, both high byte first. Slot 5 gives 0, 5, and id 4660
                            ' gives 0, 0, &H12, &H34.
                            courseData(3) = (SlotNumber >> 0) And &HFF
                            courseData(2) = (SlotNumber >> 8) And &HFF
                            courseData(7) = (CInt(Val(CourseID)) >> 0) And &HFF
                            courseData(6) = (CInt(Val(CourseID)) >> 8) And &HFF
                            courseData(5) = (CInt(Val(CourseID)) >> 16) And &HFF
                            courseData(4) = (CInt(Val(CourseID)) >> 24) And &HFF

                            ' A stroke index is appended only when the unit supports it and the
                            ' server sent one. Byte 1 then becomes V2 and the image grows to 2820
                            ' + 80 = 2900 bytes, sent as eleven packets ending with 100 bytes.
                            If StrokeIndexSupport Then
                                If HasStrokeIndex Then
                                    If StrokeIndexSupport Then
                                        courseData(1) = COURSE_INFO_VERSION_V2
                                        Array.Resize(courseData, courseData.Length + StrokeIndexData.Length)
                                        Array.Copy(StrokeIndexData, 0, courseData, STROKE_INDEX, StrokeIndexData.Length)
                                    End If
                                End If
                            End If

                            If SetSelnevexCourse(courseData) Then
                                MySql.SelnevexAckDownload(ssUserDetails.decimal_serial_number, "")
                                Success = True
                            Else
                                MessageBox.Show("Course download to daldevan failed.", "Course Retrieval Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If

                        End If

                    Else
                        MessageBox.Show("Unepected error in CourseDetail function.", "Course Retrieval Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    ' This branch hides the bar and returns at once; the other failures fall
                    ' through to the common hide below.
                    MessageBox.Show("Failed to retrieve the course data from the database.", "Course Retrieval Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Call selnevexFunctions.UpdateProgressBar(False)
                    Return Success
                End If

            End If
        Else
            MessageBox.Show("Failed to retrieve the course list from daldevan.", "Course Retrieval Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Call selnevexFunctions.UpdateProgressBar(False)

        Return Success

    End Function

    ' This function is used to download the firmware image to the unit.

    Public Function DownloadSelnevexFirmware(ByRef ssFirmware As Byte(), arraySize As Integer) As Boolean

        ' Streams the image as 1023-byte packets of 1013 data bytes, with a two-byte 0, 1 marker
        ' at the start of the first packet, so the stream is arraySize + 2 bytes. It then sends a
        ' remainder packet and a 13-byte closing request whose reply byte 9 carries an error code.
        ' The title reads firmwareVersions(Upgrade.versionPtr), which must be set beforehand.
        Dim crc As UInt16
        Dim ptr As Integer
        Dim bytesRead As Integer
        Dim maxPacketSize As Integer = 1023
        Dim mailboxDataSize As Integer = maxPacketSize - 10 ' returns two blank packets if data is used the whole packet
        Dim userDetailsCommand(maxPacketSize) As Byte
        Dim packetRead() As Byte
        Dim progressCount As Integer
        Dim packetCount As Integer
        Dim totalPackets As Integer
        Dim extraBytes As Integer
        Dim errorCode As Integer
        Dim errorText As String

        ReDim packetRead(512)

        DownloadSelnevexFirmware = True
        ptr = 0
        Array.Clear(userDetailsCommand, 0, userDetailsCommand.Length)

        ' Determine the total number of packets, ignore the remainder.
        totalPackets = Decimal.Truncate((arraySize + 2) / mailboxDataSize)

        ' Calculate the number of leftover bytes that need to be sent to the server to disconnect.
        If (totalPackets * mailboxDataSize) <> (arraySize + 2) Then
            ' Example: arraySize 10000 gives a 10002-byte stream. 10002 / 1013 truncates to 9, and
            ' 9 * 1013 = 9117 leaves extraBytes = 885, so totalPackets is 10.
            extraBytes = (arraySize + 2) - (totalPackets * mailboxDataSize)
            totalPackets = totalPackets + 1  ' Increment total packets by 1 to deal with leftover bytes.
        End If

        ' The bar's maximum is totalPackets / 10, and the bar is stepped once every eleven packets
        ' below.
        Call selnevexFunctions.UpdateProgressBar(True, "Downloading firmware version " + firmwareVersions(Upgrade.versionPtr).version, totalPackets / 10)

        ' 1013 + CMD_LEN = 1021 is written low byte first (&HFD, &H03). Packets are 1023 bytes
        ' long, with the CRC at bytes 1021-1022.
        userDetailsCommand(0) = (mailboxDataSize + CMD_LEN) And &HFF
        userDetailsCommand(1) = ((mailboxDataSize + CMD_LEN) >> 8) And &HFF
        userDetailsCommand(6) = (totalPackets >> 8) And &HFF
        userDetailsCommand(7) = totalPackets And &HFF
        userDetailsCommand(2) = &H1
        userDetailsCommand(3) = &H22
        ptr = 0
        packetCount = 1

        Do

            ' Set the packet number
            userDetailsCommand(4) = (packetCount >> 8) And &HFF
            userDetailsCommand(5) = (packetCount And &HFF)

            ' Make a copy of the data into the upload message.
            ' The length will depend on if this is the last packet before the server closes the connection

            If packetCount = 1 Then
                ' Only the first packet carries the 0, 1 marker in bytes 8-9, so it holds 1011
                ' image bytes; later packets overwrite bytes 8-9 with image data. In the example,
                ' after packet k the pointer is 1011 + (k - 1) * 1013. After packet 9 it is 9115,
                ' leaving 885 bytes, and the loop ends.
                userDetailsCommand(8) = 0
                userDetailsCommand(9) = 1
                Array.Copy(ssFirmware, ptr, userDetailsCommand, 10, mailboxDataSize - 2)
                ptr = ptr + mailboxDataSize - 2

            Else
                Array.Copy(ssFirmware, ptr, userDetailsCommand, CMD_LEN, mailboxDataSize)
                ptr = ptr + mailboxDataSize
            End If


            ' Calculate and insert the checksum.
            crc = FileIO.Crc16(userDetailsCommand, 2, CMD_LEN + mailboxDataSize)
            userDetailsCommand(CMD_LEN + mailboxDataSize + 1) = crc And &HFF
            userDetailsCommand(CMD_LEN + mailboxDataSize) = (crc >> 8) And &HFF

            ' Send the message
            Call FileIO.SendReceivePacket(userDetailsCommand, maxPacketSize, packetRead, bytesRead)
            packetCount = packetCount + 1
            progressCount = progressCount + 1

            ' progressCount resets when it reaches 11, so the bar steps once every eleven packets.
            If progressCount > 10 Then
                progressCount = 0
                Call selnevexFunctions.UpdateProgressBar()
            End If

            ' packetCount has already been advanced, so the label shows the number of the next
            ' packet.
            CommsProgressBar.ProgressStatusLabel.Text = "Sending packet " + CStr(packetCount) + " of " + CStr(totalPackets)
            System.Windows.Forms.Application.DoEvents()

            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                DownloadSelnevexFirmware = False
                Return DownloadSelnevexFirmware
            End If

        Loop While (arraySize - ptr) >= mailboxDataSize

        ' Now send the remainder....

        userDetailsCommand(0) = (CMD_LEN + extraBytes) And &HFF
        userDetailsCommand(1) = ((CMD_LEN + extraBytes) >> 8) And &HFF
        userDetailsCommand(2) = &H1
        userDetailsCommand(3) = &H22
        userDetailsCommand(4) = (packetCount >> 8) And &HFF
        userDetailsCommand(5) = packetCount And &HFF
        Array.Copy(ssFirmware, ptr, userDetailsCommand, CMD_LEN, extraBytes)

        ' Calculate and insert the checksum.
        crc = FileIO.Crc16(userDetailsCommand, 2, CMD_LEN + extraBytes)
        userDetailsCommand(CMD_LEN + extraBytes + 1) = crc And &HFF
        userDetailsCommand(CMD_LEN + extraBytes) = (crc >> 8) And &HFF

        ' Send the end of data packet
        Call FileIO.SendReceivePacket(userDetailsCommand, CMD_LEN + extraBytes + CRC_LEN, packetRead, Upgrade.bytesRead)

        ' Send a disconnect message (11) of the correct format:
        userDetailsCommand(0) = 11
        ' Byte 3 is 33 and byte 10 is 0 here, where DownloadBinaryImage sends its rebootType
        ' instead. The CRC uses the end value 11 and is stored at bytes 11-12 of the 13 bytes
        ' sent.
        userDetailsCommand(1) = 0
        userDetailsCommand(2) = 1
        userDetailsCommand(3) = 33
        userDetailsCommand(4) = 0
        userDetailsCommand(5) = 1
        userDetailsCommand(6) = 0
        userDetailsCommand(7) = 1
        userDetailsCommand(8) = 0
        userDetailsCommand(9) = 1
        userDetailsCommand(10) = 0
        crc = FileIO.Crc16(userDetailsCommand, 2, 11)
        userDetailsCommand(12) = crc And &HFF
        userDetailsCommand(11) = (crc >> 8) And &HFF

        ' Send the disconnect message and expect a response according to FITS:
        Array.Clear(packetRead, 0, packetRead.Length)
        ' packetRead is cleared first, so byte 9 reads 0 unless the reply sets it.
        Call FileIO.SendReceivePacket(userDetailsCommand, 13, packetRead, Upgrade.bytesRead)

        System.Windows.Forms.Application.DoEvents()

        ' A cancel noticed here returns the result as it stands, still True, without reading the
        ' error byte.
        If SS_Connected = False Or CancelCommunications = True Then
            CancelCommunications = False
            selnevexFunctions.UpdateProgressBar(False)
            Return DownloadSelnevexFirmware

        End If

        ' Any non-zero byte 9 fails the upgrade, but only its low four bits select the text. &H27
        ' therefore reports code 7, while a low nibble of 0 or above 11 reads as unknown.
        If packetRead(9) <> 0 Then
            ' An error has occured.
            DownloadSelnevexFirmware = False
            errorCode = packetRead(9) And &HF
            Select Case errorCode
                Case &H1
                    errorText = "Failed to allocate memory"

                Case &H2
                    errorText = "Magic number of firmware is invalid"

                Case &H3
                    errorText = "Failed to read bytes from dataflash"

                Case &H4
                    errorText = "Invalid header length"

                Case &H5
                    errorText = "Invalid CRC on header"

                Case &H6
                    errorText = "Header version unknown"

                Case &H7
                    errorText = "Hardware major version of firmware incompatible with hardware"

                Case &H8
                    errorText = "Invalid length field in firmware image"

                Case &H9
                    errorText = "Invalid CRC on image"

                Case &HA
                    errorText = "Mismatch bewteen header serial number and unit serial number"

                Case &HB
                    errorText = "Binary encrypted using unknown or invalid type"

                Case Else
                    errorText = "Unknown error"

            End Select

            MsgBox("Firmware upgrade failed." + vbCrLf + "Error code: " + CStr(errorCode) + vbCrLf + "Error description: " + errorText, MsgBoxStyle.Critical, DeviceName + " Firmware Upgrade")

        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Download complete", , True)
        System.Threading.Thread.Sleep(500)
        Call selnevexFunctions.UpdateProgressBar(False)


    End Function

    ' This function is used to download the binary image to the unit.

    Public Function DownloadBinaryImage(ByRef ssFirmware As Byte(), arraySize As Integer, binaryType As Integer, rebootType As Byte) As Boolean

        ' Streams a binary image the way DownloadSelnevexFirmware does, with four differences.
        ' Packets are 280 bytes with 270 data bytes, and byte 3 is &H23. The first packet carries
        ' a 0, 2 marker, the two-byte binaryType and the four-byte arraySize, all high byte first,
        ' before 262 image bytes, so the stream is arraySize + 8 bytes. The closing request
        ' carries rebootType, and its SendReceivePacket result also sets the outcome.
        Dim crc As UInt16
        Dim ptr As Integer
        Dim bytesRead As Integer
        Dim maxPacketSize As Integer = 280
        Dim mailboxDataSize As Integer = maxPacketSize - 10 ' returns two blank packets if data is used the whole packet
        Dim userDetailsCommand(maxPacketSize) As Byte
        Dim packetRead() As Byte
        Dim progressCount As Integer
        Dim packetCount As Integer
        Dim totalPackets As Integer
        Dim extraBytes As Integer
        Dim errorCode As Integer
        Dim errorText As String

        ReDim packetRead(512)

        DownloadBinaryImage = True
        ptr = 0
        Array.Clear(userDetailsCommand, 0, userDetailsCommand.Length)

        ' Determine the total number of packets, ignore the remainder.
        totalPackets = Decimal.Truncate((arraySize + 8) / mailboxDataSize)

        ' Calculate the number of leftover bytes that need to be sent to the server to disconnect.
        If (totalPackets * mailboxDataSize) <> (arraySize + 8) Then
            ' Example: arraySize 1000 gives 1008 / 270, which truncates to 3. 3 * 270 = 810 leaves
            ' extraBytes = 198, so totalPackets is 4.
            extraBytes = (arraySize + 8) - (totalPackets * mailboxDataSize)
            totalPackets = totalPackets + 1  ' Increment total packets by 1 to deal with leftover bytes.
        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Downloading firmware version " + firmwareVersions(Upgrade.versionPtr).version, totalPackets / 10)

        ' 270 + CMD_LEN = 278 is written as &H16, &H01. The buffer has 281 elements, of which 280
        ' are sent, with the CRC at bytes 278-279.
        userDetailsCommand(0) = (mailboxDataSize + CMD_LEN) And &HFF
        userDetailsCommand(1) = ((mailboxDataSize + CMD_LEN) >> 8) And &HFF
        userDetailsCommand(6) = (totalPackets >> 8) And &HFF
        userDetailsCommand(7) = totalPackets And &HFF
        userDetailsCommand(2) = &H1
        userDetailsCommand(3) = &H23
        ptr = 0
        packetCount = 1

        Do

            ' Set the packet number
            userDetailsCommand(4) = (packetCount >> 8) And &HFF
            userDetailsCommand(5) = (packetCount And &HFF)

            ' Make a copy of the data into the upload message.
            ' The length will depend on if this is the last packet before the server closes the connection

            If packetCount = 1 Then
                userDetailsCommand(8) = 0
                userDetailsCommand(9) = 2
                ' Add to data section (offset bytes), binary type and size.
                ' This allows the unit to determine the write offset.
                userDetailsCommand(10) = (binaryType >> 8) And &HFF
                userDetailsCommand(11) = binaryType And &HFF
                userDetailsCommand(12) = (arraySize >> 24) And &HFF
                userDetailsCommand(13) = (arraySize >> 16) And &HFF
                userDetailsCommand(14) = (arraySize >> 8) And &HFF
                userDetailsCommand(15) = arraySize And &HFF
                ' In the example the first packet takes 262 image bytes and each later packet 270.
                ' That leaves 738, then 468, then 198 bytes, and the loop ends with the remainder
                ' equal to extraBytes.
                Array.Copy(ssFirmware, ptr, userDetailsCommand, 16, mailboxDataSize - 8)
                ptr = ptr + mailboxDataSize - 8

            Else
                Array.Copy(ssFirmware, ptr, userDetailsCommand, CMD_LEN, mailboxDataSize)
                ptr = ptr + mailboxDataSize
            End If


            ' Calculate and insert the checksum.
            crc = FileIO.Crc16(userDetailsCommand, 2, CMD_LEN + mailboxDataSize)
            userDetailsCommand(CMD_LEN + mailboxDataSize + 1) = crc And &HFF
            userDetailsCommand(CMD_LEN + mailboxDataSize) = (crc >> 8) And &HFF

            ' Send the message
            Call FileIO.SendReceivePacket(userDetailsCommand, maxPacketSize, packetRead, bytesRead)
            packetCount = packetCount + 1
            progressCount = progressCount + 1

            ' Here the bar steps once every 21 packets.
            If progressCount > 20 Then
                progressCount = 0
                Call selnevexFunctions.UpdateProgressBar()
            End If

            CommsProgressBar.ProgressStatusLabel.Text = "Sending packet " + CStr(packetCount) + " of " + CStr(totalPackets)
            System.Windows.Forms.Application.DoEvents()

            If SS_Connected = False Or CancelCommunications = True Then
                CancelCommunications = False
                selnevexFunctions.UpdateProgressBar(False)
                DownloadBinaryImage = False
                Return DownloadBinaryImage
            End If

        Loop While (arraySize - ptr) >= mailboxDataSize

        ' Now send the remainder....
        userDetailsCommand(0) = (CMD_LEN + extraBytes) And &HFF
        userDetailsCommand(1) = ((CMD_LEN + extraBytes) >> 8) And &HFF
        userDetailsCommand(2) = &H1
        userDetailsCommand(3) = &H23
        userDetailsCommand(4) = (packetCount >> 8) And &HFF
        userDetailsCommand(5) = packetCount And &HFF
        Array.Copy(ssFirmware, ptr, userDetailsCommand, CMD_LEN, extraBytes)

        ' Calculate and insert the checksum.
        crc = FileIO.Crc16(userDetailsCommand, 2, CMD_LEN + extraBytes)
        userDetailsCommand(CMD_LEN + extraBytes + 1) = crc And &HFF
        userDetailsCommand(CMD_LEN + extraBytes) = (crc >> 8) And &HFF

        ' Send the end of data packet
        Call FileIO.SendReceivePacket(userDetailsCommand, CMD_LEN + extraBytes + CRC_LEN, packetRead, Upgrade.bytesRead)

        ' Send a disconnect message (11) of the correct format:
        userDetailsCommand(0) = 11
        userDetailsCommand(1) = 0
        userDetailsCommand(2) = 1
        userDetailsCommand(3) = 33
        userDetailsCommand(4) = 0
        userDetailsCommand(5) = 1
        userDetailsCommand(6) = 0
        userDetailsCommand(7) = 1
        userDetailsCommand(8) = 0
        userDetailsCommand(9) = 1
        userDetailsCommand(10) = rebootType
        crc = FileIO.Crc16(userDetailsCommand, 2, 11)
        userDetailsCommand(12) = crc And &HFF
        userDetailsCommand(11) = (crc >> 8) And &HFF

        ' Send the disconnect message and expect a response according to FITS:
        CommsPortTimeOut = 8000
        ' Clearing makes byte 9 read 0 unless the reply sets it. The 8000 timeout set just above
        ' stays in the shared CommsPortTimeOut afterwards.
        Array.Clear(packetRead, 0, packetRead.Length)

        ' The send result sets the outcome before the error byte is checked, so a failed exchange
        ' returns False even when byte 9 is 0.
        If FileIO.SendReceivePacket(userDetailsCommand, 13, packetRead, Upgrade.bytesRead) Then

            DownloadBinaryImage = True
        Else
            DownloadBinaryImage = False
        End If

        System.Windows.Forms.Application.DoEvents()

        If SS_Connected = False Or CancelCommunications = True Then
            CancelCommunications = False
            selnevexFunctions.UpdateProgressBar(False)
            Return DownloadBinaryImage

        End If

        If packetRead(9) <> 0 Then
            ' An error has occured.
            DownloadBinaryImage = False
            errorCode = packetRead(9) And &HF
            Select Case errorCode
                Case &H1
                    errorText = "Failed to allocate memory"

                Case &H2
                    errorText = "Magic number of firmware is invalid"

                Case &H3
                    errorText = "Failed to read bytes from dataflash"

                Case &H4
                    errorText = "Invalid header length"

                Case &H5
                    errorText = "Invalid CRC on header"

                Case &H6
                    errorText = "Header version unknown"

                Case &H7
                    errorText = "Hardware major version of firmware incompatible with hardware"

                Case &H8
                    errorText = "Invalid length field in firmware image"

                Case &H9
                    errorText = "Invalid CRC on image"

                Case &HA
                    errorText = "Mismatch bewteen header serial number and unit serial number"

                Case &HB
                    errorText = "Binary encrypted using unknown or invalid type"

                Case Else
                    errorText = "Unknown error"

            End Select

            MsgBox("Firmware upgrade failed." + vbCrLf + "Error code: " + CStr(errorCode) + vbCrLf + "Error description: " + errorText, MsgBoxStyle.Critical, DeviceName + " Firmware Upgrade")

        End If

        Call selnevexFunctions.UpdateProgressBar(True, "Download complete", , True)
        System.Threading.Thread.Sleep(500)
        ' The packet label is cleared here, which DownloadSelnevexFirmware does not do.
        CommsProgressBar.ProgressStatusLabel.Text = ""
        Call selnevexFunctions.UpdateProgressBar(False)


    End Function


    ''' <summary>
    ''' Turns each pair of hex digits into one byte, so "0AFF" gives {10, 255}. Val reads the
    ''' "&amp;H" prefix as hex and stops at the first invalid character, so a pair such as "G1"
    ''' gives 0. An empty string gives an empty array. The input is expected to have an even length.
    ''' </summary>
    Function HexStringToByteArray(ByVal str As String) As Byte()

        Dim byteResult(Len(str) / 2 - 1) As Byte
        Dim byteIndex As Integer
        Dim strIndex As Integer

        Array.Clear(byteResult, 0, byteResult.Length)
        byteIndex = 0
        For strIndex = 1 To Len(str) Step 2
            byteResult(byteIndex) = Val("&H" + Mid(str, strIndex, 2))
            byteIndex = byteIndex + 1
        Next

        Return byteResult

    End Function

    ''' <summary>
    ''' Reads a zero-terminated string of at most szString bytes, starting at bstart and skipping
    ''' zero bytes. The first byte is tested only inside the loop, so a leading 0 is skipped rather
    ''' than ending the string: {0, 65, 66, 0} gives "AB". The Until test reads bString(i) even when
    ''' i has reached bstart + szString, so the byte after the field must exist in the array.
    ''' </summary>
    Function BinaryToString(bString() As Byte, bstart As Integer, szString As Integer) As String

        Dim i As Integer
        Dim s As String
        i = bstart
        s = ""
        Do
            If Not bString(i) = 0 Then
                s = s + Chr(bString(i))
            End If
            i = i + 1
        Loop Until bString(i) = 0 Or i = bstart + szString

        Return s

    End Function

    ''' <summary>
    ''' Returns the slot of the first list entry whose name starts with a zero byte, scanning
    ''' entries 0 to NumberOfCourses. It returns 1 instead for a Micro unit, and 0 if every entry is
    ''' named; slot bytes {0, 7} give 7. A C7001 unit is asked directly instead of being scanned.
    ''' </summary>
    Function GetFreeSlotNumber() As Int16

        Dim i As Integer

        GetFreeSlotNumber = 0

        If ssUserDetails.model_id = C7001 Then

            GetFreeSlotNumber = selnevexFunctions.GetNextFreeSlot

        Else

            For i = 0 To NumberOfCourses

                If Not ssCourseList(i).course_name(0) = 0 Then
                Else

                    If Micro Then ' Only one course for Micro devices.
                        GetFreeSlotNumber = 1

                    Else

                        GetFreeSlotNumber = ssCourseList(i).course_slot(0) << 0
                        GetFreeSlotNumber = _
                        GetFreeSlotNumber << 8 Or _
                        ssCourseList(i).course_slot(1)

                    End If

                    Exit Function

                End If

            Next

        End If

    End Function

    ''' <summary>
    ''' Sends GetCourseListEnhanced's list request with slot 1, one packet and request type 1. A
    ''' 290-byte reply holds the free slot in raw bytes 10-11, high byte first (payload offset 2
    ''' after the header). Any other length gives 0.
    ''' </summary>
    Function GetNextFreeSlot() As Int16

        Dim crc As UInt16
        Dim bytesRead As Integer
        Dim packetRead() As Byte
        Dim courseGetNextFreeSlot() As Byte = {14, 0, 2, 30, 0, 1, 0, 1, 0, 1, 0, 1, 0, 1, 0, 0}

        ReDim packetRead(512)

        crc = FileIO.Crc16(courseGetNextFreeSlot, 2, courseGetNextFreeSlot.Length - 2)
        courseGetNextFreeSlot(courseGetNextFreeSlot.Length - 1) = crc And &HFF
        courseGetNextFreeSlot(courseGetNextFreeSlot.Length - 2) = (crc >> 8) And &HFF

        Call FileIO.SendReceivePacket(courseGetNextFreeSlot, courseGetNextFreeSlot.Length, packetRead, bytesRead)
        If bytesRead = 290 Then
            GetNextFreeSlot = packetRead(10)
            GetNextFreeSlot <<= 8
            GetNextFreeSlot = GetNextFreeSlot Or packetRead(11)
        Else
            GetNextFreeSlot = 0
        End If

    End Function

    ''' <summary>
    ''' Each byte becomes two upper-case hex digits, with a leading zero added for values below
    ''' &amp;H10: {&amp;H0A, &amp;HFF} gives "0AFF".
    ''' </summary>
    Function GetSerialNumber(ByRef SerialNumber() As Byte, ptr As Integer, length As Integer) As String

        Dim loop1 As Integer

        GetSerialNumber = ""

        For loop1 = ptr To ptr + length - 1

            If SerialNumber(loop1) < &H10 Then
                GetSerialNumber = GetSerialNumber + "0" + SerialNumber(loop1).ToString("X")
            Else
                GetSerialNumber = GetSerialNumber + SerialNumber(loop1).ToString("X")
            End If

        Next

    End Function

    ''' <summary>
    ''' Folds the bytes high byte first into a UInt64 and returns its decimal text, so {1, 0} gives
    ''' "256". With more than eight bytes the earliest ones are shifted out, so only the last eight
    ''' count.
    ''' </summary>
    Function GetDecimalSerialNumber(ByRef SerialNumber() As Byte, ptr As Integer, length As Integer) As String

        Dim serial As UInt64
        Dim loop1 As Integer

        serial = 0L
        GetDecimalSerialNumber = ""

        For loop1 = ptr To ptr + length - 1
            serial = (serial << 8) Or SerialNumber(loop1)
        Next

        GetDecimalSerialNumber = serial

    End Function

    ''' <summary>
    ''' Expects "yyyy-mm-dd" text and packs it into 16 bits as (year - 2000) &lt;&lt; 10, month
    ''' &lt;&lt; 6 and day. And binds tighter than Or, so only the month is masked to 4 bits and the
    ''' day to 6 bits. Year offset 13, month 7 and day 15 give 13312 + 448 + 15 = 13775, stored as
    ''' 53 and 207. The year offset must stay within 0-63 to survive the split into two bytes.
    ''' </summary>
    Function DateToSsFormat(myDate As String, ByRef ssDate As Integer) As Boolean

        ssDate = 0
        ssDate = CInt(Val(Mid(myDate, 1, 4)) - 2000) << 4
        ssDate = (ssDate Or CInt(Val(Mid(myDate, 6, 2))) And 15) << 6
        ssDate = ssDate Or CInt(Val(Mid(myDate, 9, 2))) And 63

    End Function

    ''' <summary>
    ''' Reverses DateToSsFormat from two bytes. Bytes 53 and 207 give day 207 And 63 = 15, month
    ''' (207 &gt;&gt; 6) Or ((53 &lt;&lt; 2) And 12) = 3 Or 4 = 7, and year (53 &gt;&gt; 2) + 2000.
    ''' The parts are joined with hyphens and no zero padding.
    ''' </summary>
    Function SsDateToDateFormat(ssDate As Byte()) As String

        Dim day As Integer
        Dim year As Integer
        Dim month As Integer

        day = ssDate(1) And 63
        month = (ssDate(1) >> 6) Or ((ssDate(0) << 2) And 12)
        year = ((ssDate(0) >> 2) + 2000)
        SsDateToDateFormat = year & "-" & month & "-" & day

    End Function

    ''' <summary>
    ''' Drives the shared progress form. A call with a title and a non-zero maximum resets the value
    ''' to 0 and then steps it once. A call with no arguments steps the value by one, unless it is
    ''' already at the maximum. SetMaxValue fills the bar, Reset empties it, and Visible False hides
    ''' the form and restores the cursor. DoEvents runs in every case, so the form repaints during
    ''' long blocking transfers.
    ''' </summary>
    Function UpdateProgressBar(Optional Visible As Boolean = True, Optional Title As String = "", Optional MaxValue As Integer = 0, Optional SetMaxValue As Boolean = False, Optional Reset As Boolean = False) As Boolean


        If Visible Then
            CommsProgressBar.Visible = True
            Cursor.Current = Cursors.WaitCursor
            CommsProgressBar.TopMost = True
            CommsProgressBar.ProgressBar.Minimum = 0

            If Not Title = "" Then
                CommsProgressBar.Text = Title
            End If

            If Not MaxValue = 0 Then
                CommsProgressBar.ProgressBar.Maximum = MaxValue
                CommsProgressBar.ProgressBar.Value = 0
            End If

            If Not CommsProgressBar.ProgressBar.Maximum = CommsProgressBar.ProgressBar.Value Then
                CommsProgressBar.ProgressBar.Value = CommsProgressBar.ProgressBar.Value + 1
            End If

            If SetMaxValue Then
                CommsProgressBar.ProgressBar.Value = CommsProgressBar.ProgressBar.Maximum
            End If

            If Reset Then
                CommsProgressBar.ProgressBar.Value = 0
            End If

        Else
            CommsProgressBar.TopMost = False
            CommsProgressBar.Visible = False
            Cursor.Current = Cursors.Default
        End If

        System.Windows.Forms.Application.DoEvents()

    End Function


End Module
