''' <summary>
''' A Windows Forms dialog that lists the courses held on the connected device and the courses found
''' by a database search, then downloads, deletes or uploads them. On load it branches on the shared
''' SS9000X flag. On that path the device list comes from course ini files on the drive at
''' eCaddieDriveId, and the Aerial Overviews / Green and Hazards radio buttons choose which folder
''' is used. On the other path DisplaySelnevexCourses refreshes the shared ssCourseList slot array,
''' via GetMicroCourseList or GetCourseList depending on Micro, and shows one row per occupied slot.
''' Downloads act on the selected DatabaseGridView rows, and deletes and uploads act on the slot IDs
''' stored in SelnevexGridView, with the device list rebuilt after each. Country and region indexes
''' are read from the registry on load and written back by the Done button.
''' </summary>
Public Class CourseDownloads

    Private Sub CourseDownloads_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Close()
    End Sub

    Private Sub CourseDownloads_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " Connected to " & DeviceName & " - S/N: " & ssUserDetails.decimal_serial_number
        ' Download stays disabled until a search returns rows; upload and delete are enabled again
        ' by DisplaySelnevexCourses only when the device list has at least one row.
        CourseUploadPictureBox.Enabled = False
        DownloadCourseToSelnevexPictureBox.Enabled = False
        DeleteSelnevexCoursePictureBox.Enabled = False
        ' The country list must be filled before its index is restored below, because setting that
        ' index fires CountryComboBox_SelectedIndexChanged, which refills the region list that the
        ' region index then applies to.
        AddCountriesToCountryComboBox(CourseCountryComboBox)

        If SS9000X Then
            ProfessionallyMappedRadioButton.Visible = False
            PlayerMappedRadioButton.Text = "Aerial Overviews"
            GreensOnlyRadioButton.Text = "Green and Hazards"
            AllMappedRadioButton.Visible = False
            ' Checking this fires PlayerMappedRadioButton_CheckedChanged if the state actually
            ' changes, which already loads the device list; the call below loads it in either
            ' case.
            PlayerMappedRadioButton.Checked = True
            DeleteSelnevexCoursePictureBox.Visible = False
            CourseUploadPictureBox.Visible = False
            ' Upload and delete are hidden on this device, so the download button is moved to a
            ' fixed spot in their place.
            DownloadCourseToSelnevexPictureBox.Location = New Point(289, 275)
            pbxDownloadAllCourses.Visible = True

            DatabaseGridView.Columns("DataBaseSubmittedBy").Visible = False
            DatabaseGridView.Columns("DatabaseCourseName").Width = 240
            ' On this path the device list is built from the aerial-overview ini, because Player
            ' Mapped was just checked.
            GetSs9000xCourseList(PlayerMappedRadioButton.Checked)
        Else
            DisplaySelnevexCourses()
        End If

        Try
            ' The value saved by DownloadDonePictureBox_Click is a string such as "5" that late
            ' binding turns into an index; a missing value comes back as Nothing and converts to
            ' 0, and an index outside the list throws, so the Catch selects the first country.
            CourseCountryComboBox.SelectedIndex = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "Country", Nothing)
        Catch
            CourseCountryComboBox.SelectedIndex = 0
        End Try

        Try
            ' Same restore as the country index; it runs after the country change has refilled the
            ' region list, so a stored region index from a different country may land on another
            ' region or fall back to 0.
            CourseRegionComboBox.SelectedIndex = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "Region", Nothing)
        Catch
            CourseRegionComboBox.SelectedIndex = 0
        End Try

        CourseNameToolTip.AutoPopDelay = 30000 '30 seconds to display tooltip
        CourseNameToolTip.InitialDelay = 500 'show tooltip 1/2 second after mouse over
    End Sub

    ''' <summary>
    ''' Rebuilds the device grid from a course ini: course.ini in data for aerial maps,
    ''' course_sm.ini in data_sm otherwise. Unlike DisplaySelnevexCourses, no CourseSlotID is stored
    ''' on these rows.
    ''' </summary>
    Private Function GetSs9000xCourseList(ByVal AerialMaps As Boolean) As Boolean
        Dim RowCount As Integer = 0

        ' The grid is cleared first so that RowCount, counting from 0, is always the index of the
        ' row just added.
        SelnevexGridView.Rows.Clear()
        Dim cinf As SortedList(Of String, SS9000XAPIDeclarations.course9000xDetail)

        ' Fetch course list
        If AerialMaps Then
            cinf = SS9000XFunctions.GetCourseIni(eCaddieDriveId & "ecaddie\golf\data\course.ini")
        Else
            cinf = SS9000XFunctions.GetCourseIni(eCaddieDriveId & "ecaddie\golf\data_sm\course_sm.ini")
        End If

        ' An exception raised while filling the grid is shown in a message box; for example, a
        ' Nothing list makes the For Each throw.
        Try
            For Each clist As KeyValuePair(Of String, SS9000XAPIDeclarations.course9000xDetail) In cinf
                SelnevexGridView.Rows.Add()
                SelnevexGridView.Rows(RowCount).Cells("SelnevexCourseName").Value = clist.Value.courseName
                RowCount += 1
            Next

            ' Rows are sorted by the displayed name whatever order the ini entries came in.
            SelnevexGridView.Sort(SelnevexCourseName, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            MessageBox.Show("Windows Exception - GetSs9000xCourseList: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Reloads ssCourseList from the device, then shows each occupied slot as a row carrying its
    ''' slot number. On non-Micro devices, courses whose web_id marks them as self-mapped are set in
    ''' bold and counted, and a message reports how many there are.
    ''' </summary>
    Private Sub DisplaySelnevexCourses()


        If Micro Then
            GetMicroCourseList()
        Else
            GetCourseList()
        End If

        'Add Selnevex Courses to Selnevex Course List
        Me.Visible = True
        ' Dropping TopMost and pumping messages lets the form show and repaint before the device
        ' list is built.
        Me.TopMost = False
        Application.DoEvents()
        ' Starts at -1 and is raised after each Add, so it always indexes the row just appended to
        ' the cleared grid.
        Dim RowCount As Integer = -1
        Dim courseCount As Integer = 0
        SelnevexGridView.Rows.Clear()

        ' The bound is inclusive, so ssCourseList must hold at least NumberOfCourses + 1 entries;
        ' a slot counts as empty when the first byte of its name is 0.
        For slotId As Integer = 0 To NumberOfCourses
            'Display course name if there is one
            If ssCourseList(slotId).course_name(0) <> 0 Then 'there is a course stored at this location
                SelnevexGridView.Rows.Add()
                RowCount += 1
                ' The name is cut to szCOURSE_NAME bytes and proper-cased before underscores
                ' become spaces.
                SelnevexGridView.Rows(RowCount).Cells("SelnevexCourseName").Value = Replace(StrConv(BinaryToString(ssCourseList(slotId).course_name, 0, szCOURSE_NAME), vbProperCase), "_", " ")
                ' Delete and upload read the slot from this cell because sorting later stops row
                ' indexes from matching slot numbers.
                SelnevexGridView.Rows(RowCount).Cells("CourseSlotID").Value = slotId
                If Not Micro Then
                    ' A course counts as self-mapped when web_id byte 0 is 0 or 255, bytes 1 and 2
                    ' are 0 and byte 3 is at most 99; for example {0,0,0,42} passes and {0,0,1,0}
                    ' does not.
                    If (ssCourseList(slotId).web_id(0) = 255 Or ssCourseList(slotId).web_id(0) = 0) And ssCourseList(slotId).web_id(1) = 0 And ssCourseList(slotId).web_id(2) = 0 And ssCourseList(slotId).web_id(3) <= 99 Then ' check if self mapped course
                        ' The cell keeps the font for painting, so it is not disposed here.
                        SelnevexGridView.Rows(RowCount).Cells("SelnevexCourseName").Style.Font = New Font(SelnevexGridView.DefaultCellStyle.Font.FontFamily, 8, FontStyle.Bold)
                        ' Only bold, self-mapped courses are counted for the message below.
                        courseCount += 1
                    End If
                End If
            End If
        Next

        If SelnevexGridView.Rows.Count > 0 Then
            CourseUploadPictureBox.Enabled = True
            DeleteSelnevexCoursePictureBox.Enabled = True
            SelnevexGridView.Sort(SelnevexCourseName, System.ComponentModel.ListSortDirection.Ascending)
            If SelnevexGridView.Rows.Count > 14 Then ' Allow for scrollbar on list
                SelnevexGridView.Columns(0).Width = 225
            End If

            ' After the sort, row 0 holds the alphabetically first course, and it becomes the only
            ' selected row.
            SelnevexGridView.ClearSelection()
            SelnevexGridView.Rows(0).Selected = True
        Else
            CourseUploadPictureBox.Enabled = False
            DeleteSelnevexCoursePictureBox.Enabled = False
        End If
        ' Singular and plural wording differ; nothing is shown when no self-mapped course was
        ' found.
        If courseCount > 0 Then
            If courseCount > 1 Then
                MsgBox("There are " & courseCount & " self mapped courses on the " & DeviceName & " that " & vbCrLf & _
                    "have not been uploaded to the course database." & vbCrLf & _
                    "These are in bold in the " & DeviceName & " course list." & vbCrLf & vbCrLf & _
                    "You can upload the course by clicking the Upload Course button.", MsgBoxStyle.Information, DeviceName & " User Mapped Courses")
            Else
                MsgBox("There is " & courseCount & " self mapped course on the " & DeviceName & " that " & vbCrLf & _
                       "has not been uploaded to the course database." & vbCrLf & _
                       "This is in bold in the " & DeviceName & " course list." & vbCrLf & vbCrLf & _
                       "You can upload the course by clicking the Upload Course button.", MsgBoxStyle.Information, DeviceName & " User Mapped Courses")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refills regions for the new country. On an SS9000X, aerial overviews are offered only for
    ''' Australia; any other country forces Green and Hazards, and that unchecks Player Mapped,
    ''' whose CheckedChanged handler reloads the device list.
    ''' </summary>
    Private Sub CountryComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CourseCountryComboBox.SelectedIndexChanged
        AddRegionsToRegionComboBox(CourseCountryComboBox, CourseRegionComboBox)

        If SS9000X Then  'Enable or disable Player Mapped Button
            If Me.CourseCountryComboBox.Text <> "Australia" Then
                PlayerMappedRadioButton.Enabled = False
                GreensOnlyRadioButton.Checked = True
                pcxBackground.Visible = True
            Else
                PlayerMappedRadioButton.Enabled = True
                If GreensOnlyRadioButton.Checked Then
                    ' Within Australia the background picture is hidden only while Green and
                    ' Hazards is checked.
                    pcxBackground.Visible = False
                Else
                    pcxBackground.Visible = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this button is checked and when it is unchecked. On an
    ''' SS9000X either switch clears the search results, disables download and reloads the device
    ''' list from the matching folder.
    ''' </summary>
    Private Sub PlayerMappedRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles PlayerMappedRadioButton.CheckedChanged
        If Not SS9000X Then Exit Sub ' elsewhere it is only the search's mapping type
        DatabaseGridView.Rows.Clear()
        DownloadCourseToSelnevexPictureBox.Enabled = False

        GetSs9000xCourseList(PlayerMappedRadioButton.Checked)
        If GreensOnlyRadioButton.Checked Then
            pcxBackground.Visible = False
        Else
            pcxBackground.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' Fills DatabaseGridView with database courses for the chosen country, region, mapping type
    ''' and name filter, and enables download only if the search found something.
    ''' </summary>
    Private Sub CourseSearchPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseSearchPictureBox.Click
        'Get the list of courses on the Selnevex Database which match the selected Country And Region
        Dim SelectedMapping As String

        If SS9000X Then
            UpdateProgressBar(True, "Retrieving course from database", 10, False, False)

            ' On an SS9000X the aerial-or-green choice is passed as a Boolean, and the call's own
            ' result decides whether download is enabled.
            If SS9000XFunctions.Get9000xCourseList(Me.CourseCountryComboBox.SelectedValue.ToString, Me.CourseRegionComboBox.SelectedValue.ToString, DatabaseGridView, PlayerMappedRadioButton.Checked, CourseNameTextBox.Text) Then
                DownloadCourseToSelnevexPictureBox.Enabled = True
            Else
                DownloadCourseToSelnevexPictureBox.Enabled = False
            End If

            UpdateProgressBar(False, "", 0, False, False)
        Else
            ' Mapping codes: professional 0, player 1, greens only 2, and 3 when none of these is
            ' checked, which leaves All Mapped.
            If ProfessionallyMappedRadioButton.Checked Then
                SelectedMapping = "0"
            ElseIf PlayerMappedRadioButton.Checked Then
                SelectedMapping = "1"
            ElseIf GreensOnlyRadioButton.Checked Then
                SelectedMapping = "2"
            Else
                SelectedMapping = "3"
            End If

            MySql.GetDatabaseCourseList(Me.CourseCountryComboBox.SelectedValue.ToString, Me.CourseRegionComboBox.SelectedValue.ToString, SelectedMapping, CourseNameTextBox.Text)

            ' The rows are read back from DatabaseGridView itself, so the grid's row count is the
            ' search result.
            If Me.DatabaseGridView.Rows.Count > 0 Then
                Me.DatabaseGridView.Sort(DatabaseCourseName, System.ComponentModel.ListSortDirection.Ascending)
                ' Sets the current cell to the first row after sorting, so keyboard input and a
                ' double-click start from there.
                DatabaseGridView.CurrentCell = Me.DatabaseGridView.Rows(0).Cells(1)
                DownloadCourseToSelnevexPictureBox.Enabled = True
                DatabaseGridView.Focus()
            Else
                DownloadCourseToSelnevexPictureBox.Enabled = False
            End If
            UpdateProgressBar(False, "", 0, False, False)
        End If


    End Sub

    Private Sub DatabaseGridView_DoubleClick(sender As Object, e As System.EventArgs) Handles DatabaseGridView.DoubleClick

        CourseDetails.ShowDialog()


    End Sub

    ''' <summary>
    ''' Fetches the whole Green and Hazards package onto an SS9000X. Yes overwrites existing
    ''' courses, No copies only new ones, and Cancel does nothing.
    ''' </summary>
    Private Sub pbxDownloadAllCourses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDownloadAllCourses.Click
        Dim result As DialogResult
        Dim overwrite As Boolean = False

        result = MessageBox.Show("You are about to download all the Australian Green and Hazards courses into your SS9000X." & " This will take a few minutes. Please do not exit the program until complete." & vbCrLf & vbCrLf & _
                                 "WARNING: If you click 'Yes' any courses that have been modified by you will be overwritten." & vbCrLf & vbCrLf & _
                                 "Click 'Yes' to overwrite existing courses, 'No' to leave existing courses or 'Cancel' to exit.", "Download SS9000X Australian Green and Hazards Courses", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)

        If result = DialogResult.Yes Then
            overwrite = True
        End If

        If result = DialogResult.Yes Or result = DialogResult.No Then

            Try
                Me.Visible = False
                ' This database query serves only as a check before the download; the rows it puts
                ' in the grid are cleared straight away.
                If SS9000XFunctions.Get9000xCourseList("9", "0", DatabaseGridView, True, "") Then
                    DatabaseGridView.Rows.Clear()
                    'Display FTP download status panel
                    UpdateProgressBar(True, "Downloading course upgrade - please wait", 50, False, True)

                    'download zip file containing courses
                    If GetFtpFile(course_url, "data_sm.zip", course_subdir, course_username, course_password) Then

                        'Distribute downloaded files - true = allow upgrade to overwrite existing files, false = only copies new files
                        If SS9000XFunctions.DownLoadSS9000XCourseData("data_sm.zip", course_subdir, "golf\", overwrite) Then

                            'Create course ini files
                            SS9000XFunctions.CreateCourseIni(eCaddieDriveId & "ecaddie\golf\data_sm\", "course_sm", "False")

                            'Build course list grid view on selnevex
                            GetSs9000xCourseList(PlayerMappedRadioButton.Checked)

                        Else
                            MessageBox.Show("File download failed.", "File Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        MessageBox.Show("There was a problem downloading the course" & vbCrLf & "to your " & DeviceName & ". Please try again.", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show("There was a problem downloading the course" & vbCrLf & "to your " & DeviceName & ". Please try again.", "File Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Catch ex As Exception
                MessageBox.Show("Windows Exception - Get9000XCourse: " & ex.Message)
            End Try
            ' The progress display is hidden, and the form shown again below, on every outcome,
            ' including after an exception.
            UpdateProgressBar(False, "", 0, False, False)
        End If

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Downloads every selected database row to the device. A row that downloads is deselected, so
    ''' rows still selected afterwards are the ones that failed.
    ''' </summary>
    Private Sub DownloadCourseToSelnevexPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadCourseToSelnevexPictureBox.Click
        Dim index As Integer = 0

        If SS9000X Then

            Dim rowId As String = ""
            Dim destDir As String = ""
            Dim courseIniName As String = ""
            Dim useMaps As String = ""

            Try

                Me.Visible = False
                ' Aerial courses go to data with course.ini and maps on; Green and Hazards courses
                ' go to data_sm with course_sm.ini and maps off. The same three values are used to
                ' rebuild the ini after the loop.
                If PlayerMappedRadioButton.Checked Then
                    destDir = eCaddieDriveId & "ecaddie\golf\data\"
                    courseIniName = "course"
                    useMaps = "True"
                Else
                    destDir = eCaddieDriveId & "ecaddie\golf\data_sm\"
                    courseIniName = "course_sm"
                    useMaps = "False"
                End If


                For index = 0 To DatabaseGridView.Rows.Count - 1
                    If DatabaseGridView.Rows(index).Selected = True Then
                        rowId = DatabaseGridView.Rows(index).Cells("DatabaseCourseID").Value.ToString()


                        If PlayerMappedRadioButton.Checked Then


                            ' Aerial courses are fetched as "<course id>.zip"; a failure leaves
                            ' the row selected and the loop goes on to the next row.
                            If get9000xCourse(rowId & ".zip") Then
                                DatabaseGridView.Rows(index).Selected = False
                            End If

                        Else

                            UpdateProgressBar(True, "Downloading course - please wait", 10, False, True)
                            If get9000xSmCourse(rowId) Then
                                DatabaseGridView.Rows(index).Selected = False
                            End If
                        End If
                    End If
                Next

                UpdateProgressBar(True, "", 0, False, False)

                ' The ini is rebuilt once, after all downloads, so the device list read just after
                ' it includes every new course.
                CreateCourseIni(destDir, courseIniName, useMaps)

                GetSs9000xCourseList(PlayerMappedRadioButton.Checked)
                SelnevexGridView.Sort(SelnevexCourseName, System.ComponentModel.ListSortDirection.Ascending)

                UpdateProgressBar(True, "Download complete", 0, True, False)
                ' Keeps "Download complete" on screen for one second, blocking the UI thread.
                System.Threading.Thread.Sleep(1000)
                UpdateProgressBar(False, "", 0, False, False)

                Me.Visible = True

            Catch ex As Exception
                HandleException(Me.Name, ex)
                UpdateProgressBar(False, "", 0, False, False)
                Me.Visible = True
            End Try

        Else
            ' For other devices the first failed LoadCourse stops the loop. Rows after it stay
            ' selected, and the device list is reloaded to show what did arrive.
            Try
                Me.Visible = False
                'Download the selected course/s
                For index = 0 To DatabaseGridView.Rows.Count - 1
                    If DatabaseGridView.Rows(index).Selected = True Then
                        If LoadCourse(DatabaseGridView.Rows(index).Cells("DatabaseCourseID").Value) Then
                            DatabaseGridView.Rows(index).Selected = False
                        Else
                            Me.Visible = True
                            MsgBox("There was a problem downloading the course" & vbCrLf & "to your " & DeviceName & ". Please try again.", MsgBoxStyle.Exclamation, "Course Download")
                            UpdateProgressBar(False, "", 0, False, False)
                            Me.Visible = True
                            DisplaySelnevexCourses()
                            Exit Sub
                        End If
                    End If
                Next

                UpdateProgressBar(True, "Download complete", 0, True, False)
                System.Threading.Thread.Sleep(500)
                UpdateProgressBar(False, "", 0, False, False)

                Me.Visible = True
                DisplaySelnevexCourses()

            Catch ex As Exception
                HandleException(Me.Name, ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected device course by slot. After the deletes, or when one fails on a
    ''' Micro device, the device list is reloaded from the device.
    ''' </summary>
    Private Sub DeleteSelnevexCoursePictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelnevexCoursePictureBox.Click
        'Delete the seleted course on the Selnevex

        Dim SlotNumber As Integer
        Dim Index As Integer

        Try
            ' The difference is 0 only when every row is selected; for example, 20 selected out of
            ' 20 rows on a C7001 model brings up the extra warning.
            If SelnevexGridView.Rows.GetRowCount(DataGridViewElementStates.Selected) - SelnevexGridView.Rows.Count = 0 And ssUserDetails.model_id = C7001 Then
                If MessageBox.Show("You are about to delete all the pre-loaded courses in your 8850X." & vbCrLf & vbCrLf & _
                    "Do you really want to do this?", "Delete all courses", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            If MsgBox("Are you sure you want to delete the selected course" _
        & vbCrLf & " or courses from your " & DeviceName & "?", MsgBoxStyle.YesNo, "Delete Course") = MsgBoxResult.Yes Then
                For Index = 0 To SelnevexGridView.Rows.Count - 1
                    If SelnevexGridView.Rows(Index).Selected = True Then
                        ' The grid holds the slot as stored in the list. DeleteSelnevexCourse is
                        ' given that slot plus one, and the Micro path subtracts the one again. A
                        ' row with slot 4 calls DeleteSelnevexCourse(5) or DeleteMicroCourse(4).
                        SlotNumber = CShort(SelnevexGridView.Rows(Index).Cells("CourseSlotID").Value) + 1S

                        Me.Visible = False
                        If Micro Then
                            ' The first failure shows a message, reloads the list and leaves the
                            ' remaining selected courses untouched.
                            If DeleteMicroCourse(SlotNumber - 1) Then ' Course 0 is template course
                                Continue For
                            Else
                                Me.Visible = True
                                MsgBox("No response received from your " & DeviceName & "." _
                                        & vbCrLf & "Make sure your " & DeviceName & " is still " _
                                        & vbCrLf & "turned on", MsgBoxStyle.Critical, DeviceName)
                                DisplaySelnevexCourses()
                                Me.Visible = True
                                Exit Sub
                            End If
                        ElseIf Not DeleteSelnevexCourse(SlotNumber) Then
                            Me.Visible = True
                            MsgBox("No response received from your " & DeviceName & "." _
                                    & vbCrLf & "Make sure your " & DeviceName & " is still " _
                                    & vbCrLf & "turned on", MsgBoxStyle.Critical, DeviceName)
                            Me.Visible = True
                            Exit Sub
                        End If
                    End If
                Next
                DisplaySelnevexCourses()
                Me.Visible = True
            End If
        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' True brings the shared progress form to the front over this form; False hides it and puts
    ''' this form back on top and visible. DoEvents lets the change paint at once.
    ''' </summary>
    Private Sub SetProgressBarToTop(State As Boolean)

        If State Then ' Visible - disable progress form and move it to top
            Me.TopMost = False
            CommsProgressBar.Visible = True
            CommsProgressBar.TopMost = True
        Else ' Hide - enable progress form and move it to bottom
            Me.TopMost = True
            Me.Visible = True
            CommsProgressBar.Visible = False
            CommsProgressBar.TopMost = False
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Opens the upload form for the current device course, but only if its web_id marks it as
    ''' self-mapped. Micro devices get an error instead.
    ''' </summary>
    Private Sub CourseUploadPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseUploadPictureBox.Click
        Dim SlotNumber As Integer

        If Micro Then
            DisplayMicroError()
            Exit Sub
        End If

        'launch the course upload form for a user mapped course
        SlotNumber = SelnevexGridView.Rows.Item(SelnevexGridView.CurrentRow.Index).Cells("CourseSlotID").Value
        ' Same self-mapped web_id test as in DisplaySelnevexCourses. The slot comes from the
        ' current row, not the selection, so with several rows selected only the focused one is
        ' checked.
        If (ssCourseList(SlotNumber).web_id(0) = 255 Or ssCourseList(SlotNumber).web_id(0) = 0) And ssCourseList(SlotNumber).web_id(1) = 0 And ssCourseList(SlotNumber).web_id(2) = 0 And ssCourseList(SlotNumber).web_id(3) <= 99 Then ' check if self mapped course
            ' The form stays hidden while CourseManagement runs modally, and the list is reloaded
            ' afterwards so that an uploaded course loses its bold marking if its web_id changed.
            Me.Visible = False
            CourseManagement.ShowDialog()


            'refresh course list on the Selnevex
            DisplaySelnevexCourses()
            Me.Visible = True
            Me.Visible = True
        Else
            MsgBox("  You can only upload a user mapped course.  ", MsgBoxStyle.Exclamation, "User Mapped Course Upload")
        End If

    End Sub

    ''' <summary>
    ''' Saves both combo indexes as strings, which CourseDownloads_Load converts back into indexes
    ''' next time the form opens.
    ''' </summary>
    Private Sub DownloadDonePictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadDonePictureBox.Click

        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "Country", CourseCountryComboBox.SelectedIndex.ToString())
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "Region", CourseRegionComboBox.SelectedIndex.ToString())

        Me.Close()

    End Sub

    ''' <summary>
    ''' A letter key selects the first row, in displayed order, whose name starts with that letter,
    ''' ignoring case. If nothing matches, the selection is left empty.
    ''' </summary>
    Private Sub DatabaseGridView_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DatabaseGridView.KeyPress

        Try
            If Char.IsLetter(e.KeyChar) Then
                Me.DatabaseGridView.ClearSelection()
                ' With MultiSelect off while the match is selected, only one cell is chosen; the
                ' setting is restored on both the match and no-match paths.
                DatabaseGridView.MultiSelect = False

                For Index = 0 To DatabaseGridView.Rows.Count - 1
                    If DatabaseGridView.Rows(Index).Cells("DatabaseCourseName").Value.ToString().StartsWith(e.KeyChar.ToString(), True, Nothing) Then
                        DatabaseGridView.Rows(Index).Cells(1).Selected = True
                        DatabaseGridView.MultiSelect = True
                        Exit Sub
                    End If
                Next
                DatabaseGridView.MultiSelect = True
            End If

        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same letter jump as DatabaseGridView_KeyPress, but it selects the name cell in column 0 of
    ''' the device grid.
    ''' </summary>
    Private Sub SelnevexGridView_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles SelnevexGridView.KeyPress

        Try
            If Char.IsLetter(e.KeyChar) Then
                Me.SelnevexGridView.ClearSelection()

                SelnevexGridView.MultiSelect = False
                For Index = 0 To SelnevexGridView.Rows.Count - 1
                    If SelnevexGridView.Rows(Index).Cells("SelnevexCourseName").Value.ToString().StartsWith(e.KeyChar.ToString(), True, Nothing) Then
                        SelnevexGridView.Rows(Index).Cells(0).Selected = True
                        SelnevexGridView.MultiSelect = True
                        Exit Sub
                    End If
                Next
                SelnevexGridView.MultiSelect = True
            End If

        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try

    End Sub
End Class
