' golfunit: the golf GPS unit stand-in's Micro exchange (spec 3): "$XXXX" ASCII commands ended
' by CR ($CRDC by its NUL or a pause) and an XMODEM-CRC course upload, answered from the Micro's
' course names in Program.vb. An uploaded course is listed under the name its data starts with
' (1-20 printable characters ended by NUL), else as COURSE_<CRC of the data>; the same name
' replaces the old entry. A full list or an empty upload gets NAK for EOT, a $CRDC naming no
' listed course gets "$NODC" without CR, so the program sees no answer.
Module Micro

    Dim xmodem, committed As Boolean
    Dim data As New List(Of Byte), lastBlock As Integer

    Sub Reset()
        xmodem = False
    End Sub

    Function Take(buf As List(Of Byte), idle As Integer) As Byte()
        If xmodem Then
            While buf.Count > 0 AndAlso buf(0) <> 1 AndAlso buf(0) <> 4 AndAlso buf(0) <> 36
                buf.RemoveAt(0)
            End While
            If buf.Count = 0 Then Return Nothing
            If buf(0) = 4 Then
                buf.Clear()
                Return EndOfFile()
            End If
            If buf(0) = 1 Then
                If buf.Count < 133 Then
                    If idle > 1000 Then buf.Clear()
                    Return Nothing
                End If
                Dim b = buf.GetRange(0, 133).ToArray()
                buf.Clear()
                Return Block(b)
            End If
            xmodem = False                           ' a command ends the transfer
        End If
        While buf.Count > 0 AndAlso buf(0) <> 36
            If buf(0) = 4 Then                       ' EOT again after its ACK was missed
                buf.Clear()
                Return New Byte() {If(committed, 6, &H15)}
            End If
            buf.RemoveAt(0)
        End While
        If buf.Count = 0 Then Return Nothing
        Dim a = buf.ToArray(), endAt As Integer
        If a.Length >= 7 AndAlso Ascii(a, 0, 5) = "$CRDC" Then
            endAt = Array.IndexOf(a, CByte(0), 7)
            If endAt < 0 AndAlso idle > 100 Then endAt = a.Length
        Else
            endAt = Array.IndexOf(a, CByte(13))
        End If
        If endAt < 0 Then
            If idle > 1000 Then buf.Clear()
            Return Nothing
        End If
        buf.Clear()
        Return Command(a, endAt)
    End Function

    Function Command(a As Byte(), n As Integer) As Byte()
        Dim cmd = Ascii(a, 0, Math.Min(5, n)), r As String
        Select Case cmd
            Case "$FCON" : r = "$OKCN" & vbCr
            Case "$EXIT" : r = "$EXCN" & vbCr
            Case "$RDSN" : r = "$OKRD" & serialText & vbCr
            Case "$CRLS" : Return CourseList()
            Case "$NCFS", "$STRT"
                data.Clear()
                lastBlock = 0
                committed = False
                xmodem = cmd = "$STRT"
                r = If(xmodem, "C", "$OKFS" & vbCr)
            Case "$CRDC"
                Dim name = If(n > 7, Ascii(a, 7, n - 7), "")
                r = If(microNames.Remove(name), "$OKDC" & vbCr, "$NODC")
            Case Else : r = "$NOK" & vbCr
        End Select
        Console.WriteLine("micro " & Ascii(a, 0, n).Trim() & " -> " & r.Trim())
        Return Text.Encoding.ASCII.GetBytes(r)
    End Function

    ' "$OKCN", the course count, then each name in a 21-byte record (length byte 20, the name
    ' padded with zeros to 20 bytes), then 0 where the next record would start (at most 2000 bytes).
    Function CourseList() As Byte()
        Dim r As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("$OKCN"))
        r.Add(CByte(Math.Min(255, microNames.Count)))
        For Each nm In microNames
            If r.Count + 22 > 2000 Then Exit For
            r.Add(20)
            r.AddRange(Text.Encoding.ASCII.GetBytes(nm.PadRight(20, ChrW(0)).Substring(0, 20)))
        Next
        r.Add(0)
        Console.WriteLine("micro $CRLS -> " & microNames.Count & " courses")
        Return r.ToArray()
    End Function

    Function Block(b As Byte()) As Byte()
        If CInt(b(1)) + b(2) <> 255 OrElse Crc16(b, 3, 131) <> BE(b, 131, 2) Then Return New Byte() {&H15}
        If lastBlock > 0 AndAlso b(1) = (lastBlock And &HFF) Then Return New Byte() {6}     ' re-sent
        If b(1) <> ((lastBlock + 1) And &HFF) Then Return New Byte() {&H15}
        data.AddRange(b.Skip(3).Take(128))
        lastBlock += 1
        Return New Byte() {6}
    End Function

    Function EndOfFile() As Byte()
        xmodem = False
        Dim d = data.ToArray(), n = d.Length
        While n > 0 AndAlso d(n - 1) = &H1A
            n -= 1
        End While
        Dim z = Array.IndexOf(d, CByte(0))
        Dim name = If(z >= 1 AndAlso z <= 20 AndAlso d.Take(z).All(Function(c) c >= 32 And c < 127), Ascii(d, 0, z), "COURSE_" & Crc16(d, 0, n).ToString("X4"))
        If n = 0 OrElse (Not microNames.Contains(name) AndAlso microNames.Count >= capacity) Then
            Console.WriteLine("micro EOT refused")
            Return New Byte() {&H15}
        End If
        microNames.Remove(name)
        microNames.Add(name)
        committed = True
        Console.WriteLine("micro course """ & name & """ stored (" & n & " bytes, " & lastBlock & " blocks)")
        Return New Byte() {6}
    End Function

    Function Ascii(b As Byte(), off As Integer, n As Integer) As String
        Return Text.Encoding.ASCII.GetString(b, off, n)
    End Function

End Module
