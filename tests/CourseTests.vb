' Courses: search, download to the unit, delete, upload a mapped course and manage courses,
' through the program's forms against the unit and server stand-ins, and the rules they rest on.
Imports System.Reflection

Public Class CourseTests

    ' Runs a form's event handler as a click on its control does.
    Private Sub Click(ByVal form As Form, ByVal handler As String)
        ' Finds the private instance handler by name and calls it with the form as sender. If a
        ' handler is renamed, GetMethod returns Nothing and the Invoke call fails.
        form.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
    End Sub

    Private Function Downloads() As CourseDownloads
        ' Uses the My.Forms default instance, so calling Downloads again after the form was closed
        ' gives the form the program itself would show next. The Done test relies on this to see
        ' the kept country and region.
        Dim f As CourseDownloads = Global.valvinor.My.MyProject.Forms.CourseDownloads
        f.Show()
        Return f
    End Function

    Private Sub Search(ByVal f As CourseDownloads, ByVal country As String, ByVal region As String)
        f.CourseCountryComboBox.Text = country
        f.CourseRegionComboBox.Text = region
        ' The combo boxes take their text first, because the search handler reads them when it
        ' runs.
        Click(f, "CourseSearchPictureBox_Click")
    End Sub

    Private Function Names(ByVal grid As DataGridView, ByVal column As String) As String()
        ' Reads each row's cell in the named column through CStr, in grid order, so the asserts
        ' compare names in the order the grid shows them.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(column).Value)).ToArray
    End Function

    Private Sub SelectRows(ByVal grid As DataGridView, ByVal column As String, ByVal ParamArray wanted() As String)
        ' Clearing first drops the current cell's default selection, so only the rows named in
        ' wanted end up selected.
        grid.ClearSelection()
        For Each r As DataGridViewRow In grid.Rows
            r.Selected = wanted.Contains(CStr(r.Cells(column).Value))
        Next
    End Sub

    ' The unit's course names by list entry (entry i is slot i + 1), read back through the program.
    Private Function UnitCourses() As String()
        ' Reads the list the Micro way or the plain way according to the Micro flag, and the read
        ' must succeed before the names are trusted.
        Assert.True(If(Micro, GetMicroCourseList(), GetCourseList()))
        ' Takes NumberOfCourses + 1 entries, indices 0 to NumberOfCourses. Each name is decoded
        ' from the first 30 bytes of course_name, and an empty entry gives "".
        Return Enumerable.Range(0, NumberOfCourses + 1).Select(Function(i) BinaryToString(ssCourseList(i).course_name, 0, 30)).ToArray
    End Function

    ' The first line a stand-in logged that starts so; the log arrives a little after the reply.
    Private Function LogLine(ByVal start As String, Optional ByVal count As Integer = 1) As String
        ' Polls up to 30 times, 100 ms apart (about three seconds), under SyncLock on the shared
        ' Log. For example, count 2 returns the second matching line. If too few lines arrive in
        ' time, it returns "", which makes the Contains and NotEqual checks fail.
        For i As Integer = 1 To 30
            SyncLock Log
                Dim lines = Log.Where(Function(l) l.StartsWith(start)).ToList
                If lines.Count >= count Then Return lines(count - 1)
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub SearchListsEveryPageShowsDetailsAndDoneKeepsCountryAndRegion()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   ' Connect must succeed first, because the download form shows the unit's course
                   ' list when it opens.
                   Assert.True(Connect())
                   Dim f As CourseDownloads = Downloads()
                   Search(f, "Australia", "New South Wales")
                   ' Six courses, four to a page: both pages were read.
                   Assert.Equal({"Bushland Park", "Cliffside Golf Club", "Harbour Links", "Red Gum Valley", "Riverbend", "Sandy Point"}, Names(f.DatabaseGridView, "DatabaseCourseName"))
                   Dim details As String = Nothing
                   ' OnForm is handed each form the program shows. Capturing the title, id and
                   ' database label of CourseDetails and then closing it lets the double-click
                   ' handler return.
                   Ui.OnForm = Sub(d)
                                   If TypeOf d Is CourseDetails Then
                                       details = d.Text & "|" & CType(d, CourseDetails).CourseIDLabel.Text & "|" & CType(d, CourseDetails).DatabaseLabel.Text
                                       d.Close()
                                   End If
                               End Sub
                   ' Row 2 is the third name in the sorted result, Harbour Links, which the
                   ' double-click handler opens from the current cell.
                   f.DatabaseGridView.CurrentCell = f.DatabaseGridView.Rows(2).Cells(1)
                   Click(f, "DatabaseGridView_DoubleClick")
                   Assert.Equal("Course Details - Harbour Links|1001|Professionally mapped", details)
                   ' Done closes the form. The fresh form from Downloads must show the same
                   ' country and region, so the search criteria outlive the form.
                   Click(f, "DownloadDonePictureBox_Click")
                   f = Downloads()
                   Assert.Equal("Australia", f.CourseCountryComboBox.Text)
                   Assert.Equal("New South Wales", f.CourseRegionComboBox.Text)
               End Sub)
    End Sub

    ' Player Mapped is chosen as the mapping type: on a plain unit it must leave the lists alone.
    <Fact>
    Public Sub DownloadPutsPlayerMappedCoursesInFreeSlotsWithTheirStrokeIndex()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   Dim f As CourseDownloads = Downloads()
                   ' Choosing Player Mapped before searching leaves the unit's grid at its four
                   ' rows, while the search then lists only three of the six courses.
                   f.PlayerMappedRadioButton.Checked = True
                   Assert.Equal(4, f.SelnevexGridView.Rows.Count)
                   Search(f, "Australia", "New South Wales")
                   Assert.Equal({"Bushland Park", "Cliffside Golf Club", "Sandy Point"}, Names(f.DatabaseGridView, "DatabaseCourseName"))
                   SelectRows(f.DatabaseGridView, "DatabaseCourseName", "Bushland Park", "Sandy Point")
                   Click(f, "DownloadCourseToSelnevexPictureBox_Click")
                   Assert.Contains("Sandy point", Names(f.SelnevexGridView, "SelnevexCourseName"), StringComparer.OrdinalIgnoreCase)
                   ' Slots 1, 2, 3 and 5 were taken.
                   Dim unit() As String = UnitCourses()
                   ' Entry i is slot i + 1, so these are slots 4 and 6, the two free slots left
                   ' after 1, 2, 3 and 5. The two selected courses went into them in list order,
                   ' with names in capitals.
                   Assert.Equal("BUSHLAND PARK", unit(3))
                   Assert.Equal("SANDY POINT", unit(5))
                   ' Slot 6 holds Sandy Point. Its id is stored big-endian, where 0, 0, 3, &HEE is
                   ' 3 × 256 + 238 = 1006, and its info version is 2. The stroke index must hold
                   ' 18 distinct holes.
                   Assert.True(GetCourseData(6, 2))
                   Assert.Equal({0, 0, 3, &HEE}, ssCourseData.course_id.Select(Function(b) CInt(b)))
                   Assert.Equal(2, ssCourseData.info_version(1))
                   Assert.Equal({15, 5, 9, 1, 13, 11, 3, 17, 7, 10, 14, 12, 18, 2, 6, 16, 4, 8}, ssCourseData.stroke_index.Take(18).Select(Function(b) CInt(b)))
                   ' Two courses were downloaded, so the server has to log a second download
                   ' acknowledgement. That acknowledgement carries the unit's decimal serial as
                   ' SSID.
                   Assert.Contains("SSID=122578490065", LogLine("vendorserver: selnevex_ack_download.php", 2))
                   Assert.NotEqual("", LogLine("1/02 pk 11/11 (110 bytes)", 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadCourseIntoAFullListGivesTheModelsMessage()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   ' With subscription type 2, LoadCourse refuses course 1001 on this unit. It
                   ' returns False and shows exactly one message, the model's list-full text.
                   mRegistrationDetails.subscription_type = "2"
                   Assert.False(LoadCourse("1001"))
                   Assert.StartsWith("daldevan: Your daldevan course list is full." & vbCrLf & "You must delete a course or upgrade", Assert.Single(Ui.Shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub MicroDownloadGoesByXmodemAndDeleteRemovesCourses()
        StartUnit("micro")
        StartServer("tests/data/registered-micro.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   Dim f As CourseDownloads = Downloads()
                   Search(f, "Australia", "Victoria")
                   SelectRows(f.DatabaseGridView, "DatabaseCourseName", "Bayside Heath", "Lakeside")
                   Click(f, "DownloadCourseToSelnevexPictureBox_Click")
                   ' The stand-in names a course by its decrypted first bytes.
                   Assert.Equal({"ROYAL_MELBOURNE_WEST", "KINGSTON_HEATH", "YARRA_YARRA", "MICRO BAYSIDE HEATH", "MICRO LAKESIDE"}, UnitCourses.Where(Function(n) n <> ""))
                   Assert.Contains("MICRO BAYSIDE HEATH", Names(f.SelnevexGridView, "SelnevexCourseName"), StringComparer.OrdinalIgnoreCase)
                   ' Cell 0 holds the course name. Names starting with K or Y select Kingston
                   ' Heath and Yarra Yarra, whatever the order of the grid's rows.
                   SelectRows(f.SelnevexGridView, "SelnevexCourseName", f.SelnevexGridView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).Where(Function(n) n.StartsWith("K") Or n.StartsWith("Y")).ToArray)
                   ' The queued Yes answers the confirmation box the delete handler shows before
                   ' it erases anything.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Click(f, "DeleteSelnevexCoursePictureBox_Click")
                   Assert.Equal({"ROYAL_MELBOURNE_WEST", "MICRO BAYSIDE HEATH", "MICRO LAKESIDE"}, UnitCourses.Where(Function(n) n <> ""))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesCoursesFromDownloadsAndCourseManagement()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   Dim f As CourseDownloads = Downloads()
                   ' Selects rows by their CourseSlotID values. After the delete, entries 0 and 3
                   ' are empty, and the download grid keeps the two remaining courses.
                   SelectRows(f.SelnevexGridView, "CourseSlotID", "0", "4")
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Click(f, "DeleteSelnevexCoursePictureBox_Click")
                   Assert.Equal({"", "KINGSTON_HEATH", "MY_PRACTICE_NINE", "", ""}, UnitCourses.Take(5))
                   Assert.Equal(2, f.SelnevexGridView.Rows.Count)
                   f.Close()
                   ' ssCommand is set before Show, so CourseManagement opens in its manage-courses
                   ' mode.
                   ssCommand = "managecourses"
                   Dim m As CourseManagement = Global.valvinor.My.MyProject.Forms.CourseManagement
                   m.Show()
                   ' The combo value "2" is slot 2, which is list entry 1, KINGSTON_HEATH.
                   ' Ball2Label deletes it once the queued Yes is answered, leaving only
                   ' MY_PRACTICE_NINE among the first five.
                   m.SelnevexCourseListComboBox.SelectedValue = "2"
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Click(m, "Ball2Label_Click")
                   Assert.Equal({"", "", "MY_PRACTICE_NINE", "", ""}, UnitCourses.Take(5))
               End Sub)
    End Sub

    ' Upload is refused for a course the owner did not map; the self-mapped one (id FF 00 00 03)
    ' goes to course_new and course_submit and comes back to the unit with its new id.
    <Fact>
    Public Sub UploadSubmitsASelfMappedCourseAndRewritesItWithTheNewId()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   ' With ssCommand "courseid", opening the download form announces the one
                   ' self-mapped course on the unit.
                   ssCommand = "courseid"
                   Dim f As CourseDownloads = Downloads()
                   Assert.Contains(Ui.Shown, Function(s) s.StartsWith("daldevan User Mapped Courses: There is 1 self mapped course"))
                   ' Column 1 holding "0" marks a course the owner did not map, so the upload
                   ' handler refuses it with the user-mapped message.
                   f.SelnevexGridView.CurrentCell = f.SelnevexGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "0").Cells(0)
                   Click(f, "CourseUploadPictureBox_Click")
                   Assert.Contains(Ui.Shown, Function(s) s.Contains("You can only upload a user mapped course."))
                   Dim filled As Boolean = False, shownName As String = Nothing
                   Ui.OnForm = Sub(d)
                                   Dim m = TryCast(d, CourseManagement)
                                   ' Load shows the form before it fills in the course.
                                   If m Is Nothing OrElse filled OrElse m.CourseNameTextBox.Text = "" Then Exit Sub
                                   ' Setting filled makes the form fill in and click Upload only
                                   ' once, though OnForm is called for the same form again.
                                   filled = True
                                   shownName = m.CourseNameTextBox.Text
                                   m.CourseStreetTextBox.Text = "1 Home Paddock Rd"
                                   m.CourseCityTextBox.Text = "Sandringham"
                                   m.CoursePostcodeTextBox.Text = "3191"
                                   m.CourseCountryComboBox.Text = "Australia"
                                   m.CourseRegionComboBox.Text = "Victoria"
                                   ' After this tick, so that the timer answers the boxes it shows.
                                   m.BeginInvoke(Sub() Click(m, "UploadButton_Click"))
                               End Sub
                   ' Clearing the shown messages lets the final DoesNotContain see only what was
                   ' shown from the upload onward.
                   Ui.Shown.Clear()
                   ' Column 1 holding "2" marks the self-mapped course, MY_PRACTICE_NINE, whose
                   ' name the form must show.
                   f.SelnevexGridView.CurrentCell = f.SelnevexGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "2").Cells(0)
                   Click(f, "CourseUploadPictureBox_Click")
                   Assert.Equal("MY_PRACTICE_NINE", shownName)
                   Dim submitted As String = LogLine("vendorserver: course_submit.php")
                   Assert.Contains("<submitted>", submitted)
                   ' The server's submit log line gives the new id in decimal after "CourseID=".
                   Dim id As Integer = CInt(Text.RegularExpressions.Regex.Match(submitted, "CourseID=(\d+)").Groups(1).Value)
                   Assert.True(GetCourseData(3, 2))
                   ' The course is in slot 3 (entry 2). Reversing BitConverter's little-endian
                   ' bytes on a little-endian host gives the big-endian id the unit holds; for
                   ' example, 1006 becomes 0, 0, 3, &HEE.
                   Assert.Equal(BitConverter.GetBytes(id).Reverse, ssCourseData.course_id)
                   Assert.Equal("MY_PRACTICE_NINE", ssCourseData.name)
                   ' No longer self mapped.
                   Assert.DoesNotContain(Ui.Shown, Function(s) s.Contains("self mapped"))
               End Sub)
    End Sub

    ' Retrieve, pars of 7, 2, a letter and a blank that CheckCourseDetails refuses, then the
    ' corrected course saved.
    <Fact>
    Public Sub ManageCoursesSavesEditedDetailsToTheUnit()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   ssCommand = "managecourses"
                   Dim m As CourseManagement = Global.valvinor.My.MyProject.Forms.CourseManagement
                   m.Show()
                   ' Both slots go through the same steps: Ball3Label retrieves the course, the
                   ' fields are edited, and Ball1Label saves.
                   For Each slot In {"2", "5"}
                       m.SelnevexCourseListComboBox.SelectedValue = slot
                       Click(m, "Ball3Label_Click")
                       m.CourseNameTextBox.Text = "Links " & slot
                       m.CourseStreetTextBox.Text = slot & " Beach Rd"
                       m.CourseCityTextBox.Text = "Mentone"
                       m.CourseTelephoneTextBox.Text = "0395550" & slot
                       m.CourseProTextBox.Text = "Pro " & slot
                       ' Each value refused on hole 1's out par must produce exactly one
                       ' red-fields message and no save. The values are 7 and 2 (out of range), a
                       ' letter and a blank.
                       For Each bad In {"7", "2", "x", ""}
                           m.OutParGridView.Rows(0).Cells("outPar").Value = bad
                           Ui.Shown.Clear()
                           Click(m, "Ball1Label_Click")
                           Assert.StartsWith("Course Details: You must complete or select fields marked in red.", Assert.Single(Ui.Shown))
                       Next
                       ' Hole 1 becomes par 5 and InPar row 8 (hole 18) becomes par 3. This yields
                       ' the 553…353 string checked at the end for slot 2.
                       m.OutParGridView.Rows(0).Cells("outPar").Value = "5"
                       m.InParGridView.Rows(8).Cells("inPar").Value = "3"
                       Click(m, "Ball1Label_Click")
                   Next
                   Assert.True(GetCourseData(5, 2))
                   Assert.Equal("Links 5", ssCourseData.name)
                   Assert.True(GetCourseData(2, 2))
                   ' The saved address is the street and city joined by ", ".
                   Assert.Equal({"Links 2", "2 Beach Rd, Mentone", "03955502", "Pro 2"}, {ssCourseData.name, ssCourseData.address, ssCourseData.telephone, ssCourseData.pro_name})
                   ' Kingston Heath's male pars 453443544345434354 with hole 1 a 5 and hole 18 a 3.
                   Assert.Equal("553443544345434353", MySql.ParArrayToString(ssCourseData.male_par))
               End Sub)
    End Sub

    ' A C7001 of 100 slots, not a multiple of 40: its list is read 40 entries at a time up to
    ' slot 100.
    <Fact>
    Public Sub CourseListOfAC7001ReadsEverySlotUpToItsCapacity()
        StartUnit("../../tests/data/c7001")
        Ui.Run(Sub()
                   ' The course list is enlarged before the read, so entries up to the C7001's
                   ' capacity have room.
                   ReDim ssCourseList(1070)
                   Assert.True(FindSSDevice())
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal(C7001, ssUserDetails.model_id)
                   ' 100 slots read 40 entries at a time take reads of 40, 40 and 20. Entry 96 is
                   ' slot 97, inside the last short read.
                   Assert.True(GetCourseList())
                   Assert.Equal(100, MaxNumberOfCourses)
                   Assert.Equal("PENINSULA_NORTH", BinaryToString(ssCourseList(96).course_name, 0, 30))
               End Sub)
    End Sub

    ' Closing the progress window cancels a read after its first packet: the read has failed.
    <Fact>
    Public Sub ACourseOrGameListReadCancelledPartWayFails()
        StartUnit("plain")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Assert.True(GetSelnevexDetails())
                   ' Marks the unit connected and sets CancelCommunications before each read. The
                   ' flag is set again before the game list, so that read is cancelled too and
                   ' also returns False.
                   SS_Connected = True
                   CancelCommunications = True
                   Assert.False(GetCourseData(1, 2))
                   CancelCommunications = True
                   Assert.False(GetGameList())
               End Sub)
    End Sub

    <Fact>
    Public Sub GetFreeSlotNumberGivesTheSlotOfTheFirstEmptyEntryOrZero()
        Micro = False
        ssUserDetails.model_id = "7"
        ' NumberOfCourses 2 means entries 0 to 2 are checked, carrying slots 1, 2 and 3 in the
        ' second byte of course_slot.
        NumberOfCourses = 2
        For i As Integer = 0 To 2
            ReDim ssCourseList(i).course_name(30)
            ssCourseList(i).course_slot = {0, CByte(i + 1)}
            ' A first name byte of 0 marks an entry empty, and 65 marks it used. Only entry 1
            ' (slot 2) starts empty.
            ssCourseList(i).course_name(0) = If(i = 1, 0, 65)
        Next
        ' The empty entry 1 gives its slot, 2. Once it is filled, no entry is free and the result
        ' is 0.
        Assert.Equal(2S, GetFreeSlotNumber())
        ssCourseList(1).course_name(0) = 65
        Assert.Equal(0S, GetFreeSlotNumber())
    End Sub

    <Fact>
    Public Sub ParsArePackedTwoHolesAByteHighNibbleFirst()
        Dim info(2819) As Byte, si(79) As Byte, blob(7263) As Byte
        ' CourseDetail fills the info, stroke index and blob buffers from the XML and returns True
        ' on success.
        Assert.True(MySql.CourseDetail("<?xml version=""1.0""?>" & vbLf & "<coursedata>" & vbLf & "<ParHoleMale>453443544345434354</ParHoleMale>" & vbLf & _
                                       "<ParHoleFemale>554453544445535455</ParHoleFemale>" & vbLf & "</coursedata>", info, si, False, blob))
        ' Each pair of holes shares a byte, high nibble first, so holes 1 and 2 ("4", "5") give
        ' &H45. 18 holes take 9 bytes: male pars at 114–122 and female pars at 123–131.
        Assert.Equal(&H45, info(114))
        Assert.Equal("453443544345434354", MySql.ParArrayToString(info.Skip(114).Take(9).ToArray))
        Assert.Equal("554453544445535455", MySql.ParArrayToString(info.Skip(123).Take(9).ToArray))
    End Sub

    ' course_new's id goes into the course record big-endian, as LoadCourse writes it; the name is
    ' stored as typed, "&" included, and a search finds the course by it.
    <Fact>
    Public Sub CourseSubmitStoresTheNewCourseIdBigEndian()
        ' Only the server is started, so the unit's serial is set by hand before the submit.
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   ssUserDetails.decimal_serial_number = "122578490065"
                   ssCourseData = New SelnevexDeclarations.CourseData With {.name = "BAT & BALL PADDOCK", .country = "9", .region = "8", .info_version = {0, 1}, .course_id = {&HFF, 0, 0, 3}, _
                       .course_data = New Byte(2687) {}, .male_par = New Byte(8) {}, .female_par = New Byte(8) {}, .stroke_index = New Byte(79) {}}
                   Assert.True(MySql.CourseSubmit(""))
                   Dim id As Integer = CInt(Text.RegularExpressions.Regex.Match(LogLine("vendorserver: course_new.php"), "CourseID=""(\d+)""").Groups(1).Value)
                   ' The new id is split into its high and low bytes behind two zero bytes. For
                   ' example, 1006 gives 0, 0, 3, 238, the same layout LoadCourse writes.
                   Assert.Equal({0, 0, id >> 8, id And &HFF}, ssCourseData.course_id.Select(Function(b) CInt(b)))
                   ' A search by country 9, region 8 and the partial name "Bat & Ball" must find
                   ' exactly this one course, shown as "Bat & Ball Paddock".
                   Assert.True(MySql.GetDatabaseCourseList("9", "8", "3", "Bat & Ball"))
                   Assert.Equal({"Bat & Ball Paddock"}, Names(Global.valvinor.My.MyProject.Forms.CourseDownloads.DatabaseGridView, "DatabaseCourseName"))
               End Sub)
    End Sub

End Class
