' golfunit: the stand-in of the golf GPS unit that valvinor looks after behind a USB serial port.
' It listens on 127.0.0.1:<port>, one connection at a time (a newer connection replaces the
' current one), and answers as spec/device-protocol.md (shared) says: the binary packet
' protocol of the plain unit and the Remote (Selnevex.vb) or the Micro's ASCII/XMODEM exchange
' (Micro.vb). Its first state comes from a data file; what the program writes lasts while the
' process runs and is never written back.
'
'   mono golfunit.exe <port> <datafile>
'   mono golfunit.exe image <out> <sw hex8> [hw hex8] [serial hex16] [body bytes]
'       writes an image with the header below (hw and serial default to zero, body 3000 bytes)
'
' Data file: one "key=value" a line, "#" starts a comment line. Hex values are written without
' spaces; a date is yyyy-mm-dd.
'   kind=plain|remote|micro
'   serial=    16 hex digits: user record bytes 10-17 (Micro: the text sent after $OKRD)
'   info= sw= hw=   user record info_version (4 hex), sw_version, hw_version (8 hex each);
'                   hw gives the model (spec 4), e.g. 00000007 C7000, 00010005 C5000
'   regdate= owner= address= phone=   owner fields (30/40/16 characters)
'   features= (8 hex)  clubs= (56 hex)  gps= (32 hex: on_time, latitude, longitude)
'   device0= device1=  info sw hw bootloader model (4 8 8 8 4 hex); sw or hw "*" = the unit's own.
'                      Sent for 2/5 when info_version byte 1 is 2 (device 0 model 0201 = C7001)
'   courses=   course capacity (default 10/40/100 by model, 120 for C7001, 40 for the Micro);
'              for a C7001 the program needs a multiple of 40 up to 1040, or 1070
'   licence=   a licence key (hex), as 1/0x16 adds them
'   remote= buggy=   serial(8 hex) model(4) sw(8) hw(8) bootloader(8): the Remote's 2/11 and 2/16
'   pin=       8 hex digits: the remote PIN (2/21)
'   course=slot|id|mapped version|mapped date|name|address|phone|pro|male pars|female pars|stroke index
'              id decimal, or x + 8 hex digits (xFF000003 = self-mapped); pars 18 digits; stroke
'              index 18 comma-separated numbers (kept for men and women, record 2820 and 2858) or
'              empty (then the course is stored without one)
'              Micro: course=NAME (its course list is names only)
'   game=slot|course slot|game id|yyyy-mm-dd hh:mm|handicap|score type 0-3|gender 0-1|18 holes
'              a hole is shots/putts/penalties/drive/flags, flags from F fairway, G green in
'              regulation, U up and down, S sand save ("-" none); course name, id, pars and
'              stroke index come from the course in its slot
'
' Image (1/0x22 firmware for the unit; 1/0x23 types 0 and 2 for the unit, 1 a splash screen that
' changes no version, 3 the remote, 4 the buggy): the stand-in's own header, then the body:
'   0-3 "VUIM"  4-5 header length 36 (BE)  6-7 header version 1  8-11 sw version (record layout)
'   12-15 hw version: bytes 2-3 must equal the target's, all zero fits any
'   16-23 serial: all zero fits any, else the target's (Remote/buggy: 4 zero bytes + its serial)
'   24-27 body length (BE)  28 encryption type 0  29-31 zero  32-33 body CRC  34-35 CRC of 0-33
'   CRCs are CRC-16/XMODEM. 1/0x21 answers 0 and sets the target's sw version to the image's,
'   or the spec's error code: 1 stream over 8 MiB, 2 bad stream prefix or magic, 3 packet
'   missing or no image, 4 header length, 5 header CRC, 6 header version, 7 hw or target
'   mismatch, 8 body length, 9 body CRC, A serial, B encryption.
Imports System.Net
Imports System.Net.Sockets

