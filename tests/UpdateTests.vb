' Updates at start: the unit's and the Remote's firmware against the server's download records,
' a local image written by the upgrade_firmware job, and the rules they rest on.
Public Class UpdateTests

    ' The Update dialogs shown, as "text version".
    Private ReadOnly offers As New List(Of String)

    ' Clears the reminder dates (machine-wide) of the program and of the unit's parts, and answers
    ' every Update dialog by pressing the button the test picks.
    Private Sub AnswerOffers(ByVal press As Func(Of Update, Button))
        offers.Clear()
        ' Cleared here; AcceptOffers sets it afterwards.
        ssCommand = ""
        For Each name As String In {"NextSAUpdate", "NextSSUpdate", "NextRMUpdate", "NextMCUpdate"}
            ' Each reminder is set to today, under HKLM, so the date another test left behind
            ' (such as AskMeAgain's three days) does not hold this test's offers back.
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", name, Date.Today)
        Next
        Ui.OnForm = Sub(f)
                        Dim u As Update = TryCast(f, Update)
                        If u IsNot Nothing Then
                            offers.Add(u.newVersionTextLabel.Text & " " & u.NewVersionLabel.Text)
                            ' Pressed directly: Update's handler closes the dialog itself, and no
                            ' nested box has to be answered first.
                            press(u).PerformClick()
                        End If
                    End Sub
    End Sub

    ' Yes to the unit's parts; the command upgrade_unit leaves the program's own offer out.
    Private Sub AcceptOffers()
        AnswerOffers(Function(u) u.UpdateYesButton)
        ' This has to come after AnswerOffers, which resets ssCommand to "".
        ssCommand = "upgrade_unit"
    End Sub

    <Fact>
    Public Sub CheckForUpdatesHandsTheNewerProgramToTheInstaller()
        Dim installs As String = IO.Path.GetTempFileName()
        ' The installer call is recorded in this file. An empty file means nothing has been handed
        ' over yet.
        Environment.SetEnvironmentVariable("VALVINOR_MSIEXEC_LOG", installs)
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   AnswerOffers(Function(u) u.UpdateYesButton)
                   Assert.True(FindSSDevice() And GetSelnevexDetails() And IsRegistered())
                   CheckForUpdates(RemoteDetails)
                   ' Waits up to 50 × 100 ms, about 5 s, for the installer log to be written,
                   ' since it may arrive after CheckForUpdates returns.
                   For i As Integer = 1 To 50
                       If IO.File.ReadAllText(installs) <> "" Then Exit For
                       Threading.Thread.Sleep(100)
                   Next
               End Sub)
        ' offers is a field, so it is still readable here after Ui.Run has disposed the forms and
        ' stopped the processes.
        Assert.Equal({"A new version of valvinor software is available. 1.0.1"}, offers)
        Assert.EndsWith("/daldevan/software/valvinor-1.0.1.msi (found)" & vbLf, IO.File.ReadAllText(installs))
    End Sub

    <Fact>
    Public Sub AskMeAgainHoldsEachOfferBackUntilItsDate()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   AnswerOffers(Function(u)
                                                u.UpdateDaysTextBox.Text = "3"
                                                Return u.UpdateCheckAgainButton
                                            End Function)
                   Assert.True(FindSSDevice() And GetSelnevexDetails() And IsRegistered())
                   ' The first check offers the program and the second offers the firmware.
                   ' Neither offer comes back, because "3 days" moved each date ahead.
                   CheckForUpdates(RemoteDetails)
                   CheckForUpdates(RemoteDetails)
                   Assert.Equal({"A new version of valvinor software is available. 1.0.1", "A new version of daldevan software is available. 7.9"}, offers)
                   For Each name As String In {"NextSAUpdate", "NextSSUpdate"}
                       Assert.Equal(Date.Today.AddDays(3), CDate(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", name, Nothing)))
                   Next
               End Sub)
    End Sub

    ' An image in the unit stand-in's format, made by the stand-in itself.
    Private Function MakeImage(ByVal sw As String, ByVal hw As String, ByVal bodyBytes As Integer) As String
        ' The name carries both the version and the size, so the images of different cases do not
        ' overwrite each other.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, "valvinor-test-" & sw & "-" & bodyBytes & ".bin")
        ' The unit program builds the image from its arguments: file, software and hardware ids, a
        ' sixteen-digit field of zeros, and the body size.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "stubs/unit/bin/Debug/net48/golfunit.exe image """ & file & """ " & sw & " " & hw & " 0000000000000000 " & bodyBytes) With {.UseShellExecute = False, .WorkingDirectory = Root})
        ' The file must be complete before any test flashes it.
        p.WaitForExit()
        Return file
    End Function

    Private Function Version(ByVal d As deviceDetail) As String
        ' Index 3 is the major part and index 1 the minor, so {0, 9, 0, 7} reads "7.9" and
        ' "00080007" reads "7.8".
        Return d.sw_version(3) & "." & d.sw_version(1)
    End Function

    <Theory>
    <InlineData("plain", "7.9", "00-09-00-07")>
    <InlineData("../../tests/data/c1040", "3.9", "00-09-00-03")>
    Public Sub CheckForUpdatesFlashesTheNewerFirmwareOnce(ByVal unit As String, ByVal newVersion As String, ByVal sw As String)
        ' StartUnit reads "stubs/unit/" & name & ".txt", so this path resolves to
        ' tests/data/c1040.txt.
        StartUnit(unit)
        StartServer("tests/data/registered.xml", "tests/data/registered-more.xml")
        Ui.Run(Sub()
                   AcceptOffers()
                   Assert.True(FindSSDevice() And GetSelnevexDetails() And IsRegistered())
                   SS_Connected = True      ' as CommsProgressBar's Load sets it on connecting
                   CheckForUpdates(RemoteDetails)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal(newVersion, Version(selnevexDetails))
                   ' A second check after the flash must not offer the same version again; offers
                   ' must still hold exactly one entry.
                   CheckForUpdates(RemoteDetails)
                   Assert.Equal({"A new version of daldevan software is available. " & newVersion}, offers)
               End Sub)
        ' Log is kept after StopStandIns, so the unit's report that it applied the image can be
        ' checked here.
        Assert.Contains("image type 2 applied, sw " & sw, Log)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesSendsTheRemotesThreeImagesOnce()
        StartUnit("remote")
        StartServer("tests/data/registered-more.xml")
        Ui.Run(Sub()
                   AcceptOffers()
                   Assert.True(FindSSDevice() And Remote)
                   SS_Connected = True
                   Assert.True(GetRemoteDetails() And GetSelnevexDetails())
                   ' Called without a check, for what it reads from the Remote before
                   ' GetBuggyDetails.
                   GetRemotePin()
                   Assert.True(GetBuggyDetails() And IsRegistered())
                   CheckForUpdates(RemoteDetails)
                   Assert.True(GetRemoteDetails())
                   ' As above, the second check must offer nothing more: each of the three parts
                   ' is offered once.
                   CheckForUpdates(RemoteDetails)
                   Assert.Equal({"A new version of daldevan software is available. 6.9",
                                 "A new version of motor control software is available. 8.9",
                                 "A new version of remote software is available. 6.9"}, offers)
                   Assert.Equal({"6.9", "8.9", "6.9"}, {Version(selnevexDetails), Version(BuggyDetails), Version(RemoteDetails)})
               End Sub)
    End Sub

    <Fact>
    Public Sub UpgradeFirmwareWritesALocalImageToTheChosenPart()
        StartUnit("remote")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice() And GetRemoteDetails() And GetSelnevexDetails())
                   SS_Connected = True
                   ' Only the part given, RemoteDetails, is flashed; the main unit must keep 6.4.
                   Assert.True(DownLoadFirmware(IO.Path.Combine(Root, "stubs/server/ftp/firmware/remote0601-6.9.bin"), "upgrade", RemoteDetails))
                   Assert.True(GetRemoteDetails())
                   Assert.Equal("6.9", Version(RemoteDetails))
                   Assert.Equal("6.4", Version(selnevexDetails))
               End Sub)
    End Sub

    <Fact>
    Public Sub ADamagedImageGetsTheUnitsErrorCodeAndMessage()
        StartUnit("plain")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice() And GetSelnevexDetails())
                   SS_Connected = True
                   ' The unit's error code 9 must come back in the message box, and the firmware
                   ' must stay at 7.2.
                   Assert.False(DownLoadFirmware(IO.Path.Combine(Root, "tests/data/damaged-7.9.bin"), "upgrade", selnevexDetails))
                   Assert.Equal({DeviceName & " Firmware Upgrade: Firmware upgrade failed." & vbCrLf & "Error code: 9" & vbCrLf & "Error description: " & FIRMWARE_ERROR_CODE_9}, Ui.Shown)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("7.2", Version(selnevexDetails))
               End Sub)
    End Sub

    ' Image sizes at the packet edges: less than one packet, exactly one or two packets of the
    ' stream (1/0x22: 2 + image in 1013-byte packets; 1/0x23: 8 + image in 270-byte packets).
    <Theory>
    <InlineData("plain", 64)>
    <InlineData("plain", 1011 - 36)>
    <InlineData("plain", 2024 - 36)>
    <InlineData("remote", 64)>
    <InlineData("remote", 262 - 36)>
    <InlineData("remote", 532 - 36)>
    Public Sub AnImageOfAnySizeArrivesWhole(ByVal unit As String, ByVal bodyBytes As Integer)
        ' The body size puts the stream at a packet edge. With 36 further bytes of image, plus 2
        ' for 1/0x22 or 8 for 1/0x23, the sums are 2 + 36 + 975 = 1013 and 2 + 36 + 1988 = 2026
        ' for one and two packets, and 8 + 36 + 226 = 270 and 8 + 36 + 496 = 540 for the Remote.
        Dim image As String = MakeImage("00080007", "00000000", bodyBytes)
        StartUnit(unit)
        Ui.Run(Sub()
                   Assert.True(FindSSDevice() And GetSelnevexDetails())
                   SS_Connected = True
                   Assert.True(DownLoadFirmware(image, "upgrade", selnevexDetails))
                   ' No box of any kind may appear.
                   Assert.Empty(Ui.Shown)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("7.8", Version(selnevexDetails))
               End Sub)
    End Sub

    ' The SS9000X drive cannot be attached here: its details are set as GetSS9000XDetails leaves
    ' them, after an is_registered reply that lists no download record.
    <Fact>
    Public Sub CheckForUpdatesPassesOverAnSS9000XWithoutADownloadRecord()
        Ui.Run(Sub()
                   ' No unit or server is started. The cleared versions and the fields below give
                   ' CheckForUpdates an SS9000X with nothing to compare against.
                   Array.Clear(firmwareVersions, 0, firmwareVersions.Length)
                   ssUserDetails.model_id = C9001
                   selnevexDetails.hw_id = "H0100"
                   selnevexDetails.fm_version = "V2.12b1"
                   selnevexDetails.ap_version = "3.7.0"
                   CheckForUpdates(RemoteDetails)
                   ' Nothing may be offered and no error shown.
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub NewVersionComparesEachPartAsANumber()
        softwareVersion = C7000
        Dim unit As New deviceDetail With {.sw_version = {0, 9, 0, 7}}
        ' Each part is compared as a number: "7.10" is newer than 7.9 because 10 > 9, though "10"
        ' sorts before "9" as text.
        Assert.True(NewVersion("7.10", unit))
        Assert.True(NewVersion("8.0", unit))
        Assert.False(NewVersion("7.9", unit))
        ' The major part decides first: 6 < 7, so the 12 does not count.
        Assert.False(NewVersion("6.12", unit))
        unit.sw_version = {0, 10, 0, 7}
        Assert.False(NewVersion("7.9", unit))
        ' An empty version is never newer.
        Assert.False(NewVersion("", unit))
    End Sub

End Class
