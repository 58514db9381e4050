' Drives a serially connected device through short command packets: it reads the serial number and
' course list, deletes a course by name, and uploads course data in XMODEM-style 133-byte packets.
' Every exchange goes through SendReceiveMicroPacket or SendReceiveXmodemPacket, which write to
' the shared myRS232Handle, poll for the reply and resend up to three times until a
' command-specific completion test passes. GetMicroCourseList sizes and fills
' SelnevexDeclarations.ssCourseList, and DeleteMicroCourse reads a name from it, so the list must
' be fetched first. xModem sends NCFS and STRT before the data packets and xTERMINATE after them.
Imports USBLib.USB_IO
Imports System.Security.Cryptography

Module MicroFunctions


    ''' <summary>
    ''' Returns True only when the reply to the delete command passes SendReceiveMicroPacket's
    ''' completion test; the progress bar is hidden before returning either way.
    ''' </summary>
    Public Function DeleteMicroCourse(ByVal SlotNumber As Integer) As Boolean

        ' The command template is MicroDeclarations.CRDC; it must fit in the 101 bytes of CRDCString.
        Dim inBuffer(512) As Byte
        Dim CRDCString(100) As Byte

        Dim x, InPtr As Integer
        DeleteMicroCourse = False

        UpdateProgressBar(True, "Deleting course from " & DeviceName, 5, False, False)
        Array.Copy(MicroDeclarations.CRDC, CRDCString, MicroDeclarations.CRDC.Length) 'get command structure - add in new course slot & change filename
        For x = 0 To SelnevexDeclarations.ssCourseList(SlotNumber).course_name.Length - 1
            If SelnevexDeclarations.ssCourseList(SlotNumber).course_name(x) = 0 Then
                ' The command is cut at the name's first zero byte. For a name ABC with a zero at
                ' index 3, the command is 11 bytes: template bytes 0 to 6, the name at 7 to 9, and
                ' one more byte at 10 that comes from the template or is zero. A name with no zero
                ' byte leaves the full 101-byte array.
                If x < 20 Then
                    Array.Resize(CRDCString, x + 8)
                Else
                    ' From index 20 on, the command ends right after the name, with no extra byte.
                    Array.Resize(CRDCString, x + 7)
                End If
                Exit For
            Else
                CRDCString(x + 7) = SelnevexDeclarations.ssCourseList(SlotNumber).course_name(x) 'copy rest of filename
            End If
        Next

        UpdateProgressBar(True, "", 0, False, False)
        If SendReceiveMicroPacket(CRDCString, CRDCString.Length, inBuffer, InPtr) = True Then
            UpdateProgressBar(True, "", 0, False, False)
            DeleteMicroCourse = True
        End If

        UpdateProgressBar(True, "", 0, False, False)
        Threading.Thread.Sleep(100)
        UpdateProgressBar(False, "", 0, False, False)

        Return DeleteMicroCourse

    End Function

    ''' <summary>
    ''' When CourseData starts with &amp;H80, the first &amp;H1C60 (7264) bytes of mCourse go
    ''' through decrypt before upload; otherwise mCourse is sent as it is.
    ''' </summary>
    Public Function SetMicroCourse(ByRef CourseData() As Byte, ByRef mCourse() As Byte) As Boolean


        If CourseData(0) = &H80 Then
            decrypt(mCourse, 0, &H1C60) 'original course 
        End If

        SetMicroCourse = False


        If xModem(mCourse) Then SetMicroCourse = True

        Return SetMicroCourse

    End Function


    ''' <summary>
    ''' Frames each packet with byte 0 set to 1, byte 1 the packet number from 1, byte 2 set to 255
    ''' minus that number, data at 3 to 130, and a CRC at 131 to 132, high byte first. Replies to
    ''' NCFS, STRT and each data packet are not checked; only the reply to xTERMINATE decides the
    ''' result, which stays False if that exchange fails.
    ''' </summary>
    Public Function xModem(ByRef oBuffer() As Byte) As Boolean

        Dim BufferLen, x As Integer
        Dim XmodemBuffer(132) As Byte
        Dim pktNr As Byte
        Dim iBuffer(500) As Byte
        Dim InPtr As Integer
        Dim xCRC As UInt16

        x = 0
        pktNr = 1
        BufferLen = 128

        UpdateProgressBar(True, "Downloading course to " & DeviceName, 60, False, False)
        SendReceiveMicroPacket(MicroDeclarations.NCFS, MicroDeclarations.NCFS.Length, iBuffer, InPtr)
        SendReceiveXmodemPacket(MicroDeclarations.STRT, MicroDeclarations.STRT.Length, iBuffer, InPtr) 'go into xmodem mode

        Do While x < oBuffer.Length

            Array.Clear(XmodemBuffer, 0, XmodemBuffer.Length)

            ' For a 7264-byte buffer this gives 57 packets, the last carrying 96 data bytes
            ' followed by 32 bytes of 26 from the fill below. A final block of exactly 128 bytes
            ' also takes the Else branch, and its fill is fully overwritten.
            If (oBuffer.Length - x) > BufferLen Then
                BufferLen = 128
            Else
                BufferLen = oBuffer.Length - x
                For t As Integer = 0 To 132
                    XmodemBuffer(t) = 26 'pad last packet
                Next
            End If

            XmodemBuffer(0) = &H1 'add header
            XmodemBuffer(1) = pktNr 'add pkt 
            XmodemBuffer(2) = 255 - pktNr 'invert pkt 

            Array.Copy(oBuffer, x, XmodemBuffer, 3, BufferLen) 'copy buffer
            ' The CRC is taken after the data and padding are in place, so it covers the padded
            ' last block.
            xCRC = Crc16(XmodemBuffer, 3, 131) 'calculate crc
            XmodemBuffer(131) = (xCRC >> 8) And &HFF 'add crc
            XmodemBuffer(132) = xCRC And &HFF

            x += 128 'increment pointer by 128
            pktNr += 1 'increment pkt no.

            SendReceiveXmodemPacket(XmodemBuffer, XmodemBuffer.Length, iBuffer, InPtr)
            UpdateProgressBar(True, "", 0, False, False)

        Loop

        If SendReceiveXmodemPacket(MicroDeclarations.xTERMINATE, MicroDeclarations.xTERMINATE.Length, iBuffer, InPtr) Then xModem = True

    End Function

    ''' <summary>
    ''' Returns True whenever the CRLS exchange completes, even if no names are parsed. Entries 0 to
    ''' 80 are all re-sized first, so ssCourseList must hold at least 81 entries, and each
    ''' course_name becomes 31 bytes.
    ''' </summary>
    Public Function GetMicroCourseList() As Boolean


        Dim i, NextPos As Integer
        Dim Position As Integer
        Dim inBuffer(2000) As Byte

        NextPos = 6
        Position = 0
        Declarations.MaxNumberOfCourses = 80
        Declarations.NumberOfCourses = CInt(Declarations.mRegistrationDetails.subscription_type)

        For i = 0 To Declarations.MaxNumberOfCourses
            ReDim SelnevexDeclarations.ssCourseList(i).course_slot(1)
            ReDim SelnevexDeclarations.ssCourseList(i).web_id(3)
            ReDim SelnevexDeclarations.ssCourseList(i).mapped_version(1)
            ReDim SelnevexDeclarations.ssCourseList(i).mapped_date(1)
            ReDim SelnevexDeclarations.ssCourseList(i).game_valid(1)
            ReDim SelnevexDeclarations.ssCourseList(i).course_name(30)
        Next

        If SendReceiveMicroPacket(MicroDeclarations.CRLS, MicroDeclarations.CRLS.Length, inBuffer, Position) = True Then
            For i = 0 To Declarations.NumberOfCourses

                ' Names are read as length-prefixed runs from offset 6. For bytes 3,A,B,C,2,X,Y,0,
                ' entry 0 gets ABC, entry 1 gets XY, and the zero length ends the list. Parsing
                ' also stops when a length exceeds the name array or the name would run past the
                ' buffer.
                If NextPos >= inBuffer.Length OrElse inBuffer(NextPos) <= 0 Then Exit For
                If inBuffer(NextPos) > SelnevexDeclarations.ssCourseList(i).course_name.Length OrElse NextPos + 1 + inBuffer(NextPos) > inBuffer.Length Then Exit For
                Array.Copy(inBuffer, NextPos + 1, SelnevexDeclarations.ssCourseList(i).course_name, 0, inBuffer(NextPos)) 'get course filename
                SelnevexDeclarations.ssCourseList(i).course_slot(0) = i
                NextPos += inBuffer(NextPos) + 1
            Next

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sets fixed version bytes and a model id, then reads the serial number with RDSN. If the
    ''' exchange fails, both serial fields are left empty and the method returns False.
    ''' </summary>
    Public Function GetMicroDetails() As Boolean

        Dim ptr As Integer
        Dim inBuffer(512) As Byte

        ReDim SelnevexDeclarations.ssUserDetails.sw_version(3)
        ReDim SelnevexDeclarations.ssUserDetails.hw_version(3)
        ReDim SelnevexDeclarations.ssUserDetails.reg_date(1)

        ReDim SelnevexDeclarations.selnevexDetails.sw_version(3)
        ReDim SelnevexDeclarations.selnevexDetails.hw_version(3)

        SelnevexDeclarations.ssUserDetails.decimal_serial_number = ""
        SelnevexDeclarations.ssUserDetails.model_id = MicroDeclarations.C9000
        SelnevexDeclarations.ssUserDetails.hw_version(0) = 0    'first two bytes - to be changed
        SelnevexDeclarations.ssUserDetails.hw_version(1) = 2

        SelnevexDeclarations.ssUserDetails.hw_version(2) = 0    'last two bytes - don't change
        SelnevexDeclarations.ssUserDetails.hw_version(3) = 3

        SelnevexDeclarations.selnevexDetails.hw_id = "0301"
        SelnevexDeclarations.selnevexDetails.hw_id = "H0203"
        SelnevexDeclarations.ssUserDetails.serial_number = "" 'for micro we don't have this info yet.No identifier, so waiting for server.

        SelnevexDeclarations.ssUserDetails.sw_version(2) = 1
        SelnevexDeclarations.ssUserDetails.sw_version(3) = 5
        SelnevexDeclarations.ssUserDetails.sw_version(0) = 0
        SelnevexDeclarations.ssUserDetails.sw_version(1) = 5

        If SendReceiveMicroPacket(MicroDeclarations.RDSN, MicroDeclarations.RDSN.Length, inBuffer, ptr) = True Then
            Dim bytCrNewBuffer() As Byte
            Dim CrPosition As Integer

            ' The bytes before the first &HD become serial_number, and their SHA-1 hash feeds
            ' decimal_serial_number. With no &HD, CrPosition ends at inBuffer.Length and the whole
            ' 513-byte buffer is used; an &HD at index 0 gives an empty array.
            For CrPosition = 0 To inBuffer.Length - 1
                If inBuffer(CrPosition) = &HD Then 'mcr
                    Exit For
                End If
            Next

            ReDim bytCrNewBuffer(CrPosition - 1)
            Array.Copy(inBuffer, bytCrNewBuffer, CrPosition)

            Dim sha As New SHA1CryptoServiceProvider
            Dim HashValue() As Byte = sha.ComputeHash(bytCrNewBuffer)

            SelnevexDeclarations.ssUserDetails.decimal_serial_number = GetDecimalSerialNumber(HashValue, 10, 10) 'gps_sn

            SelnevexDeclarations.ssUserDetails.serial_number = GetMicroSerialNumber(inBuffer, 0, CrPosition) 'unencrypted
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each byte from ptr through ptr + length - 1 becomes one character via Chr, so a length of 0
    ''' returns an empty string.
    ''' </summary>
    Public Function GetMicroSerialNumber(ByRef SerialNumber() As Byte, ByVal ptr As Integer, ByVal length As Integer) As String
        GetMicroSerialNumber = ""
        For i As Integer = ptr To ptr + length - 1
            GetMicroSerialNumber &= Chr(SerialNumber(i))
        Next
        Return GetMicroSerialNumber
    End Function


    ''' <summary>
    ''' Success means only that the reply to FCON met SendReceiveMicroPacket's completion test; the
    ''' reply bytes are discarded.
    ''' </summary>
    Public Function ConnectMicro() As Boolean
        Dim inptr As Integer
        Dim inBuffer(512) As Byte

        ConnectMicro = SendReceiveMicroPacket(MicroDeclarations.FCON, MicroDeclarations.FCON.Length, inBuffer, inptr)

        Return ConnectMicro
    End Function

    Public Function DisconnectMicro() As Boolean
        Dim inptr As Integer
        Dim inBuffer(512) As Byte

        DisconnectMicro = SendReceiveMicroPacket(MicroDeclarations.FDIS, MicroDeclarations.FDIS.Length, inBuffer, inptr)

        Return DisconnectMicro
    End Function

    ''' <summary>
    ''' Leaves arrayPtr as the count of bytes received in the last attempt. Each attempt clears comm
    ''' errors, purges both queues, writes, waits 200 ms, then polls ReadFile at most 100 times in
    ''' total. A failing API call returns False at once, with no further attempt. oBuffer needs at
    ''' least 5 bytes, because bytes 3 and 4 choose the completion test.
    ''' </summary>
    Public Function SendReceiveMicroPacket(ByVal oBuffer() As Byte, ByVal oLen As Integer, ByRef inBuffer() As Byte, ByRef arrayPtr As Integer) As Boolean

        Dim BytesRead, readCount As Integer
        Dim crPosn, ecb As Integer
        Dim BufferSize As Integer = 2000
        Dim iBuffer(BufferSize) As Byte, i As Integer
        Dim bytesWritten As Integer
        Dim replyComplete As Boolean = False
        Dim xCount As Integer = 0

        BytesRead = -1  'no bytes in buffer

        Dim myOverLap As New OVERLAPPED 'need this to make the winapi call

        While Not replyComplete And xCount < 3

            ' Every send starts the reply afresh, so bytes of an earlier, incomplete reply are
            ' dropped.
            crPosn = 6    'start of buffer
            arrayPtr = 0    'ptr to outgoing buffer
            Array.Clear(inBuffer, 0, inBuffer.Length) 'clean the array

            If ClearCommError(myRS232Handle, ecb, 0) = False Then Return False
            If PurgeComm(myRS232Handle, PURGE_TXCLEAR Or PURGE_RXCLEAR) = False Then Return False
            If WriteFile(myRS232Handle, oBuffer, oLen, bytesWritten, myOverLap) = 0 Then Return False

            Threading.Thread.Sleep(200)

            readCount = 0

            While Not replyComplete And readCount < 100

                BytesRead = 0

                While BytesRead = 0 And readCount < 100
                    If ReadFile(myRS232Handle, iBuffer, BufferSize, BytesRead, myOverLap) = 0 Then Return False
                    ' DoEvents keeps the window responsive while polling.
                    Application.DoEvents()
                    readCount += 1
                End While

                ' Bytes that would overflow inBuffer are dropped; once it is full, reads count as
                ' empty until readCount reaches 100.
                If BytesRead > inBuffer.Length - arrayPtr Then BytesRead = inBuffer.Length - arrayPtr

                If BytesRead > 0 Then 'we gained some char bytes

                    Array.Copy(iBuffer, 0, inBuffer, arrayPtr, BytesRead) 'write to outgoing buffer
                    arrayPtr += BytesRead                                   'increment the buffer ptr

                    ' For this command, the reply is read as fixed 21-byte records from offset 6
                    ' (6, 27, 48, ...) and is complete when a received record starts with a zero
                    ' byte. A record not yet received is waited for.
                    If (oBuffer(3) = &O114 And oBuffer(4) = &O123) = True Then 'look for actual config list
                        ' If reply bytes 3 and 4 do not hold these values, this reply never
                        ' completes and the command is sent again.
                        If (inBuffer(3) = &O103 And inBuffer(4) = &O116) = True Then
                            For i = 0 To inBuffer.Length
                                ' crPosn keeps its place across reads, so a later read resumes at
                                ' the first record not yet checked.
                                If crPosn >= arrayPtr Then Exit For
                                If inBuffer(crPosn) = 0 Then
                                    replyComplete = True
                                    Exit For
                                End If
                                crPosn += 21
                            Next
                        End If
                    ElseIf (oBuffer(3) = &O123 And oBuffer(4) = &O116) = True Then
                        ' Look for MCRN for smodel
                        For i = 0 To arrayPtr - 1
                            If inBuffer(i) = &HD Then
                                replyComplete = True ' =  mcr found at pos crPosn
                                Exit For
                            End If
                        Next
                    Else
                        ' A carriage return anywhere in the collected bytes completes the reply.
                        For i = 0 To arrayPtr - 1
                            If inBuffer(i) = &HD Then
                                replyComplete = True
                            End If
                        Next
                    End If

                End If

            End While
            xCount += 1
            Application.DoEvents()
        End While

        If replyComplete Then Return True
        Return False

    End Function


    ''' <summary>
    ''' Unlike SendReceiveMicroPacket, there is no 200 ms wait and at most 50 polls per attempt.
    ''' inBuffer and arrayPtr are cleared only once, so the reply to a resend is appended after
    ''' earlier bytes. The reply completes when any collected byte is &amp;H43 or &amp;H6, which
    ''' XMODEM uses for the receiver's 'C' start request and ACK. A reply with neither causes the
    ''' same packet to be sent again, up to three times.
    ''' </summary>
    Public Function SendReceiveXmodemPacket(ByVal oBuffer() As Byte, ByVal oLen As Integer, ByRef inBuffer() As Byte, ByRef arrayPtr As Integer) As Boolean

        Dim BytesRead, readCount As Integer
        Dim ecb As Integer
        Dim BufferSize As Integer = 290
        Dim iBuffer(500) As Byte, i As Integer
        Dim bytesWritten As Integer
        Dim replyComplete As Boolean = False
        Dim xCount As Integer = 0

        arrayPtr = 0    'ptr to outgoing buffer
        BytesRead = -1  'no bytes in buffer

        Array.Clear(inBuffer, 0, inBuffer.Length) 'clean the array

        Dim myOverLap As New OVERLAPPED 'need this to make the winapi call

        While Not replyComplete And xCount < 3

            If ClearCommError(myRS232Handle, ecb, 0) = False Then Return False
            If PurgeComm(myRS232Handle, PURGE_TXCLEAR Or PURGE_RXCLEAR) = False Then Return False
            If WriteFile(myRS232Handle, oBuffer, oLen, bytesWritten, myOverLap) = 0 Then Return False

            readCount = 0

            While Not replyComplete And readCount < 50

                BytesRead = 0

                While BytesRead = 0 And readCount < 50
                    If ReadFile(myRS232Handle, iBuffer, BufferSize, BytesRead, myOverLap) = 0 Then Return False
                    Application.DoEvents()
                    readCount += 1
                End While

                If BytesRead > inBuffer.Length - arrayPtr Then BytesRead = inBuffer.Length - arrayPtr

                If BytesRead > 0 Then 'we gained some char bytes

                    Array.Copy(iBuffer, 0, inBuffer, arrayPtr, BytesRead) 'write to outgoing buffer
                    arrayPtr += BytesRead                                   'increment the buffer ptr

                    For i = 0 To arrayPtr - 1
                        If inBuffer(i) = &H43 Or inBuffer(i) = &H6 Then replyComplete = True
                    Next

                End If

            End While
            xCount += 1
            Application.DoEvents()
        End While

        If replyComplete Then Return True

        Return False

    End Function

    Public Function DisplayMicroError() As Boolean
        Dim modelType As String = ""

        ' Micro is checked before SS9000X; with neither flag set, the model name in the message is
        ' empty.
        If Micro = True Then
            modelType = "Micro"
        ElseIf SS9000X = True Then
            modelType = "SS9000X"
        Else
            modelType = ""
        End If


        MessageBox.Show("This feature is not available in the daldevan " & modelType & " model.", "Feature not available", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Function

End Module
