' Test helpers: start the stand-ins of stubs/ on free loopback ports, run a test's body on a
' thread of its own with the program's forms, and answer the message boxes the program shows.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module StandIns

    ' The checkout, which the test command names (the test assembly runs from a shadow copy).
    Public ReadOnly Root As String = Environment.GetEnvironmentVariable("VALVINOR_ROOT")

    ' The processes a test started; Ui.Run stops them when the body ends.
    Private ReadOnly started As New List(Of Process)

    Private Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Private Function Start(ByVal program As String, ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo(program, arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.WorkingDirectory = Root
        Dim p As Process = Process.Start(info)
        AddHandler p.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then SyncLock Log : Log.Add(e.Data) : End SyncLock
        p.BeginOutputReadLine()
        started.Add(p)
        Return p
    End Function

    ' The lines the stand-ins logged.
    Public ReadOnly Log As New List(Of String)

    Private Sub WaitForPort(ByVal port As Integer)
        For i As Integer = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("nothing listens on port " & port)
    End Sub

    ' Starts the server stand-in with its data and the given data files of the test's own, and
    ' FTP; the server writes its address into the registry. Returns the HTTP base address.
    Public Function StartServer(ByVal ParamArray extraData() As String) As String
        Dim httpPort As Integer = FreePort(), ftpPort As Integer = FreePort()
        Dim data As String = String.Join(" ", {"stubs/server/serverdata.xml"}.Concat(extraData).Select(Function(f) """" & f & """"))
        Start("mono", "stubs/server/bin/Debug/net48/vendorserver.exe " & httpPort & " " & ftpPort & " " & data)
        Start("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & ftpPort & " -d stubs/server/ftp")
        WaitForPort(httpPort)
        WaitForPort(ftpPort)
        ' Mono keeps the registry values it read in memory, so this process sets them too.
        Dim url As String = "http://127.0.0.1:" & httpPort & "/"
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "HomeURL", url)
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "RegisterURL", url)
        Return url
    End Function

    ' Starts the unit stand-in with the data file stubs/unit/<name>.txt and points the native
    ' stand-in's device list at it.
    Public Sub StartUnit(ByVal name As String)
        Dim port As Integer = FreePort()
        Dim hwid As String = "USB\VID_1E6C&PID_0011"
        Select Case IO.File.ReadAllLines(IO.Path.Combine(Root, "stubs/unit/" & name & ".txt")).FirstOrDefault(Function(l) l.StartsWith("kind="))
            Case "kind=remote" : hwid = "USB\VID_1E6C&PID_0030"
            Case "kind=micro" : hwid = "USB\VID_067B&PID_2303"
        End Select
        Start("mono", "stubs/unit/bin/Debug/net48/golfunit.exe " & port & " stubs/unit/" & name & ".txt")
        WaitForPort(port)
        Environment.SetEnvironmentVariable("VALVINOR_UNIT_HWID", hwid)
        Environment.SetEnvironmentVariable("VALVINOR_UNIT_PORT", port.ToString)
    End Sub

    ' A slow serial line in place of the unit stand-in, listed as a unit with the given hardware id:
    ' the n-th request it reads is answered with the parts of replies(n) (Latin-1 text), 300 ms
    ' apart, as a unit's reply can arrive over several reads; then it hangs up. Returns the
    ' requests it read.
    Public Function StartSlowUnit(ByVal hwid As String, ByVal ParamArray replies()() As String) As List(Of Byte())
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim requests As New List(Of Byte())
        Dim line As New Thread(Sub()
                                   Using client As TcpClient = listener.AcceptTcpClient
                                       Dim stream As NetworkStream = client.GetStream, buffer(4095) As Byte
                                       For Each parts In replies
                                           Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
                                           SyncLock requests : requests.Add(buffer.Take(count).ToArray) : End SyncLock
                                           For Each part In parts
                                               Dim bytes() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(part)
                                               stream.Write(bytes, 0, bytes.Length)
                                               Thread.Sleep(300)
                                           Next
                                       Next
                                   End Using
                                   listener.Stop()
                               End Sub)
        line.IsBackground = True
        line.Start()
        Environment.SetEnvironmentVariable("VALVINOR_UNIT_HWID", hwid)
        Environment.SetEnvironmentVariable("VALVINOR_UNIT_PORT", CType(listener.LocalEndpoint, IPEndPoint).Port.ToString)
        Return requests
    End Function

    ' What CommsProgressBar_Load does before a job: connect, name the unit; returns whether it is
    ' registered.
    Public Function Connect() As Boolean
        Assert.True(FindSSDevice())
        SS_Connected = True
        If Micro Then
            ConnectMicro()
            DeviceName = "daldevan Micro"
            Assert.True(GetMicroDetails())
        Else
            DeviceName = "daldevan"
            Assert.True(GetSelnevexDetails())
            StrokeIndexSupport = CInt(ssUserDetails.model_id) > 4 And ssUserDetails.sw_version(3) >= 7
        End If
        Return IsRegistered()
    End Function

    Public Sub StopStandIns()
        For Each p As Process In started
            Try
                p.Kill()
                p.WaitForExit()
            Catch ex As InvalidOperationException
            End Try
        Next
        started.Clear()
        Environment.SetEnvironmentVariable("VALVINOR_UNIT_PORT", Nothing)
    End Sub

End Module

' Runs a test's body as the program runs: on a thread of its own (so the program's default forms
' are new), with the main form CommsProgressBar made but its Load (the whole start) left out
' unless the test starts it, and every message box answered and remembered.
Module Ui

    ' Texts of the message boxes shown, as "title: text".
    Public Shown As New List(Of String)
    ' The buttons to press on the next message boxes that ask; any other box gets its first button.
    Public Answers As New Queue(Of DialogResult)
    ' Called for every other form that is open and visible: the test drives or closes it.
    Public OnForm As Action(Of Form)

    Public Sub Run(ByVal body As Action, Optional ByVal withStart As Boolean = False)
        Shown.Clear()
        Answers.Clear()
        OnForm = Nothing
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                                AddHandler timer.Tick, AddressOf Answer
                                timer.Start()
                                Try
                                    If Not withStart Then
                                        Dim main As CommsProgressBar = Global.valvinor.My.MyProject.Forms.CommsProgressBar
                                        RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "CommsProgressBar_Load"), EventHandler)
                                    End If
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    timer.Stop()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        StopStandIns()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                Dim buttons() As Button = f.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Shown.Add(f.Text & ": " & f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Dim press As Button = buttons.First(Function(b) b IsNot Nothing)
                If buttons.Count(Function(b) b IsNot Nothing) > 1 AndAlso Answers.Count > 0 Then
                    Dim wanted As DialogResult = Answers.Dequeue
                    ' Mono's message box buttons carry no DialogResult, only their text.
                    press = buttons.First(Function(b) b IsNot Nothing AndAlso (b.DialogResult = wanted OrElse b.Text.Replace("&", "") = wanted.ToString))
                End If
                press.PerformClick()
            ElseIf f.Visible AndAlso OnForm IsNot Nothing AndAlso Not TypeOf f Is CommsProgressBar Then
                OnForm(f)
            End If
        Next
    End Sub

End Module
