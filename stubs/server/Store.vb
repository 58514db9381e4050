' Stand-in of the vendor's web server: its store (not part of the program). Loads the data files
' (serverdata.xml and any a test adds), makes at start what that data describes (course data in the
' program's uuencoding, the encrypted Micro course, the encrypted Sm course pages, placeholder FTP
' files), and keeps in memory, while it runs, what the program sends.
' Records are dictionaries keyed by the element names of the replies (spec/server-protocol.md).
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq

Module Store

    Public Downloads As New List(Of Dictionary(Of String, String))
    Public Courses As New SortedDictionary(Of Integer, Dictionary(Of String, String))
    Public CourseLists As New Dictionary(Of String, String)
    Public Aerial As New List(Of Dictionary(Of String, String))
    Public SmCourses As New List(Of Dictionary(Of String, String))
    Public SmData As New Dictionary(Of String, String)              ' sm id -> base64 of the encrypted page
    Public Countries As New List(Of String())                       ' code, name
    Public RegionRows As New List(Of String())                      ' country code, region code, name
    Public RegionsVersion As String = "0"
    Public Registrations As New Dictionary(Of String, Dictionary(Of String, String))   ' by SSID
    Public Orders As New Dictionary(Of String, Dictionary(Of String, String))          ' paid orders
    Public Reserved As New Dictionary(Of Integer, String)           ' course id from course_new -> SSID
    Public Acks As New List(Of String)
    Public FtpDir As String
    Public FtpUser As String = "anonymous"
    Public FtpPassword As String = "guest"
    Public CourseDir As String = "courses"
    Public PageSize As Integer = 4

    Public Sub Load(ByVal file As String)
        Dim root = XDocument.Load(file).Root
        If A(root, "ftp") <> "" Then FtpDir = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(file)), A(root, "ftp"))
        If A(root, "ftpuser") <> "" Then FtpUser = A(root, "ftpuser") : FtpPassword = A(root, "ftppassword")
        For Each e In root.Descendants("download")
            Downloads.RemoveAll(Function(d) d("name") = A(e, "name"))
            Downloads.Add(Fields(e))
        Next
        For Each e In root.Descendants("courses")
            If A(e, "pagesize") <> "" Then PageSize = CInt(A(e, "pagesize"))
        Next
        For Each e In root.Descendants("course")
            Courses(CInt(A(e, "CourseID"))) = Fields(e)
        Next
        For Each e In root.Descendants("list")
            CourseLists(A(e, "id")) = e.Value.Trim
        Next
        For Each e In root.Descendants("catalogue")
            CourseDir = A(e, "dir")
        Next
        For Each e In root.Descendants("aerial")
            Aerial.Add(Fields(e))
        Next
        For Each e In root.Descendants("sm")
            SmCourses.Add(Fields(e))
        Next
        For Each e In root.Descendants("regions")
            RegionsVersion = A(e, "version")
            Countries.Clear()
            RegionRows.Clear()
            For Each c In e.Elements("country")
                Countries.Add({A(c, "code"), A(c, "name")})
                For Each r In c.Elements("region")
                    RegionRows.Add({A(c, "code"), A(r, "code"), A(r, "name")})
                Next
            Next
        Next
        ' A test's own registration, e.g. <registration SSID="..." DBCode="1" DateExpire="2020-01-01" .../>
        For Each e In root.Descendants("registration")
            Registrations(A(e, "SSID")) = Fields(e)
            If A(e, "DBCode") = "" Then Registrations(A(e, "SSID"))("DBCode") = "1"
        Next
    End Sub

    ' Makes what the data describes; FTP files only when missing, so a real image can replace one.
    Public Sub Prepare()
        Downloads.RemoveAll(Function(d) d("name") = "Regions")
        Downloads.Add(New Dictionary(Of String, String) From {{"name", "Regions"}, {"version", RegionsVersion}})
        For Each c In Courses.Values
            If Fld(c, "CourseData") = "" AndAlso Fld(c, "lat") <> "" Then
                Dim plain = MakeCourseData(c)
                Dim record(2688) As Byte                 ' byte 0 = 0: plain course data
                Array.Copy(plain, 0, record, 1, 2688)
                c("CourseData") = UuEncode(record)
                If Fld(c, "micro") = "1" Then
                    Dim blob(7264) As Byte               ' byte 0 = 2: the 7264 bytes after it are encrypted
                    blob(0) = 2
                    Text.Encoding.ASCII.GetBytes(Left("MICRO " & c("Name"), 30)).CopyTo(blob, 1)
                    Array.Copy(plain, 0, blob, 33, 2688)
                    crypto.decrypt(blob, 1, 7264)
                    c("MicroData") = UuEncode(blob)
                End If
            End If
        Next
        For Each s In SmCourses
            Dim packed As New MemoryStream
            Using gz As New GZipStream(packed, CompressionMode.Compress)
                Dim page = Text.Encoding.UTF8.GetBytes(SmPage(s))
                gz.Write(page, 0, page.Length)
            End Using
            Dim bytes = packed.ToArray
            crypto.decrypt(bytes, 0, bytes.Length)
            SmData(s("course_id")) = Convert.ToBase64String(bytes)
        Next
        If FtpDir Is Nothing Then Exit Sub
        For Each d In Downloads
            For Each k In {"filename", "golf_filename", "ap_filename", "demo_filename"}
                If Fld(d, k) = "" Then Continue For
                Dim file = Path.Combine(FtpDir, d("dir"), d(k))
                Dim note = "PLACEHOLDER, not a real " & If(file.EndsWith(".msi"), "installer", If(file.EndsWith(".bin"), "firmware image", "package")) & _
                    ": file " & d(k) & " (" & k & ") of download record " & d("name") & " version " & Fld(d, "version") & _
                    " of the vendor server stand-in, named in stubs/server/serverdata.xml. Replace it with a real file of the same name." & vbLf
                If Not file.EndsWith(".zip") Then
                    If Not IO.File.Exists(file) Then Directory.CreateDirectory(Path.GetDirectoryName(file)) : IO.File.WriteAllText(file, note)
                ElseIf k = "ap_filename" Then
                    WriteZip(file, New Dictionary(Of String, String) From {{"update/update.xml", "<?xml version=""1.0""?>" & vbLf & "<update version=""" & Fld(d, "ap_version") & """/>" & vbLf}, {"update/README.txt", note}})
                ElseIf k = "demo_filename" Then
                    WriteZip(file, New Dictionary(Of String, String) From {{"APP/version.ini", "[VERSION]" & vbCrLf & "ver=" & Fld(d, "demo_ap_version") & vbCrLf}, {"APP/README.txt", note}})
                Else
                    WriteZip(file, New Dictionary(Of String, String) From {{"README.txt", note}})
                End If
            Next
        Next
        Dim all As New Dictionary(Of String, String)
        For Each s In SmCourses
            all("data_sm/" & s("course_id") & "/" & s("course_id") & ".htm") = SmPage(s)
        Next
        WriteZip(Path.Combine(FtpDir, CourseDir, "data_sm.zip"), all)
        For Each c In Aerial
            WriteZip(Path.Combine(FtpDir, CourseDir, c("course_id") & ".zip"), New Dictionary(Of String, String) From {{c("course_id") & "/" & c("course_id") & ".htm", SmPage(c)}})
        Next
    End Sub

    Private Sub WriteZip(ByVal file As String, ByVal entries As Dictionary(Of String, String))
        If IO.File.Exists(file) Then Exit Sub
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Using zip As New ZipArchive(IO.File.Create(file), ZipArchiveMode.Create)
            For Each kv In entries
                Using w As New StreamWriter(zip.CreateEntry(kv.Key).Open())
                    w.Write(kv.Value)
                End Using
            Next
        End Using
    End Sub

    ' The course page of an SS9000X course (made by the stand-in from the catalogue entry).
    Private Function SmPage(ByVal s As Dictionary(Of String, String)) As String
        Return "<html><head><title>" & Server.Esc(s("course_name")) & "</title></head><body>" & vbLf & _
            "<h1>" & Server.Esc(s("course_name")) & "</h1>" & vbLf & "<p>" & Server.Esc(Fld(s, "course_clubname")) & " " & Server.Esc(s("course_address")) & "</p>" & vbLf & _
            "<p>Course " & s("course_id") & ", updated " & s("course_updated") & ", at " & s("course_longitude") & "," & s("course_latitude") & "</p>" & vbLf & "</body></html>" & vbLf
    End Function

    ' 2688 bytes of course data: 18 holes of 40 bytes (par, 3 zero bytes, then tee, green front,
    ' centre and back as latitude and longitude in millionths of a degree, Int32 big-endian), laid
    ' out around the course's lat/lon; the rest is zero.
    Private Function MakeCourseData(ByVal c As Dictionary(Of String, String)) As Byte()
        Dim d(2687) As Byte
        Dim lat = Val(c("lat")), lon = Val(c("lon")), par = Fld(c, "ParHoleMale")
        For h As Integer = 0 To 17
            Dim angle = h * Math.PI / 9, length = 0.0012 * Val(Mid(par, h + 1, 1))
            d(h * 40) = CByte(Val(Mid(par, h + 1, 1)))
            For k As Integer = 0 To 3
                Dim dist = If(k = 0, 0, length + (k - 2) * 0.00015)
                PutInt(d, h * 40 + 4 + k * 8, (lat + 0.004 * Math.Sin(angle) + dist * Math.Cos(angle + 1)) * 1000000.0)
                PutInt(d, h * 40 + 8 + k * 8, (lon + 0.004 * Math.Cos(angle) + dist * Math.Sin(angle + 1)) * 1000000.0)
            Next
        Next
        Return d
    End Function

    Private Sub PutInt(ByVal d() As Byte, ByVal pos As Integer, ByVal value As Double)
        Dim v = CInt(Math.Round(value))
        For i As Integer = 0 To 3
            d(pos + i) = CByte((v >> (24 - 8 * i)) And &HFF)
        Next
    End Sub

    ' The program's uuencoding (MySql.vb uuEncode): chunks of 45 bytes, each a length character then
    ' groups of 4 characters chr(32 + sextet), sextet 0 written as "`", no line breaks.
    Public Function UuEncode(ByVal b() As Byte) As String
        Dim sb As New Text.StringBuilder
        Dim p As Integer = 0
        Do While p < b.Length
            Dim n = Math.Min(45, b.Length - p)
            sb.Append(UuChar(n))
            For i As Integer = p To p + n - 1 Step 3
                Dim b0 = b(i), b1 = If(i + 1 < b.Length, b(i + 1), 0), b2 = If(i + 2 < b.Length, b(i + 2), 0)
                sb.Append(UuChar(b0 >> 2)).Append(UuChar(((b0 And 3) << 4) Or (b1 >> 4))).Append(UuChar(((b1 And 15) << 2) Or (b2 >> 6))).Append(UuChar(b2 And 63))
            Next
            p += n
        Loop
        Return sb.ToString
    End Function

    Private Function UuChar(ByVal v As Integer) As Char
        Return If(v = 0, "`"c, ChrW(32 + v))
    End Function

    ' The byte count the program's uuDecode returns for s, or -1 when s is too short.
    Public Function UuLength(ByVal s As String) As Integer
        Dim pos As Integer = 0, total As Integer = 0
        Do
            If pos >= s.Length Then Return -1
            Dim n = AscW(s(pos)) - 32
            total += n
            pos += 1 + 4 * ((n + 2) \ 3)
            If pos > s.Length Then Return -1
            If n < 45 Then Return total
        Loop
    End Function

    Public Function Fields(ByVal e As XElement) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each at In e.Attributes
            d(at.Name.LocalName) = at.Value
        Next
        Return d
    End Function

    Public Function A(ByVal e As XElement, ByVal name As String) As String
        Return If(e.Attribute(name) Is Nothing, "", e.Attribute(name).Value)
    End Function

    Public Function Fld(ByVal d As Dictionary(Of String, String), ByVal key As String) As String
        Dim v As String = Nothing
        Return If(d IsNot Nothing AndAlso d.TryGetValue(key, v), v, "")
    End Function

    ' The full registration of ssid (DBCode 1), or Nothing; a pending web registration is DBCode 9.
    Public Function Registered(ByVal ssid As String) As Dictionary(Of String, String)
        Dim r As Dictionary(Of String, String) = Nothing
        If Registrations.TryGetValue(ssid, r) AndAlso Fld(r, "DBCode") = "1" Then Return r
        Return Nothing
    End Function

    ' Expired once the expiry date has passed.
    Public Function Expired(ByVal r As Dictionary(Of String, String)) As Boolean
        Return Fld(r, "NeverExpire") <> "1" AndAlso Fld(r, "DateExpire") <> "" AndAlso Date.Today > ParseDate(r("DateExpire"))
    End Function

    Public Function ParseDate(ByVal s As String) As Date
        Return Date.ParseExact(s, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function DateText(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
    End Function

    ' A new registration: the membership asked for, from today, expiring a year later.
    Public Sub StartMembership(ByVal r As Dictionary(Of String, String))
        r("DBCode") = "1"
        r("DateRegistered") = DateText(Date.Today)
        r("DateExpire") = DateText(Date.Today.AddYears(1))
        r("NeverExpire") = "0"
        r("IsStolen") = "0"
    End Sub

    Public Function FtpUrl(ByVal dir As String) As String
        Return "ftp://127.0.0.1:" & Server.FtpPort & "/" & dir
    End Function

End Module
