<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CourseManagement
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CourseManagement))
        Me.Ball1Label = New System.Windows.Forms.Label()
        Me.UploadButton = New System.Windows.Forms.Button()
        Me.Ball2Label = New System.Windows.Forms.Label()
        Me.Ball3Label = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CourseProEmailTextBox = New System.Windows.Forms.TextBox()
        Me.CourseProTextBox = New System.Windows.Forms.TextBox()
        Me.CourseEmailTextBox = New System.Windows.Forms.TextBox()
        Me.CourseWebSiteTextBox = New System.Windows.Forms.TextBox()
        Me.CourseFacsimileTextBox = New System.Windows.Forms.TextBox()
        Me.CourseTelephoneTextBox = New System.Windows.Forms.TextBox()
        Me.CourseCountryComboBox = New System.Windows.Forms.ComboBox()
        Me.CourseRegionComboBox = New System.Windows.Forms.ComboBox()
        Me.CoursePostcodeTextBox = New System.Windows.Forms.TextBox()
        Me.CourseCityTextBox = New System.Windows.Forms.TextBox()
        Me.CourseStreetTextBox = New System.Windows.Forms.TextBox()
        Me.CourseCountryLabel = New System.Windows.Forms.Label()
        Me.CourseRegionLabel = New System.Windows.Forms.Label()
        Me.CoursePostcodeLabel = New System.Windows.Forms.Label()
        Me.CourseCityLabel = New System.Windows.Forms.Label()
        Me.CourseStreetLabel = New System.Windows.Forms.Label()
        Me.CourseNameLabel = New System.Windows.Forms.Label()
        Me.CourseNameTextBox = New System.Windows.Forms.TextBox()
        Me.CourseProEmailLabel = New System.Windows.Forms.Label()
        Me.CourseProLabel = New System.Windows.Forms.Label()
        Me.CourseEmailLabel = New System.Windows.Forms.Label()
        Me.CourseWebSiteLabel = New System.Windows.Forms.Label()
        Me.CourseFacsimileLabel = New System.Windows.Forms.Label()
        Me.CourseTelephoneLabel = New System.Windows.Forms.Label()
        Me.SelnevexCourseListComboBox = New System.Windows.Forms.ComboBox()
        Me.OutParGridView = New System.Windows.Forms.DataGridView()
        Me.outHole = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.outPar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InParGridView = New System.Windows.Forms.DataGridView()
        Me.inHole = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.inPar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CourseIdLabel = New System.Windows.Forms.Label()
        Me.CourseID = New System.Windows.Forms.Label()
        CType(Me.OutParGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InParGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Ball1Label
        '
        Me.Ball1Label.BackColor = System.Drawing.Color.Transparent
        Me.Ball1Label.Enabled = False
        Me.Ball1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ball1Label.Location = New System.Drawing.Point(25, 426)
        Me.Ball1Label.Name = "Ball1Label"
        Me.Ball1Label.Size = New System.Drawing.Size(64, 40)
        Me.Ball1Label.TabIndex = 1
        Me.Ball1Label.Text = "Save" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Course"
        Me.Ball1Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UploadButton
        '
        Me.UploadButton.Location = New System.Drawing.Point(645, 12)
        Me.UploadButton.Name = "UploadButton"
        Me.UploadButton.Size = New System.Drawing.Size(88, 25)
        Me.UploadButton.TabIndex = 2
        Me.UploadButton.Text = "Done"
        Me.UploadButton.UseVisualStyleBackColor = True
        '
        'Ball2Label
        '
        Me.Ball2Label.BackColor = System.Drawing.Color.Transparent
        Me.Ball2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ball2Label.Location = New System.Drawing.Point(116, 427)
        Me.Ball2Label.Name = "Ball2Label"
        Me.Ball2Label.Size = New System.Drawing.Size(64, 40)
        Me.Ball2Label.TabIndex = 3
        Me.Ball2Label.Text = "Delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Course" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Ball2Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Ball3Label
        '
        Me.Ball3Label.BackColor = System.Drawing.Color.Transparent
        Me.Ball3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ball3Label.Location = New System.Drawing.Point(206, 427)
        Me.Ball3Label.Name = "Ball3Label"
        Me.Ball3Label.Size = New System.Drawing.Size(67, 39)
        Me.Ball3Label.TabIndex = 4
        Me.Ball3Label.Text = "Retrieve" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Course"
        Me.Ball3Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CourseProEmailTextBox
        '
        Me.CourseProEmailTextBox.Enabled = False
        Me.CourseProEmailTextBox.Location = New System.Drawing.Point(467, 213)
        Me.CourseProEmailTextBox.MaxLength = 50
        Me.CourseProEmailTextBox.Name = "CourseProEmailTextBox"
        Me.CourseProEmailTextBox.Size = New System.Drawing.Size(151, 20)
        Me.CourseProEmailTextBox.TabIndex = 72
        '
        'CourseProTextBox
        '
        Me.CourseProTextBox.Enabled = False
        Me.CourseProTextBox.Location = New System.Drawing.Point(467, 187)
        Me.CourseProTextBox.MaxLength = 50
        Me.CourseProTextBox.Name = "CourseProTextBox"
        Me.CourseProTextBox.Size = New System.Drawing.Size(151, 20)
        Me.CourseProTextBox.TabIndex = 71
        '
        'CourseEmailTextBox
        '
        Me.CourseEmailTextBox.Enabled = False
        Me.CourseEmailTextBox.Location = New System.Drawing.Point(467, 161)
        Me.CourseEmailTextBox.MaxLength = 100
        Me.CourseEmailTextBox.Name = "CourseEmailTextBox"
        Me.CourseEmailTextBox.Size = New System.Drawing.Size(152, 20)
        Me.CourseEmailTextBox.TabIndex = 70
        '
        'CourseWebSiteTextBox
        '
        Me.CourseWebSiteTextBox.Enabled = False
        Me.CourseWebSiteTextBox.Location = New System.Drawing.Point(467, 135)
        Me.CourseWebSiteTextBox.MaxLength = 100
        Me.CourseWebSiteTextBox.Name = "CourseWebSiteTextBox"
        Me.CourseWebSiteTextBox.Size = New System.Drawing.Size(152, 20)
        Me.CourseWebSiteTextBox.TabIndex = 69
        '
        'CourseFacsimileTextBox
        '
        Me.CourseFacsimileTextBox.Enabled = False
        Me.CourseFacsimileTextBox.Location = New System.Drawing.Point(467, 108)
        Me.CourseFacsimileTextBox.MaxLength = 16
        Me.CourseFacsimileTextBox.Name = "CourseFacsimileTextBox"
        Me.CourseFacsimileTextBox.Size = New System.Drawing.Size(101, 20)
        Me.CourseFacsimileTextBox.TabIndex = 68
        '
        'CourseTelephoneTextBox
        '
        Me.CourseTelephoneTextBox.Enabled = False
        Me.CourseTelephoneTextBox.Location = New System.Drawing.Point(467, 82)
        Me.CourseTelephoneTextBox.MaxLength = 16
        Me.CourseTelephoneTextBox.Name = "CourseTelephoneTextBox"
        Me.CourseTelephoneTextBox.Size = New System.Drawing.Size(101, 20)
        Me.CourseTelephoneTextBox.TabIndex = 67
        '
        'CourseCountryComboBox
        '
        Me.CourseCountryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CourseCountryComboBox.Enabled = False
        Me.CourseCountryComboBox.FormattingEnabled = True
        Me.CourseCountryComboBox.Items.AddRange(New Object() {"Afghanistan", "Albania", "Algeria", "Andorra", "Angola", "Antigua and Barbuda", "Argentina", "Armenia", "Australia", "Austria", "Azerbaijan", "Bahamas", "Bahrain", "Bangladesh", "Barbados", "Belarus", "Belgium", "Belize", "Benin", "Bhutan", "Bolivia", "Bosnia and Herzegovina", "Botswana", "Brazil", "Brunei", "Bulgaria", "Burkina Faso", "Burma/Myanmar", "Burundi", "Cambodia", "Cameroon", "Canada", "Cape Verde", "Central African Republic", "Chad", "Chile", "China", "Colombia", "Comoros", "Congo", "Costa Rica", "Cote d'Ivoire/Ivory Coast", "Croatia", "Cuba", "Cyprus", "Czech Republic", "Denmark", "Djibouti", "Dominica", "Dominican Republic", "East Timor", "Ecuador", "Egypt", "El Salvador", "Equatorial Guinea", "Eritrea", "Estonia", "Ethiopia", "Fiji", "Finland", "France", "Gabon", "Gambia", "Georgia", "Germany", "Ghana", "Greece", "Grenada", "Guatemala", "Guinea", "Guinea-Bissau", "Guyana", "Haiti", "Honduras", "Hungary", "Iceland", "India", "Indonesia", "Iran", "Iraq", "Ireland", "Israel", "Italy", "Jamaica", "Japan", "Jordan", "Kazakstan", "Kenya", "Kiribati", "Korea North", "Korea South", "Kuwait", "Kyrgyzstan", "Laos", "Latvia", "Lebanon", "Lesotho", "Liberia", "Libya", "Liechtenstein", "Lithuania", "Luxembourg", "Macedonia", "Madagascar", "Malawi", "Malaysia", "Maldives", "Mali", "Malta", "Marshall Islands", "Mauritania", "Mauritius", "Mexico", "Micronesia", "Moldova", "Monaco", "Mongolia", "Morocco", "Mozambique", "Namibia", "Nauru", "Nepal", "Netherlands", "New Zealand", "Nicaragua", "Niger", "Nigeria", "Norway", "Oman", "Pakistan", "Palau", "Panama", "Papua New Guinea", "Paraguay", "Peru", "Philippines", "Poland", "Portugal", "Qatar", "Romania", "Russian Federation of the Ural Mountains", "Rwanda", "Saint Kitts and Nevis", "Saint Lucia", "Saint Vincent and the Grenadines", "Samoa", "San Marino", "Sao Tome and Principe", "Saudi Arabia", "Scotland", "Senegal", "Seychelles", "Sierra Leone", "Singapore", "Slovakia", "Slovenia", "Solomon Islands", "Somalia", "South Africa", "Spain", "Sri Lanka", "Sudan", "Suriname", "Swaziland", "Sweden", "Switzerland", "Syria", "Taiwan", "Tajikistan", "Tanzania", "Thailand", "Togo", "Tonga", "Trinidad and Tobago", "Tunisia", "Turkey", "Turkmenistan", "Tuvalu", "Uganda", "Ukraine", "United Arab Emirates", "United Kingdom", "United States of America", "Uruguay", "Uzbekistan", "Vanuatu", "Vatican City", "Venezuela", "Vietnam", "Wales", "Yemen", "Yugoslavia", "Zambia", "Zimbabwe"})
        Me.CourseCountryComboBox.Location = New System.Drawing.Point(107, 186)
        Me.CourseCountryComboBox.Name = "CourseCountryComboBox"
        Me.CourseCountryComboBox.Size = New System.Drawing.Size(166, 21)
        Me.CourseCountryComboBox.TabIndex = 65
        '
        'CourseRegionComboBox
        '
        Me.CourseRegionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CourseRegionComboBox.Enabled = False
        Me.CourseRegionComboBox.FormattingEnabled = True
        Me.CourseRegionComboBox.Location = New System.Drawing.Point(107, 213)
        Me.CourseRegionComboBox.Name = "CourseRegionComboBox"
        Me.CourseRegionComboBox.Size = New System.Drawing.Size(166, 21)
        Me.CourseRegionComboBox.TabIndex = 66
        '
        'CoursePostcodeTextBox
        '
        Me.CoursePostcodeTextBox.Enabled = False
        Me.CoursePostcodeTextBox.Location = New System.Drawing.Point(107, 160)
        Me.CoursePostcodeTextBox.MaxLength = 10
        Me.CoursePostcodeTextBox.Name = "CoursePostcodeTextBox"
        Me.CoursePostcodeTextBox.Size = New System.Drawing.Size(72, 20)
        Me.CoursePostcodeTextBox.TabIndex = 64
        '
        'CourseCityTextBox
        '
        Me.CourseCityTextBox.Enabled = False
        Me.CourseCityTextBox.Location = New System.Drawing.Point(107, 134)
        Me.CourseCityTextBox.MaxLength = 40
        Me.CourseCityTextBox.Name = "CourseCityTextBox"
        Me.CourseCityTextBox.Size = New System.Drawing.Size(138, 20)
        Me.CourseCityTextBox.TabIndex = 63
        '
        'CourseStreetTextBox
        '
        Me.CourseStreetTextBox.Enabled = False
        Me.CourseStreetTextBox.Location = New System.Drawing.Point(107, 108)
        Me.CourseStreetTextBox.MaxLength = 40
        Me.CourseStreetTextBox.Name = "CourseStreetTextBox"
        Me.CourseStreetTextBox.Size = New System.Drawing.Size(240, 20)
        Me.CourseStreetTextBox.TabIndex = 56
        '
        'CourseCountryLabel
        '
        Me.CourseCountryLabel.AutoSize = True
        Me.CourseCountryLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseCountryLabel.Enabled = False
        Me.CourseCountryLabel.Location = New System.Drawing.Point(58, 189)
        Me.CourseCountryLabel.Name = "CourseCountryLabel"
        Me.CourseCountryLabel.Size = New System.Drawing.Size(43, 13)
        Me.CourseCountryLabel.TabIndex = 60
        Me.CourseCountryLabel.Text = "Country"
        Me.CourseCountryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseRegionLabel
        '
        Me.CourseRegionLabel.AutoSize = True
        Me.CourseRegionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseRegionLabel.Enabled = False
        Me.CourseRegionLabel.Location = New System.Drawing.Point(60, 216)
        Me.CourseRegionLabel.Name = "CourseRegionLabel"
        Me.CourseRegionLabel.Size = New System.Drawing.Size(41, 13)
        Me.CourseRegionLabel.TabIndex = 61
        Me.CourseRegionLabel.Text = "Region"
        Me.CourseRegionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CoursePostcodeLabel
        '
        Me.CoursePostcodeLabel.AutoSize = True
        Me.CoursePostcodeLabel.BackColor = System.Drawing.Color.Transparent
        Me.CoursePostcodeLabel.Enabled = False
        Me.CoursePostcodeLabel.Location = New System.Drawing.Point(28, 163)
        Me.CoursePostcodeLabel.Name = "CoursePostcodeLabel"
        Me.CoursePostcodeLabel.Size = New System.Drawing.Size(73, 13)
        Me.CoursePostcodeLabel.TabIndex = 62
        Me.CoursePostcodeLabel.Text = "Zip/PostCode"
        Me.CoursePostcodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseCityLabel
        '
        Me.CourseCityLabel.AutoSize = True
        Me.CourseCityLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseCityLabel.Enabled = False
        Me.CourseCityLabel.Location = New System.Drawing.Point(18, 138)
        Me.CourseCityLabel.Name = "CourseCityLabel"
        Me.CourseCityLabel.Size = New System.Drawing.Size(83, 13)
        Me.CourseCityLabel.TabIndex = 57
        Me.CourseCityLabel.Text = "Suburb or Town"
        Me.CourseCityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseStreetLabel
        '
        Me.CourseStreetLabel.AutoSize = True
        Me.CourseStreetLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseStreetLabel.Enabled = False
        Me.CourseStreetLabel.Location = New System.Drawing.Point(66, 111)
        Me.CourseStreetLabel.Name = "CourseStreetLabel"
        Me.CourseStreetLabel.Size = New System.Drawing.Size(35, 13)
        Me.CourseStreetLabel.TabIndex = 58
        Me.CourseStreetLabel.Text = "Street"
        Me.CourseStreetLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseNameLabel
        '
        Me.CourseNameLabel.AutoSize = True
        Me.CourseNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseNameLabel.Enabled = False
        Me.CourseNameLabel.Location = New System.Drawing.Point(30, 85)
        Me.CourseNameLabel.Name = "CourseNameLabel"
        Me.CourseNameLabel.Size = New System.Drawing.Size(71, 13)
        Me.CourseNameLabel.TabIndex = 59
        Me.CourseNameLabel.Text = "Course Name"
        Me.CourseNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseNameTextBox
        '
        Me.CourseNameTextBox.Enabled = False
        Me.CourseNameTextBox.Location = New System.Drawing.Point(107, 82)
        Me.CourseNameTextBox.MaxLength = 30
        Me.CourseNameTextBox.Name = "CourseNameTextBox"
        Me.CourseNameTextBox.Size = New System.Drawing.Size(240, 20)
        Me.CourseNameTextBox.TabIndex = 55
        '
        'CourseProEmailLabel
        '
        Me.CourseProEmailLabel.AutoSize = True
        Me.CourseProEmailLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseProEmailLabel.Enabled = False
        Me.CourseProEmailLabel.Location = New System.Drawing.Point(374, 216)
        Me.CourseProEmailLabel.Name = "CourseProEmailLabel"
        Me.CourseProEmailLabel.Size = New System.Drawing.Size(87, 13)
        Me.CourseProEmailLabel.TabIndex = 76
        Me.CourseProEmailLabel.Text = "Course Pro Email"
        Me.CourseProEmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseProLabel
        '
        Me.CourseProLabel.AutoSize = True
        Me.CourseProLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseProLabel.Enabled = False
        Me.CourseProLabel.Location = New System.Drawing.Point(402, 190)
        Me.CourseProLabel.Name = "CourseProLabel"
        Me.CourseProLabel.Size = New System.Drawing.Size(59, 13)
        Me.CourseProLabel.TabIndex = 77
        Me.CourseProLabel.Text = "Course Pro"
        Me.CourseProLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseEmailLabel
        '
        Me.CourseEmailLabel.AutoSize = True
        Me.CourseEmailLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseEmailLabel.Enabled = False
        Me.CourseEmailLabel.Location = New System.Drawing.Point(429, 164)
        Me.CourseEmailLabel.Name = "CourseEmailLabel"
        Me.CourseEmailLabel.Size = New System.Drawing.Size(32, 13)
        Me.CourseEmailLabel.TabIndex = 73
        Me.CourseEmailLabel.Text = "Email"
        Me.CourseEmailLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseWebSiteLabel
        '
        Me.CourseWebSiteLabel.AutoSize = True
        Me.CourseWebSiteLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseWebSiteLabel.Enabled = False
        Me.CourseWebSiteLabel.Location = New System.Drawing.Point(410, 138)
        Me.CourseWebSiteLabel.Name = "CourseWebSiteLabel"
        Me.CourseWebSiteLabel.Size = New System.Drawing.Size(51, 13)
        Me.CourseWebSiteLabel.TabIndex = 74
        Me.CourseWebSiteLabel.Text = "Web Site"
        Me.CourseWebSiteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseFacsimileLabel
        '
        Me.CourseFacsimileLabel.AutoSize = True
        Me.CourseFacsimileLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseFacsimileLabel.Enabled = False
        Me.CourseFacsimileLabel.Location = New System.Drawing.Point(411, 111)
        Me.CourseFacsimileLabel.Name = "CourseFacsimileLabel"
        Me.CourseFacsimileLabel.Size = New System.Drawing.Size(50, 13)
        Me.CourseFacsimileLabel.TabIndex = 75
        Me.CourseFacsimileLabel.Text = "Facsimile"
        Me.CourseFacsimileLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseTelephoneLabel
        '
        Me.CourseTelephoneLabel.AutoSize = True
        Me.CourseTelephoneLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseTelephoneLabel.Enabled = False
        Me.CourseTelephoneLabel.Location = New System.Drawing.Point(403, 85)
        Me.CourseTelephoneLabel.Name = "CourseTelephoneLabel"
        Me.CourseTelephoneLabel.Size = New System.Drawing.Size(58, 13)
        Me.CourseTelephoneLabel.TabIndex = 78
        Me.CourseTelephoneLabel.Text = "Telephone"
        Me.CourseTelephoneLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SelnevexCourseListComboBox
        '
        Me.SelnevexCourseListComboBox.FormattingEnabled = True
        Me.SelnevexCourseListComboBox.Location = New System.Drawing.Point(95, 16)
        Me.SelnevexCourseListComboBox.Name = "SelnevexCourseListComboBox"
        Me.SelnevexCourseListComboBox.Size = New System.Drawing.Size(366, 21)
        Me.SelnevexCourseListComboBox.TabIndex = 80
        '
        'OutParGridView
        '
        Me.OutParGridView.AllowUserToAddRows = False
        Me.OutParGridView.AllowUserToDeleteRows = False
        Me.OutParGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OutParGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.outHole, Me.outPar})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.OutParGridView.DefaultCellStyle = DataGridViewCellStyle1
        Me.OutParGridView.Enabled = False
        Me.OutParGridView.Location = New System.Drawing.Point(354, 325)
        Me.OutParGridView.Name = "OutParGridView"
        Me.OutParGridView.RowHeadersWidth = 4
        Me.OutParGridView.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.OutParGridView.RowTemplate.Height = 13
        Me.OutParGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.OutParGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.OutParGridView.Size = New System.Drawing.Size(108, 156)
        Me.OutParGridView.TabIndex = 81
        '
        'outHole
        '
        Me.outHole.HeaderText = "Hole"
        Me.outHole.MaxInputLength = 2
        Me.outHole.Name = "outHole"
        Me.outHole.ReadOnly = True
        Me.outHole.Width = 50
        '
        'outPar
        '
        Me.outPar.HeaderText = "Par"
        Me.outPar.MaxInputLength = 1
        Me.outPar.Name = "outPar"
        Me.outPar.Width = 50
        '
        'InParGridView
        '
        Me.InParGridView.AllowUserToAddRows = False
        Me.InParGridView.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.InParGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.InParGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.InParGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.inHole, Me.inPar})
        Me.InParGridView.Enabled = False
        Me.InParGridView.Location = New System.Drawing.Point(556, 325)
        Me.InParGridView.Name = "InParGridView"
        Me.InParGridView.RowHeadersWidth = 4
        Me.InParGridView.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.InParGridView.RowTemplate.Height = 13
        Me.InParGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.InParGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.InParGridView.Size = New System.Drawing.Size(108, 156)
        Me.InParGridView.TabIndex = 82
        '
        'inHole
        '
        Me.inHole.HeaderText = "Hole"
        Me.inHole.MaxInputLength = 2
        Me.inHole.Name = "inHole"
        Me.inHole.ReadOnly = True
        Me.inHole.Width = 50
        '
        'inPar
        '
        Me.inPar.HeaderText = "Par"
        Me.inPar.MaxInputLength = 1
        Me.inPar.Name = "inPar"
        Me.inPar.Width = 50
        '
        'CourseIdLabel
        '
        Me.CourseIdLabel.AutoSize = True
        Me.CourseIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.CourseIdLabel.Enabled = False
        Me.CourseIdLabel.Location = New System.Drawing.Point(47, 246)
        Me.CourseIdLabel.Name = "CourseIdLabel"
        Me.CourseIdLabel.Size = New System.Drawing.Size(54, 13)
        Me.CourseIdLabel.TabIndex = 83
        Me.CourseIdLabel.Text = "Course ID"
        Me.CourseIdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CourseID
        '
        Me.CourseID.AutoSize = True
        Me.CourseID.BackColor = System.Drawing.Color.Transparent
        Me.CourseID.Enabled = False
        Me.CourseID.Location = New System.Drawing.Point(104, 246)
        Me.CourseID.Name = "CourseID"
        Me.CourseID.Size = New System.Drawing.Size(0, 13)
        Me.CourseID.TabIndex = 84
        '
        'CourseManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(745, 558)
        Me.Controls.Add(Me.CourseID)
        Me.Controls.Add(Me.CourseIdLabel)
        Me.Controls.Add(Me.InParGridView)
        Me.Controls.Add(Me.OutParGridView)
        Me.Controls.Add(Me.SelnevexCourseListComboBox)
        Me.Controls.Add(Me.CourseProEmailLabel)
        Me.Controls.Add(Me.CourseProLabel)
        Me.Controls.Add(Me.CourseEmailLabel)
        Me.Controls.Add(Me.CourseWebSiteLabel)
        Me.Controls.Add(Me.CourseFacsimileLabel)
        Me.Controls.Add(Me.CourseTelephoneLabel)
        Me.Controls.Add(Me.CourseProEmailTextBox)
        Me.Controls.Add(Me.CourseProTextBox)
        Me.Controls.Add(Me.CourseEmailTextBox)
        Me.Controls.Add(Me.CourseWebSiteTextBox)
        Me.Controls.Add(Me.CourseFacsimileTextBox)
        Me.Controls.Add(Me.CourseTelephoneTextBox)
        Me.Controls.Add(Me.CourseCountryComboBox)
        Me.Controls.Add(Me.CourseRegionComboBox)
        Me.Controls.Add(Me.CoursePostcodeTextBox)
        Me.Controls.Add(Me.CourseCityTextBox)
        Me.Controls.Add(Me.CourseStreetTextBox)
        Me.Controls.Add(Me.CourseCountryLabel)
        Me.Controls.Add(Me.CourseRegionLabel)
        Me.Controls.Add(Me.CoursePostcodeLabel)
        Me.Controls.Add(Me.CourseCityLabel)
        Me.Controls.Add(Me.CourseStreetLabel)
        Me.Controls.Add(Me.CourseNameLabel)
        Me.Controls.Add(Me.CourseNameTextBox)
        Me.Controls.Add(Me.Ball3Label)
        Me.Controls.Add(Me.Ball2Label)
        Me.Controls.Add(Me.UploadButton)
        Me.Controls.Add(Me.Ball1Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "CourseManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CourseManagement"
        CType(Me.OutParGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InParGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Ball1Label As System.Windows.Forms.Label
    Friend WithEvents UploadButton As System.Windows.Forms.Button
    Friend WithEvents Ball2Label As System.Windows.Forms.Label
    Friend WithEvents Ball3Label As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CourseProEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseProTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseWebSiteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseFacsimileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseTelephoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseCountryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CourseRegionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CoursePostcodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseCityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseStreetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseCountryLabel As System.Windows.Forms.Label
    Friend WithEvents CourseRegionLabel As System.Windows.Forms.Label
    Friend WithEvents CoursePostcodeLabel As System.Windows.Forms.Label
    Friend WithEvents CourseCityLabel As System.Windows.Forms.Label
    Friend WithEvents CourseStreetLabel As System.Windows.Forms.Label
    Friend WithEvents CourseNameLabel As System.Windows.Forms.Label
    Friend WithEvents CourseNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CourseProEmailLabel As System.Windows.Forms.Label
    Friend WithEvents CourseProLabel As System.Windows.Forms.Label
    Friend WithEvents CourseEmailLabel As System.Windows.Forms.Label
    Friend WithEvents CourseWebSiteLabel As System.Windows.Forms.Label
    Friend WithEvents CourseFacsimileLabel As System.Windows.Forms.Label
    Friend WithEvents CourseTelephoneLabel As System.Windows.Forms.Label
    Friend WithEvents SelnevexCourseListComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OutParGridView As System.Windows.Forms.DataGridView
    Friend WithEvents InParGridView As System.Windows.Forms.DataGridView
    Friend WithEvents outHole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents outPar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents inHole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents inPar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CourseIdLabel As System.Windows.Forms.Label
    Friend WithEvents CourseID As System.Windows.Forms.Label
End Class
