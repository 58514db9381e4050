<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CourseDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CourseDetails))
        Me.DoneButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CourseIDLabel = New System.Windows.Forms.Label()
        Me.DatabaseLabel = New System.Windows.Forms.Label()
        Me.SubmittedByLabel = New System.Windows.Forms.Label()
        Me.DateCourseModifiedLabel = New System.Windows.Forms.Label()
        Me.AddressLabel = New System.Windows.Forms.Label()
        Me.CityLabel = New System.Windows.Forms.Label()
        Me.PostCodeLabel = New System.Windows.Forms.Label()
        Me.TelephoneLabel = New System.Windows.Forms.Label()
        Me.MappingStatusLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DoneButton
        '
        Me.DoneButton.Location = New System.Drawing.Point(262, 255)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(90, 30)
        Me.DoneButton.TabIndex = 0
        Me.DoneButton.Text = "Done"
        Me.DoneButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 105)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 28)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Date Course Modified"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Database"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Course ID"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 28)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Submitted By"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 28)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 161)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 28)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "City"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 189)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 28)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Zip/Post Code"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 217)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 28)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Telephone number"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 29)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 28)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Mapping Status"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CourseIDLabel
        '
        Me.CourseIDLabel.Location = New System.Drawing.Point(128, 9)
        Me.CourseIDLabel.Name = "CourseIDLabel"
        Me.CourseIDLabel.Size = New System.Drawing.Size(224, 20)
        Me.CourseIDLabel.TabIndex = 2
        Me.CourseIDLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DatabaseLabel
        '
        Me.DatabaseLabel.Location = New System.Drawing.Point(128, 57)
        Me.DatabaseLabel.Name = "DatabaseLabel"
        Me.DatabaseLabel.Size = New System.Drawing.Size(224, 20)
        Me.DatabaseLabel.TabIndex = 2
        Me.DatabaseLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SubmittedByLabel
        '
        Me.SubmittedByLabel.Location = New System.Drawing.Point(128, 77)
        Me.SubmittedByLabel.Name = "SubmittedByLabel"
        Me.SubmittedByLabel.Size = New System.Drawing.Size(224, 28)
        Me.SubmittedByLabel.TabIndex = 2
        Me.SubmittedByLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateCourseModifiedLabel
        '
        Me.DateCourseModifiedLabel.Location = New System.Drawing.Point(128, 105)
        Me.DateCourseModifiedLabel.Name = "DateCourseModifiedLabel"
        Me.DateCourseModifiedLabel.Size = New System.Drawing.Size(224, 28)
        Me.DateCourseModifiedLabel.TabIndex = 2
        Me.DateCourseModifiedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressLabel
        '
        Me.AddressLabel.Location = New System.Drawing.Point(128, 133)
        Me.AddressLabel.Name = "AddressLabel"
        Me.AddressLabel.Size = New System.Drawing.Size(224, 28)
        Me.AddressLabel.TabIndex = 2
        Me.AddressLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CityLabel
        '
        Me.CityLabel.Location = New System.Drawing.Point(128, 161)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.Size = New System.Drawing.Size(224, 28)
        Me.CityLabel.TabIndex = 2
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PostCodeLabel
        '
        Me.PostCodeLabel.Location = New System.Drawing.Point(128, 189)
        Me.PostCodeLabel.Name = "PostCodeLabel"
        Me.PostCodeLabel.Size = New System.Drawing.Size(224, 28)
        Me.PostCodeLabel.TabIndex = 2
        Me.PostCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TelephoneLabel
        '
        Me.TelephoneLabel.Location = New System.Drawing.Point(128, 217)
        Me.TelephoneLabel.Name = "TelephoneLabel"
        Me.TelephoneLabel.Size = New System.Drawing.Size(224, 28)
        Me.TelephoneLabel.TabIndex = 2
        Me.TelephoneLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MappingStatusLabel
        '
        Me.MappingStatusLabel.Location = New System.Drawing.Point(128, 29)
        Me.MappingStatusLabel.Name = "MappingStatusLabel"
        Me.MappingStatusLabel.Size = New System.Drawing.Size(224, 28)
        Me.MappingStatusLabel.TabIndex = 2
        Me.MappingStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CourseDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 297)
        Me.ControlBox = False
        Me.Controls.Add(Me.MappingStatusLabel)
        Me.Controls.Add(Me.TelephoneLabel)
        Me.Controls.Add(Me.PostCodeLabel)
        Me.Controls.Add(Me.CityLabel)
        Me.Controls.Add(Me.AddressLabel)
        Me.Controls.Add(Me.DateCourseModifiedLabel)
        Me.Controls.Add(Me.SubmittedByLabel)
        Me.Controls.Add(Me.DatabaseLabel)
        Me.Controls.Add(Me.CourseIDLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DoneButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CourseDetails"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Course Details"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DoneButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CourseIDLabel As System.Windows.Forms.Label
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents SubmittedByLabel As System.Windows.Forms.Label
    Friend WithEvents DateCourseModifiedLabel As System.Windows.Forms.Label
    Friend WithEvents AddressLabel As System.Windows.Forms.Label
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents PostCodeLabel As System.Windows.Forms.Label
    Friend WithEvents TelephoneLabel As System.Windows.Forms.Label
    Friend WithEvents MappingStatusLabel As System.Windows.Forms.Label
End Class
