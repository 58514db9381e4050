Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CourseDownloads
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CourseDownloads))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DownloadCourseToSelnevexPictureBox = New System.Windows.Forms.PictureBox()
        Me.CourseUploadPictureBox = New System.Windows.Forms.PictureBox()
        Me.CourseSearchPictureBox = New System.Windows.Forms.PictureBox()
        Me.DatabaseGridView = New System.Windows.Forms.DataGridView()
        Me.DatabaseCourseID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseCourseName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseDBCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataBaseSubmittedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseDateCourseModified = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseCountry = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseRegion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseStreet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabasePostCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseTelephone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DatabaseMappingStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SelnevexGridView = New System.Windows.Forms.DataGridView()
        Me.SelnevexCourseName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CourseSlotID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CourseRegionComboBox = New System.Windows.Forms.ComboBox()
        Me.CourseCountryComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DeleteSelnevexCoursePictureBox = New System.Windows.Forms.PictureBox()
        Me.DownloadDonePictureBox = New System.Windows.Forms.PictureBox()
        Me.RetrievedCourseCountLabel = New System.Windows.Forms.Label()
        Me.ProfessionallyMappedRadioButton = New System.Windows.Forms.RadioButton()
        Me.PlayerMappedRadioButton = New System.Windows.Forms.RadioButton()
        Me.GreensOnlyRadioButton = New System.Windows.Forms.RadioButton()
        Me.AllMappedRadioButton = New System.Windows.Forms.RadioButton()
        Me.CourseNameTextBox = New System.Windows.Forms.TextBox()
        Me.OptionalCourseNameLabel = New System.Windows.Forms.Label()
        Me.CourseNameToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.helpLabel = New System.Windows.Forms.Label()
        Me.pbxDownloadAllCourses = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pcxBackground = New System.Windows.Forms.PictureBox()
        CType(Me.DownloadCourseToSelnevexPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CourseUploadPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CourseSearchPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DatabaseGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelnevexGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeleteSelnevexCoursePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownloadDonePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxDownloadAllCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcxBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DownloadCourseToSelnevexPictureBox
        '
        Me.DownloadCourseToSelnevexPictureBox.Image = CType(resources.GetObject("DownloadCourseToSelnevexPictureBox.Image"), System.Drawing.Image)
        Me.DownloadCourseToSelnevexPictureBox.Location = New System.Drawing.Point(289, 285)
        Me.DownloadCourseToSelnevexPictureBox.Name = "DownloadCourseToSelnevexPictureBox"
        Me.DownloadCourseToSelnevexPictureBox.Size = New System.Drawing.Size(173, 37)
        Me.DownloadCourseToSelnevexPictureBox.TabIndex = 2
        Me.DownloadCourseToSelnevexPictureBox.TabStop = False
        '
        'CourseUploadPictureBox
        '
        Me.CourseUploadPictureBox.Image = CType(resources.GetObject("CourseUploadPictureBox.Image"), System.Drawing.Image)
        Me.CourseUploadPictureBox.Location = New System.Drawing.Point(290, 345)
        Me.CourseUploadPictureBox.Name = "CourseUploadPictureBox"
        Me.CourseUploadPictureBox.Size = New System.Drawing.Size(172, 37)
        Me.CourseUploadPictureBox.TabIndex = 3
        Me.CourseUploadPictureBox.TabStop = False
        '
        'CourseSearchPictureBox
        '
        Me.CourseSearchPictureBox.BackColor = System.Drawing.Color.Gray
        Me.CourseSearchPictureBox.Image = CType(resources.GetObject("CourseSearchPictureBox.Image"), System.Drawing.Image)
        Me.CourseSearchPictureBox.Location = New System.Drawing.Point(527, 112)
        Me.CourseSearchPictureBox.Name = "CourseSearchPictureBox"
        Me.CourseSearchPictureBox.Size = New System.Drawing.Size(110, 38)
        Me.CourseSearchPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.CourseSearchPictureBox.TabIndex = 4
        Me.CourseSearchPictureBox.TabStop = False
        '
        'DatabaseGridView
        '
        Me.DatabaseGridView.AllowUserToAddRows = False
        Me.DatabaseGridView.AllowUserToDeleteRows = False
        Me.DatabaseGridView.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.DatabaseGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DatabaseGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DatabaseCourseID, Me.DatabaseCourseName, Me.DatabaseDBCode, Me.DataBaseSubmittedBy, Me.DatabaseDateCourseModified, Me.DatabaseCountry, Me.DatabaseRegion, Me.DatabaseStreet, Me.DatabaseCity, Me.DatabasePostCode, Me.DatabaseTelephone, Me.DatabaseMappingStatus})
        Me.DatabaseGridView.Location = New System.Drawing.Point(37, 196)
        Me.DatabaseGridView.Name = "DatabaseGridView"
        Me.DatabaseGridView.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DatabaseGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DatabaseGridView.RowHeadersWidth = 4
        Me.DatabaseGridView.RowTemplate.Height = 17
        Me.DatabaseGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DatabaseGridView.Size = New System.Drawing.Size(247, 260)
        Me.DatabaseGridView.TabIndex = 5
        '
        'DatabaseCourseID
        '
        Me.DatabaseCourseID.HeaderText = "CourseID"
        Me.DatabaseCourseID.Name = "DatabaseCourseID"
        Me.DatabaseCourseID.ReadOnly = True
        Me.DatabaseCourseID.Visible = False
        '
        'DatabaseCourseName
        '
        Me.DatabaseCourseName.HeaderText = "Course name"
        Me.DatabaseCourseName.Name = "DatabaseCourseName"
        Me.DatabaseCourseName.ReadOnly = True
        Me.DatabaseCourseName.Width = 150
        '
        'DatabaseDBCode
        '
        Me.DatabaseDBCode.HeaderText = "DBCode"
        Me.DatabaseDBCode.Name = "DatabaseDBCode"
        Me.DatabaseDBCode.ReadOnly = True
        Me.DatabaseDBCode.Visible = False
        '
        'DataBaseSubmittedBy
        '
        Me.DataBaseSubmittedBy.HeaderText = "Submitted By"
        Me.DataBaseSubmittedBy.Name = "DataBaseSubmittedBy"
        Me.DataBaseSubmittedBy.ReadOnly = True
        Me.DataBaseSubmittedBy.Width = 130
        '
        'DatabaseDateCourseModified
        '
        Me.DatabaseDateCourseModified.HeaderText = "Date Course Modified"
        Me.DatabaseDateCourseModified.Name = "DatabaseDateCourseModified"
        Me.DatabaseDateCourseModified.ReadOnly = True
        Me.DatabaseDateCourseModified.Visible = False
        '
        'DatabaseCountry
        '
        Me.DatabaseCountry.HeaderText = "Country"
        Me.DatabaseCountry.Name = "DatabaseCountry"
        Me.DatabaseCountry.ReadOnly = True
        Me.DatabaseCountry.Visible = False
        '
        'DatabaseRegion
        '
        Me.DatabaseRegion.HeaderText = "Region"
        Me.DatabaseRegion.Name = "DatabaseRegion"
        Me.DatabaseRegion.ReadOnly = True
        Me.DatabaseRegion.Visible = False
        '
        'DatabaseStreet
        '
        Me.DatabaseStreet.HeaderText = "Street"
        Me.DatabaseStreet.Name = "DatabaseStreet"
        Me.DatabaseStreet.ReadOnly = True
        Me.DatabaseStreet.Visible = False
        '
        'DatabaseCity
        '
        Me.DatabaseCity.HeaderText = "City"
        Me.DatabaseCity.Name = "DatabaseCity"
        Me.DatabaseCity.ReadOnly = True
        Me.DatabaseCity.Visible = False
        '
        'DatabasePostCode
        '
        Me.DatabasePostCode.HeaderText = "Post Code"
        Me.DatabasePostCode.Name = "DatabasePostCode"
        Me.DatabasePostCode.ReadOnly = True
        Me.DatabasePostCode.Visible = False
        '
        'DatabaseTelephone
        '
        Me.DatabaseTelephone.HeaderText = "Telephone"
        Me.DatabaseTelephone.Name = "DatabaseTelephone"
        Me.DatabaseTelephone.ReadOnly = True
        Me.DatabaseTelephone.Visible = False
        '
        'DatabaseMappingStatus
        '
        Me.DatabaseMappingStatus.HeaderText = "Mapping Status"
        Me.DatabaseMappingStatus.Name = "DatabaseMappingStatus"
        Me.DatabaseMappingStatus.ReadOnly = True
        Me.DatabaseMappingStatus.Visible = False
        '
        'SelnevexGridView
        '
        Me.SelnevexGridView.AllowUserToAddRows = False
        Me.SelnevexGridView.AllowUserToDeleteRows = False
        Me.SelnevexGridView.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.SelnevexGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.SelnevexGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelnevexCourseName, Me.CourseSlotID})
        Me.SelnevexGridView.Location = New System.Drawing.Point(469, 196)
        Me.SelnevexGridView.Name = "SelnevexGridView"
        Me.SelnevexGridView.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SelnevexGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.SelnevexGridView.RowHeadersWidth = 4
        Me.SelnevexGridView.RowTemplate.Height = 17
        Me.SelnevexGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SelnevexGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SelnevexGridView.Size = New System.Drawing.Size(245, 212)
        Me.SelnevexGridView.TabIndex = 6
        '
        'SelnevexCourseName
        '
        Me.SelnevexCourseName.HeaderText = "Course Name"
        Me.SelnevexCourseName.Name = "SelnevexCourseName"
        Me.SelnevexCourseName.ReadOnly = True
        Me.SelnevexCourseName.Width = 240
        '
        'CourseSlotID
        '
        Me.CourseSlotID.HeaderText = "Course Slot"
        Me.CourseSlotID.Name = "CourseSlotID"
        Me.CourseSlotID.ReadOnly = True
        Me.CourseSlotID.Visible = False
        '
        'CourseRegionComboBox
        '
        Me.CourseRegionComboBox.FormattingEnabled = True
        Me.CourseRegionComboBox.Location = New System.Drawing.Point(431, 53)
        Me.CourseRegionComboBox.Name = "CourseRegionComboBox"
        Me.CourseRegionComboBox.Size = New System.Drawing.Size(189, 21)
        Me.CourseRegionComboBox.TabIndex = 7
        '
        'CourseCountryComboBox
        '
        Me.CourseCountryComboBox.FormattingEnabled = True
        Me.CourseCountryComboBox.Items.AddRange(New Object() {"Afghanistan", "Albania", "Algeria", "Andorra", "Angola", "Antigua and Barbuda", "Argentina", "Armenia", "Australia", "Austria", "Azerbaijan", "Bahamas", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Benin", "Bhutan", "Bolivia", "Bosnia and Herzegovina", "Botswana", "Brazil", "Brunei", "Bulgaria", "Burkina Faso", "Burma/Myanmar", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape Verde", "Central African Republic", "Chad", "Chile", "China", "Colombia", "Comoros", "Congo", "Costa Rica", "Cote d'Ivoire/Ivory Coast", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor", "Ecuador", "Egypt", "El Salvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Fiji", "Finland", "France", "Gabon", "Gambia", "Georgia", "Germany", "Ghana", "Greece", "Grenada", "Guatemala", "Guinea", "Guinea-Bissau", "Guyana", "Haiti", "Honduras", "Hungary", "Iceland", "India", "Indonesia", "Iran", "Iraq", "Ireland", "Israel", "Italy", "Jamaica", "Japan", "Jordan", "Kazakstan", "Kenya", "Kiribati", "Korea North", "Korea South", "Kuwait", "Kyrgyzstan", "Laos", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libya", "Liechtenstein", "Lithuania", "Luxembourg", "Macedonia", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Marshall Islands", "Mauritania", "Mauritius", "Mexico", "Micronesia", "Moldova", "Monaco", "Mongolia", "Morocco", "Mozambique", "Namibia", "Nauru", "Nepal", "Netherlands", "New Zealand", "Nicaragua", "Niger", "Nigeria", "Norway", "Oman", "Pakistan", "Palau", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Poland", "Portugal", "Qatar", "Romania", "Russian Federation of the Ural Mountains", "Rwanda", "Saint Kitts and Nevis", "Saint Lucia", "Saint Vincent and the Grenadines", "Samoa", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Scotland", "Senegal", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "Spain", "Sri Lanka", "Sudan", "Suriname", "Swaziland", "Sweden", "Switzerland", "Syria", "Taiwan", "Tajikistan", "Tanzania", "Thailand", "Togo", "Tonga", "Trinidad and Tobago", "Tunisia", "Turkey", "Turkmenistan", "Tuvalu", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States of America", "Uruguay", "Uzbekistan", "Vanuatu", "Vatican City", "Venezuela", "Vietnam", "Wales", "Yemen", "Yugoslavia", "Zambia", "Zimbabwe"})
        Me.CourseCountryComboBox.Location = New System.Drawing.Point(248, 53)
        Me.CourseCountryComboBox.Name = "CourseCountryComboBox"
        Me.CourseCountryComboBox.Size = New System.Drawing.Size(177, 21)
        Me.CourseCountryComboBox.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(245, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Country"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(428, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Region"
        '
        'DeleteSelnevexCoursePictureBox
        '
        Me.DeleteSelnevexCoursePictureBox.Enabled = False
        Me.DeleteSelnevexCoursePictureBox.Image = CType(resources.GetObject("DeleteSelnevexCoursePictureBox.Image"), System.Drawing.Image)
        Me.DeleteSelnevexCoursePictureBox.Location = New System.Drawing.Point(506, 418)
        Me.DeleteSelnevexCoursePictureBox.Name = "DeleteSelnevexCoursePictureBox"
        Me.DeleteSelnevexCoursePictureBox.Size = New System.Drawing.Size(171, 37)
        Me.DeleteSelnevexCoursePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.DeleteSelnevexCoursePictureBox.TabIndex = 10
        Me.DeleteSelnevexCoursePictureBox.TabStop = False
        '
        'DownloadDonePictureBox
        '
        Me.DownloadDonePictureBox.Image = CType(resources.GetObject("DownloadDonePictureBox.Image"), System.Drawing.Image)
        Me.DownloadDonePictureBox.Location = New System.Drawing.Point(652, 12)
        Me.DownloadDonePictureBox.Name = "DownloadDonePictureBox"
        Me.DownloadDonePictureBox.Size = New System.Drawing.Size(81, 38)
        Me.DownloadDonePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.DownloadDonePictureBox.TabIndex = 11
        Me.DownloadDonePictureBox.TabStop = False
        '
        'RetrievedCourseCountLabel
        '
        Me.RetrievedCourseCountLabel.AutoSize = True
        Me.RetrievedCourseCountLabel.BackColor = System.Drawing.Color.Transparent
        Me.RetrievedCourseCountLabel.Location = New System.Drawing.Point(290, 440)
        Me.RetrievedCourseCountLabel.Name = "RetrievedCourseCountLabel"
        Me.RetrievedCourseCountLabel.Size = New System.Drawing.Size(0, 13)
        Me.RetrievedCourseCountLabel.TabIndex = 12
        '
        'ProfessionallyMappedRadioButton
        '
        Me.ProfessionallyMappedRadioButton.AutoSize = True
        Me.ProfessionallyMappedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.ProfessionallyMappedRadioButton.Location = New System.Drawing.Point(103, 37)
        Me.ProfessionallyMappedRadioButton.Name = "ProfessionallyMappedRadioButton"
        Me.ProfessionallyMappedRadioButton.Size = New System.Drawing.Size(131, 17)
        Me.ProfessionallyMappedRadioButton.TabIndex = 13
        Me.ProfessionallyMappedRadioButton.Text = "Professionally Mapped"
        Me.ProfessionallyMappedRadioButton.UseVisualStyleBackColor = False
        '
        'PlayerMappedRadioButton
        '
        Me.PlayerMappedRadioButton.AutoSize = True
        Me.PlayerMappedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.PlayerMappedRadioButton.Location = New System.Drawing.Point(103, 53)
        Me.PlayerMappedRadioButton.Name = "PlayerMappedRadioButton"
        Me.PlayerMappedRadioButton.Size = New System.Drawing.Size(96, 17)
        Me.PlayerMappedRadioButton.TabIndex = 14
        Me.PlayerMappedRadioButton.Text = "Player Mapped"
        Me.PlayerMappedRadioButton.UseVisualStyleBackColor = False
        '
        'GreensOnlyRadioButton
        '
        Me.GreensOnlyRadioButton.AutoSize = True
        Me.GreensOnlyRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.GreensOnlyRadioButton.Location = New System.Drawing.Point(103, 69)
        Me.GreensOnlyRadioButton.Name = "GreensOnlyRadioButton"
        Me.GreensOnlyRadioButton.Size = New System.Drawing.Size(83, 17)
        Me.GreensOnlyRadioButton.TabIndex = 15
        Me.GreensOnlyRadioButton.Text = "Greens Only"
        Me.GreensOnlyRadioButton.UseVisualStyleBackColor = False
        '
        'AllMappedRadioButton
        '
        Me.AllMappedRadioButton.AutoSize = True
        Me.AllMappedRadioButton.BackColor = System.Drawing.Color.Transparent
        Me.AllMappedRadioButton.Checked = True
        Me.AllMappedRadioButton.Location = New System.Drawing.Point(103, 85)
        Me.AllMappedRadioButton.Name = "AllMappedRadioButton"
        Me.AllMappedRadioButton.Size = New System.Drawing.Size(119, 17)
        Me.AllMappedRadioButton.TabIndex = 16
        Me.AllMappedRadioButton.TabStop = True
        Me.AllMappedRadioButton.Text = "All Mapped Courses"
        Me.AllMappedRadioButton.UseVisualStyleBackColor = False
        '
        'CourseNameTextBox
        '
        Me.CourseNameTextBox.Location = New System.Drawing.Point(431, 80)
        Me.CourseNameTextBox.Name = "CourseNameTextBox"
        Me.CourseNameTextBox.Size = New System.Drawing.Size(189, 20)
        Me.CourseNameTextBox.TabIndex = 17
        '
        'OptionalCourseNameLabel
        '
        Me.OptionalCourseNameLabel.AutoSize = True
        Me.OptionalCourseNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.OptionalCourseNameLabel.Location = New System.Drawing.Point(263, 85)
        Me.OptionalCourseNameLabel.Name = "OptionalCourseNameLabel"
        Me.OptionalCourseNameLabel.Size = New System.Drawing.Size(141, 13)
        Me.OptionalCourseNameLabel.TabIndex = 18
        Me.OptionalCourseNameLabel.Text = "Optional: Enter course name"
        Me.OptionalCourseNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseNameToolTip
        '
        Me.CourseNameToolTip.AutomaticDelay = 0
        Me.CourseNameToolTip.AutoPopDelay = 30000
        Me.CourseNameToolTip.InitialDelay = 500
        Me.CourseNameToolTip.ReshowDelay = 100
        Me.CourseNameToolTip.ShowAlways = True
        Me.CourseNameToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.CourseNameToolTip.ToolTipTitle = "Course Name"
        '
        'helpLabel
        '
        Me.helpLabel.AutoSize = True
        Me.helpLabel.BackColor = System.Drawing.Color.Transparent
        Me.helpLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.helpLabel.Location = New System.Drawing.Point(410, 83)
        Me.helpLabel.Name = "helpLabel"
        Me.helpLabel.Size = New System.Drawing.Size(15, 15)
        Me.helpLabel.TabIndex = 19
        Me.helpLabel.Text = "?"
        Me.CourseNameToolTip.SetToolTip(Me.helpLabel, resources.GetString("helpLabel.ToolTip"))
        '
        'pbxDownloadAllCourses
        '
        Me.pbxDownloadAllCourses.Image = My.Resources.Resources.button_download
        Me.pbxDownloadAllCourses.Location = New System.Drawing.Point(289, 345)
        Me.pbxDownloadAllCourses.Name = "pbxDownloadAllCourses"
        Me.pbxDownloadAllCourses.Size = New System.Drawing.Size(173, 56)
        Me.pbxDownloadAllCourses.TabIndex = 20
        Me.pbxDownloadAllCourses.TabStop = False
        Me.pbxDownloadAllCourses.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(34, 468)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(452, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Please Note - To select multiple courses hold down the Ctrl key then click desired" & _
            " coure name."
        '
        'pcxBackground
        '
        Me.pcxBackground.BackColor = System.Drawing.SystemColors.Info
        Me.pcxBackground.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pcxBackground.Image = My.Resources.Resources.background
        Me.pcxBackground.Location = New System.Drawing.Point(289, 337)
        Me.pcxBackground.Name = "pcxBackground"
        Me.pcxBackground.Size = New System.Drawing.Size(173, 71)
        Me.pcxBackground.TabIndex = 22
        Me.pcxBackground.TabStop = False
        Me.pcxBackground.Visible = False
        '
        'CourseDownloads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(745, 558)
        Me.Controls.Add(Me.pcxBackground)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pbxDownloadAllCourses)
        Me.Controls.Add(Me.helpLabel)
        Me.Controls.Add(Me.OptionalCourseNameLabel)
        Me.Controls.Add(Me.CourseNameTextBox)
        Me.Controls.Add(Me.AllMappedRadioButton)
        Me.Controls.Add(Me.GreensOnlyRadioButton)
        Me.Controls.Add(Me.PlayerMappedRadioButton)
        Me.Controls.Add(Me.ProfessionallyMappedRadioButton)
        Me.Controls.Add(Me.RetrievedCourseCountLabel)
        Me.Controls.Add(Me.DownloadDonePictureBox)
        Me.Controls.Add(Me.DeleteSelnevexCoursePictureBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CourseCountryComboBox)
        Me.Controls.Add(Me.CourseRegionComboBox)
        Me.Controls.Add(Me.SelnevexGridView)
        Me.Controls.Add(Me.DatabaseGridView)
        Me.Controls.Add(Me.CourseSearchPictureBox)
        Me.Controls.Add(Me.CourseUploadPictureBox)
        Me.Controls.Add(Me.DownloadCourseToSelnevexPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "CourseDownloads"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Course Downloads"
        CType(Me.DownloadCourseToSelnevexPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CourseUploadPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CourseSearchPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DatabaseGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelnevexGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeleteSelnevexCoursePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DownloadDonePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxDownloadAllCourses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcxBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DownloadCourseToSelnevexPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CourseUploadPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CourseSearchPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DatabaseGridView As System.Windows.Forms.DataGridView
    Friend WithEvents SelnevexGridView As System.Windows.Forms.DataGridView
    Friend WithEvents CourseRegionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CourseCountryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DeleteSelnevexCoursePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DownloadDonePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RetrievedCourseCountLabel As System.Windows.Forms.Label
    Friend WithEvents ProfessionallyMappedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PlayerMappedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GreensOnlyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AllMappedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CourseNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OptionalCourseNameLabel As System.Windows.Forms.Label
    Friend WithEvents CourseNameToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents helpLabel As System.Windows.Forms.Label
    Friend WithEvents SelnevexCourseName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CourseSlotID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbxDownloadAllCourses As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DatabaseCourseID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseCourseName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseDBCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataBaseSubmittedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseDateCourseModified As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseCountry As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseRegion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseStreet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseCity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabasePostCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseTelephone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DatabaseMappingStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pcxBackground As System.Windows.Forms.PictureBox
End Class
