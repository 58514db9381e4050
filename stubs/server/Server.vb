' Stand-in of the vendor's web server for valvinor (not part of the program): an HttpListener on
' 127.0.0.1 that answers the scripts of spec/server-protocol.md from Store (the course database,
' registrations, download records) and serves the browser pages. At start it writes HomeURL and
' RegisterURL under HKEY_LOCAL_MACHINE\Software\daldevan in Mono's registry, as the installer would.
' Usage: mono vendorserver.exe HTTPPORT FTPPORT DATAFILE [DATAFILE...]
Imports System.IO
Imports System.Net
Imports System.Text

Module Server

    Public HttpPort As Integer
    Public FtpPort As Integer
    Public BaseUrl As String

    Sub Main(ByVal args() As String)
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: vendorserver.exe HTTPPORT FTPPORT DATAFILE [DATAFILE...]")
            Environment.Exit(2)
        End If
        HttpPort = CInt(args(0))
        FtpPort = CInt(args(1))
        For i As Integer = 2 To args.Length - 1
            Store.Load(args(i))
        Next
        Store.Prepare()
        BaseUrl = "http://127.0.0.1:" & HttpPort & "/"
        Dim key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\daldevan")
        key.SetValue("HomeURL", BaseUrl)
        key.SetValue("RegisterURL", BaseUrl)
        key.Close()
        Dim listener As New HttpListener
        listener.Prefixes.Add(BaseUrl)
        listener.Start()
        Console.WriteLine("vendorserver: listening on " & BaseUrl & ", FTP files on port " & FtpPort)
        ' One request at a time: the store needs no locks, and the program asks one thing at a time.
        Do
            Dim ctx = listener.GetContext()
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.WriteLine("vendorserver: " & ex.ToString)
                Try
                    Reply(ctx, ErrorXml("Server error: " & ex.Message, "500"))
                Catch
                End Try
            End Try
        Loop
    End Sub

    Private Sub Handle(ByVal ctx As HttpListenerContext)
        Dim path = ctx.Request.Url.AbsolutePath
        Dim name = path.Substring(path.LastIndexOf("/"c) + 1).TrimEnd("?"c).ToLowerInvariant()
        Dim body As String
        Using ms As New MemoryStream
            ctx.Request.InputStream.CopyTo(ms)
            body = Encoding.UTF8.GetString(ms.ToArray)
        End Using
        Dim isPage = name = "register.php" OrElse name = "renew.php" OrElse name = "upgrade.php" OrElse name = "license.php" OrElse name = "changes.php" OrElse path.StartsWith("/test/")
        ' Scripts: the program's raw bodies keep "+" (it never encodes a space). Pages: browser forms.
        Dim f = ParseForm(ctx.Request.Url.Query.TrimStart("?"c), True)
        For Each kv In ParseForm(body, isPage)
            f(kv.Key) = kv.Value
        Next
        Dim answer As String
        If path = "/test/mark_paid" Then
            answer = Pages.MarkPaid(f)
        ElseIf isPage Then
            answer = Pages.Page(name, ctx.Request.HttpMethod, f)
            Reply(ctx, answer, "text/html; charset=utf-8")
            Console.WriteLine("vendorserver: " & ctx.Request.HttpMethod & " " & name & " " & ctx.Request.Url.Query)
            Exit Sub
        Else
            answer = Scripts.Run(name, f)
        End If
        Console.WriteLine("vendorserver: " & name & " " & Left(body, 200) & " -> " & Left(answer.Replace(vbLf, " "), 160))
        Reply(ctx, answer)
    End Sub

    ' HTTP 200 always: any other status is a "firewall" failure to the program.
    Private Sub Reply(ByVal ctx As HttpListenerContext, ByVal text As String, Optional ByVal type As String = "text/xml; charset=utf-8")
        Dim bytes = New UTF8Encoding(False).GetBytes(text)
        ctx.Response.StatusCode = 200
        ctx.Response.ContentType = type
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ' Splits name=value pairs at "&" and the first "=", ignores empty names, decodes %XX leniently.
    Public Function ParseForm(ByVal text As String, ByVal plusIsSpace As Boolean) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)
        For Each pair In text.Split("&"c)
            Dim eq = pair.IndexOf("="c)
            Dim key = Decode(If(eq < 0, pair, pair.Substring(0, eq)), plusIsSpace)
            If key <> "" Then f(key) = If(eq < 0, "", Decode(pair.Substring(eq + 1), plusIsSpace))
        Next
        Return f
    End Function

    Private Function Decode(ByVal s As String, ByVal plusIsSpace As Boolean) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        Do While i < s.Length
            Dim v As Integer
            If s(i) = "%"c AndAlso i + 2 < s.Length AndAlso Integer.TryParse(s.Substring(i + 1, 2), Globalization.NumberStyles.HexNumber, Nothing, v) Then
                sb.Append(ChrW(v))
                i += 3
            Else
                sb.Append(If(plusIsSpace AndAlso s(i) = "+"c, " "c, s(i)))
                i += 1
            End If
        Loop
        Return sb.ToString
    End Function

    ' Replies the program's XmlTextReader parsers can read: a declaration first (the first node is
    ' skipped), then one element per line (an end tag's extra Read must eat only a line break).
    Public Function XmlReply(ByVal root As String, ByVal body As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<" & root & ">" & vbLf & body & "</" & root.Split(" "c)(0) & ">" & vbLf
    End Function

    Public Function ErrorXml(ByVal message As String, ByVal code As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<error message=""" & Esc(message) & """ errorcode=""" & code & """/>" & vbLf
    End Function

    ' One element on its own line; empty values are left out (the program then keeps its default).
    Public Function El(ByVal name As String, ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Return "<" & name & ">" & Esc(value) & "</" & name & ">" & vbLf
    End Function

    Public Function Esc(ByVal s As String) As String
        Dim sb As New StringBuilder
        For Each c In If(s, "")
            Select Case c
                Case "&"c : sb.Append("&amp;")
                Case "<"c : sb.Append("&lt;")
                Case ">"c : sb.Append("&gt;")
                Case """"c : sb.Append("&quot;")
                Case Else
                    If AscW(c) >= 32 Then sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

End Module
