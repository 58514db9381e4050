Imports System.Runtime.InteropServices
Imports System.Timers

Module FileIO

    Public commsTimeOut As Boolean

    ''' <summary>
    ''' Sends oBuffer and collects one reply into inBuffer. It returns True only when the byte count
    ''' equals the reply's length prefix plus 2 and CheckCrc accepts it. arrayPtr returns the number
    ''' of bytes gathered. The exchange is tried up to three times.
    ''' </summary>
    Function SendReceivePacket(ByVal oBuffer() As Byte, ByVal oLen As Integer, ByRef inBuffer() As Byte, ByRef arrayPtr As Integer) As Boolean
        ' This is the most bytes asked of one ReadFile. tempBuff is declared (290), so it has 291
        ' elements and a full 290-byte read fits.
        Dim MAX_PACKET_SIZE As Integer = 290 'corresponds to expected response: 2(Len)+5(base hdr)+128(max data length)+2(crc)+2(Addr)+5(base hdr)+146(max data length)+2(crc)
        Dim crcPtr As Integer
        Dim tempBuff(290) As Byte    'Initialises buffer that will store incoming data from port.
        Dim bytesWritten As Integer  'Bytes written to port
        Dim readBytesRead As Integer 'Bytes read from port 

        Dim lpNumberOfEvents As Integer
        Dim tries As Integer
        Dim packetwaitCount As Integer
        Dim rdOS As New OVERLAPPED
        ' The Elapsed handler only raises commsTimeOut, and the read loops poll that flag. Elapsed
        ' runs on a thread-pool thread, not the calling thread.
        Dim serialTimer As New System.Timers.Timer()
        AddHandler serialTimer.Elapsed, AddressOf serialTimeOut

        tries = 0
        arrayPtr = 0
        crcPtr = -1
        ' Interval is read from CommsPortTimeOut once, before the reset below. A larger value set
        ' before a call therefore lasts for that call only.
        serialTimer.Interval = CommsPortTimeOut
        serialTimer.Enabled = True

        ' crcPtr stays -1 until two bytes have arrived, so the loop cannot end by match before any
        ' data.
        While Not (crcPtr = arrayPtr) And tries < 3

            ' Cleared on every try so a timeout from the previous try does not end this one at
            ' once.
            commsTimeOut = False

            ' Stop then Start restarts the countdown, giving each try the full interval.
            serialTimer.Stop()
            serialTimer.Start()

            CommsPortTimeOut = PORT_TIMEOUT

            'clear existent errors
            If (ClearCommError(myRS232Handle, lpNumberOfEvents, 0) = 0) Then
                serialTimer.Stop()
                serialTimer.Enabled = False
                CommsPortTimeOut = PORT_TIMEOUT
                Return False
            End If

            'purge comm port
            If (PurgeComm(myRS232Handle, PURGE_RXCLEAR Or PURGE_TXCLEAR) = 0) Then
                serialTimer.Stop()
                serialTimer.Enabled = False
                CommsPortTimeOut = PORT_TIMEOUT
                Return False
            End If

            'write to the comm port
            ' A failed write ends the whole call; it is not retried.
            If WriteFile(myRS232Handle, oBuffer, oLen, bytesWritten, rdOS) = 0 Then
                serialTimer.Stop()
                serialTimer.Enabled = False
                CommsPortTimeOut = PORT_TIMEOUT
                Return False
            End If

            ' Reset per try, so a retry discards any partial reply and refills inBuffer from index
            ' 0.
            packetwaitCount = 0
            arrayPtr = 0
            crcPtr = -1

            While Not (arrayPtr = crcPtr) And Not commsTimeOut

                readBytesRead = 0
                ' ReadFile returns with zero bytes when nothing arrives within the port's read
                ' timeout, so this spins until data comes or the timer sets commsTimeOut.
                While readBytesRead = 0 And commsTimeOut = False
                    If ReadFile(myRS232Handle, tempBuff, MAX_PACKET_SIZE, readBytesRead, rdOS) = 0 Then serialTimer.Stop() : Return False 'Reads packet from port into small temporary buffer. Max packet size is 8 + 255 = 263 bytes.
                    Application.DoEvents()

                    ' packetwaitCount counts ReadFile calls over the whole try, not just the
                    ' current wait.
                    packetwaitCount = packetwaitCount + 1
                    If packetwaitCount > 20 Then
                        UpdateProgressBar(True, "", 0, False, False)
                        packetwaitCount = 0
                    End If
                End While


                If readBytesRead > 0 Then
                    ' A reply larger than the caller's inBuffer fails the call here instead of
                    ' making Array.Copy throw.
                    If arrayPtr + readBytesRead > inBuffer.Length Then
                        serialTimer.Stop()
                        serialTimer.Enabled = False
                        CommsPortTimeOut = PORT_TIMEOUT
                        Return False
                    End If
                    Array.Copy(tempBuff, 0, inBuffer, arrayPtr, readBytesRead) 'Adds this chunk to the incoming data
                    arrayPtr = arrayPtr + readBytesRead
                End If

                ' The first two bytes are the length, low byte first; the total expected is that
                ' length plus the 2 length bytes. Example: inBuffer(0)=&H10, inBuffer(1)=0 gives
                ' 16+2 = 18 bytes.
                If (crcPtr = -1) And (arrayPtr > 1) Then  'Work out what crcPtr is now.
                    crcPtr = (inBuffer(1) * 256) + inBuffer(0) + 2
                End If

            End While

            ' A try is counted only after the inner loop ends, on a complete length match or a
            ' timeout.
            tries = tries + 1
            Application.DoEvents()

        End While

        serialTimer.Stop()
        serialTimer.Enabled = False
        CommsPortTimeOut = PORT_TIMEOUT

        ' The CRC is checked once, after the retry loop, so a reply with a bad CRC is not retried.
        If (crcPtr = arrayPtr) Then
            If CheckCrc(inBuffer, arrayPtr) = True Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' ptr is the number of bytes in inBuffer. For C7001, bytes 2 to ptr-3 are hashed and compared
    ''' with the last two bytes, high byte first. Example: ptr=18 hashes bytes 2..15 and checks 16
    ''' (high) and 17 (low). Every other model returns True.
    ''' </summary>
    Function CheckCrc(ByVal inBuffer() As Byte, ByVal ptr As Integer) As Boolean
        'Not used on Trust as this handles CRC for incoming data
        If ssUserDetails.model_id = C7001 Then
            ' Crc16 takes an end index, not a count, so ptr-2 stops before the two CRC bytes.
            Dim crc As UInt16 = Crc16(inBuffer, 2, ptr - 2)
            If (inBuffer(ptr - 1) = (crc And &HFF)) And (inBuffer(ptr - 2) = (crc >> 8 And &HFF)) Then
                Return True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub serialTimeOut(source As Object, e As ElapsedEventArgs)
        commsTimeOut = True
    End Sub

    ''' <summary>
    ''' Reads one reply without sending anything and without a CRC check. It stops after 300
    ''' ReadFile calls; with a 50 ms read timeout that is about 15 seconds of silence.
    ''' </summary>
    Function GetPacket(ByRef inBuffer() As Byte, ByRef arrayPtr As Integer) As Boolean

        ' Each read asks for at most 166 bytes, and tempBuff holds 291.
        Dim MAX_PACKET_SIZE As Integer = 166 'corresponds to expected response: 2(Len)+5(base hdr)+128(max data length)+2(crc)+2(Addr)+5(base hdr)+146(max data length)+2(crc)
        Dim crcPtr As Integer
        Dim tempBuff(290) As Byte    'Initialises buffer that will store incoming data from port.
        Dim readBytesRead As Integer 'Bytes read from port 
        ' VB initialises this to 0. The 300-call limit covers the whole packet, not each chunk.
        Dim packetwaitCount As Integer
        Dim rdOS As New OVERLAPPED

        arrayPtr = 0
        crcPtr = -1

        While Not (arrayPtr = crcPtr) And packetwaitCount < 300

            readBytesRead = 0
            While readBytesRead = 0 And packetwaitCount < 300
                If ReadFile(myRS232Handle, tempBuff, MAX_PACKET_SIZE, readBytesRead, rdOS) = 0 Then Return False 'Reads packet from port into small temporary buffer. Max packet size is 8 + 255 = 263 bytes.
                Application.DoEvents()
                packetwaitCount = packetwaitCount + 1
            End While

            If readBytesRead > 0 Then
                If arrayPtr + readBytesRead > inBuffer.Length Then Return False
                Array.Copy(tempBuff, 0, inBuffer, arrayPtr, readBytesRead) 'Adds this chunk to the incoming data
                arrayPtr = arrayPtr + readBytesRead
            End If


            ' Same rule as SendReceivePacket: the expected total is the little-endian length in
            ' bytes 0 and 1, plus 2.
            If (crcPtr = -1) And (arrayPtr > 1) Then  'Work out what crcPtr is now.
                crcPtr = (inBuffer(1) * 256) + inBuffer(0) + 2
            End If

        End While

        If (crcPtr = arrayPtr) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes, then waits up to timerReqTmr ms for the write event and timerResponseTmr ms for a
    ''' single read into iBuffer. iBuffer must hold at least MAX_PACKET_SIZE bytes, because ReadFile
    ''' writes straight into it.
    ''' </summary>
    Function OldSendReceivePacket(ByVal oBuffer() As Byte, ByVal oLen As Integer, ByRef iBuffer() As Byte, ByRef iReadChars As Integer) As Boolean
        Dim rc As Integer
        Const timerResponseTmr As Integer = 12000 'Increased from 3000
        Const timerReqTmr As Integer = 4000      'Changed from 500
        Dim MAX_PACKET_SIZE As Integer = 290 'corresponds to expected response: 2(Len)+5(base hdr)+128(max data length)+2(crc)+2(Addr)+5(base hdr)+146(max data length)+2(crc)
        Dim bytesWritten As Integer
        Dim dwWaitResult As Integer
        Dim Res, Res2 As Long
        Dim rdOS As New OVERLAPPED, wrOS As New OVERLAPPED
        Dim bytesRead As Integer
        Dim SendPacket, curSecAttr As SECURITY_ATTRIBUTES
        Dim OverlappedRes As Boolean = False
        Dim retVal As Integer
        Dim dwErrorCode, dwTemp As Integer

        'clear existing errors
        retVal = ClearCommError(myRS232Handle, dwErrorCode, 0)
        'purge write and receive buffer
        retVal = PurgeComm(myRS232Handle, PURGE_RXCLEAR Or PURGE_TXCLEAR)
        'create an event for write process
        curSecAttr = SendPacket
        ' bManualReset and bInitialState are 0, so this is an auto-reset event created
        ' unsignalled.
        wrOS.hEvent = CreateEvent(curSecAttr, 0, 0, vbNullString)

        Res = WriteFile(myRS232Handle, oBuffer, oLen, bytesWritten, wrOS)

        retVal = WaitForSingleObject(wrOS.hEvent, timerReqTmr)
        ' The wait is over, so the event is released; GetOverlappedResult below no longer needs it.
        CloseHandle(wrOS.hEvent)
        ' Any other wait result falls through and returns OverlappedRes, which is still False.
        Select Case retVal
            Case WAIT_OBJECT_0
                'write complete; get number of bytes written
                rc = GetOverlappedResult(myRS232Handle, wrOS, dwTemp, True)
                'if the function fails; leave
                If rc Then
                    'create an event for read process
                    curSecAttr = SendPacket
                    rdOS.hEvent = CreateEvent(curSecAttr, 0, 0, vbNullString)
                    'overlapped mode
                    Res2 = ReadFile(myRS232Handle, iBuffer, MAX_PACKET_SIZE, bytesRead, rdOS)
                    'wait for result
                    dwWaitResult = WaitForSingleObject(rdOS.hEvent, timerResponseTmr)
                    CloseHandle(rdOS.hEvent)
                    Select Case dwWaitResult
                        Case WAIT_OBJECT_0
                            ' the operation completed successfully
                            rc = GetOverlappedResult(myRS232Handle, rdOS, iReadChars, True)

                            If rc Then OverlappedRes = True
                        Case WAIT_TIMEOUT  'timeout elapsed
                            Return False
                        Case WAIT_ABANDONED  'invalid handle
                            Return False
                    End Select
                End If
            Case WAIT_TIMEOUT  'timeout elapsed
                Return False
            Case WAIT_ABANDONED  'invalid handle
                Return False
        End Select

        Return OverlappedRes

    End Function

    ''' <summary>
    ''' A single read of up to 166 bytes into iBuf, waiting at most timerGetPacketTmr ms. iBuf must
    ''' hold at least that many bytes.
    ''' </summary>
    Function OldGetPacket(ByRef iBuf() As Byte, ByRef BytesRead As Integer) As Boolean
        Dim rc As Integer
        Dim rdOS As New OVERLAPPED
        Dim Res As Long
        Const timerGetPacketTmr As Integer = 12000  ' This was 1500

        Dim MAX_PACKET_SIZE As Integer = 166 'corresponds to expected response: 2(Len)+5(base hdr)+128(max data length)+2(crc)+2(Addr)+5(base hdr)+146(max data length)+2(crc)
        Dim curSecAttr As SECURITY_ATTRIBUTES
        Dim ReceiveResult As Boolean = False

        'create an event for read process
        rdOS.hEvent = CreateEvent(curSecAttr, 0, 0, vbNullString)

        'beginning to read data
        'overlapped mode
        Res = ReadFile(myRS232Handle, iBuf, MAX_PACKET_SIZE, BytesRead, rdOS)
        'wait for result
        rc = WaitForSingleObject(rdOS.hEvent, timerGetPacketTmr)
        ' The wait is over, so the event is released; GetOverlappedResult below no longer needs it.
        CloseHandle(rdOS.hEvent)

        Select Case rc
            Case WAIT_OBJECT_0
                'read complete
                ' “WAIT_OBJECT_0” the specified object is signaled
                'get number of bytes read from the device
                rc = GetOverlappedResult(myRS232Handle, rdOS, BytesRead, True)

                If rc Then ReceiveResult = True
            Case WAIT_TIMEOUT
                'timeout elapsed;
                Return False
            Case WAIT_ABANDONED
                'invalid handle
                Return False
        End Select

        Return ReceiveResult
    End Function

    ''' <summary>
    ''' Does nothing while myRS232Handle is 0. The baud rate is set first, then the line settings
    ''' are built from a settings string, then the timeouts are set.
    ''' </summary>
    Function SetPortParameters(ByVal model As String) As Boolean   'Sets all required COMM Port Parameters
        Dim Success As Integer
        Dim Port As FileIODeclarations.DCB
        If (myRS232Handle <> 0) Then   'Handle to the serial port
            Success = GetCommState(myRS232Handle, Port) 'Set GetCommState with  Buff as  argument
            Port.BaudRate = CBR_115200 'set baud rate in DCB
            Success = SetCommState(myRS232Handle, Port) 'set buffer information
            Success = BuildCommDCB("parity=N data=8 stop=1 xon=off odsr=off octs=off dtr=on rts=on idsr=off", Port) 'BuildCommDCB function fills DCB based on string
            Success = SetCommState(myRS232Handle, Port)

            Threading.Thread.Sleep(500)

            'set the timeout parameters so that ReadFile call would block if 
            'there is no data ready
            Dim cTime As COMMTIMEOUTS
            ' With the interval timeout and multiplier at 0, a read waits at most
            ' ReadTotalTimeoutConstant ms and then returns whatever has arrived, possibly nothing.
            ' Any model other than v4 gets the v3 value.
            cTime.ReadIntervalTimeout = 0
            cTime.ReadTotalTimeoutMultiplier = 0
            If model = v3 Then
                cTime.ReadTotalTimeoutConstant = V3_PORT_TIME_OUT
            ElseIf model = v4 Then
                cTime.ReadTotalTimeoutConstant = V4_PORT_TIME_OUT
            Else
                cTime.ReadTotalTimeoutConstant = V3_PORT_TIME_OUT
            End If

            ' The write timeout is 10 ms per byte plus 100 ms. A 20-byte packet gets 10*20+100 =
            ' 300 ms.
            cTime.WriteTotalTimeoutMultiplier = 10
            cTime.WriteTotalTimeoutConstant = 100
            Success = SetCommTimeouts(myRS232Handle, cTime)
            'flush serial port
            Success = FlushFileBuffers(myRS232Handle)
        End If
    End Function

    ''' <summary>
    ''' Table-driven 16-bit CRC starting from 0. It processes cp_data(ptr) through cp_data(Len-1),
    ''' so Len is an end index. If ptr &gt;= Len it returns 0.
    ''' </summary>
    Function Crc16(ByVal cp_data() As Byte, ByVal ptr As Integer, ByVal Len As Integer) As System.UInt16
        Dim c(255) As System.Int32
        c(0) = &H0
        c(1) = &H1021
        c(2) = &H2042
        c(3) = &H3063
        c(4) = &H4084
        c(5) = &H50A5
        c(6) = &H60C6
        c(7) = &H70E7
        c(8) = &H8108
        c(9) = &H9129
        c(10) = &HA14A
        c(11) = &HB16B
        c(12) = &HC18C
        c(13) = &HD1AD
        c(14) = &HE1CE
        c(15) = &HF1EF
        c(16) = &H1231
        c(17) = &H210
        c(18) = &H3273
        c(19) = &H2252
        c(20) = &H52B5
        c(21) = &H4294
        c(22) = &H72F7
        c(23) = &H62D6
        c(24) = &H9339
        c(25) = &H8318
        c(26) = &HB37B
        c(27) = &HA35A
        c(28) = &HD3BD
        c(29) = &HC39C
        c(30) = &HF3FF
        c(31) = &HE3DE
        c(32) = &H2462
        c(33) = &H3443
        c(34) = &H420
        c(35) = &H1401
        c(36) = &H64E6
        c(37) = &H74C7
        c(38) = &H44A4
        c(39) = &H5485
        c(40) = &HA56A
        c(41) = &HB54B
        c(42) = &H8528
        c(43) = &H9509
        c(44) = &HE5EE
        c(45) = &HF5CF
        c(46) = &HC5AC
        c(47) = &HD58D
        c(48) = &H3653
        c(49) = &H2672
        c(50) = &H1611
        c(51) = &H630
        c(52) = &H76D7
        c(53) = &H66F6
        c(54) = &H5695
        c(55) = &H46B4
        c(56) = &HB75B
        c(57) = &HA77A
        c(58) = &H9719
        c(59) = &H8738
        c(60) = &HF7DF
        c(61) = &HE7FE
        c(62) = &HD79D
        c(63) = &HC7BC
        c(64) = &H48C4
        c(65) = &H58E5
        c(66) = &H6886
        c(67) = &H78A7
        c(68) = &H840
        c(69) = &H1861
        c(70) = &H2802
        c(71) = &H3823
        c(72) = &HC9CC
        c(73) = &HD9ED
        c(74) = &HE98E
        c(75) = &HF9AF
        c(76) = &H8948
        c(77) = &H9969
        c(78) = &HA90A
        c(79) = &HB92B
        c(80) = &H5AF5
        c(81) = &H4AD4
        c(82) = &H7AB7
        c(83) = &H6A96
        c(84) = &H1A71
        c(85) = &HA50
        c(86) = &H3A33
        c(87) = &H2A12
        c(88) = &HDBFD
        c(89) = &HCBDC
        c(90) = &HFBBF
        c(91) = &HEB9E
        c(92) = &H9B79
        c(93) = &H8B58
        c(94) = &HBB3B
        c(95) = &HAB1A
        c(96) = &H6CA6
        c(97) = &H7C87
        c(98) = &H4CE4
        c(99) = &H5CC5
        c(100) = &H2C22
        c(101) = &H3C03
        c(102) = &HC60
        c(103) = &H1C41
        c(104) = &HEDAE
        c(105) = &HFD8F
        c(106) = &HCDEC
        c(107) = &HDDCD
        c(108) = &HAD2A
        c(109) = &HBD0B
        c(110) = &H8D68
        c(111) = &H9D49
        c(112) = &H7E97
        c(113) = &H6EB6
        c(114) = &H5ED5
        c(115) = &H4EF4
        c(116) = &H3E13
        c(117) = &H2E32
        c(118) = &H1E51
        c(119) = &HE70
        c(120) = &HFF9F
        c(121) = &HEFBE
        c(122) = &HDFDD
        c(123) = &HCFFC
        c(124) = &HBF1B
        c(125) = &HAF3A
        c(126) = &H9F59
        c(127) = &H8F78
        c(128) = &H9188
        c(129) = &H81A9
        c(130) = &HB1CA
        c(131) = &HA1EB
        c(132) = &HD10C
        c(133) = &HC12D
        c(134) = &HF14E
        c(135) = &HE16F
        c(136) = &H1080
        c(137) = &HA1
        c(138) = &H30C2
        c(139) = &H20E3
        c(140) = &H5004
        c(141) = &H4025
        c(142) = &H7046
        c(143) = &H6067
        c(144) = &H83B9
        c(145) = &H9398
        c(146) = &HA3FB
        c(147) = &HB3DA
        c(148) = &HC33D
        c(149) = &HD31C
        c(150) = &HE37F
        c(151) = &HF35E
        c(152) = &H2B1
        c(153) = &H1290
        c(154) = &H22F3
        c(155) = &H32D2
        c(156) = &H4235
        c(157) = &H5214
        c(158) = &H6277
        c(159) = &H7256
        c(160) = &HB5EA
        c(161) = &HA5CB
        c(162) = &H95A8
        c(163) = &H8589
        c(164) = &HF56E
        c(165) = &HE54F
        c(166) = &HD52C
        c(167) = &HC50D
        c(168) = &H34E2
        c(169) = &H24C3
        c(170) = &H14A0
        c(171) = &H481
        c(172) = &H7466
        c(173) = &H6447
        c(174) = &H5424
        c(175) = &H4405
        c(176) = &HA7DB
        c(177) = &HB7FA
        c(178) = &H8799
        c(179) = &H97B8
        c(180) = &HE75F
        c(181) = &HF77E
        c(182) = &HC71D
        c(183) = &HD73C
        c(184) = &H26D3
        c(185) = &H36F2
        c(186) = &H691
        c(187) = &H16B0
        c(188) = &H6657
        c(189) = &H7676
        c(190) = &H4615
        c(191) = &H5634
        c(192) = &HD94C
        c(193) = &HC96D
        c(194) = &HF90E
        c(195) = &HE92F
        c(196) = &H99C8
        c(197) = &H89E9
        c(198) = &HB98A
        c(199) = &HA9AB
        c(200) = &H5844
        c(201) = &H4865
        c(202) = &H7806
        c(203) = &H6827
        c(204) = &H18C0
        c(205) = &H8E1
        c(206) = &H3882
        c(207) = &H28A3
        c(208) = &HCB7D
        c(209) = &HDB5C
        c(210) = &HEB3F
        c(211) = &HFB1E
        c(212) = &H8BF9
        c(213) = &H9BD8
        c(214) = &HABBB
        c(215) = &HBB9A
        c(216) = &H4A75
        c(217) = &H5A54
        c(218) = &H6A37
        c(219) = &H7A16
        c(220) = &HAF1
        c(221) = &H1AD0
        c(222) = &H2AB3
        c(223) = &H3A92
        c(224) = &HFD2E
        c(225) = &HED0F
        c(226) = &HDD6C
        c(227) = &HCD4D
        c(228) = &HBDAA
        c(229) = &HAD8B
        c(230) = &H9DE8
        c(231) = &H8DC9
        c(232) = &H7C26
        c(233) = &H6C07
        c(234) = &H5C64
        c(235) = &H4C45
        c(236) = &H3CA2
        c(237) = &H2C83
        c(238) = &H1CE0
        c(239) = &HCC1
        c(240) = &HEF1F
        c(241) = &HFF3E
        c(242) = &HCF5D
        c(243) = &HDF7C
        c(244) = &HAF9B
        c(245) = &HBFBA
        c(246) = &H8FD9
        c(247) = &H9FF8
        c(248) = &H6E17
        c(249) = &H7E36
        c(250) = &H4E55
        c(251) = &H5E74
        c(252) = &H2E93
        c(253) = &H3EB2
        c(254) = &HED1
        c(255) = &H1EF0

        Dim i, crc_accum As Integer

        crc_accum = 0
        While ptr < Len
            ' The top byte of the running value XOR the next data byte picks the table entry.
            i = CType((crc_accum >> 8 And &HFF), Byte) Xor cp_data(ptr)
            ' crc_accum is an Integer, so bits above 16 pile up. Only bits 8 to 15 are read each
            ' step and the final mask drops the rest, so they never change the result. VB shifts
            ' do not raise overflow.
            crc_accum = CType(c(i), UInt16) Xor (crc_accum << 8)
            ptr = ptr + 1
        End While
        crc_accum = crc_accum And &HFFFF
        Return crc_accum

    End Function

End Module
