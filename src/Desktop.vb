Imports valvinor.SelnevexDeclarations

Public Class Desktop

    ''' <summary>
    ''' All four buttons are disabled first, so each branch below only has to enable what its state
    ''' allows.
    ''' </summary>
    Private Sub Desktop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProductVersion.Text = "v" & Application.ProductVersion
        btnDownloadCourse.Enabled = False
        btnManageGames.Enabled = False
        btnEditUserDetails.Enabled = False
        btnRegistration.Enabled = False

        ' If no device is connected, the form closes during Load and is never shown.
        If SS_Connected = True Then
            ' We had a connection to the selnevex do the following
            Me.Text = "Connected to " & DeviceName & " - S/N: " & ssUserDetails.decimal_serial_number

            ' Expired is tested only after the active case, so a registered but expired device
            ' takes the renew branch. Neither flag set means register.
            If mRegistrationDetails.registered = True And mRegistrationDetails.expired = False Then
                ' The label changes, but the button stays disabled from the reset above.
                btnRegistration.Text = "Renew Subscription"
                btnDownloadCourse.Enabled = True
                btnManageGames.Enabled = True
                btnEditUserDetails.Enabled = True
            ElseIf mRegistrationDetails.expired = True Then
                MsgBox("Your " & DeviceName & " subscription has expired." & vbNewLine & vbNewLine _
                       & "To renew your subscription click Renew Subscription" & vbNewLine _
                       & "and follow the instructions.", MsgBoxStyle.Critical, "Your " & DeviceName & " Subscription Has Expired")
                ' btnRegistration_Click acts only on the exact text "register" or "renew".
                CommandAction = "renew"

                btnRegistration.Text = "Renew Subscription"
                btnRegistration.Enabled = True
            Else
                CommandAction = "register"

                btnDownloadCourse.Enabled = False
                btnManageGames.Enabled = False
                btnEditUserDetails.Enabled = False
                btnRegistration.Enabled = True
            End If

            ' Runs after every branch, so Manage Games stays off for these devices whatever the
            ' registration state.
            If Micro Or SS9000X = True Then
                btnManageGames.Enabled = False
            End If

        Else
            Close()
        End If
    End Sub
    Private Sub btnDownloadCourses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadCourse.Click
        CommandAction = "courseid"
        ssCommand = "courseid"
        CourseDownloads.ShowDialog()
    End Sub

    Private Sub btnManageGames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManageGames.Click
        ssCommand = "managegames"
        GamesManagement.ShowDialog()
    End Sub

    Private Sub btnEditUserDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditUserDetails.Click

        ' The PIN dialog closes before its pinNumber is copied into cmdID, and that happens before
        ' the details dialog opens. Closed without OK, nothing opens.
        If UserPin.ShowDialog() <> DialogResult.OK Then Exit Sub
        cmdID = UserPin.pinNumber
        CommandAction = "edituser"
        UserDetails.ShowDialog()
    End Sub

    Private Sub btnRegistration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegistration.Click
        If CommandAction = "register" Then
            UserDetails.ShowDialog()
            ' Did the user complete the screen and click register?
            If UserDetails.DialogResult = Windows.Forms.DialogResult.OK Then
                ' If so enable edit user details and manage games and reguister button
                btnRegistration.Enabled = False
                btnEditUserDetails.Enabled = True
                btnManageGames.Enabled = True
                btnDownloadCourse.Enabled = True
            End If

        ElseIf CommandAction = "renew" Then
            ' Success here is DialogResult.Yes, not OK as for registration.
            RenewDaldevanSubscription.ShowDialog()
            ' Did the user complete the screen and click register?
            If RenewDaldevanSubscription.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' If so enable edit user details and manage games and reguister button
                btnRegistration.Enabled = False
                btnEditUserDetails.Enabled = True
                btnManageGames.Enabled = True
                btnDownloadCourse.Enabled = True
            End If
        End If
        ' After registering or renewing, Manage Games stays off for these devices.
        If Micro Or SS9000X = True Then
            btnManageGames.Enabled = False
        End If
        ' Runs on every path, including a cancelled dialog or an unmatched CommandAction.
        CommsProgressBar.Visible = False
    End Sub

End Class
