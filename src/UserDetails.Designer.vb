<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDetails
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserDetails))
        Me.ActionButton = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.UserFirstName = New System.Windows.Forms.TextBox
        Me.UserLastName = New System.Windows.Forms.TextBox
        Me.UserEmail = New System.Windows.Forms.TextBox
        Me.UserFirstNameLabel = New System.Windows.Forms.Label
        Me.UserLastNameLabel = New System.Windows.Forms.Label
        Me.UserEmailLabel = New System.Windows.Forms.Label
        Me.UserStreet1 = New System.Windows.Forms.TextBox
        Me.UserStreet1Label = New System.Windows.Forms.Label
        Me.UserCity = New System.Windows.Forms.TextBox
        Me.UserPostCode = New System.Windows.Forms.TextBox
        Me.UserCityLabel = New System.Windows.Forms.Label
        Me.UserPostCodeLabel = New System.Windows.Forms.Label
        Me.UserCountryComboBox = New System.Windows.Forms.ComboBox
        Me.UserRegionComboBox = New System.Windows.Forms.ComboBox
        Me.UserCountryLabel = New System.Windows.Forms.Label
        Me.UserRegionLabel = New System.Windows.Forms.Label
        Me.UserTelephone = New System.Windows.Forms.TextBox
        Me.UserTelephoneLabel = New System.Windows.Forms.Label
        Me.UserGenderLabel = New System.Windows.Forms.Label
        Me.UserGenderMaleOption = New System.Windows.Forms.RadioButton
        Me.UserGenderFemaleOption = New System.Windows.Forms.RadioButton
        Me.UserPin = New System.Windows.Forms.TextBox
        Me.UserPinLabel = New System.Windows.Forms.Label
        Me.PinDescriptionLabel1 = New System.Windows.Forms.Label
        Me.PinDescriptionLabel2 = New System.Windows.Forms.Label
        Me.UserStreet2Label = New System.Windows.Forms.Label
        Me.UserStreet2 = New System.Windows.Forms.TextBox
        Me.lblSubscriptionType = New System.Windows.Forms.Label
        Me.SubscriptionTypeLabel = New System.Windows.Forms.Label
        Me.lblExpiryDate = New System.Windows.Forms.Label
        Me.DateExpireLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(304, 12)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(80, 30)
        Me.ActionButton.TabIndex = 14
        Me.ActionButton.Text = "Register"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(304, 48)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 30)
        Me.Cancel.TabIndex = 15
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'UserFirstName
        '
        Me.UserFirstName.BackColor = System.Drawing.SystemColors.Window
        Me.UserFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UserFirstName.Location = New System.Drawing.Point(102, 12)
        Me.UserFirstName.MaxLength = 100
        Me.UserFirstName.Name = "UserFirstName"
        Me.UserFirstName.Size = New System.Drawing.Size(114, 20)
        Me.UserFirstName.TabIndex = 1
        '
        'UserLastName
        '
        Me.UserLastName.Location = New System.Drawing.Point(102, 38)
        Me.UserLastName.MaxLength = 100
        Me.UserLastName.Name = "UserLastName"
        Me.UserLastName.Size = New System.Drawing.Size(114, 20)
        Me.UserLastName.TabIndex = 2
        '
        'UserEmail
        '
        Me.UserEmail.Location = New System.Drawing.Point(102, 64)
        Me.UserEmail.MaxLength = 100
        Me.UserEmail.Name = "UserEmail"
        Me.UserEmail.Size = New System.Drawing.Size(173, 20)
        Me.UserEmail.TabIndex = 3
        '
        'UserFirstNameLabel
        '
        Me.UserFirstNameLabel.Location = New System.Drawing.Point(20, 15)
        Me.UserFirstNameLabel.Name = "UserFirstNameLabel"
        Me.UserFirstNameLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserFirstNameLabel.TabIndex = 5
        Me.UserFirstNameLabel.Text = "First Name"
        Me.UserFirstNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserLastNameLabel
        '
        Me.UserLastNameLabel.Location = New System.Drawing.Point(20, 41)
        Me.UserLastNameLabel.Name = "UserLastNameLabel"
        Me.UserLastNameLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserLastNameLabel.TabIndex = 5
        Me.UserLastNameLabel.Text = "Last Name"
        Me.UserLastNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserEmailLabel
        '
        Me.UserEmailLabel.Location = New System.Drawing.Point(20, 67)
        Me.UserEmailLabel.Name = "UserEmailLabel"
        Me.UserEmailLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserEmailLabel.TabIndex = 5
        Me.UserEmailLabel.Text = "Email"
        Me.UserEmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserStreet1
        '
        Me.UserStreet1.Location = New System.Drawing.Point(102, 90)
        Me.UserStreet1.MaxLength = 50
        Me.UserStreet1.Name = "UserStreet1"
        Me.UserStreet1.Size = New System.Drawing.Size(173, 20)
        Me.UserStreet1.TabIndex = 4
        '
        'UserStreet1Label
        '
        Me.UserStreet1Label.Location = New System.Drawing.Point(6, 93)
        Me.UserStreet1Label.Name = "UserStreet1Label"
        Me.UserStreet1Label.Size = New System.Drawing.Size(90, 17)
        Me.UserStreet1Label.TabIndex = 5
        Me.UserStreet1Label.Text = "Street Address 1"
        Me.UserStreet1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserCity
        '
        Me.UserCity.Location = New System.Drawing.Point(102, 142)
        Me.UserCity.MaxLength = 50
        Me.UserCity.Name = "UserCity"
        Me.UserCity.Size = New System.Drawing.Size(173, 20)
        Me.UserCity.TabIndex = 6
        '
        'UserPostCode
        '
        Me.UserPostCode.Location = New System.Drawing.Point(102, 168)
        Me.UserPostCode.MaxLength = 10
        Me.UserPostCode.Name = "UserPostCode"
        Me.UserPostCode.Size = New System.Drawing.Size(64, 20)
        Me.UserPostCode.TabIndex = 7
        '
        'UserCityLabel
        '
        Me.UserCityLabel.Location = New System.Drawing.Point(12, 145)
        Me.UserCityLabel.Name = "UserCityLabel"
        Me.UserCityLabel.Size = New System.Drawing.Size(84, 13)
        Me.UserCityLabel.TabIndex = 5
        Me.UserCityLabel.Text = "Suburb or Town"
        Me.UserCityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserPostCodeLabel
        '
        Me.UserPostCodeLabel.Location = New System.Drawing.Point(20, 171)
        Me.UserPostCodeLabel.Name = "UserPostCodeLabel"
        Me.UserPostCodeLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserPostCodeLabel.TabIndex = 5
        Me.UserPostCodeLabel.Text = "Zip/Post Code"
        Me.UserPostCodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserCountryComboBox
        '
        Me.UserCountryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserCountryComboBox.FormattingEnabled = True
        Me.UserCountryComboBox.Items.AddRange(New Object() {"Afghanistan", "Albania", "Algeria", "Andorra", "Angola", "Antigua and Barbuda", "Argentina", "Armenia", "Australia", "Austria", "Azerbaijan", "Bahamas", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Benin", "Bhutan", "Bolivia", "Bosnia and Herzegovina", "Botswana", "Brazil", "Brunei", "Bulgaria", "Burkina Faso", "Burma/Myanmar", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape Verde", "Central African Republic", "Chad", "Chile", "China", "Colombia", "Comoros", "Congo", "Costa Rica", "Cote d'Ivoire/Ivory Coast", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor", "Ecuador", "Egypt", "El Salvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Fiji", "Finland", "France", "Gabon", "Gambia", "Georgia", "Germany", "Ghana", "Greece", "Grenada", "Guatemala", "Guinea", "Guinea-Bissau", "Guyana", "Haiti", "Honduras", "Hungary", "Iceland", "India", "Indonesia", "Iran", "Iraq", "Ireland", "Israel", "Italy", "Jamaica", "Japan", "Jordan", "Kazakstan", "Kenya", "Kiribati", "Korea North", "Korea South", "Kuwait", "Kyrgyzstan", "Laos", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libya", "Liechtenstein", "Lithuania", "Luxembourg", "Macedonia", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Marshall Islands", "Mauritania", "Mauritius", "Mexico", "Micronesia", "Moldova", "Monaco", "Mongolia", "Morocco", "Mozambique", "Namibia", "Nauru", "Nepal", "Netherlands", "New Zealand", "Nicaragua", "Niger", "Nigeria", "Norway", "Oman", "Pakistan", "Palau", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Poland", "Portugal", "Qatar", "Romania", "Russian Federation of the Ural Mountains", "Rwanda", "Saint Kitts and Nevis", "Saint Lucia", "Saint Vincent and the Grenadines", "Samoa", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Scotland", "Senegal", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "Spain", "Sri Lanka", "Sudan", "Suriname", "Swaziland", "Sweden", "Switzerland", "Syria", "Taiwan", "Tajikistan", "Tanzania", "Thailand", "Togo", "Tonga", "Trinidad and Tobago", "Tunisia", "Turkey", "Turkmenistan", "Tuvalu", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States of America", "Uruguay", "Uzbekistan", "Vanuatu", "Vatican City", "Venezuela", "Vietnam", "Wales", "Yemen", "Yugoslavia", "Zambia", "Zimbabwe"})
        Me.UserCountryComboBox.Location = New System.Drawing.Point(102, 194)
        Me.UserCountryComboBox.Name = "UserCountryComboBox"
        Me.UserCountryComboBox.Size = New System.Drawing.Size(148, 21)
        Me.UserCountryComboBox.TabIndex = 8
        '
        'UserRegionComboBox
        '
        Me.UserRegionComboBox.FormattingEnabled = True
        Me.UserRegionComboBox.Location = New System.Drawing.Point(102, 221)
        Me.UserRegionComboBox.Name = "UserRegionComboBox"
        Me.UserRegionComboBox.Size = New System.Drawing.Size(148, 21)
        Me.UserRegionComboBox.TabIndex = 9
        '
        'UserCountryLabel
        '
        Me.UserCountryLabel.Location = New System.Drawing.Point(20, 197)
        Me.UserCountryLabel.Name = "UserCountryLabel"
        Me.UserCountryLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserCountryLabel.TabIndex = 5
        Me.UserCountryLabel.Text = "Country"
        Me.UserCountryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserRegionLabel
        '
        Me.UserRegionLabel.Location = New System.Drawing.Point(20, 224)
        Me.UserRegionLabel.Name = "UserRegionLabel"
        Me.UserRegionLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserRegionLabel.TabIndex = 5
        Me.UserRegionLabel.Text = "Region"
        Me.UserRegionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserTelephone
        '
        Me.UserTelephone.Location = New System.Drawing.Point(102, 248)
        Me.UserTelephone.MaxLength = 16
        Me.UserTelephone.Name = "UserTelephone"
        Me.UserTelephone.Size = New System.Drawing.Size(94, 20)
        Me.UserTelephone.TabIndex = 10
        '
        'UserTelephoneLabel
        '
        Me.UserTelephoneLabel.Location = New System.Drawing.Point(20, 251)
        Me.UserTelephoneLabel.Name = "UserTelephoneLabel"
        Me.UserTelephoneLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserTelephoneLabel.TabIndex = 5
        Me.UserTelephoneLabel.Text = "Phone No"
        Me.UserTelephoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserGenderLabel
        '
        Me.UserGenderLabel.Location = New System.Drawing.Point(20, 276)
        Me.UserGenderLabel.Name = "UserGenderLabel"
        Me.UserGenderLabel.Size = New System.Drawing.Size(76, 13)
        Me.UserGenderLabel.TabIndex = 5
        Me.UserGenderLabel.Text = "Gender"
        Me.UserGenderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserGenderMaleOption
        '
        Me.UserGenderMaleOption.AutoSize = True
        Me.UserGenderMaleOption.Location = New System.Drawing.Point(103, 274)
        Me.UserGenderMaleOption.Name = "UserGenderMaleOption"
        Me.UserGenderMaleOption.Size = New System.Drawing.Size(48, 17)
        Me.UserGenderMaleOption.TabIndex = 11
        Me.UserGenderMaleOption.TabStop = True
        Me.UserGenderMaleOption.Text = "Male"
        Me.UserGenderMaleOption.UseVisualStyleBackColor = True
        '
        'UserGenderFemaleOption
        '
        Me.UserGenderFemaleOption.AutoSize = True
        Me.UserGenderFemaleOption.Location = New System.Drawing.Point(157, 274)
        Me.UserGenderFemaleOption.Name = "UserGenderFemaleOption"
        Me.UserGenderFemaleOption.Size = New System.Drawing.Size(59, 17)
        Me.UserGenderFemaleOption.TabIndex = 12
        Me.UserGenderFemaleOption.TabStop = True
        Me.UserGenderFemaleOption.Text = "Female"
        Me.UserGenderFemaleOption.UseVisualStyleBackColor = True
        '
        'UserPin
        '
        Me.UserPin.Location = New System.Drawing.Point(102, 297)
        Me.UserPin.MaxLength = 4
        Me.UserPin.Name = "UserPin"
        Me.UserPin.Size = New System.Drawing.Size(33, 20)
        Me.UserPin.TabIndex = 13
        '
        'UserPinLabel
        '
        Me.UserPinLabel.AutoSize = True
        Me.UserPinLabel.Location = New System.Drawing.Point(36, 300)
        Me.UserPinLabel.Name = "UserPinLabel"
        Me.UserPinLabel.Size = New System.Drawing.Size(60, 13)
        Me.UserPinLabel.TabIndex = 15
        Me.UserPinLabel.Text = "Pin number"
        Me.UserPinLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PinDescriptionLabel1
        '
        Me.PinDescriptionLabel1.AutoSize = True
        Me.PinDescriptionLabel1.Location = New System.Drawing.Point(152, 297)
        Me.PinDescriptionLabel1.Name = "PinDescriptionLabel1"
        Me.PinDescriptionLabel1.Size = New System.Drawing.Size(221, 13)
        Me.PinDescriptionLabel1.TabIndex = 16
        Me.PinDescriptionLabel1.Text = "Enter 4 digit number and keep in a safe place"
        '
        'PinDescriptionLabel2
        '
        Me.PinDescriptionLabel2.AutoSize = True
        Me.PinDescriptionLabel2.Location = New System.Drawing.Point(152, 310)
        Me.PinDescriptionLabel2.Name = "PinDescriptionLabel2"
        Me.PinDescriptionLabel2.Size = New System.Drawing.Size(240, 13)
        Me.PinDescriptionLabel2.TabIndex = 17
        Me.PinDescriptionLabel2.Text = "The pin number is required to access your details."
        '
        'UserStreet2Label
        '
        Me.UserStreet2Label.AutoSize = True
        Me.UserStreet2Label.Location = New System.Drawing.Point(11, 119)
        Me.UserStreet2Label.Name = "UserStreet2Label"
        Me.UserStreet2Label.Size = New System.Drawing.Size(85, 13)
        Me.UserStreet2Label.TabIndex = 18
        Me.UserStreet2Label.Text = "Street Address 2"
        Me.UserStreet2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserStreet2
        '
        Me.UserStreet2.Location = New System.Drawing.Point(102, 116)
        Me.UserStreet2.Name = "UserStreet2"
        Me.UserStreet2.Size = New System.Drawing.Size(171, 20)
        Me.UserStreet2.TabIndex = 5
        '
        'lblSubscriptionType
        '
        Me.lblSubscriptionType.AutoSize = True
        Me.lblSubscriptionType.Location = New System.Drawing.Point(4, 331)
        Me.lblSubscriptionType.Name = "lblSubscriptionType"
        Me.lblSubscriptionType.Size = New System.Drawing.Size(92, 13)
        Me.lblSubscriptionType.TabIndex = 15
        Me.lblSubscriptionType.Text = "Subscription Type"
        Me.lblSubscriptionType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SubscriptionTypeLabel
        '
        Me.SubscriptionTypeLabel.AutoSize = True
        Me.SubscriptionTypeLabel.Location = New System.Drawing.Point(99, 331)
        Me.SubscriptionTypeLabel.Name = "SubscriptionTypeLabel"
        Me.SubscriptionTypeLabel.Size = New System.Drawing.Size(0, 13)
        Me.SubscriptionTypeLabel.TabIndex = 19
        '
        'lblExpiryDate
        '
        Me.lblExpiryDate.AutoSize = True
        Me.lblExpiryDate.Location = New System.Drawing.Point(35, 353)
        Me.lblExpiryDate.Name = "lblExpiryDate"
        Me.lblExpiryDate.Size = New System.Drawing.Size(61, 13)
        Me.lblExpiryDate.TabIndex = 15
        Me.lblExpiryDate.Text = "Expiry Date"
        Me.lblExpiryDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DateExpireLabel
        '
        Me.DateExpireLabel.AutoSize = True
        Me.DateExpireLabel.Location = New System.Drawing.Point(99, 353)
        Me.DateExpireLabel.Name = "DateExpireLabel"
        Me.DateExpireLabel.Size = New System.Drawing.Size(0, 13)
        Me.DateExpireLabel.TabIndex = 20
        '
        'UserDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(394, 378)
        Me.Controls.Add(Me.DateExpireLabel)
        Me.Controls.Add(Me.SubscriptionTypeLabel)
        Me.Controls.Add(Me.UserStreet2)
        Me.Controls.Add(Me.UserStreet2Label)
        Me.Controls.Add(Me.PinDescriptionLabel2)
        Me.Controls.Add(Me.PinDescriptionLabel1)
        Me.Controls.Add(Me.lblExpiryDate)
        Me.Controls.Add(Me.lblSubscriptionType)
        Me.Controls.Add(Me.UserPinLabel)
        Me.Controls.Add(Me.UserPin)
        Me.Controls.Add(Me.UserGenderFemaleOption)
        Me.Controls.Add(Me.UserGenderMaleOption)
        Me.Controls.Add(Me.UserTelephone)
        Me.Controls.Add(Me.UserRegionComboBox)
        Me.Controls.Add(Me.UserCountryComboBox)
        Me.Controls.Add(Me.UserPostCode)
        Me.Controls.Add(Me.UserCity)
        Me.Controls.Add(Me.UserStreet1)
        Me.Controls.Add(Me.UserPostCodeLabel)
        Me.Controls.Add(Me.UserGenderLabel)
        Me.Controls.Add(Me.UserTelephoneLabel)
        Me.Controls.Add(Me.UserRegionLabel)
        Me.Controls.Add(Me.UserCountryLabel)
        Me.Controls.Add(Me.UserCityLabel)
        Me.Controls.Add(Me.UserStreet1Label)
        Me.Controls.Add(Me.UserEmailLabel)
        Me.Controls.Add(Me.UserLastNameLabel)
        Me.Controls.Add(Me.UserFirstNameLabel)
        Me.Controls.Add(Me.UserEmail)
        Me.Controls.Add(Me.UserLastName)
        Me.Controls.Add(Me.UserFirstName)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.ActionButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "UserDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "daldeVan Registration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents UserFirstName As System.Windows.Forms.TextBox
    Friend WithEvents UserLastName As System.Windows.Forms.TextBox
    Friend WithEvents UserEmail As System.Windows.Forms.TextBox
    Friend WithEvents UserFirstNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserLastNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserEmailLabel As System.Windows.Forms.Label
    Friend WithEvents UserStreet1 As System.Windows.Forms.TextBox
    Friend WithEvents UserStreet1Label As System.Windows.Forms.Label
    Friend WithEvents UserCity As System.Windows.Forms.TextBox
    Friend WithEvents UserPostCode As System.Windows.Forms.TextBox
    Friend WithEvents UserCityLabel As System.Windows.Forms.Label
    Friend WithEvents UserPostCodeLabel As System.Windows.Forms.Label
    Friend WithEvents UserCountryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UserRegionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UserCountryLabel As System.Windows.Forms.Label
    Friend WithEvents UserRegionLabel As System.Windows.Forms.Label
    Friend WithEvents UserTelephone As System.Windows.Forms.TextBox
    Friend WithEvents UserTelephoneLabel As System.Windows.Forms.Label
    Friend WithEvents UserGenderLabel As System.Windows.Forms.Label
    Friend WithEvents UserGenderMaleOption As System.Windows.Forms.RadioButton
    Friend WithEvents UserGenderFemaleOption As System.Windows.Forms.RadioButton
    Friend WithEvents UserPin As System.Windows.Forms.TextBox
    Friend WithEvents UserPinLabel As System.Windows.Forms.Label
    Friend WithEvents PinDescriptionLabel1 As System.Windows.Forms.Label
    Friend WithEvents PinDescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents UserStreet2Label As System.Windows.Forms.Label
    Friend WithEvents UserStreet2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSubscriptionType As System.Windows.Forms.Label
    Friend WithEvents SubscriptionTypeLabel As System.Windows.Forms.Label
    Friend WithEvents lblExpiryDate As System.Windows.Forms.Label
    Friend WithEvents DateExpireLabel As System.Windows.Forms.Label
End Class
