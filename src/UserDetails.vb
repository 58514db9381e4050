' A dialog that collects an owner's name, address, telephone, email, post code, country, region
' and gender, either to register a new owner or to edit stored details, chosen by the shared
' CommandAction value. Load fills the country list, and each country change refills the regions.
' For editing, Load pulls the current details through mySqlUserDetails and closes with a message
' if that fails. The action button validates with CheckUserFields, submits through SelnevexSubmit,
' then copies name, address, telephone and a packed registration date into the shared
' ssUserDetails record before writing it to the device. DialogResult tells the caller whether the
' server accepted the details.
Option Explicit On
Imports valvinor.Declarations
Imports valvinor.MicroDeclarations
Imports valvinor.SelnevexDeclarations


Public Class UserDetails

    ''' <summary>
    ''' DialogResult is set before closing so the caller reads Cancel.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub UserDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pinFailed, missing As Boolean
        AddCountriesToCountryComboBox(UserCountryComboBox)
        ' The form stays hidden while it is prepared and during the lookup; only the failure path
        ' makes it visible again, before its message box.
        Me.Visible = False
        Application.DoEvents()
        TopMost = True

        ' Any CommandAction other than "register" is handled here as an edit, while
        ' ActionButton_Click acts only on "register" and "edituser".
        If CommandAction = "register" Then
            ActionButton.Text = "Register"
            lblSubscriptionType.Visible = False
            lblExpiryDate.Visible = False
            ' Setting the country index raises SelectedIndexChanged, which refills the region
            ' list, so the region index has to be set after the country or it would apply to the
            ' old list.
            UserCountryComboBox.SelectedIndex = 8
            UserRegionComboBox.SelectedIndex = 7

            If Remote Then
                If TorvaTroRemote Then
                    Me.Text = "TorvaTro Cart Registration"
                    ' Overrides the defaults above, again country before region for the same
                    ' reason.
                    UserCountryComboBox.SelectedIndex = 182
                    UserRegionComboBox.SelectedIndex = 49
                Else
                    Me.Text = "GPS Buggy Registration"
                End If

            Else
                Me.Text = "daldevan Registration"
            End If

        Else
            If TorvaTroRemote Then
                lblSubscriptionType.Visible = False
                lblExpiryDate.Visible = False
            End If
            ' mySqlUserDetails reports why it failed through the ByRef flags; missing is tested
            ' first, so it wins when both flags are set.
            If mySqlUserDetails(missing, pinFailed, cmdID) Then
                Me.Text = "Edit User Details"
                ActionButton.Text = "Save"
            Else
                Me.Visible = True
                If missing Then
                    MsgBox("This " & Declarations.DeviceName & " has been reported as missing. " & vbCrLf & _
                    "Please contact support@devicehelp.example if this is incorrect", MsgBoxStyle.Critical, DeviceName)
                ElseIf pinFailed Then
                    MsgBox("The pin number you entered is invalid." & Space(7), MsgBoxStyle.Critical, DeviceName)
                Else
                    MsgBox("Failed to retrieve user details from the database.", MsgBoxStyle.Critical, DeviceName)
                End If
                ' Closing from Load without setting DialogResult leaves the caller with Cancel.
                Me.Close()
            End If
        End If
    End Sub

    Private Sub CountryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserCountryComboBox.SelectedIndexChanged
        ' Region choices depend on the selected country, so the region list is rebuilt on every
        ' country change.
        AddRegionsToRegionComboBox(UserCountryComboBox, UserRegionComboBox)
    End Sub

    Private Sub ActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        Dim sqlResult, dateRegistered As String, regDate As Integer, submitted As Boolean
        sqlResult = ""
        ' If any field is empty nothing is sent and the form stays open with the offending labels
        ' in red.
        If CheckUserFields() Then
            CommsProgressBar.Visible = True
            CommsProgressBar.TopMost = True
            ' The form is hidden and the progress bar kept on top while the network call runs.
            Me.Visible = False
            Select Case CommandAction
                Case "edituser"
                    CommsProgressBar.ProgressBar.Text = "Updating database"
                    ' SelnevexSubmit fills sqlResult with the server reply; the edit path does not
                    ' read it.
                    submitted = SelnevexSubmit(sqlResult)
                    If submitted Then
                        ' On edit the local record and the device are only updated when Micro is
                        ' False.
                        If Not Micro Then
                            ssUserDetails.owners_name = UserFirstName.Text & " " & UserLastName.Text
                            ssUserDetails.owners_name = Mid(ssUserDetails.owners_name, 1, szOWNER_NAME)
                            If Len(UserStreet2.Text) > 0 Then
                                ' The address is stored as "street1 | street2 | city". A blank
                                ' second line becomes "." so there are always three parts, e.g. "1
                                ' High St", "", "Town" gives "1 High St | . | Town".
                                ssUserDetails.owners_address = UserStreet1.Text & " | " & UserStreet2.Text & " | " & UserCity.Text
                                ssUserDetails.owners_address = Mid(ssUserDetails.owners_address, 1, szOWNER_ADDRESS)
                            Else
                                ssUserDetails.owners_address = UserStreet1.Text & " | . | " & UserCity.Text
                                ssUserDetails.owners_address = Mid(ssUserDetails.owners_address, 1, szOWNER_ADDRESS)
                            End If

                            ssUserDetails.owners_telephone = UserTelephone.Text
                            ssUserDetails.owners_telephone = Mid(ssUserDetails.owners_telephone, 1, szOWNER_TELEPHONE)
                            ' Edit keeps the already stored registration date instead of taking
                            ' one from the server reply.
                            DateToSsFormat(mRegistrationDetails.registration_date, regDate)
                            ' The integer from DateToSsFormat is split high byte first: regDate
                            ' &H1A2B gives reg_date(0) = &H1A and reg_date(1) = &H2B. Bits above
                            ' the low 16 are dropped.
                            ssUserDetails.reg_date(0) = (regDate >> 8) And &HFF
                            ssUserDetails.reg_date(1) = regDate And &HFF

                            ' SS9000X devices are handled by GetSs9000XRegistrationDetails and
                            ' others by SetSelnevexUserDetails. A failure shows a message but does
                            ' not change the dialog result.
                            If SS9000X Then
                                If Not GetSs9000XRegistrationDetails() Then
                                    MsgBox("Update to " & Declarations.DeviceName & " failed.", MsgBoxStyle.Critical)
                                End If

                            Else
                                If Not SetSelnevexUserDetails() Then
                                    MsgBox("Update to " & Declarations.DeviceName & " failed.", MsgBoxStyle.Critical)
                                End If
                            End If

                        End If
                    Else
                        MsgBox("System error. Check your Internet connection.", MsgBoxStyle.Critical, Declarations.DeviceName)
                    End If

                Case "register"
                    submitted = SelnevexSubmit(sqlResult)
                    If submitted Then
                        ' The new registration's state and membership (subscription_type, which
                        ' the course list counts slots by) are read back from the server.
                        IsRegistered()
                        ' "DateRegistered=" is 15 characters, so +16 skips the opening quote of
                        ' DateRegistered="yyyy-mm-dd" and takes the 10 characters of the date. If
                        ' the marker is absent, InStr returns 0 and the read starts at position 16
                        ' of the whole reply.
                        dateRegistered = Mid(sqlResult, InStr(sqlResult, "DateRegistered=") + 16, 10)
                        ' Cut to the device's 30, 40 and 16 characters, as on edit.
                        ssUserDetails.owners_name = Mid(UserFirstName.Text & " " & UserLastName.Text, 1, szOWNER_NAME)
                        If Len(UserStreet2.Text) > 0 Then
                            ssUserDetails.owners_address = Mid(UserStreet1.Text & " | " & UserStreet2.Text & " | " & UserCity.Text, 1, szOWNER_ADDRESS)
                        Else
                            ssUserDetails.owners_address = Mid(UserStreet1.Text & " | . | " & UserCity.Text, 1, szOWNER_ADDRESS)
                        End If

                        ssUserDetails.owners_telephone = Mid(UserTelephone.Text, 1, szOWNER_TELEPHONE)
                        ' Registration packs the date parsed from the server reply rather than a
                        ' stored one.
                        DateToSsFormat(dateRegistered, regDate)
                        ssUserDetails.reg_date(0) = (regDate >> 8) And &HFF
                        ssUserDetails.reg_date(1) = regDate And &HFF
                        ' Here the record is filled whether or not Micro is set, but it is only
                        ' written to a device when Micro is False.
                        If Not Micro Then
                            If SS9000X Then
                                If Not GetSs9000XRegistrationDetails() Then
                                    MsgBox("Update to " & Declarations.DeviceName & " failed.", MsgBoxStyle.Critical)
                                End If
                            Else
                                If Not SetSelnevexUserDetails() Then
                                    MsgBox("Update to " & Declarations.DeviceName & " failed.", MsgBoxStyle.Critical)
                                End If
                            End If
                        End If

                    Else
                        MsgBox("System error. Check your Internet connection.", MsgBoxStyle.Critical, Declarations.DeviceName)
                    End If

            End Select
            ' OK only when the service took the details; a failed device write is reported only
            ' through the message boxes above. Otherwise Close leaves DialogResult Cancel.
            If submitted Then DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Checks every field instead of stopping at the first gap, so all empty fields turn red
    ''' together and corrected ones go back to black. A field only fails when its text is empty;
    ''' content is not checked and the telephone is not required.
    ''' </summary>
    Private Function CheckUserFields() As Boolean

        Dim errors, validfields As Boolean
        errors = False : validfields = False

        If Len(UserFirstName.Text) = 0 Then
            UserFirstNameLabel.ForeColor = Color.Red
            errors = True

        Else
            UserFirstNameLabel.ForeColor = Color.Black
        End If

        If Len(UserLastName.Text) = 0 Then
            UserLastNameLabel.ForeColor = Color.Red
            errors = True

        Else
            UserLastNameLabel.ForeColor = Color.Black
        End If

        If Len(UserEmail.Text) = 0 Then
            UserEmailLabel.ForeColor = Color.Red
            errors = True

        Else
            UserEmailLabel.ForeColor = Color.Black
        End If

        If Len(UserStreet1.Text) = 0 Then
            UserStreet1Label.ForeColor = Color.Red
            errors = True

        Else
            UserStreet1Label.ForeColor = Color.Black
        End If

        If Len(UserCity.Text) = 0 Then
            UserCityLabel.ForeColor = Color.Red
            errors = True

        Else
            UserCityLabel.ForeColor = Color.Black
        End If

        If Len(UserPostCode.Text) = 0 Then
            UserPostCodeLabel.ForeColor = Color.Red
            errors = True

        Else
            UserPostCodeLabel.ForeColor = Color.Black
        End If

        ' A SelectedIndex of -1 means nothing is chosen in the combo box.
        If UserCountryComboBox.SelectedIndex = -1 Then
            UserCountryLabel.ForeColor = Color.Red
            errors = True

        Else
            UserCountryLabel.ForeColor = Color.Black
        End If

        If UserRegionComboBox.SelectedIndex = -1 Then
            UserRegionLabel.ForeColor = Color.Red
            errors = True

        Else
            UserRegionLabel.ForeColor = Color.Black
        End If

        ' One of the two gender options must be checked.
        If Not UserGenderMaleOption.Checked And Not UserGenderFemaleOption.Checked Then
            UserGenderLabel.ForeColor = Color.Red
            errors = True

        Else
            UserGenderLabel.ForeColor = Color.Black
        End If

        ' One message covers all errors, and the function returns True only when no check failed.
        If errors Then
            MsgBox("You must complete or select all fields." & vbCrLf & _
                   "Correct field names marked in red.", MsgBoxStyle.Critical, "User Details")
        Else
            validfields = True
        End If
        Return validfields
    End Function

End Class