Module Program

    Public kind As String = "plain"
    Public user(155) As Byte
    Public devRec As Byte()() = New Byte(1)() {}
    Public devOwnSw(1), devOwnHw(1) As Boolean
    Public capacity As Integer
    Public courses As Byte()()                 ' by slot, 2900-byte records, Nothing = empty
    Public games As Byte()() = New Byte(10)() {}  ' by slot 1-10, 187-byte v2 records
    Public gameNames(10) As String
    Public licences As New List(Of Byte())
    Public remoteRec, buggyRec As Byte()       ' 20-byte records
    Public pin(3) As Byte
    Public serialText As String = ""
    Public microNames As New List(Of String)

    Sub Main(args As String())
        If args.Length > 0 AndAlso args(0) = "image" Then
            MakeImage(args)
            Return
        End If
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: golfunit.exe <port> <datafile>")
            Environment.Exit(2)
        End If
        LoadData(args(1))
        Console.WriteLine("golfunit: " & kind & " unit, " & If(kind = "micro", microNames.Count, courses.Count(Function(c) c IsNot Nothing)) & " courses, listening on 127.0.0.1:" & args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Serve(listener)
    End Sub

    Sub Serve(listener As TcpListener)
        Dim client As Socket = Nothing
        Dim buf As New List(Of Byte)
        Dim lastRx As DateTime = DateTime.Now
        Dim tmp(65535) As Byte
        Do
            If listener.Pending() Then
                If client IsNot Nothing Then client.Close()
                client = listener.AcceptSocket()
                client.NoDelay = True
                buf.Clear()
                Micro.Reset()
                Console.WriteLine("connected")
            End If
            If client Is Nothing Then
                Threading.Thread.Sleep(20)
                Continue Do
            End If
            Try
                If client.Poll(20000, SelectMode.SelectRead) Then
                    Dim n = client.Receive(tmp)
                    If n = 0 Then
                        client.Close()
                        client = Nothing
                        Console.WriteLine("disconnected")
                        Continue Do
                    End If
                    buf.AddRange(tmp.Take(n))
                    lastRx = DateTime.Now
                End If
                Dim idle = CInt(Math.Min(60000, (DateTime.Now - lastRx).TotalMilliseconds))
                Dim reply As Byte() = If(kind = "micro", Micro.Take(buf, idle), Selnevex.Take(buf, idle))
                If reply IsNot Nothing Then
                    ' Anything still pending was sent before this reply was read, so it is stale.
                    While client.Available > 0
                        client.Receive(tmp)
                    End While
                    client.Send(reply)
                End If
            Catch ex As SocketException
                client.Close()
                client = Nothing
                Console.WriteLine("connection lost: " & ex.Message)
            End Try
        Loop
    End Sub

    ' ---- the data file ----

    Sub LoadData(path As String)
        Dim courseLines As New List(Of String), gameLines As New List(Of String)
        For Each raw In IO.File.ReadAllLines(path)
            Dim line = raw.Trim()
            If line = "" OrElse line.StartsWith("#") OrElse Not line.Contains("=") Then Continue For
            Dim key = line.Substring(0, line.IndexOf("="c)).Trim().ToLower()
            Dim v = line.Substring(line.IndexOf("="c) + 1).Trim()
            Select Case key
                Case "kind" : kind = v.ToLower()
                Case "serial" : serialText = v
                Case "info" : Put(user, 0, HexBytes(v, 2))
                Case "sw" : Put(user, 2, HexBytes(v, 4))
                Case "hw" : Put(user, 6, HexBytes(v, 4))
                Case "regdate" : PutBE(user, 20, PackDate(v), 2)
                Case "owner" : PutStr(user, 22, 30, v)
                Case "address" : PutStr(user, 52, 40, v)
                Case "phone" : PutStr(user, 92, 16, v)
                Case "gps" : Put(user, 108, HexBytes(v, 16))
                Case "features" : Put(user, 124, HexBytes(v, 4))
                Case "clubs" : Put(user, 128, HexBytes(v, 28))
                Case "device0", "device1"
                    Dim d = CInt(key.Substring(6)), f = v.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                    devRec(d) = New Byte(15) {}
                    Put(devRec(d), 0, HexBytes(f(0), 2))
                    devOwnSw(d) = f(1) = "*"
                    devOwnHw(d) = f(2) = "*"
                    If Not devOwnSw(d) Then Put(devRec(d), 2, HexBytes(f(1), 4))
                    If Not devOwnHw(d) Then Put(devRec(d), 6, HexBytes(f(2), 4))
                    Put(devRec(d), 10, HexBytes(f(3), 4))
                    Put(devRec(d), 14, HexBytes(f(4), 2))
                Case "courses" : capacity = CInt(v)
                Case "licence", "license" : licences.Add(HexBytes(v, v.Length \ 2))
                Case "remote" : remoteRec = PeerRecord(v)
                Case "buggy" : buggyRec = PeerRecord(v)
                Case "pin" : pin = HexBytes(v, 4)
                Case "course" : courseLines.Add(v)
                Case "game" : gameLines.Add(v)
                Case Else : Console.Error.WriteLine("unknown key ignored: " & key)
            End Select
        Next

        If kind = "micro" Then
            For Each c In courseLines
                microNames.Add(c)
            Next
            If capacity = 0 Then capacity = 40
            Return
        End If
        Put(user, 10, HexBytes(serialText, 8))
        If capacity = 0 Then
            If IsC7001() Then
                capacity = 120
            ElseIf user(8) = 16 And user(9) = 16 Or user(9) = 48 Then
                capacity = 10
            ElseIf user(9) = 7 Then
                capacity = 100
            Else
                capacity = 40
            End If
        End If
        ReDim courses(capacity)
        For Each c In courseLines
            Dim f = c.Split("|"c)
            Dim slot = CInt(f(0)), si = If(f.Length > 10, f(10).Trim(), "")
            If slot < 1 Or slot > capacity Then Throw New Exception("course slot out of range: " & c)
            Dim r(2899) As Byte
            r(1) = If(si = "", 1, 2)
            PutBE(r, 2, slot, 2)
            PutBE(r, 4, If(f(1).StartsWith("x"), Convert.ToUInt32(f(1).Substring(1), 16), CLng(f(1))), 4)
            PutBE(r, 8, CInt(f(2)), 2)
            PutBE(r, 10, PackDate(f(3)), 2)
            PutStr(r, 12, 30, f(4))
            PutStr(r, 42, 40, f(5))
            PutStr(r, 82, 16, f(6))
            PutStr(r, 98, 16, f(7))
            Put(r, 114, PackPars(f(8)))
            Put(r, 123, PackPars(f(9)))
            For i = 0 To 2687
                r(132 + i) = (i * 7 + slot * 31) And &HFF     ' opaque course data
            Next
            If r(1) = 2 Then
                For h = 0 To 17
                    r(2820 + h) = CByte(si.Split(","c)(h))
                    r(2820 + 38 + h) = r(2820 + h)
                Next
            End If
            courses(slot) = r
        Next
        For Each g In gameLines
            Dim f = g.Split("|"c)
            Dim slot = CInt(f(0)), cs = CInt(f(1))
            Dim r(186) As Byte, c = If(cs >= 1 And cs <= capacity, courses(cs), Nothing)
            r(1) = 2
            PutBE(r, 2, cs, 2)
            PutBE(r, 22, CLng(f(2)), 4)
            Dim played = DateTime.ParseExact(f(3).Trim(), "yyyy-MM-dd HH:mm", Globalization.CultureInfo.InvariantCulture)
            PutBE(r, 26, PackDate(f(3)), 2)
            PutBE(r, 140, CLng((played - New DateTime(1970, 1, 1)).TotalSeconds), 4)
            r(144) = CByte(f(4))
            r(145) = CByte(f(5))
            r(146) = CByte(f(6))
            gameNames(slot) = ""
            If c IsNot Nothing Then
                Array.Copy(c, 114, r, 4, 18)                  ' male and female pars
                Array.Copy(c, 4, r, 28, 4)                    ' course web id
                Array.Copy(c, 2820 + If(r(146) = 1, 38, 0), r, 147, 18)
                gameNames(slot) = GetStr(c, 12, 30)
            End If
            Dim holes = f(7).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            For h = 0 To 17
                Dim p = holes(h).Split("/"c), o = 32 + h * 6
                r(o + 1) = CByte(p(0))
                r(o + 2) = CByte(p(1))
                r(o + 3) = CByte(p(2))
                PutBE(r, o + 4, CInt(p(3)), 2)
                For Each ch In p(4).ToUpper()
                    If "FGUS".IndexOf(ch) >= 0 Then r(o) = r(o) Or (1 << (2 * "FGUS".IndexOf(ch)))
                Next
            Next
            games(slot) = r
        Next
    End Sub

    Function PeerRecord(v As String) As Byte()
        Dim f = v.Split({" "c}, StringSplitOptions.RemoveEmptyEntries), r(19) As Byte
        r(1) = 1
        Put(r, 2, HexBytes(f(0), 4))
        Put(r, 6, HexBytes(f(1), 2))
        Put(r, 8, HexBytes(f(2), 4))
        Put(r, 12, HexBytes(f(3), 4))
        Put(r, 16, HexBytes(f(4), 4))
        Return r
    End Function

    ' The program's own C7001 test (sf:124-133) on the unit's records.
    Function IsC7001() As Boolean
        If user(1) <> 2 OrElse devRec(0) Is Nothing Then Return False
        Dim d = DeviceRecord(0)
        If d(14) = 4 AndAlso devRec(1) IsNot Nothing Then d = DeviceRecord(1)
        Return d(14) = 2 And d(15) = 1
    End Function

    Function DeviceRecord(d As Integer) As Byte()
        Dim r = CType(devRec(d).Clone(), Byte())
        If devOwnSw(d) Then Array.Copy(user, 2, r, 2, 4)
        If devOwnHw(d) Then Array.Copy(user, 6, r, 6, 4)
        Return r
    End Function

    ' ---- helpers ----

    Function Crc16(b As Byte(), start As Integer, endExcl As Integer) As Integer
        Dim crc = 0
        For i = start To endExcl - 1
            crc = crc Xor (CInt(b(i)) << 8)
            For k = 1 To 8
                crc = If((crc And &H8000) <> 0, (crc << 1) Xor &H1021, crc << 1) And &HFFFF
            Next
        Next
        Return crc
    End Function

    Function HexBytes(s As String, n As Integer) As Byte()
        Dim r(n - 1) As Byte
        s = s.Replace(" ", "")
        For i = 0 To Math.Min(n, s.Length \ 2) - 1
            r(i) = Convert.ToByte(s.Substring(i * 2, 2), 16)
        Next
        Return r
    End Function

    Sub Put(dst As Byte(), off As Integer, src As Byte())
        Array.Copy(src, 0, dst, off, src.Length)
    End Sub

    Sub PutBE(dst As Byte(), off As Integer, v As Long, n As Integer)
        For i = 0 To n - 1
            dst(off + i) = (v >> (8 * (n - 1 - i))) And &HFF
        Next
    End Sub

    Function BE(b As Byte(), off As Integer, n As Integer) As Long
        Dim v As Long = 0
        For i = 0 To n - 1
            v = (v << 8) Or b(off + i)
        Next
        Return v
    End Function

    Sub PutStr(dst As Byte(), off As Integer, len As Integer, s As String)
        Array.Clear(dst, off, len)
        Dim a = Text.Encoding.ASCII.GetBytes(s)
        Array.Copy(a, 0, dst, off, Math.Min(len, a.Length))
    End Sub

    Function GetStr(b As Byte(), off As Integer, len As Integer) As String
        Dim n = 0
        While n < len AndAlso b(off + n) <> 0
            n += 1
        End While
        Return Text.Encoding.ASCII.GetString(b, off, n)
    End Function

    ' Dates are 16 bits: year-2000 in 15-10, month in 9-6, day in 5-0 (spec 2.6.8).
    Function PackDate(s As String) As Integer
        Dim p = s.Trim().Split({"-"c, " "c})
        Return ((CInt(p(0)) - 2000) << 10) Or (CInt(p(1)) << 6) Or CInt(p(2))
    End Function

    ' 18 par digits, two holes a byte, odd hole in the high nibble.
    Function PackPars(s As String) As Byte()
        Dim r(8) As Byte
        For h = 0 To 17
            r(h \ 2) = r(h \ 2) Or (CInt(s(h).ToString()) << If(h Mod 2 = 0, 4, 0))
        Next
        Return r
    End Function

    Sub MakeImage(args As String())
        Dim body(If(args.Length > 5, CInt(args(5)), 3000) - 1) As Byte
        For i = 0 To body.Length - 1
            body(i) = (i * 13 + 5) And &HFF
        Next
        Dim h(35) As Byte
        Put(h, 0, Text.Encoding.ASCII.GetBytes("VUIM"))
        PutBE(h, 4, 36, 2)
        PutBE(h, 6, 1, 2)
        Put(h, 8, HexBytes(args(2), 4))
        If args.Length > 3 Then Put(h, 12, HexBytes(args(3), 4))
        If args.Length > 4 Then Put(h, 16, HexBytes(args(4), 8))
        PutBE(h, 24, body.Length, 4)
        PutBE(h, 32, Crc16(body, 0, body.Length), 2)
        PutBE(h, 34, Crc16(h, 0, 34), 2)
        IO.File.WriteAllBytes(args(1), h.Concat(body).ToArray())
    End Sub

End Module
