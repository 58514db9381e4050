' The project's course encryption. Both members undo the same plain symmetric scheme:
' every byte from start on is XORed with the bytes of COURSE_KEY in turn, the first byte with
' the key's first byte. Running the scheme a second time gives the bytes back, so whoever
' encrypts a course (the course database) calls decrypt on the plain bytes.
' An Sm course is compressed with GZip first and then encrypted (SS9000XFunctions.vb).
Module crypto

    Private ReadOnly COURSE_KEY() As Byte = System.Text.Encoding.ASCII.GetBytes("daldevan")

    ' Decrypts length bytes of buffer in place, starting at start.
    Public Sub decrypt(ByRef buffer() As Byte, ByVal start As Integer, ByVal length As Integer)
        For i As Integer = 0 To length - 1
            buffer(start + i) = buffer(start + i) Xor COURSE_KEY(i Mod COURSE_KEY.Length)
        Next
    End Sub

    ' Returns length bytes of bytes from start, decrypted and then decompressed.
    Public Function decryptSmCourse(ByVal bytes() As Byte, ByVal start As Integer, ByVal length As Integer) As Byte()
        Dim plain(length - 1) As Byte
        Array.Copy(bytes, start, plain, 0, length)
        decrypt(plain, 0, length)
        Using unzipped As New IO.MemoryStream
            Using gzip As New IO.Compression.GZipStream(New IO.MemoryStream(plain), IO.Compression.CompressionMode.Decompress)
                gzip.CopyTo(unzipped)
            End Using
            Return unzipped.ToArray
        End Using
    End Function

End Module
