''' <summary>
''' Runs one session of device communication: it reads an optional command from the first
''' command-line argument, finds and identifies the attached unit, dispatches the command to a
''' dialog or routine, then opens Desktop modally and exits the application. The whole flow lives in
''' the Load handler; LoadCourseList and LoadCourses are called from its command dispatch. The
''' handler shares the SS_Connected, DetectingAttachedDevice and CancelCommunications flags with
''' WndProc, which reconnects or marks the unit disconnected on Windows device-change messages. It
''' also shares them with FormClosing, which turns a user close into a cancel request that the
''' course-loading loop polls. DetectingAttachedDevice must stay set during any device search so the
''' two paths never search at once.
''' </summary>
Public Class CommsProgressBar

    ''' <summary>
    ''' Because Desktop.ShowDialog blocks inside this handler, the cleanup and Application.Exit at
    ''' the end run only after the user closes Desktop, on every path through the method.
    ''' </summary>
    Private Sub CommsProgressBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim licenseKeys As New ArrayList
        Dim j As LicenseKeys
        Dim firmwareArgs() As String
        Dim deviceDetails As deviceDetail
        Dim driverPath As String
        Dim buggyUpgraded As Boolean
        Dim pairingMessageShown As Boolean

        ' buggyUpgraded starts True, so course downloads are allowed unless the license-key pass
        ' below runs and finds no keys at all.
        buggyUpgraded = True
        ' The form stays hidden on the driver-install path; only the interactive connection path
        ' makes it visible.
        Visible = False
        ' These shared flags are reset before any search, so WndProc and the course loop start
        ' from a known state.
        SS_Connected = False
        CancelCommunications = False
        deviceDetails = selnevexDetails

        pairingMessageShown = False

        ' Cleared first so that with no argument, or an argument without the prefix, no Case in
        ' the dispatch below matches.
        ssCommand = ""
        cmdID = ""

        Call RestoreCountryRegions()

        If My.Application.CommandLineArgs.Count > 0 Then
            If InStr(My.Application.CommandLineArgs.Item(0), "daldevan:") > 0 Then
                If InStr(My.Application.CommandLineArgs.Item(0), "=") > 0 Then
                    ' The prefix "daldevan:" is 9 characters, so text from position 10 on is
                    ' the command. For "daldevan:courseid=123", "=" is at 18, giving ssCommand
                    ' = Mid(s, 10, 8) = "courseid" and cmdID = Mid(s, 19, 3) = "123". The offset
                    ' assumes the prefix starts the argument.
                    ssCommand = Mid(My.Application.CommandLineArgs.Item(0), 10, InStr(My.Application.CommandLineArgs.Item(0), "=") - 10)
                    ' The length is Len minus the position of "=", so cmdID runs to the end of the
                    ' argument; an argument ending in "=" gives an empty cmdID.
                    cmdID = Mid(My.Application.CommandLineArgs.Item(0), InStr(My.Application.CommandLineArgs.Item(0), "=") + 1, Len(My.Application.CommandLineArgs.Item(0)) - InStr(My.Application.CommandLineArgs.Item(0), "="))
                Else
                    ' With no "=", everything after the prefix is the command and cmdID stays
                    ' empty, e.g. "<prefix>managecourses" gives ssCommand "managecourses".
                    ssCommand = Mid(My.Application.CommandLineArgs.Item(0), 10)
                End If
            Else
                ssCommand = ""
            End If
        End If

        ' The driver-install command skips command dispatch entirely and falls through to the
        ' Desktop dialog at the end.
        If ssCommand = "installusbdriver" Then
            driverPath = Application.StartupPath & "\inf\daldevan.inf"

            ' SetupCopyOEMInf is the Windows SetupAPI call that stages an INF in the system driver
            ' store; on failure an error is shown but the flow still continues to the prompt.
            If Not (SetupCopyOEMInf(driverPath, vbNullString, SPOST_PATH, 0, vbNullString, 0, 0, vbNullString)) Then
                MsgBox("There was a problem preinstalling the USB driver." & vbNewLine & ResultOfAPICall("InstallUsbDriver") & _
                       "Please contact " & Me.ProductName & " support for assistance.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Install USB Driver")
            End If

            If MessageBox.Show("Do you wish to install the daldevan Micro USB driver?" & vbNewLine & vbNewLine & _
                                "You should click 'No' if you have previously installed a daldevan Micro device." & vbNewLine & _
                                vbNewLine & _
                                "You should only click 'Yes' if you have just purchased a daldevan Micro device and this is the first time you have ever run the valvinor installation program.", _
                                "daldevan Micro USB driver installation", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                driverPath = Application.StartupPath & "\inf\micro_usb_driver.exe"
                ' Process.Start returns at once, so the driver installer runs alongside the device
                ' search that follows rather than before it.
                Process.Start(driverPath)
            End If


            ' On this path, updates are checked only when the found unit is the SS9000X type, its
            ' details load and it is registered.
            If FindSSDevice() Then
                If SS9000X Then
                    DeviceName = "daldevan"
                    If GetSS9000XDetails() Then
                        deviceDetails = selnevexDetails

                        If IsRegistered() Then
                            CheckForUpdates(deviceDetails)
                        End If
                    End If

                End If

            End If

        Else

            ' On the interactive path, the form is shown topmost as a progress window while the
            ' unit is contacted.
            Visible = True
            TopMost = True

            ' The "vx" prefix distinguishes the valvinor_x build in the version label.
            If Application.ProductName = "valvinor_x" Then
                ProductVersionLabel.Text = "vx" & Application.ProductVersion
            Else
                ProductVersionLabel.Text = "v" & Application.ProductVersion
            End If

            Try
                UpdateProgressBar(True, "Connecting to unit", 4, False, False)
                UpdateProgressBar(True, "", 0, False, False)
                ' Set for the whole search so WndProc, which can run while messages are pumped,
                ' does not start a second FindSSDevice; it is cleared after the Try, so a handled
                ' exception cannot leave it set.
                DetectingAttachedDevice = True

                If FindSSDevice() Then
                    SS_Connected = True
                    ' Branch order matters: Remote is tested before Micro and SS9000X, and the
                    ' final Else reads any other found unit through GetSelnevexDetails.
                    If Remote Then
                        If GetRemoteDetails() Then
                            If TorvaTroRemote Then
                                DeviceName = "TorvaTro Cart"
                            Else
                                DeviceName = "GPS Buggy"
                            End If
                            ' A remote also needs its paired unit's details; if they do not load,
                            ' the connection is marked failed and pairingMessageShown suppresses
                            ' the generic communication error later, so the user sees one message.
                            If GetSelnevexDetails() Then
                                pairingMessageShown = False
                            Else
                                MsgBox("You must pair and synchronise the remote and the ITB" & vbNewLine & _
                                        "before you can register the ITB and download courses.", MsgBoxStyle.Exclamation, "Synchronise Remote and ITB")
                                SS_Connected = False
                                pairingMessageShown = True
                            End If
                            ' These run even when pairing failed, and deviceDetails becomes
                            ' RemoteDetails either way.
                            GetRemotePin()
                            GetBuggyDetails()
                            deviceDetails = RemoteDetails

                        Else
                            MsgBox("There was an error retrieving remote details.", MsgBoxStyle.Exclamation, DeviceName)
                            SS_Connected = False
                        End If
                    ElseIf Micro Then
                        ' The Micro must be connected before its details are read; DisconnectMicro
                        ' after Desktop closes pairs with this call.
                        ConnectMicro()
                        DeviceName = "daldevan Micro"
                        If Not GetMicroDetails() Then
                            MsgBox("There was an error retrieving user details.", MsgBoxStyle.Exclamation, DeviceName)
                            SS_Connected = False
                        End If
                    ElseIf SS9000X Then
                        DeviceName = "daldevan"
                        If Not GetSS9000XDetails() Then
                            MsgBox("There was an error retrieving user details.", MsgBoxStyle.Exclamation, DeviceName)
                            SS_Connected = False
                        End If
                        deviceDetails = selnevexDetails

                    Else
                        DeviceName = "daldevan"
                        If Not GetSelnevexDetails() Then
                            MsgBox("There was an error retrieving user details.", MsgBoxStyle.Exclamation, DeviceName)
                            SS_Connected = False
                        End If
                        deviceDetails = selnevexDetails

                    End If

                Else
                    SS_Connected = False
                    ' No branch set DeviceName on this path, so the caption uses whatever value it
                    ' already held.
                    Text = "Failed to connect to " & DeviceName

                End If

            Catch excp As Exception
                ' Execution continues after the report, and SS_Connected keeps the value it had
                ' when the exception was thrown.
                HandleException(Name, excp)

            End Try

            DetectingAttachedDevice = False

            If SS_Connected Then

                If Micro Then
                    Text = "Connected to " & DeviceName & " - S/N: " & ssUserDetails.decimal_serial_number
                Else
                    Text = "Connected to " & DeviceName & " - S/N: " & ssUserDetails.decimal_serial_number
                End If

                ' Lets the new caption paint before the slower registration and network steps.
                Application.DoEvents()

                ' Needs model_id above 4 and sw_version element 3 of at least 7; e.g. model "5"
                ' with version byte 7 enables stroke indexing, while model "4" disables it
                ' whatever the version.
                If CInt(ssUserDetails.model_id) > 4 And ssUserDetails.sw_version(3) >= 7 Then

                    StrokeIndexSupport = True

                Else

                    StrokeIndexSupport = False

                End If

                ' Commands are dispatched only for a registered unit; an unregistered one goes to
                ' the registration handling in the Else branch.
                If IsRegistered() Then
                    If SS9000X Then
                        ' The SS9000X registration details are fetched only while config.dat is
                        ' missing from the unit's drive.
                        If Not IO.File.Exists(SS9000xDriveId & "daldevan\registration\config.dat") Then
                            Call GetSs9000XRegistrationDetails()
                        End If
                    End If

                    Call CheckForRegionUpdates()

                    ' Only remotes whose model_id bytes are 3 then 2 get this pass. A key with
                    ' IssueDate "0000-00-00" is pending: it is written with SetUpgradeLicense and
                    ' acknowledged by id only on success. A key with any other date counts as an
                    ' upgrade, and an empty key list sets buggyUpgraded False.
                    If Remote AndAlso (selnevexDetails.model_id(0) = 3 And selnevexDetails.model_id(1) = 2) Then
                        'buggy upgrade
                        Call GetLicenseKeys(licenseKeys)

                        If licenseKeys.Count > 0 Then
                            ' Each pending key is tried on its own; a failed one shows a message
                            ' and the loop moves to the next key.
                            For Each j In licenseKeys
                                If j.IssueDate = "0000-00-00" Then
                                    If SetUpgradeLicense(j.License) Then
                                        LicenseAckDownload(j.id)
                                    Else
                                        MessageBox.Show("Set upgrade license failed." & vbNewLine & "Please contact daldevan support.", "Upgrade License Failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                Else
                                    buggyUpgraded = True
                                End If
                            Next
                        Else
                            buggyUpgraded = False
                        End If
                    End If

                    ' A value matching no Case does nothing here. Each "remote" variant is refused
                    ' unless the unit is a Remote; when accepted, it rewrites ssCommand to the
                    ' plain command name before opening the same dialog as that command.
                    Select Case ssCommand
                        Case "registerunit"
                            ' registerunit does nothing for a Micro; an SS9000X re-reads its
                            ' registration details, and any other unit calls RegisterUnit.
                            If Not Micro Then
                                If SS9000X Then
                                    If Not GetSs9000XRegistrationDetails() Then
                                        MsgBox("Update to " & DeviceName & " failed. Please select " & vbNewLine & "the ""change my details"" tab and correct" & vbNewLine & "any errors.", MsgBoxStyle.Critical, DeviceName & " Update Failed")
                                    End If
                                Else
                                    If Not RegisterUnit() Then
                                        MsgBox("Update to " & DeviceName & " failed. Please select " & vbNewLine & "the ""change my details"" tab and correct" & vbNewLine & "any errors.", MsgBoxStyle.Critical, DeviceName & " Update Failed")
                                    End If
                                End If
                            End If
                        Case "edituser"
                            ' CommandAction is set before UserDetails opens: "edituser" here and
                            ' "register" in the unregistered branch.
                            CommandAction = "edituser"
                            UserDetails.ShowDialog()
                        Case "remoteedituser"
                            If Not Remote Then
                                MsgBox("You cannot edit daldevan user details on this web site." & vbNewLine & "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " Edit User Details")
                            Else
                                ssCommand = "edituser"
                                CommandAction = "edituser"
                                UserDetails.ShowDialog()
                            End If
                        ' For a registered unit, every register command only reports that the unit
                        ' is already registered.
                        Case "register"
                            MsgBox("Your " & DeviceName & " is already registered.", MsgBoxStyle.Critical, DeviceName)

                        Case "remoteregister"
                            If Not Remote Then
                                MsgBox("You cannot register your daldevan unit on this web site." & vbNewLine & "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " Register Unit")
                            Else
                                MsgBox("Your " & DeviceName & " is already registered.", MsgBoxStyle.Critical, DeviceName)
                            End If

                        Case "localregister"
                            MsgBox("Your " & DeviceName & " is already registered.", MsgBoxStyle.Critical, DeviceName)


                        Case "renew"
                            RenewSubscription()

                        Case "courseid"
                            ' buggyUpgraded is False only when the license pass above ran and
                            ' found no keys.
                            If buggyUpgraded Then
                                'get course(s)
                                CommandAction = "courseid"
                                CourseDownloads.ShowDialog()
                            Else
                                MessageBox.Show("You must purchase an upgrade to activate the daldevan software" & vbNewLine & "before you can download courses to the CalmeNex buggy." & vbNewLine & vbNewLine _
                                    & "Please call daldevan technical support on 1300 555 010 " & vbNewLine & "for more information.", "CalmeNex Buggy - daldevan upgrade", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                        Case "remotecourseid"
                            If Not Remote Then
                                MsgBox("You cannot download courses to daldevan on this web site." & vbNewLine & "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " Course Downloads")
                            Else
                                If buggyUpgraded Then
                                    'get course(s)
                                    ssCommand = "courseid"
                                    CommandAction = "courseid"
                                    CourseDownloads.ShowDialog()

                                Else
                                    MessageBox.Show("You must purchase an upgrade to activate the daldevan software" & vbNewLine & "before you can download courses to the CalmeNex buggy." & vbNewLine & vbNewLine _
                                        & "Please call daldevan technical support on 1300 555 010 " & vbNewLine & "for more information.", "CalmeNex Buggy - daldevan upgrade", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If

                        Case "loadcourses"
                            If SS9000X Then
                                DisplayMicroError()
                            Else
                                ' cmdID from the argument is the course list id, e.g.
                                ' "<prefix>loadcourses=12" loads list "12".
                                LoadCourseList(cmdID)
                            End If

                        Case "preloadcourses"
                            ' Course names come from a file the user picks, not from cmdID.
                            LoadCourses()

                        Case "managecourses"
                            ' Course and game management are refused for Micro and SS9000X units
                            ' through DisplayMicroError.
                            If Micro Or SS9000X Then
                                DisplayMicroError()
                            Else
                                CourseManagement.ShowDialog()
                            End If

                        Case "remotemanagecourses"
                            If Not Remote Then
                                MsgBox("You cannot manage daldevan courses on this web site." & vbNewLine & _
                                       "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " Course Downloads")
                            Else
                                ssCommand = "managecourses"
                                CourseManagement.ShowDialog()

                            End If

                        Case "managegames"
                            If Micro Or SS9000X Then
                                DisplayMicroError()
                            Else

                                GamesManagement.ShowDialog()
                            End If

                        Case "remotemanagegames"
                            If Not Remote Then
                                MsgBox("You cannot manage daldevan games on this web site." & vbNewLine & _
                                       "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " Course Downloads")
                            Else
                                ssCommand = "managegames"
                                GamesManagement.ShowDialog()

                            End If

                        Case "upgrade"

                            UpgradeSubscription()

                        Case "license"

                            UpgradeLicense()

                        Case "upgrade_firmware"
                            ' cmdID is "<first>,<target>". The first part goes to
                            ' DownLoadFirmware. The target 1, 2 or 3 picks remote, selnevex or
                            ' buggy details; any other target keeps deviceDetails as set above. A
                            ' cmdID with no comma throws on firmwareArgs(1), which is reported as an
                            ' invalid command format.
                            firmwareArgs = Split(cmdID, ",")
                            Try
                                Select Case firmwareArgs(1)
                                    Case "1"
                                        deviceDetails = RemoteDetails
                                    Case "2"
                                        deviceDetails = selnevexDetails
                                    Case "3"
                                        deviceDetails = BuggyDetails
                                End Select
                                ' E.g. cmdID "abc,3" calls DownLoadFirmware("abc", "upgrade",
                                ' BuggyDetails); an exception from DownLoadFirmware itself is also
                                ' caught and reported as an invalid command format.
                                DownLoadFirmware(firmwareArgs(0), "upgrade", deviceDetails)
                            Catch excp As Exception
                                MessageBox.Show("Invalid command format.", "Manual Upgrade", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                    End Select

                    ' This line must be here
                    CheckForUpdates(RemoteDetails)

                Else
                    ' Nothing happens while the internet is down. When the details say registered,
                    ' only an expired subscription with the renew command does anything; otherwise
                    ' ssCommand picks the registration path.
                    If Not InternetDown Then
                        Visible = False
                        If mRegistrationDetails.registered Then
                            If mRegistrationDetails.expired Then
                                If ssCommand = "renew" Then
                                    RenewSubscription()
                                End If
                            End If
                        Else
                            Select Case ssCommand
                                Case "register"
                                    RegisterDaldevan()
                                Case "localregister", "remoteregister"
                                    If Not Remote Then
                                        MsgBox("You cannot register a daldevan unit on this web site." & vbNewLine & "Please use the www.daldevan.example web site." & vbNewLine, MsgBoxStyle.Critical, DeviceName & " not registered")
                                    Else ' use the web version on the Remote
                                        CommandAction = "register"
                                        UserDetails.ShowDialog()
                                    End If

                                ' Any other command, including none, shows the registration
                                ' prompt; a Remote then opens the registration form, and any other
                                ' unit only clears cmdID.
                                Case Else
                                    MsgBox("Your " & DeviceName & " is not registered." & vbNewLine & "Please complete the registration form. ", MsgBoxStyle.Critical, DeviceName & " not registered")
                                    Visible = True
                                    If Remote Then
                                        CommandAction = "register"
                                        UserDetails.ShowDialog()
                                    Else
                                        cmdID = ""
                                    End If

                            End Select
                        End If

                    End If
                End If

            Else
                ' Skipped when the pairing message was already shown, so the user sees one error,
                ' not two.
                If Not pairingMessageShown Then

                    MsgBox("Communication could not be established with your " & DeviceName & "." & vbNewLine & "Please make sure your device is connected to your computer" & vbNewLine & "and is switched on.", MsgBoxStyle.Critical, "Communications Error")

                End If

            End If

        End If

        ' Every path ends here; the lines below run only once Desktop closes.
        Visible = False
        Desktop.ShowDialog()
        If Micro Then
            DisconnectMicro()
        End If


        Try
            ' The serial handle is closed only if it is nonzero; an exception from closing is
            ' reported and Application.Exit still runs.
            If myRS232Handle <> 0 Then
                CloseHandle(myRS232Handle)
            End If
        Catch excp As Exception
            HandleException(Name, excp)
        End Try

        Application.Exit()

    End Sub

    ''' <summary>
    ''' GetCourses fills courseList by reference from the list id; if it fails nothing loads.
    ''' Courses load in list order with DoEvents between them, so a close request can set
    ''' CancelCommunications, and a cancel stops the loop before the next course.
    ''' </summary>
    Private Function LoadCourseList(ByVal courseListId As String) As Boolean

        Dim courseList() As String
        Dim lcReturn As Boolean
        Dim lpCounter As Integer

        ' courseList is read only after GetCourses returns True.
        courseList = Nothing

        If GetCourses(courseListId, courseList) Then
            For lpCounter = 0 To courseList.Length - 1
                'get the course here
                LoadCourse(courseList(lpCounter))

                Application.DoEvents()

                If CancelCommunications Then
                    Exit For
                End If

            Next
        End If

        Return lcReturn

    End Function


    ''' <summary>
    ''' Loads courses named in a CSV or text file the user picks, one per line after a header; a
    ''' cancelled dialog loads nothing.
    ''' </summary>
    Private Function LoadCourses() As Boolean
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim textLine As String
        Dim courseLine() As String
        Dim textArray(0) As Char

        Dim lcReturn As Boolean

        OpenFileDialog1.Filter = "CSV file (*.csv)|*.csv|Text file (*.txt)|*.txt|All files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Using sr As New System.IO.StreamReader(OpenFileDialog1.FileName)

                textLine = sr.ReadLine()

                ' The first ReadLine discarded the header; an empty file leaves textLine Nothing
                ' here, so the loop never runs.
                textLine = sr.ReadLine()

                While Not (textLine Is Nothing)
                    ' Process the line. 

                    textArray(0) = ","c
                    courseLine = textLine.Split(textArray)

                    ' Only the first comma field is used, with double quotes removed: the line
                    ' "1234",Green loads course 1234, and a blank line passes an empty name.
                    LoadCourse(courseLine(0).Replace(Chr(34), ""))

                    textLine = sr.ReadLine()
                End While

            End Using

        End If

        Return lcReturn
    End Function

    ''' <summary>
    ''' Handles only WM_DEVICECHANGE with DBT_DEVNODES_CHANGED, the Windows notice that devices were
    ''' added or removed. A present unit is reconnected only when no search is running and it is not
    ''' already connected; an absent unit marks the link lost. Every message still reaches the base
    ''' handler, and exceptions are reported instead of leaving the message loop.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'This function is for the USB detection
        'This form receives the USB messages. It is then discarded
        Try

            If m.Msg = WM_DEVICECHANGE Then
                Try
                    Select Case m.WParam.ToInt32
                        Case DBT_DEVNODES_CHANGED

                            If SSDeviceAttached() Then
                                ' DoEvents during a search can deliver this message mid-search, so
                                ' this check keeps a second FindSSDevice from starting while Load
                                ' or an earlier notice is still searching.
                                If Not DetectingAttachedDevice Then
                                    If Not SS_Connected Then
                                        DetectingAttachedDevice = True
                                        If FindSSDevice() Then
                                            SS_Connected = True
                                            If Micro Then
                                                ConnectMicro()
                                            End If
                                            Application.DoEvents()
                                        End If
                                        DetectingAttachedDevice = False
                                    End If
                                End If
                            Else
                                ' Removal only clears SS_Connected; a Micro is disconnected only
                                ' after Desktop closes in Load.
                                SS_Connected = False
                                Application.DoEvents()
                            End If

                    End Select
                Catch excp As Exception
                    HandleException(Name, excp)
                End Try

            End If

            MyBase.WndProc(m)
        Catch excp As Exception
            HandleException(Name, excp)
        End Try


    End Sub

    ''' <summary>
    ''' A user close is cancelled and turned into a cancel request, which LoadCourseList checks
    ''' between courses; closes for any other reason, such as Application.Exit, proceed. The
    ''' DoEvents calls let pending messages run around setting the flag.
    ''' </summary>
    Private Sub CommsProgressBar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Application.DoEvents()
            CancelCommunications = True
            Application.DoEvents()
        End If

    End Sub

End Class
