''' <summary>
''' Shows an update prompt for whichever product softwareVersion selects, comparing the installed
''' version with the entry at firmwareVersions(versionPtr). On load, it reads a next-check date from
''' a per-product registry value under HKEY_LOCAL_MACHINE\Software\daldevan. If that date is still
''' in the future, the form closes without prompting. The link label opens the support URL. The
''' Check Again button stores today plus the number of days typed into UpdateDaysTextBox in the same
''' registry value, so that the next load can skip the prompt. Every registry access uses the same
''' four value names, chosen by the same softwareVersion grouping.
''' </summary>
Public Class Update
    ''' <summary>
    ''' Labels are filled before the date check, so even a form that is about to close has them set.
    ''' </summary>
    Private Sub Update_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dateStr As String
        Me.TopMost = True
        Me.ToolTip.SetToolTip(urlLinkLabel, firmwareVersions(versionPtr).supporturl)
        Me.NewVersionLabel.Text = firmwareVersions(versionPtr).version

        ' The Case groups here match the groups in the registry Select blocks below, which keeps
        ' the displayed product and its stored date in step.
        Select Case softwareVersion
            Case C1040, C5000, C7000
                Me.newVersionTextLabel.Text = "A new version of daldevan software is available."
                ' Shows elements 3 and 1 of sw_version, passed through Val and joined with a dot;
                ' for example, "2" and "5" give "2.5".
                Me.CurrentVersionLabel.Text = Val(ssUserDetails.sw_version(3)) & "." & Val(ssUserDetails.sw_version(1))
            Case C9001
                ' The three flags are checked in order, so only the first one that is True sets
                ' the prompt. If none is True, only the new version from the earlier line is set.
                If ss9000xDemoApUpgrade = True Then
                    Me.lblUpgradePrompt.Text = "You should download and install it now."
                    Me.newVersionTextLabel.Text = "New Demo Golf AP software is available."
                    Me.NewVersionLabel.Text = firmwareVersions(versionPtr).demo_ap_version
                    Me.CurrentVersionLabel.Text = ss9000xDemoAppVersion
                ElseIf ss9000xFirmwareUpgrade = True Then
                    Me.lblUpgradePrompt.Text = "You must download and install it now."
                    Me.newVersionTextLabel.Text = "New Golf AP software is available."
                    Me.CurrentVersionLabel.Text = selnevexDetails.fm_version
                ElseIf ss9000xApUpgrade = True Then
                    Me.lblUpgradePrompt.Text = "You must download and install it now."
                    Me.newVersionTextLabel.Text = "New AP software is available."
                    Me.NewVersionLabel.Text = firmwareVersions(versionPtr).ap_version
                    Me.CurrentVersionLabel.Text = selnevexDetails.ap_version
                End If
            Case C6000
                Me.newVersionTextLabel.Text = "A new version of remote software is available."
                Me.CurrentVersionLabel.Text = Val(RemoteDetails.sw_version(3)) & "." & Val(RemoteDetails.sw_version(1))
            Case C8000
                Me.newVersionTextLabel.Text = "A new version of motor control software is available."
                Me.CurrentVersionLabel.Text = Val(BuggyDetails.sw_version(3)) & "." & Val(BuggyDetails.sw_version(1))
            Case Else
                Me.CurrentVersionLabel.Text = Application.ProductVersion
                newVersionTextLabel.Text = "A new version of valvinor software is available."
        End Select

        ' The per-product value name is read here. The last argument, Nothing, is what GetValue
        ' returns when the value is missing.
        Select Case softwareVersion
            Case C1040, C5000, C7000
                dateStr = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSSUpdate", Nothing)
            Case C6000
                dateStr = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextRMUpdate", Nothing)
            Case C8000
                dateStr = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextMCUpdate", Nothing)
            Case Else
                dateStr = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSAUpdate", Nothing)
        End Select
        Try
            ' With a stored date 5 days ahead, only this test passes and the form closes with the
            ' date unchanged. With today's date or an earlier one, the prompt stays open.
            If CDate(dateStr) > Date.Today Then
                ' A stored date more than 10 days ahead is reset to today. For example, 15 days
                ' ahead is rewritten as today, so the next load shows the prompt again.
                If CDate(dateStr) > Date.Today.AddDays(10) Then
                    Select Case softwareVersion
                        Case C1040, C5000, C7000
                            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSSUpdate", Date.Today)
                        Case C6000
                            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextRMUpdate", Date.Today)
                        Case C8000
                            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextMCUpdate", Date.Today)
                        Case Else
                            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSAUpdate", Date.Today)
                    End Select
                End If
                Me.Close()
            End If
        Catch ex As Exception
            ' When the stored value cannot be converted by CDate, today's date is written, so the
            ' next load has a valid date to read.
            Select Case softwareVersion
                Case C1040, C5000, C7000
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSSUpdate", Date.Today)
                Case C6000
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextRMUpdate", Date.Today)
                Case C8000
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextMCUpdate", Date.Today)
                Case Else
                    My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSAUpdate", Date.Today)
            End Select
        End Try
    End Sub

    Private Sub urlLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles urlLinkLabel.LinkClicked
        Dim url As String
        url = firmwareVersions(versionPtr).supporturl
        Try
            ' Any exception from OpenBrowser is reported together with the URL rather than being
            ' raised.
            OpenBrowser(url)
        Catch
            MsgBox("Invalid support URL." & vbCrLf & url, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Software Update")
        End Try
    End Sub

    Private Sub UpdateDaysTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateDaysTextBox.TextChanged
        ' Setting Text to 1 raises TextChanged again, and on that second pass the label becomes
        ' "day".
        If UpdateDaysTextBox.Text = "0" Then
            UpdateDaysTextBox.Text = 1
        End If

        ' Val reads the leading number, so empty or non-numeric text counts as 0 and shows "day";
        ' "3" shows "days".
        If Val(UpdateDaysTextBox.Text) > 1 Then
            UpdateDayLabel.Text = "days"
        Else
            UpdateDayLabel.Text = "day"
        End If
    End Sub

    Private Sub UpdateCheckAgainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateCheckAgainButton.Click
        Select Case softwareVersion
            Case C1040, C5000, C7000
                ' For example, "7" stores today plus 7 days. A later load within that time closes
                ' the form, because 7 is not more than 10. A value such as "30" is more than 10
                ' days ahead, so the next load resets it to today.
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSSUpdate", Date.Today.AddDays(Val(UpdateDaysTextBox.Text)))
            Case C6000
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextRMUpdate", Date.Today.AddDays(Val(UpdateDaysTextBox.Text)))
            Case C8000
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextMCUpdate", Date.Today.AddDays(Val(UpdateDaysTextBox.Text)))
            Case Else
                My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "NextSAUpdate", Date.Today.AddDays(Val(UpdateDaysTextBox.Text)))
        End Select
    End Sub
End Class
