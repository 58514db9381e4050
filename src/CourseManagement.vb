Public Class CourseManagement

    ''' <summary>
    ''' Set by every change handler and cleared once a course has been displayed.
    ''' </summary>
    Public CourseEdit As Boolean
    ''' <summary>
    ''' True while Ball2 acts as Delete. False while a course is being edited; Ball2 then acts as
    ''' Cancel Edit and Done refuses to close the form.
    ''' </summary>
    Public Ball2Delete As Boolean
    ''' <summary>
    ''' Set by CheckCourseDetails when the user cancels from its message in course id mode.
    ''' </summary>
    Public CancelUpload As Boolean

    Public ParEditValue As String ':

    ':
    ':                      Form Event Procedures					                                                     
    ':
    Private Sub CourseManagement_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Me.Close()

    End Sub
    Private Sub CourseManagement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ':display selnevex name in titlebar
        Me.Text = " Connected to " & DeviceName & " - S/N: " & ssUserDetails.serial_number

        Dim courseVersion As Byte

        ':add all the countries into the country
        ':combo box on the course detail tab
        '
        Call AddCountriesToCountryComboBox(CourseCountryComboBox)

        ':delete button is initialised to true
        ':all the controls on the course entry tab
        ':are disabled. this will set to true if
        ':the edit or cancel delete button pressed
        ':and false after the edit is completed
        '
        Ball2Delete = True
        ' SetParTable has to run before the course list is shown, because showing the list clears
        ' par rows 0 to 9.
        Call CourseEditControls(False)

        ':add the right number of rows
        ':to the par entry detail table
        '
        SetParTable()

        ':dislay either a list of all the courses
        ':or the active user mapped courses
        '
        If ssCommand = "managecourses" Then

            ':retrieve the list of courses from the selnevex
            ':and display it
            '
            Call GetAndDisplaySelnevexCourseList()
            ' In manage mode no course is loaded when the form opens; details appear only after
            ' Retrieve.
            Exit Sub

        End If
        '
        ':we get here when the user selects course id.
        ':This is when the courses displayed are the
        ':active user mapped courses
        '
        Call DisplaySelnevexCourseList()

        ':edit is disabled as there are no courses
        ':to edit yet - download a course first
        '
        Ball2Label.Enabled = False
        '
        ':retrieve course is disabled too. It is
        ':only allowed if there are courses to retrieve
        '
        Ball3Label.Enabled = False

        ':if support strokeindex then load
        ':both nine only and 18 hole courses
        ':otherwise nine holes only
        '
        If StrokeIndexSupport Then
            courseVersion = COURSE_INFO_VERSION_V2
        Else
            courseVersion = COURSE_INFO_VERSION_V1
        End If

        ' retrieve the details of the first course on the
        ' users course list to display initial course 
        '
        If GetCourseData(SelnevexCourseListComboBox.SelectedValue, courseVersion) Then

            ':hole scoring, par values and hcap values will
            ':all be displayed
            '
            Call CourseEditControls(True)

            ':get the first course on the list for display
            '
            Call DisplayCourseDetails()

        End If

    End Sub

    ':
    '                       Selnevex Course List Management Areas
    ':
    ':                               - Get Course List
    ':                               - Display Course List
    ':
    Public Sub GetAndDisplaySelnevexCourseList()

        ':Get the list of selnevex courses and display them
        ':in the drop down combo list box. This allows the
        ':user to select which course to edit or upload
        ':into the users selnevex (dp)
        '
        If GetCourseList() Then
            '
            ':Display the users course list on the course management
            ':tab.
            '
            Call DisplaySelnevexCourseList()
        Else
            MsgBox("There was a problem retrieving the course details " & vbCrLf & _
                   "from your " & DeviceName & ".", _
                   MsgBoxStyle.Critical, "Retrieve " & DeviceName & " Course Details")
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the course combo from ssCourseList and clears the details first. If no slot is
    ''' filled it warns the user and closes the form.
    ''' </summary>
    Private Sub DisplaySelnevexCourseList()
        ':populate the course list combo box with the users
        ':courses held in the selnevex/dp
        '
        Dim CourseListArray As New ArrayList
        Dim CourseIndex As Integer
        Dim CourseFound As Boolean

        ':make the form visible
        ':
        Me.Visible = True
        '
        ':clear the combo box
        '
        SelnevexCourseListComboBox.DataSource = Nothing
        ' The data source must be removed before Items.Clear. Windows Forms does not allow the
        ' Items collection to change while a DataSource is set.
        SelnevexCourseListComboBox.DisplayMember = Nothing
        SelnevexCourseListComboBox.ValueMember = Nothing
        SelnevexCourseListComboBox.Items.Clear()
        '
        ':initialise the user course flag
        ':to false. This is used to check if the 
        ':user has any courses mapped to their 
        ':selnevex (dp) yet
        '
        CourseFound = False
        '
        ':initialise all the course detail
        '
        Call ClearCourseDetails()
        '
        ':populate the combo box with all the courses
        ':mapped to the users selnevex. this may not be
        ':all the courses on the users selnevex (dp). In 
        ':the course management section we are only concerned
        ':with those mapped to user memory slots
        '
        For CourseIndex = 0 To NumberOfCourses
            '
            ':check if a course exists in that slot
            ':of the list
            '
            If ssCourseList(CourseIndex).course_name(0) <> 0 Then

                ' Only slots whose name starts with a non-zero byte get here. The loop bound is
                ' inclusive, so ssCourseList needs NumberOfCourses + 1 entries. In manage mode
                ' every filled slot is listed. Otherwise only the slot whose index equals the
                ' CourseSlotID of the current CourseDownloads row is listed. Names come from the
                ' first 30 bytes in proper case, and the value is the slot index plus one, so
                ' index 0 is listed as "1".
                If ssCommand = "managecourses" Then

                    ':add this course to the list and set
                    ':the course flag
                    '
                    CourseListArray.Add(New SystemFunctions.selnevexCourseList _
                                       (StrConv(BinaryToString(ssCourseList(CourseIndex).course_name, 0, szCOURSE_NAME), VbStrConv.ProperCase), CStr(CourseIndex + 1)))
                    CourseFound = True

                Else

                    ':courseid command is being issued, so display only
                    ':the course selected on the downloads list
                    '
                    If CInt(CourseDownloads.SelnevexGridView.CurrentRow.Cells.Item("CourseSlotID").Value) = CourseIndex Then

                        ':add this course to the list and set
                        ':the course flag
                        '
                        CourseListArray.Add(New SystemFunctions.selnevexCourseList _
                                           (StrConv(BinaryToString(ssCourseList(CourseIndex).course_name, 0, szCOURSE_NAME), VbStrConv.ProperCase), CStr(CourseIndex + 1)))
                        CourseFound = True
                    End If

                End If

            End If

        Next
        '
        ':if there are no courses then exit this procedure
        ':once the not found slot has been added to the list.
        ':User will then exit course management
        '
        If Not CourseFound Then
            CourseListArray.Add(New SystemFunctions.selnevexCourseList("-- None --", "-1"))
            MsgBox("You do not have any user mapped courses on your " & DeviceName & ".", MsgBoxStyle.Exclamation, DeviceName)
            Me.Close()
            Exit Sub
        End If
        '
        ':update the course list combo box with all the
        ':courses held on the users selnevex. this will
        ':initially be all the course names. The course
        ':slot will be stored in the value MEMBER
        '
        SelnevexCourseListComboBox.DataSource = CourseListArray
        ' SelectedValue then returns the CourseSlotID string, which Load, Ball2 and Ball3 pass on
        ' as the slot.
        SelnevexCourseListComboBox.DisplayMember = "CourseName"
        SelnevexCourseListComboBox.ValueMember = "CourseSlotID"

    End Sub

    ':
    '                        Selnevex Course Details Management Areas
    ':
    ':                                - Get Course Details
    ':                                - Display Course Details 
    ':                                - Check Course Details
    ':                                - Clear Course Details
    ':
    Private Sub Ball1Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ball1Label.Click
        ':save the course as is to the
        ':selnevex
        '
        ': Before this is done, you need to check
        ':that the minimum fields have been completed
        ':if not then complete them and exit this
        ':button event
        '
        If CheckCourseDetails(False) = False Then Exit Sub
        '
        Me.Visible = False
        '
        ':calls method to get data from form and update
        ':the course data structure
        '
        Call GetCourseDetails(1)
        '
        ':Updates SelneVex local database and sends results
        ':to selnevex via function.
        ':
        If Not UpdateSelneVexCourse() Then
            '
            ':put window into visible mode
            ':
            Me.Visible = True
            '
            MsgBox("There was a problem updating your " & DeviceName & ".", _
                    MsgBoxStyle.Critical, DeviceName & " Programming Failure")
            ' On failure the form stays in edit mode, so the user can retry the save or cancel.
            Exit Sub
        End If
        '
        ':control the display for edit details. Disable Ball1label,
        ':enable Ball3Label and reset Ball2Label to delete.
        '
        Ball1Label.Enabled = False
        ' Returns the form to browse state; Cancel Edit uses the same steps.
        Ball2Label.Text = "Delete" & vbCrLf & "Course"
        Ball3Label.Enabled = True
        Ball2Delete = True
        SelnevexCourseListComboBox.Enabled = True
        Call CourseEditControls(False)
        '
        ':Make the window visible again
        ':
        Me.Visible = True
    End Sub
    Private Sub Ball2Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ball2Label.Click
        ':the ball 2 delete buttons only delete
        ':the course from the selnevex/dp.
        '
        ':check if course is to be deleted or edit
        ':canceled
        '
        If Ball2Delete Then
            '
            ':code for the delete button. Check with the
            ':user if the action is required. If yes
            ':then delete the course.
            '
            If MsgBox("Are you sure you want to delete the selected course" & vbCrLf & _
                          "from your " & DeviceName & "?", MsgBoxStyle.YesNo, "Delete Course") = MsgBoxResult.Yes Then
                '
                ':make form not-visible
                ':
                Me.Visible = False
                '
                ':call procedure to delete the selected course
                ':from the selnevex (dp). If the function returns
                ':true then it has worked so now update the list
                ':of courses held in the users course list combo box.
                '
                If DeleteSelnevexCourse(SelnevexCourseListComboBox.SelectedValue) Then
                    '
                    ':retrieve a list of courses from the selnevex and
                    ':display it
                    '
                    Call GetAndDisplaySelnevexCourseList()
                    '
                    Me.Visible = True
                Else
                    '
                    ':display form again
                    '
                    Me.Visible = True
                    MsgBox("No response received from your " & DeviceName & "." & vbCrLf & _
                           "Make sure your " & DeviceName & " is still " & vbCrLf & _
                           "turned on", MsgBoxStyle.Critical, DeviceName)
                End If
            End If
        Else
            '
            ':code for the Cancel Edit button. This enables
            ':the delete button, allows you to change the
            ':course list and disables the form
            '
            Ball1Label.Enabled = False
            Ball2Label.Text = "Delete" & vbCrLf & "Course"
            Ball3Label.Enabled = True
            Ball2Delete = True
            SelnevexCourseListComboBox.Enabled = True
            Call CourseEditControls(False)

        End If

    End Sub
    Private Sub Ball3Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ball3Label.Click
        '
        ':retrieve course data from the selnevex.
        ':
        ': If this function call fails then there is a problem
        ':and the user is advised to retry
        '
        ':remove the form from display
        ':
        Me.Visible = False

        Dim courseVersion As Byte

        ':if support strokeindex then load
        ':both nine only and 18 hole courses
        ':otherwise nine holes only
        '
        If StrokeIndexSupport Then
            courseVersion = COURSE_INFO_VERSION_V2
        Else
            courseVersion = COURSE_INFO_VERSION_V1
        End If

        ':calls method to get course with passed slot number from selnevex
        ':
        If GetCourseData(SelnevexCourseListComboBox.SelectedValue, courseVersion) Then
            '
            ':put form in visible mode
            ':
            Me.Visible = True
            '
            ':call to display the course details on the form
            '
            Call DisplayCourseDetails()
            '
            ':set edit flag to false, this is changed when the user
            ':starts changing data on the form.
            '
            CourseEdit = False
            '
            ':Enable the save button, disable the retrieve button,
            ':turn the delete button into cancel edit and disable
            ':the course selection
            '
            Ball1Label.Enabled = True
            ' While editing, the course list is locked so its SelectedIndexChanged cannot clear
            ' the form in the middle of an edit.
            Ball3Label.Enabled = False
            Ball2Label.Text = "Cancel" & vbCrLf & "Edit"

            ' Switches Ball2 to Cancel Edit and blocks Done until the edit is saved or cancelled.
            Ball2Delete = False
            SelnevexCourseListComboBox.Enabled = False

            ':enable the course details
            '
            Call CourseEditControls(True)
        Else
            ':display form
            ':
            Me.Visible = True
            ':course retrieve cancelled or fail.
            ':
            MsgBox("There was a problem retrieving the course data " & vbCrLf & _
                    "from your " & DeviceName & ". Please try again.", _
                   MsgBoxStyle.Critical, "Retrieving " & DeviceName & " course data")
        End If
    End Sub

    ':
    '                       Selnevex Course Edit Display Controls
    ':
    Private Sub UploadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadButton.Click
        '
        ':dedicated procedure to handle the Done button clicked
        ':event. Issues a course upload if the course id command
        ':is active.
        '
        If Ball2Delete = False Then
            ' Done is refused while an edit is open, so closing never leaves an edit half
            ' finished.
            MsgBox("You must either click ""Save Course"" or  " & vbCrLf & _
                   """Cancel Edit"" before you can exit.", _
                   MsgBoxStyle.Exclamation, "Manage " & DeviceName & " Courses")
            Exit Sub
        End If
        '

        ':close the form when managing courses
        ':
        If ssCommand = "managecourses" Then
            ' In manage mode Done closes without saving anything; only Ball1 saves.
            Me.Close()
            Exit Sub
        End If
        '
        ':if the command is course id then the user wants to
        ':upload a course to their database. Ensure all details
        ':have been completed and close form
        '
        If ssCommand = "courseid" Then
            '
            ':check that the course details are not blank
            '
            If CheckCourseDetails(True) Then
                '
                ':put form into not visible mode
                '
                Me.Visible = False
                '
                ':get the course details from the form and
                ':update the ssCourseData structure
                ':
                Call GetCourseDetails(2)
                '
                ':submit the course and if that succeeds
                ':update the selnevex
                ':
                If MySql.CourseSubmit("") Then
                    '
                    ':update the users selnevex
                    '
                    If UpdateSelneVexCourse() = False Then
                        ' Reached only after a successful submit. The form closes afterwards
                        ' whether or not the submit and the device update succeeded.
                        Me.Visible = True
                        MsgBox("There was a problem updating your " & DeviceName & "." & vbCrLf & _
                                    "You will need to download the course from the web site " & vbCrLf & _
                                    "to load the updated information into your unit.", _
                               MsgBoxStyle.Critical, DeviceName & " Programming Failure")

                    End If
                End If
                '
                ':return to selnevex user msg window
                '
                Me.Close()

            Else
                ':check if the user cancelled the course
                ':upload and this was actioned in the check
                ':course details function
                '
                If CancelUpload Then Me.Close()
            End If
        Else
            ':any other command, close form and return
            ':
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' LoadRequest 1 is a device save and 2 is a course id submission. Only 2 copies region and
    ''' country, so a save keeps whatever ssCourseData already held for them.
    ''' </summary>
    Private Sub GetCourseDetails(ByRef LoadRequest As Integer)

        ':updates course data structure from form
        '
        ':course name, street, city, country, region
        ': and postcode
        ':
        ssCourseData.name = CourseNameTextBox.Text
        ssCourseData.address = CourseStreetTextBox.Text
        ssCourseData.city = CourseCityTextBox.Text
        ssCourseData.postcode = CoursePostcodeTextBox.Text
        If LoadRequest = 2 Then
            ssCourseData.region = CourseRegionComboBox.SelectedValue.ToString
            ssCourseData.country = CourseCountryComboBox.SelectedValue.ToString
        End If
        ssCourseData.telephone = CourseTelephoneTextBox.Text
        '
        ': contact details
        '
        ssCourseData.facsimile = CourseFacsimileTextBox.Text
        ssCourseData.website = CourseWebSiteTextBox.Text
        ssCourseData.email = CourseEmailTextBox.Text
        ssCourseData.pro_name = CourseProTextBox.Text
        ssCourseData.pro_email = CourseProEmailTextBox.Text
        ssCourseData.pro_name = CourseProTextBox.Text
        ':
        ':dim variables used to get the par values
        ':from the datagridview par display and compress
        ':them into the male_par bytes, two holes per byte
        '
        Dim ln As Byte
        Dim bt As Byte
        Dim strCompress As String = ""

        ' This builds an 18-character string: holes 1-9 from the out grid, then holes 10-18 from
        ' the in grid. Row 9 of each grid is the total and is left out. Each cell must hold
        ' exactly one character, or every later hole shifts position in the string.
        For ln = 0 To 8
            strCompress = strCompress & CStr(OutParGridView.Rows(ln).Cells("outPar").Value)
        Next
        For ln = 0 To 8
            strCompress = strCompress & CStr(InParGridView.Rows(ln).Cells("inPar").Value)
        Next

        ':compress par holes into bytes array
        ':from the string that holds the whole lot
        '
        For ln = 1 To 18
            ' Two holes share one byte. Holes 1 and 2 go to byte 0, holes 3 and 4 to byte 1, and
            ' hole 18 to byte 8.
            bt = Fix((ln - 1) / 2)
            ' Even-numbered holes take the low nibble and odd-numbered holes the high nibble.
            If Int(ln / 2) * 2 = ln Then
                ' And binds tighter than Or, so the high nibble is kept and only the low one is
                ' replaced. For example, byte &H40 with a par of 3 for hole 2 becomes &H43.
                ssCourseData.male_par(bt) = ssCourseData.male_par(bt) And &HF0 Or CByte(CInt(Mid(strCompress, ln, 1)))
            Else
                ' The low nibble is kept and the par is shifted into the high one, so a par of 4
                ' for hole 1 sets the byte to &H4 in its upper half. Each par must be a single
                ' digit; a blank or non-digit character makes CInt throw.
                ssCourseData.male_par(bt) = ssCourseData.male_par(bt) And &HF Or CByte(CInt(Mid(strCompress, ln, 1)) << 4)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Must run exactly once, before anything that clears or displays details, because those steps
    ''' index rows 0 to 9 of both grids. A second call would add ten more rows.
    ''' </summary>
    Private Sub SetParTable()

        ': dimension variable to index through the holes
        ': 10 loops to complete nine holes and a total
        '  
        ': this is simply to create the rows on the datagridview
        ': for both the out and in parvalue entry fields.
        '
        Dim ln As Integer

        ': add ten rows to both out and in data grids
        ':
        For ln = 1 To 10
            ' Rows 0-8 are the holes and row 9 holds the nine-hole total.
            OutParGridView.Rows.Add()
            InParGridView.Rows.Add()
        Next ln
        ' Row 9 is labelled as the total. Hole numbers for rows 0-8 are written by
        ' DisplayCourseDetails.
        InParGridView.Rows(9).Cells("inHole").Value = "In:"
        OutParGridView.Rows(9).Cells("outHole").Value = "Out:"

    End Sub
    Private Sub ClearCourseDetails()
        '
        ':clear all the text boxes on the
        ':course details
        '
        CourseNameTextBox.Text = ""
        CourseNameLabel.ForeColor = Color.Black
        CourseStreetTextBox.Text = ""
        CourseStreetLabel.ForeColor = Color.Black
        CourseCityTextBox.Text = ""
        CourseCityLabel.ForeColor = Color.Black
        CoursePostcodeTextBox.Text = ""
        CoursePostcodeLabel.ForeColor = Color.Black
        CourseRegionLabel.ForeColor = Color.Black
        CourseCountryLabel.ForeColor = Color.Black
        CourseTelephoneTextBox.Text = ""
        CourseFacsimileTextBox.Text = ""
        CourseWebSiteTextBox.Text = ""
        CourseEmailTextBox.Text = ""
        CourseProTextBox.Text = ""
        CourseProEmailTextBox.Text = ""
        CourseProTextBox.Text = ""
        CourseID.Text = ""
        '
        ':clear all the par data
        '

        Dim pd As Integer

        ' The loop runs to 9 so the total row is cleared as well.
        For pd = 0 To 9
            OutParGridView.Rows(pd).Cells("outPar").Value = ""
            OutParGridView.Rows(pd).Cells("outPar").Style.ForeColor = Color.Black
            InParGridView.Rows(pd).Cells("inPar").Value = ""
            InParGridView.Rows(pd).Cells("inPar").Style.ForeColor = Color.Black
        Next

    End Sub
    ''' <summary>
    ''' Copies ssCourseData onto the form. Its own assignments fire the TextChanged and
    ''' CellValueChanged handlers, which is why CourseEdit is reset at the end.
    ''' </summary>
    Private Sub DisplayCourseDetails()

        ':put the ssCourseData structure onto the form so
        ':it can be edited
        ':
        CourseNameTextBox.Text = ssCourseData.name

        Dim CommaPosition As Integer

        ' The address is split into street and city only in manage mode. For other commands these
        ' two boxes are not filled here.
        If ssCommand = "managecourses" Then

            ':find the first comma in the address variable.
            ':this will be the end of the street variable so
            ':display that and put the remainder of the string
            ':in the city variable
            ':
            CommaPosition = InStr(ssCourseData.address, ",")

            If CommaPosition > 0 Then

                CourseStreetTextBox.Text = Trim(Mid(ssCourseData.address, 1, CommaPosition - 1))
                CourseCityTextBox.Text = Trim(Mid(ssCourseData.address, _
                                                  CommaPosition + 1, _
                                                  Len(ssCourseData.address) - CommaPosition))
            Else
                CourseStreetTextBox.Text = ssCourseData.address
            End If
        End If

        CourseTelephoneTextBox.Text = ssCourseData.telephone

        CourseProTextBox.Text = ssCourseData.pro_name

        Dim par As Integer
        Dim parOut As Integer
        Dim parIn As Integer
        Dim strCompress As String
        Dim Holes As Integer

        ':display the course id
        ':
        ':the course id is held in three bytes at the start
        ':of the user data struct. Convert to integer for
        ':easy display
        ':
        Dim CourseIdValue As Integer = 0
        ':
        CourseIdValue = CourseIdValue << 8 Or ssCourseData.course_id(1)
        CourseIdValue = CourseIdValue << 8 Or ssCourseData.course_id(2)
        CourseIdValue = CourseIdValue << 8 Or ssCourseData.course_id(3)

        ' Ids below 99 are shown as text rather than as a number.
        If CourseIdValue < 99 Then
            CourseID.Text = "User mapped course"
        Else
            CourseID.Text = CStr(CourseIdValue)
        End If


        ':build the par string from the compressed
        ':par bytes
        ':
        strCompress = ""
        ' The nine bytes are unpacked into 18 characters, high nibble first, so &H43 gives "43"
        ' for two consecutive holes. This is the reverse of the packing in GetCourseDetails. A
        ' nibble above 9 would add two characters and shift every later hole.
        For par = 0 To 8
            strCompress = strCompress & CStr(ssCourseData.male_par(par) >> 4)
            strCompress = strCompress & CStr(ssCourseData.male_par(par) And &HF)
        Next par

        ':display the par string
        ':
        Holes = -1

        For par = 1 To 9
            Holes = Holes + 1
            OutParGridView.Rows(Holes).Cells("outHole").Value = par
            OutParGridView.Rows(Holes).Cells("outPar").Value = Mid(strCompress, par, 1)
            ' Each hole's par is added to the total shown on row 9. Each character must be a digit
            ' or CInt throws.
            parOut = parOut + CInt(Mid(strCompress, par, 1))
        Next par
        Holes = Holes + 1
        ' Row 9 shows the nine-hole total, so nine holes of par 4 show 36.
        OutParGridView.Rows(Holes).Cells("outPar").Value = CStr(parOut)
        Holes = -1

        For par = 10 To 18
            Holes = Holes + 1
            InParGridView.Rows(Holes).Cells("inHole").Value = par
            InParGridView.Rows(Holes).Cells("inPar").Value = Mid(strCompress, par, 1)
            parIn = parIn + CInt(Mid(strCompress, par, 1))
        Next par
        Holes = Holes + 1
        InParGridView.Rows(Holes).Cells("inPar").Value = CStr(parIn)
        '
        ': set course changed flag to false
        '
        CourseEdit = False

    End Sub
    ''' <summary>
    ''' Returns True only when nothing is flagged. With AllFields False only the pars are checked.
    ''' With True the name, street, city, postcode, country and region must also be filled in. Side
    ''' effects are the label and cell colours, blank pars written back as "0", and CancelUpload in
    ''' course id mode.
    ''' </summary>
    Private Function CheckCourseDetails(ByVal AllFields As Boolean) As Boolean

        ': checks all the course variables have details.
        ': if not then the labels of these variables
        ': are displayed in red.
        ':
        ': function returns true if all the variables are 
        ': populated.
        ': 
        ':function returns false if variables not completed.
        ':
        Dim RetVal As Boolean
        Dim ErrVal As Boolean


        ':check that all the details are correctly entered
        ': 
        If AllFields Then
            ErrVal = False
            RetVal = False

            If Len(CourseNameTextBox.Text) = 0 Then
                CourseNameLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CourseNameLabel.ForeColor = Color.Black
            End If

            If Len(CourseStreetTextBox.Text) = 0 Then
                CourseStreetLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CourseStreetLabel.ForeColor = Color.Black
            End If

            If Len(CourseCityTextBox.Text) = 0 Then
                CourseCityLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CourseCityLabel.ForeColor = Color.Black
            End If

            If Len(CoursePostcodeTextBox.Text) = 0 Then
                CoursePostcodeLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CoursePostcodeLabel.ForeColor = Color.Black
            End If
            '
            ':check that the system has got a country
            ':selection and the second regional selection
            '
            If CourseCountryComboBox.SelectedIndex = -1 Then
                CourseCountryLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CourseCountryLabel.ForeColor = Color.Black
            End If
            If CourseRegionComboBox.SelectedIndex = -1 Then
                CourseRegionLabel.ForeColor = Color.Red
                ErrVal = True
            Else
                CourseRegionLabel.ForeColor = Color.Black
            End If

        End If

        ':ensure the course pars have been completed
        ':
        Dim pr As Integer

        For pr = 0 To 8

            ':check to see if the par values are blank
            ':or have any incorrect data in them.
            '
            If CStr(OutParGridView.Rows(pr).Cells("outPar").Value) = "" Then
                ' A blank par becomes "0" so the packing in GetCourseDetails always finds one
                ' digit per hole.
                OutParGridView.Rows(pr).Cells("outPar").Value = "0"
            End If

            ' Pars outside 3 to 6 are flagged, a blank ("0") or a letter (Val gives 0) among them.
            If Val(OutParGridView.Rows(pr).Cells("outPar").Value) < 3 Or Val(OutParGridView.Rows(pr).Cells("outPar").Value) > 6 Then
                OutParGridView.Rows(pr).Cells("outpar").Style.ForeColor = Color.Red
                ErrVal = True
            Else
                OutParGridView.Rows(pr).Cells("outPar").Style.ForeColor = Color.Black
            End If

            If CStr(InParGridView.Rows(pr).Cells("inPar").Value) = "" Then
                InParGridView.Rows(pr).Cells("inPar").Value = "0"
            End If

            If Val(InParGridView.Rows(pr).Cells("inPar").Value) < 3 Or Val(InParGridView.Rows(pr).Cells("inPar").Value) > 6 Then
                InParGridView.Rows(pr).Cells("inpar").Style.ForeColor = Color.Red
                ErrVal = True
            Else
                InParGridView.Rows(pr).Cells("inPar").Style.ForeColor = Color.Black
            End If
        Next

        ': display message depending on the error condition
        ':
        If ErrVal Then
            If ssCommand = "courseid" Then
                If MsgBox("You must complete or select fields marked in red." & vbCrLf & _
                          "Par values must be between 3 and 6." & vbCrLf & vbCrLf & _
                          "You should also complete all the other details " & vbCrLf & _
                          "if they are known." & vbCrLf & vbCrLf & _
                          "Click ""OK"" to complete all fields or ""Cancel"" " & vbCrLf & _
                          "to cancel the course upload." _
                          , MsgBoxStyle.OkCancel, "Course Details") = MsgBoxResult.Cancel Then
                    ' UploadButton_Click closes the form when this is set. Choosing OK leaves the
                    ' form open for corrections.
                    CancelUpload = True
                Else
                    CancelUpload = False
                End If
            Else
                MsgBox("You must complete or select fields marked in red." & vbCrLf & _
                          "Par values must be between 3 and 6." & vbCrLf & vbCrLf & _
                          "You should also complete all the other details " & vbCrLf & _
                          "if they are known.", MsgBoxStyle.Exclamation, "Course Details")
            End If
        Else
            RetVal = True
        End If

        Return RetVal
    End Function
    Private Sub CourseEditControls(ByVal Action As Boolean)

        ':enable / disable all the form controls depending
        ':on the action status
        ':
        If ssCommand <> "managecourses" Then

            ':only enable these controls when the user is
            ':not managing courses.
            ':
            ':display country and region fields
            '
            CourseRegionComboBox.Enabled = Action
            CourseCountryComboBox.Enabled = Action
            '
            ':display postcode fields
            '
            CoursePostcodeTextBox.Enabled = Action
            '
            ':display contact fields
            '
            CourseFacsimileTextBox.Enabled = Action
            CourseWebSiteTextBox.Enabled = Action
            CourseEmailTextBox.Enabled = Action
            CourseProEmailTextBox.Enabled = Action
            '
            ':display labels
            CoursePostcodeLabel.Enabled = Action
            CourseCountryLabel.Enabled = Action
            CourseRegionLabel.Enabled = Action
            CourseFacsimileLabel.Enabled = Action
            CourseWebSiteLabel.Enabled = Action
            CourseEmailLabel.Enabled = Action
            CourseProEmailLabel.Enabled = Action
        End If
        '
        ':display the pars grid
        ':
        OutParGridView.Enabled = Action
        InParGridView.Enabled = Action
        '
        ':display street, city, name and telephone
        ':course details
        '
        CourseNameTextBox.Enabled = Action
        CourseStreetTextBox.Enabled = Action
        CourseCityTextBox.Enabled = Action
        CourseTelephoneTextBox.Enabled = Action
        '
        ':display labels
        '
        CourseNameLabel.Enabled = Action
        CourseStreetLabel.Enabled = Action
        CourseCityLabel.Enabled = Action
        CourseTelephoneLabel.Enabled = Action
        '
        ':display the course pro
        '
        CourseProTextBox.Enabled = Action
        CourseProLabel.Enabled = Action
    End Sub

    ':
    '                        Selnevex Course Detail Leave And Editing Procedures				                                                     
    ':
    Private Sub CourseNameTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseNameTextBox.LostFocus
        '
        ':change the cases of the name to proper case
        ':
        CourseNameTextBox.Text = StrConv(CourseNameTextBox.Text, VbStrConv.ProperCase)
    End Sub
    Private Sub CourseNameTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseNameTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CoursePostcodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CoursePostcodeTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseProEmailTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseProEmailTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseProTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseProTextBox.LostFocus
        ':change the cases of the course pro to proper case
        ':
        CourseProTextBox.Text = StrConv(CourseProTextBox.Text, VbStrConv.ProperCase)
    End Sub
    Private Sub CourseProTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseProTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseRegionComboBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseRegionComboBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    ''' <summary>
    ''' ProperCase lowercases the rest of each word, so "MCDONALD PARK" becomes "Mcdonald Park".
    ''' Setting Text here also fires TextChanged, so leaving the box marks the course as edited.
    ''' </summary>
    Private Sub CourseStreetTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseStreetTextBox.LostFocus
        ':change the cases of the street to proper case
        ':
        CourseStreetTextBox.Text = StrConv(CourseStreetTextBox.Text, VbStrConv.ProperCase)
    End Sub
    Private Sub CourseStreetTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseStreetTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseTelephoneTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseTelephoneTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseWebSiteTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseWebSiteTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub CourseCityTextBox_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseCityTextBox.LostFocus
        ':change the cases of the city to proper case
        ':
        CourseCityTextBox.Text = StrConv(CourseCityTextBox.Text, VbStrConv.ProperCase)
    End Sub
    Private Sub CourseCityTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseCityTextBox.TextChanged
        ':set the changed status so we can either save or cancel changes on
        ':exit form
        ':
        CourseEdit = True
    End Sub
    Private Sub OutParGridView_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles OutParGridView.CellValueChanged
        CourseEdit = True
    End Sub
    Private Sub InParGridView_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles InParGridView.CellValueChanged
        CourseEdit = True
    End Sub
    Private Sub CourseCountryComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseCountryComboBox.SelectedIndexChanged

        ' The region list depends on the selected country.
        Call AddRegionsToRegionComboBox(CourseCountryComboBox, CourseRegionComboBox)

    End Sub
    ''' <summary>
    ''' Clears the form whenever the selection changes, including when the list is rebound, so one
    ''' course's details never appear under another's name. Ball3 then loads the newly selected
    ''' course.
    ''' </summary>
    Private Sub SelnevexCourseListComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelnevexCourseListComboBox.SelectedIndexChanged
        ':clear the course details when the selected
        ':course changes
        Call ClearCourseDetails()
    End Sub

End Class
