Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports System.Xml

Module SS9000XFunctions
   ' This function loads the course source files from the daldevan/course folder into the 
   '   SS9000X. It uses a pseduo pipe to send the course files over.
   Public Function get9000xCourse(ByVal courseID As String) As Boolean
      Try
         UpdateProgressBar(True, "Downloading course upgrade - please wait", 50, False, True)
         ' course_url, course_subdir, course_username and course_password are module values set by
         ' Get9000xCourseList. That list must have been fetched first.
         If GetFtpFile(course_url, courseID, course_subdir, course_username, course_password) Then
            ' The zip is named by courseID. With replaceFile False, course folders already on the
            ' drive are left as they are.
            If DownLoadSS9000XCourseData(courseID, course_subdir, "golf\data\", False) Then
               ' The server is acknowledged only after extraction succeeds.
               SelnevexAckDownload(ssUserDetails.decimal_serial_number, courseID)
               Return True
            Else
               Return False
            End If
         Else
            get9000xCourse = False
            MessageBox.Show("File download failed.", "Ftp Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
         End If
      Catch ex As Exception
         get9000xCourse = False
         MessageBox.Show("Windows Exception - Get9000XCourse: " & ex.Message)
      End Try
   End Function
   ' This function loads the course source files from the daldevan/course folder into the 
   '   SS9000X. It uses a pseduo pipe to send the course files over.
   Public Function get9000xSmCourse(ByVal courseID As String) As Boolean
      Try
         If Get9000xSmCourseData(courseID) Then
            SelnevexAckDownload(ssUserDetails.decimal_serial_number, "")
            Return True
         Else
            get9000xSmCourse = False
            MessageBox.Show("Course download failed.", "Course Download Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
         End If
      Catch ex As Exception
         get9000xSmCourse = False
         MessageBox.Show("Windows Exception - Get9000XCourse: " & ex.Message)
      End Try
   End Function
   Public Function CreateCourseIni(ByVal courseDataLocation As String, ByVal courseIniFile As String, ByVal update As String) As Boolean
      Dim courseDirectory As String
      Dim courseDirectories() As String
      Dim courses As New List(Of ss9000xCourse)
      Dim courseDirectoryNames As String = ""
      Dim allCourseData As Boolean
      Dim existingIni As SortedList(Of String, course9000xDetail)
      courseDirectories = Directory.GetDirectories(courseDataLocation)
      For Each courseDirectory In courseDirectories
         ' Keeps only the folder name. "E:\data\123" and "E:\data\456" give "123,456," and the
         ' trailing comma is trimmed below.
         courseDirectoryNames &= (courseDirectory.Substring(courseDirectory.LastIndexOf("\") + 1) + ",")
      Next
      UpdateProgressBar(True, "", 0, False, False)
      courseDirectoryNames = courseDirectoryNames.TrimEnd(","c)
      ' Without the whole list the ini on the drive is kept as it is.
      If Not Get9000xList(update, courseDirectoryNames, courses) Then Return False
      ' For course_sm, entries already in the old ini keep their place unless their ID starts with
      ' "sm". Their field order differs between writers, so the ini is parsed rather than copied.
      If courseIniFile = "course_sm" Then
         ' Load old course.ini file. When [select course] writes out a course detail line, it begins with 
         '   courseId|courseName|clubName|country|state|city|update|lonlat. [Get golf course list] writes out
         '   courseName|clubName|country|state|city|update|courseId|lonlat.
         existingIni = GetCourseIni(courseDataLocation + courseIniFile + ".ini")
         For Each course As KeyValuePair(Of String, course9000xDetail) In existingIni
            If Not course.Value.courseId.StartsWith("sm") Then
               courses.Add(New ss9000xCourse(course.Value.courseId, course.Value.courseName, course.Value.clubName, course.Value.country, course.Value.state, course.Value.city, course.Value.updateTime, course.Value.lonlat))
            End If
         Next
      End If
      courses.Sort(New courseSorter)
      CreateCourseIniFile(courseDataLocation + "new_course.ini", courses)
      If File.Exists(courseDataLocation + courseIniFile + ".ini") Then
         If File.Exists(courseDataLocation + "new_course.ini") Then
            ' The previous ini is kept as .bkp. Passing True makes File.Replace ignore metadata
            ' merge errors.
            File.Replace(courseDataLocation + "new_course.ini", courseDataLocation + courseIniFile + ".ini", courseDataLocation + courseIniFile + ".bkp", True)
         End If
      Else
         ' On first creation the new file is copied, so new_course.ini stays on the drive.
         File.Copy(courseDataLocation + "new_course.ini", courseDataLocation + courseIniFile + ".ini")
      End If
      Return allCourseData
   End Function
   ' The course structure was determined by examining the course.ini originally
   '   provided for the get golf course list.
   Public Function Get9000xList(ByVal update As String, ByVal courses As String, ByRef courseIni As List(Of ss9000xCourse)) As Boolean
      Dim xmlString As String = ""
      ' One detail object is reused for every record. Each record is copied into a new
      ' ss9000xCourse at its end tag, but a field missing from a record keeps the previous
      ' record's value.
      Dim course As New course9000xDetail
      Dim reader As XmlTextReader
      Dim countryCode As String = ""
      Dim courseFilter As String = ""
      UpdateProgressBar(True, "", 0, False, False)
      ' With no course folders on the drive, no filter is sent and the whole list is requested.
      If courses.Length > 0 Then
         courseFilter = "&courseID=" + courses
      Else
         courseFilter = ""
      End If
      If GetMySqlData("get_9000x_course_list.php?", "&region=0&update=" & update & courseFilter, xmlString) Then
         Try
            UpdateProgressBar(True, "", 0, False, False)
            reader = New XmlTextReader(New StringReader(xmlString))
            While reader.Read()
               If reader.IsStartElement Then
                  Select Case reader.Name
                     Case "course_id"
                        course.courseId = reader.ReadString
                     Case "course_name"
                        course.courseName = reader.ReadString
                     Case "course_clubname"
                        course.clubName = reader.ReadString
                     Case "course_address"
                        course.city = reader.ReadString
                     Case "course_country"
                        ' Country must come before region within a record. The region name is
                        ' looked up using the country code saved here.
                        countryCode = reader.ReadString
                        course.country = Regions.GetCountryName(countryCode)
                     Case "course_region"
                        course.state = Regions.GetRegionName(countryCode, reader.ReadString)
                     Case "course_updated"
                        ' "yyyy-mm-dd" becomes "yyyymmdd".
                        course.updateTime = reader.ReadString.Replace("-", "")
                     Case "course_longitude"
                        ' Longitude must precede latitude, giving "lon,lat". The latitude append
                        ' assumes this order.
                        course.lonlat = reader.ReadString
                     Case "course_latitude"
                        course.lonlat &= ("," & reader.ReadString)
                     Case Else
                  End Select
               End If
               If reader.Name = "course_detail" And reader.NodeType = XmlNodeType.EndElement Then
                  ' An empty club name falls back to the course name.
                  If course.clubName = "" Then
                     course.clubName = course.courseName
                  End If
                  courseIni.Add(New ss9000xCourse(course.courseId, course.courseName, course.clubName, course.country, course.state, course.city, course.updateTime, course.lonlat))
               End If
            End While
            Return True
         Catch ex As Exception
            ' Courses added before the exception stay in courseIni.
            Get9000xList = False
            MessageBox.Show("Windows Exception - Get9000XCourse: " & ex.Message)
         End Try
      Else
         Return False
      End If
   End Function
   ' This routine downloads the additional course data from the associated
   '   zip file on the daldevan/courses folder
   ' It downloads data to the associated course/data subdirectory
   Public Function DownLoadSS9000XCourseData(ByVal remotefile As String, ByVal localsubdir As String, ByVal directory As String, _
           Optional ByVal replaceFile As Boolean = False) As Boolean
      Dim tmpFname As String = ""
      Try
         Dim fname As String = ""
         ' remotefile may be a full local path. Otherwise it is a name looked up under
         ' CommonApplicationData\daldevan\localsubdir.
         If File.Exists(remotefile) Then
            fname = remotefile
         Else
            fname = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\daldevan\" & localsubdir & "\" & remotefile
         End If
         UpdateProgressBar(True, "Downloading update to SS9000X - please wait", 20, False, True)
         Using zip1 As ZipFile = ZipFile.Read(fname)
            Dim e As ZipEntry
            For Each e In zip1
               ' Entries that would land outside the extraction folder are skipped without error,
               ' so the rest of the archive still extracts.
               If Not IsEntryInsideFolder(eCaddieDriveId & "ecaddie\" & directory, e.FileName) Then
                  Continue For
               End If
               tmpFname = eCaddieDriveId & "ecaddie\" & directory & e.FileName & ".tmp"
               If File.Exists(tmpFname) Then
                  File.Delete(tmpFname)
               End If
               ' Existing file entries are always overwritten. An entry whose path is already a
               ' directory is extracted again only when replaceFile is True.
               If Not System.IO.Directory.Exists(eCaddieDriveId & "ecaddie\" & directory & e.FileName) Then
                  e.Extract(eCaddieDriveId & "ecaddie\" & directory, ExtractExistingFileAction.OverwriteSilently)
               Else
                  If (System.IO.Directory.Exists(eCaddieDriveId & "ecaddie\" & directory & e.FileName) And replaceFile) Then
                     e.Extract(eCaddieDriveId & "ecaddie\" & directory, ExtractExistingFileAction.OverwriteSilently)
                  End If
               End If
               UpdateProgressBar(True, "", 0, False, False)
               ' When the bar is full, Maximum doubles (100 becomes 200) so it keeps moving on
               ' archives with more entries than the bar expected.
               If CommsProgressBar.ProgressBar.Maximum = CommsProgressBar.ProgressBar.Value Then
                  CommsProgressBar.ProgressBar.Maximum *= 2
                  Application.DoEvents()
               End If
            Next
         End Using
         Return True
      Catch ex As Exception
         MessageBox.Show("Fatal error in DownLoadSS9000XCourseData." & vbCrLf & "Error Message: " & ex.Message, "Fatal Error Detected.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return False
      End Try
   End Function
   ' Returns True when the zip entry resolves to a location within the extraction folder.
   Private Function IsEntryInsideFolder(ByVal baseFolder As String, ByVal entryName As String) As Boolean
      Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
      Dim target As String = Path.GetFullPath(Path.Combine(baseFull & Path.DirectorySeparatorChar, entryName)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
      Return String.Equals(target, baseFull, StringComparison.OrdinalIgnoreCase) OrElse _
         target.StartsWith(baseFull & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
   End Function
   ' Sm courses are unique in that they are sold and distributed individually
   ' They are sold in xml format, bitmapped, compressed and encrypted (see
   ' compile_sm_course in /courses folder) They are downloaded from the 
   ' daldevan database in the SmCourses table. A unique record is used to trace
   ' an individual course that is released to the customer.  
   '
   ' The file is loaded into memory, converted from base64 to byte format, decrypted
   ' and decompressed. The file is then written to its final destination on the drive.
   ' It's read into the SS9000X as a single supplementary course like everything used
   ' to be before multiple sets of course data was supported. This may change with future
   ' firmware.
   '
   ' There are two methods of course distribution - either via the home page or
   ' from the sub page. The home page only returns courses purchased by the distributor,
   ' whereas the sub page returns all courses available to be downloaded from any distributor.
   Public Function Get9000xSmCourseData(ByVal courseID As String) As Boolean
      Dim courseFileString As String = ""
      Dim bytes, convertedBytes As Byte()
      ' If the server call fails, the function returns False without a message.
      Get9000xSmCourseData = False
      Try
         UpdateProgressBar(True, "", 0, False, False)
         ' Here we log onto the database asking for the course 
         If GetMySqlData("get_9000x_sm_course_data.php?", "SSID=" & ssUserDetails.decimal_serial_number & _
               "&CourseID=" & courseID, courseFileString) Then
            Dim reader As New XmlTextReader(New StringReader(courseFileString))
            ' Read course string into xml reader
            While reader.Read()
               If reader.IsStartElement Then
                  ' Find course data element
                  Select Case reader.Name
                     ' Every course_data element writes the same .htm file, so the last one wins.
                     Case "course_data"
                        ' Convert to bytes
                        bytes = System.Convert.FromBase64String(reader.ReadString)
                        ' Then decrypt and decompress
                        convertedBytes = crypto.decryptSmCourse(bytes, 0, bytes.Length)
                        ' Create data_sm/course# subdirectory
                        Directory.CreateDirectory(eCaddieDriveId & "ecaddie\golf\data_sm\" & courseID)
                        ' Write decompressd, decrypted data to tradition course#.htm file
                        File.WriteAllBytes(eCaddieDriveId & "ecaddie\golf\data_sm\" & courseID & "\" & courseID & ".htm", convertedBytes)
                  End Select
               End If
            End While

            Return True
         End If
      Catch ex As Exception
         MessageBox.Show("Error:" & ex.Message)
         Return False
      End Try
   End Function
   ' Generates a list of courses on the DaldeVan 9000X or SS90000XSM to be replaced.
   ' Country and region are numeric ID codes that are subsequently converted to 
   ' plain English before presentation to the user. aerialOverview determines which
   ' course table and list to use. Importantly, the list is generated directly 
   ' from the xml string returned from the Selnevex databse. This string should already
   ' contain all the necessary elements to generate the list.
   Public Function Get9000xCourseList(ByVal country As String, ByVal region As String, ByRef gridView As DataGridView, ByVal aerialOverview As Boolean, _
         ByVal courseName As String) As Boolean
      Dim xmlString As String = ""
      ' Rows are addressed by rowIndex. A field arriving before the first course_detail indexes
      ' -1, which throws and returns False.
      Dim rowIndex As Integer = -1
      Dim reader As XmlTextReader
      Dim listScript As String = ""
      Get9000xCourseList = False
      If aerialOverview Then
         listScript = "get_9000x_course_list.php?"
      Else
         listScript = "get_9000x_sm_course_list.php?"
      End If
      Try
         ' aerialOverview is sent as the text "True" or "False".
         If GetMySqlData(listScript, "&country=" & country & "&region=" & region & "&update=" & aerialOverview & "&courseName=" & AddEscapeCodes(courseName), xmlString) Then
            reader = New XmlTextReader(New StringReader(xmlString))
            ' Again, use the populated course_file string to populate course list view
            gridView.Rows.Clear()
            While reader.Read()
               If reader.IsStartElement Then
                  Select Case reader.Name
                     Case "course_detail"
                        ' Attempting to solve onedrive timeout problem
                        gridView.Rows.Add()
                        rowIndex += 1
                        CourseDownloads.RetrievedCourseCountLabel.Text = "Retrieved Course Count = " & (rowIndex + 1)
                     Case "course_id"
                        gridView.Rows(rowIndex).Cells("DatabaseCourseID").Value = reader.ReadString
                     Case "course_name"
                        gridView.Rows(rowIndex).Cells("DatabaseCourseName").Value = reader.ReadString
                     Case "course_address"
                        gridView.Rows(rowIndex).Cells("DatabaseStreet").Value = reader.ReadString
                     Case "course_updated"
                        gridView.Rows(rowIndex).Cells("DatabaseDateCourseModified").Value = reader.ReadString
                     ' The download connection details come from the list response. If they
                     ' repeat, the last value wins.
                     Case "url"
                        course_url = reader.ReadString
                     Case "subdir"
                        course_subdir = reader.ReadString
                     Case "username"
                        course_username = reader.ReadString
                     Case "password"
                        course_password = reader.ReadString
                  End Select
               End If
            End While
            Return True
         End If
      Catch ex As Exception
         Return False
      End Try
   End Function
   Public Function GetSs9000XRegistrationDetails() As Boolean
      Dim xmlString As String = ""
      Dim firstName As String = ""
      Dim reader As XmlTextReader
      Dim writer As StreamWriter
      Try
         If GetMySqlData("get_ss9000x_registration.php?", "ssid=" & ssUserDetails.decimal_serial_number, xmlString) Then
            ' config.dat is rebuilt from scratch each time. Its lines follow the order of the
            ' elements in the response.
            If File.Exists(SS9000xDriveId & "daldevan\registration\config.dat") Then
               File.Delete(SS9000xDriveId & "daldevan\registration\config.dat")
            End If
            reader = New XmlTextReader(New StringReader(xmlString))
            writer = New StreamWriter(SS9000xDriveId & "daldevan\registration\config.dat")
            While (reader.Read())
               If reader.IsStartElement() Then
                  Select Case reader.Name
                     Case "SSID"
                        writer.WriteLine(reader.ReadString)
                     Case "DateRegistered"
                        writer.WriteLine(reader.ReadString)
                     Case "FirstName"
                        ' The first name is held until LastName arrives, and both are written as
                        ' one line.
                        firstName = reader.ReadString
                     Case "LastName"
                        writer.WriteLine(firstName & " " & reader.ReadString)
                     Case "TelephoneNumber"
                        writer.WriteLine(reader.ReadString)
                  End Select
               End If
            End While
            writer.Close()
            Return True
         End If
      Catch ex As Exception
         If writer IsNot Nothing Then writer.Close()
         Return False
      End Try
   End Function
   Public Function GetCourseIni(ByVal filePath As String) As SortedList(Of String, course9000xDetail)
      Dim course As New course9000xDetail
      Dim courseIni As New SortedList(Of String, course9000xDetail)
      ' Each buffer holds 256 bytes, indexes 0 to 255.
      Dim id(255), name(255), club(255), country(255), city(255), state(255), updated(255), lonlat(255) As Byte
      Dim idIndex, nameIndex, clubIndex, countryIndex, stateIndex, cityIndex, updatedIndex, lonlatIndex As Integer
      courseIni.Clear()
      idIndex = 255
      nameIndex = 255
      clubIndex = 255
      countryIndex = 255
      cityIndex = 255
      stateIndex = 255
      updatedIndex = 255
      lonlatIndex = 255
      Golf_Ini_Load_Start(filePath)
      Try
         While Golf_Ini_Load_Next(id, idIndex, name, nameIndex, club, clubIndex, country, countryIndex, _
               state, stateIndex, city, cityIndex, updated, updatedIndex, _
               lonlat, lonlatIndex)
            course.courseId = GetString(id)
            course.courseName = GetString(name)
            course.clubName = GetString(club)
            course.country = GetString(country)
            course.state = GetString(state)
            course.city = GetString(city)
            course.updateTime = GetString(updated)
            course.lonlat = GetString(lonlat)
            ' SortedList.Add throws on a duplicate course ID, so a file listing an ID twice fails to
            ' load.
            courseIni.Add(course.courseId, course)
         End While
      Finally
         ' Load_End is always paired with Load_Start once reading stops, a duplicate ID too.
         Golf_Ini_Load_End()
      End Try
      Return courseIni
   End Function
   Public Function CreateCourseIniFile(ByVal fileName As String, ByVal courses As List(Of ss9000xCourse)) As Boolean
      Dim courseLine As String
      Dim id, name, club, country, state, city, updated, lonlat As IntPtr
      id = IntPtr.Zero
      name = IntPtr.Zero
      club = IntPtr.Zero
      country = IntPtr.Zero
      state = IntPtr.Zero
      city = IntPtr.Zero
      updated = IntPtr.Zero
      lonlat = IntPtr.Zero
      Dim ret As Boolean
      courseLine = "ALL_ID_NUM1234567891"
      ret = Golf_Ini_Save_Start(fileName, 0, courseLine, courseLine.Length)
      ' Save_End is still called when Save_Start fails, before leaving.
      If ret = False Then
         MessageBox.Show("Call to Golf_Ini_Save_Start failed")
         ret = Golf_Ini_Save_End()
         Exit Function
      End If
      Try
         For Each course In courses
            id = StrToBuffer(course.courseId)
            name = StrToBuffer(course.courseName)
            club = StrToBuffer(course.clubName)
            country = StrToBuffer(course.country)
            state = StrToBuffer(course.state)
            city = StrToBuffer(course.city)
            updated = StrToBuffer(course.updateTime)
            lonlat = StrToBuffer(course.lonlat)
            ret = Golf_Ini_Save_One(id, name, club, country, state, city, updated, lonlat)
            ' Buffers are freed after every course so native memory does not grow with the list
            ' length.
            freeMemory(id)
            freeMemory(name)
            freeMemory(club)
            freeMemory(country)
            freeMemory(state)
            freeMemory(city)
            freeMemory(updated)
            freeMemory(lonlat)
         Next
      Catch ex As Exception
         MessageBox.Show("Windows Exception: " & ex.Message)
         ret = Golf_Ini_Save_End()
         Exit Function
      End Try
      ret = Golf_Ini_Save_End()
   End Function
   Public Function freeMemory(ByVal pointer As IntPtr) As Boolean
      ' Zero pointers are skipped, so buffers that failed to allocate can still be passed in.
      If pointer <> IntPtr.Zero Then
         Marshal.FreeHGlobal(pointer)
      End If
   End Function
   Public Function StrToBuffer(ByVal data As String) As IntPtr
      StrToBuffer = IntPtr.Zero
      Try
         ' Nothing for data makes GetBytes throw before allocation, so IntPtr.Zero is returned.
         Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(data)
         ' One extra byte holds the terminating zero, so "abc" takes 4 bytes. UTF-8 may use more
         ' than one byte per character. The caller frees the buffer with freeMemory.
         StrToBuffer = Marshal.AllocHGlobal(bytes.Length + 1)
         Marshal.Copy(bytes, 0, StrToBuffer, bytes.Length)
         Marshal.WriteByte(StrToBuffer, bytes.Length, 0)
      Catch err As Exception
         If StrToBuffer <> IntPtr.Zero Then
            Marshal.FreeHGlobal(StrToBuffer)
         End If
      End Try
   End Function
   Public Function GetString(ByVal input() As Byte) As String
      ' Returns the bytes before the first zero as UTF-8, as StrToBuffer writes them.
      For idx As Integer = 0 To input.Length - 1
         If input(idx) = 0 Then
            Return System.Text.Encoding.UTF8.GetString(input, 0, idx)
         End If
      Next
      Return ""
   End Function
End Module
