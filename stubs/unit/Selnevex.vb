' golfunit: the golf GPS unit stand-in's binary packet protocol (spec 2), used by the plain unit
' and the Remote. Requests are framed by LEN and checked by CRC; each gets exactly one reply of
' LEN+2 bytes, built from the unit's state in Program.vb. A refused request gets a 12-byte reply
' with packet number and count 0 and status 0x0E, which every check in the program fails.
Module Selnevex

    Const MAX_STREAM As Integer = 8 * 1024 * 1024
    Dim upBuf(3079) As Byte, upGot As New HashSet(Of Integer)
    Dim imgBuf As Byte(), imgCmd, imgLen, imgCnt As Integer, imgOver As Boolean, imgGot As New HashSet(Of Integer)
    Dim lastEnd As Integer = 3                  ' a repeated 1/0x21 gets the same status

    Function Take(buf As List(Of Byte), idle As Integer) As Byte()
        Do While buf.Count >= 2
            Dim total = buf(0) + buf(1) * 256 + 2
            If total < 10 OrElse total > 1100 Then
                buf.RemoveAt(0)
                Continue Do
            End If
            If buf.Count < total Then Exit Do
            Dim q = buf.GetRange(0, total).ToArray()
            If Crc16(q, 2, total - 2) <> BE(q, total - 2, 2) Then
                buf.RemoveAt(0)
                Continue Do
            End If
            buf.Clear()                          ' surplus bytes
            Return Handle(q)
        Loop
        If buf.Count > 0 AndAlso idle > 300 Then buf.Clear()
        Return Nothing
    End Function

    Function Handle(q As Byte()) As Byte()
        Dim pk = CInt(BE(q, 4, 2)), cnt = CInt(BE(q, 6, 2)), r As Byte()
        Select Case q(2) * 256 + q(3)
            Case &H201
                r = Reply(q, user)
            Case &H205
                r = If(user(1) = 2 AndAlso q(10) <= 1 AndAlso devRec(q(10)) IsNot Nothing, Reply(q, DeviceRecord(q(10))), Reject(q))
            Case &H20B
                r = If(remoteRec Is Nothing, Reject(q), Reply(q, remoteRec))
            Case &H210
                r = If(buggyRec Is Nothing, Reject(q), Reply(q, buggyRec))
            Case &H215
                r = If(remoteRec Is Nothing, Reject(q), Reply(q, New Byte() {0, 1, pin(0), pin(1), pin(2), pin(3)}))
            Case &H218
                r = BinaryVersion(q, CInt(BE(q, 10, 2)))
            Case &H21C
                r = Reply(q, New Byte() {0, 1, CByte(Math.Min(255, licences.Count))})
            Case &H21F
                Dim p(5) As Byte
                p(1) = 1
                PutBE(p, 2, courses.Count(Function(c) c IsNot Nothing), 2)
                PutBE(p, 4, capacity, 2)
                r = Reply(q, p)
            Case &H21E
                If BE(q, 12, 2) = 1 Then
                    Dim p(279) As Byte
                    p(1) = 1
                    PutBE(p, 2, Math.Max(0, Array.FindIndex(courses, 1, Function(c) c Is Nothing)), 2)
                    r = Reply(q, p)
                ElseIf BE(q, 12, 2) = 15 Then
                    r = Reply(q, Chunk(ListBlob(CInt(BE(q, 10, 2)), 40), pk, 280))
                Else
                    r = Reject(q)
                End If
            Case &H204
                r = Reply(q, Chunk(ListBlob(1, If(cnt = 2, 10, If(cnt = 7, 40, If(cnt = 16, 100, capacity)))), pk, 280))
            Case &H207
                r = Reply(q, Chunk(GameListBlob(), pk, 280))
            Case &H302
                Dim s = CInt(BE(q, 10, 2))
                r = If(s < 1 Or s > capacity, Reject(q), Reply(q, Chunk(CourseBlob(s, q(9)), pk, 280)))
            Case &H306
                Dim g = CInt(BE(q, 10, 2))
                If g < 1 Or g > 10 OrElse games(g) Is Nothing Then
                    r = Reject(q)
                Else
                    Dim b(If(q(9) >= 2, 186, 139)) As Byte
                    Array.Copy(games(g), b, b.Length)
                    b(1) = If(q(9) >= 2, 2, 1)
                    r = Reply(q, b)
                End If
            Case &H101
                ' The program sends the serial and on_time/position back as zeros: keep ours.
                If q.Length = 166 Then
                    Array.Copy(q, 8 + 20, user, 20, 88)
                    Array.Copy(q, 8 + 124, user, 124, 32)
                    r = Ack(q, 0)
                Else
                    r = Reject(q)
                End If
            Case &H102
                r = CoursePacket(q, pk, cnt)
            Case &H105
                Dim s = CInt(BE(q, 10, 2))
                If s >= 1 And s <= capacity Then courses(s) = Nothing
                r = If(s >= 1 And s <= capacity, Ack(q, 0), Reject(q))
            Case &H109
                Dim g = CInt(BE(q, 10, 2))
                If g >= 1 And g <= 10 Then games(g) = Nothing
                r = If(g >= 1 And g <= 10, Ack(q, 0), Reject(q))
            Case &H116
                If q.Length = 78 Then
                    Dim key = q.Skip(10).Take(66).ToArray()
                    If Not licences.Any(Function(k) Trimmed(k).SequenceEqual(Trimmed(key))) AndAlso licences.Count < 255 Then licences.Add(key)
                    r = Ack(q, 0)
                Else
                    r = Reject(q)
                End If
            Case &H117
                Dim ok = q(10) >= 1 AndAlso q(10) <= licences.Count
                If ok Then licences.RemoveAt(q(10) - 1)
                r = Reply(q, New Byte() {13, If(ok, 0, &HE)})
            Case &H122, &H123
                r = ImagePacket(q, pk, cnt)
            Case &H121
                If imgBuf IsNot Nothing Then
                    lastEnd = EndImage()
                    imgBuf = Nothing
                End If
                r = Ack(q, lastEnd)
            Case Else
                r = Reject(q)
        End Select
        Console.WriteLine(String.Format("{0}/{1:X2} pk {2}/{3} ({4} bytes) -> {5} bytes{6}", q(2), q(3), pk, cnt, q.Length, r.Length, If(r.Length = 12 AndAlso (q(2) = 1 OrElse r(9) = &HE), ", status " & r(8) & "/" & r(9), "")))
        Return r
    End Function

    Function Reply(q As Byte(), payload As Byte()) As Byte()
        Dim r(payload.Length + 9) As Byte
        r(0) = (payload.Length + 8) And &HFF
        r(1) = (payload.Length + 8) >> 8
        Array.Copy(q, 2, r, 2, 6)
        Array.Copy(payload, 0, r, 8, payload.Length)
        PutBE(r, r.Length - 2, Crc16(r, 2, r.Length - 2), 2)
        Return r
    End Function

    Function Ack(q As Byte(), status As Integer) As Byte()
        Return Reply(q, New Byte() {0, CByte(status)})
    End Function

    Function Reject(q As Byte()) As Byte()
        Dim h = CType(q.Clone(), Byte())
        Array.Clear(h, 4, 4)
        Return Ack(h, &HE)
    End Function

    Function Chunk(blob As Byte(), pk As Integer, size As Integer) As Byte()
        Return blob.Skip(Math.Max(0, pk - 1) * size).Take(size).ToArray()
    End Function

    Function Trimmed(k As Byte()) As Byte()
        Dim n = k.Length
        While n > 0 AndAlso k(n - 1) = 0
            n -= 1
        End While
        Return k.Take(n).ToArray()
    End Function

    Function BinaryVersion(q As Byte(), type As Integer) As Byte()
        Dim p(11) As Byte
        p(1) = 1
        PutBE(p, 2, type, 2)
        Select Case type
            Case 2
                Array.Copy(user, 2, p, 4, 8)
            Case 3, 4
                Dim rec = If(type = 3, remoteRec, buggyRec)
                If rec Is Nothing Then Return Reject(q)
                Array.Copy(rec, 8, p, 4, 8)
            Case Else
                Return Reject(q)
        End Select
        Return Reply(q, p)
    End Function

    ' Course list: a 2-byte course count, then 42 bytes a slot from slot "first" on: slot, web id,
    ' mapped version and date, name, games played on it. Slots past the capacity show slot 0.
    Function ListBlob(first As Integer, n As Integer) As Byte()
        Dim b(1 + 42 * n) As Byte
        PutBE(b, 0, courses.Count(Function(c) c IsNot Nothing), 2)
        For i = 0 To n - 1
            Dim slot = first + i, o = 2 + 42 * i
            If slot > capacity Then Continue For
            PutBE(b, o, slot, 2)
            If courses(slot) IsNot Nothing Then
                Array.Copy(courses(slot), 4, b, o + 2, 38)
                PutBE(b, o + 40, games.Count(Function(g) g IsNot Nothing AndAlso BE(g, 2, 2) = slot), 2)
            End If
        Next
        Return b
    End Function

    Function GameListBlob() As Byte()
        Dim b(381) As Byte
        PutBE(b, 0, games.Count(Function(g) g IsNot Nothing), 2)
        For g = 1 To 10
            Dim o = 2 + 38 * (g - 1)
            PutBE(b, o, g, 2)
            If games(g) IsNot Nothing Then
                Array.Copy(games(g), 28, b, o + 2, 4)
                Array.Copy(games(g), 26, b, o + 6, 2)
                PutStr(b, o + 8, 30, gameNames(g))
            End If
        Next
        Return b
    End Function

    ' The record in the layout asked for: 2820 bytes for version 1, 2900 with the stroke index.
    Function CourseBlob(slot As Integer, version As Integer) As Byte()
        Dim b(If(version >= 2, 2899, 2819)) As Byte
        If courses(slot) IsNot Nothing Then
            Array.Copy(courses(slot), b, b.Length)
            If version < 2 Then b(1) = 1
        End If
        PutBE(b, 2, slot, 2)
        Return b
    End Function

    ' 1/2: 280 bytes a packet; the last one stores the record in the slot it names.
    Function CoursePacket(q As Byte(), pk As Integer, cnt As Integer) As Byte()
        Dim n = q.Length - 10, off = (pk - 1) * 280
        If pk = 1 Then upGot.Clear()
        If pk < 1 OrElse off + n > upBuf.Length Then Return Reject(q)
        Array.Copy(q, 8, upBuf, off, n)
        upGot.Add(pk)
        If pk < cnt Then Return Ack(q, 0)
        Dim total = off + n, slot = CInt(BE(upBuf, 2, 2))
        If Enumerable.Range(1, cnt).Any(Function(i) Not upGot.Contains(i)) OrElse (total <> 2820 And total <> 2900) OrElse slot < 1 OrElse slot > capacity Then Return Reject(q)
        Dim c(2899) As Byte
        Array.Copy(upBuf, c, total)
        c(1) = If(total = 2900, 2, 1)
        courses(slot) = c
        Console.WriteLine("course """ & GetStr(c, 12, 30) & """ stored in slot " & slot)
        Return Ack(q, 0)
    End Function

    ' 1/0x22 (1013 bytes a packet) and 1/0x23 (270): packet 1 starts a new stream.
    Function ImagePacket(q As Byte(), pk As Integer, cnt As Integer) As Byte()
        Dim size = If(q(3) = &H22, 1013, 270), n = q.Length - 10, off = (pk - 1) * size
        If pk = 1 Then
            imgBuf = New Byte(65535) {}
            imgCmd = q(3)
            imgLen = 0
            imgCnt = cnt
            imgOver = False
            imgGot.Clear()
        End If
        If imgBuf Is Nothing OrElse q(3) <> imgCmd OrElse pk < 1 Then Return Ack(q, 0)
        If off + n > MAX_STREAM + size Then
            imgOver = True
        Else
            If off + n > imgBuf.Length Then Array.Resize(imgBuf, Math.Max(imgBuf.Length * 2, off + n))
            Array.Copy(q, 8, imgBuf, off, n)
            imgLen = Math.Max(imgLen, off + n)
            imgGot.Add(pk)
        End If
        Return Ack(q, 0)
    End Function

    ' 1/0x21: checks the image received and applies its version (header at the top of Program.vb).
    Function EndImage() As Integer
        If imgOver Then Return 1
        If Enumerable.Range(1, imgCnt).Any(Function(i) Not imgGot.Contains(i)) Then Return 3
        Dim p = imgBuf, img As Byte(), type = 2
        If imgCmd = &H22 Then
            If imgLen < 2 OrElse p(0) <> 0 OrElse p(1) <> 1 Then Return 2
            img = p.Skip(2).Take(imgLen - 2).ToArray()
        Else
            If imgLen < 8 OrElse p(0) <> 0 OrElse p(1) <> 2 Then Return 2
            type = CInt(BE(p, 2, 2))
            If BE(p, 4, 4) > imgLen - 8 Then Return 8
            img = p.Skip(8).Take(CInt(BE(p, 4, 4))).ToArray()
        End If
        Dim rec = user, swOff = 2, hwOff = 6, serial(7) As Byte
        If type = 3 Or type = 4 Then
            rec = If(type = 3, remoteRec, buggyRec)
            If rec Is Nothing Then Return 7
            swOff = 8
            hwOff = 12
            Array.Copy(rec, 2, serial, 4, 4)
        ElseIf type <= 2 Then
            Array.Copy(user, 10, serial, 0, 8)
        Else
            Return 7
        End If
        If img.Length < 4 OrElse Text.Encoding.ASCII.GetString(img, 0, 4) <> "VUIM" Then Return 2
        If img.Length < 36 OrElse BE(img, 4, 2) <> 36 Then Return 4
        If Crc16(img, 0, 34) <> BE(img, 34, 2) Then Return 5
        If BE(img, 6, 2) <> 1 Then Return 6
        If BE(img, 12, 4) <> 0 AndAlso (img(14) <> rec(hwOff + 2) OrElse img(15) <> rec(hwOff + 3)) Then Return 7
        Dim body = CInt(Math.Min(BE(img, 24, 4), Integer.MaxValue))
        If body > img.Length - 36 Then Return 8
        If Crc16(img, 36, 36 + body) <> BE(img, 32, 2) Then Return 9
        If img.Skip(16).Take(8).Any(Function(x) x <> 0) AndAlso Not img.Skip(16).Take(8).SequenceEqual(serial) Then Return &HA
        If img(28) <> 0 Then Return &HB
        If type <> 1 Then Array.Copy(img, 8, rec, swOff, 4)       ' a splash image has no version
        Console.WriteLine("image type " & type & " applied, sw " & BitConverter.ToString(img, 8, 4))
        Return 0
    End Function

End Module
