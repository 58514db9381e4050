' The course transfers rest on the uuencoding of MySql.vb and the crypto module.
Public Class CourseDataTests

    <Fact>
    Public Sub UuEncodeRoundTripsALengthThatIsNotAMultipleOf45()
        ' The buffer holds 2692 bytes, but only the first 2689 are filled and encoded. 2689 is 59
        ' × 45 + 34, so the last uuencoded line carries 34 bytes instead of a full 45, and the
        ' encoded text is checked for spaces.
        Dim course(2691) As Byte
        For i As Integer = 0 To 2688
            course(i) = CByte((i * 7 + 3) Mod 256)
        Next
        Dim encoded(4000) As Byte
        ' uuEncode takes the byte count separately from the array length and returns how many
        ' encoded bytes it wrote. That count bounds the ASCII text handed to uuDecode.
        Dim count As Integer = MySql.uuEncode(course, 2689, encoded, 0)
        Dim encodedText As String = System.Text.Encoding.ASCII.GetString(encoded, 0, count)
        Assert.DoesNotContain(" ", encodedText)

        Dim decoded(2699) As Byte
        ' uuDecode returns the number of bytes it decoded, so the full round trip must give back
        ' exactly 2689 bytes.
        Assert.Equal(2689, MySql.uuDecode(encodedText, decoded, 0))
        Assert.Equal(course.Take(2689), decoded.Take(2689))
    End Sub

    <Fact>
    Public Sub UuDecodeRefusesATruncatedLine()
        Dim decoded(100) As Byte
        ' In uuencoding, "M" announces a 45-byte line, which needs 60 encoded characters. Only 20
        ' follow, so the decoder must report -1 rather than a length.
        Assert.Equal(-1, MySql.uuDecode("M" & New String("!"c, 20), decoded, 0))
    End Sub

    ' Encrypted the documented way: each byte XORed with the bytes of "daldevan" in turn.
    Private Function Encrypt(ByVal plain() As Byte) As Byte()
        Dim key() As Byte = Text.Encoding.ASCII.GetBytes("daldevan")
        ' Byte i is XORed with key byte i Mod 8, so the key restarts every eight bytes from the
        ' start of the array.
        Return plain.Select(Function(b, i) CByte(b Xor key(i Mod key.Length))).ToArray
    End Function

    <Fact>
    Public Sub DecryptRestoresACourseInPlaceFromStart()
        ' The test uses &H1C60 (7264) bytes whose values follow i Mod 251. Because 251 is not a
        ' multiple of 8, the plaintext does not repeat in step with the key.
        Dim plain() As Byte = Enumerable.Range(0, &H1C60).Select(Function(i) CByte(i Mod 251)).ToArray
        ' The ciphertext sits after 10 zero bytes. decrypt must count its key position from offset
        ' 10 to restore the data, and it must leave the 10 leading bytes at zero.
        Dim buffer(&H1C60 + 9) As Byte
        Array.Copy(Encrypt(plain), 0, buffer, 10, plain.Length)
        crypto.decrypt(buffer, 10, plain.Length)
        Assert.Equal(plain, buffer.Skip(10).Take(plain.Length))
        Assert.All(buffer.Take(10), Sub(b) Assert.Equal(0, b))
    End Sub

    <Fact>
    Public Sub DecryptSmCourseDecryptsThenDecompresses()
        Dim html() As Byte = Text.Encoding.ASCII.GetBytes("<html><body>Green and hazards of course sm17</body></html>")
        Dim zipped As New IO.MemoryStream
        Using gzip As New IO.Compression.GZipStream(zipped, IO.Compression.CompressionMode.Compress)
            gzip.Write(html, 0, html.Length)
        End Using
        ' Two leading bytes come before the encrypted gzip stream. decryptSmCourse is given offset
        ' 2 and the remaining length, and it must return the original HTML after decrypting and
        ' then decompressing.
        Dim sent() As Byte = New Byte() {1, 2}.Concat(Encrypt(zipped.ToArray)).ToArray
        Assert.Equal(html, crypto.decryptSmCourse(sent, 2, sent.Length - 2))
    End Sub

End Class
