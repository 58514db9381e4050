' Stand-in of the vendor's web server: the scripts the program POSTs to (spec/server-protocol.md §2-3).
' Each answer is built from Store; what the program sends is kept there while the server runs.
' Error codes: 1xx registration, 2xx courses, 3xx orders, 4xx licences and scripts, 500 server.
Module Scripts

    Public Function Run(ByVal name As String, ByVal f As Dictionary(Of String, String)) As String
        Select Case name
            Case "is_registered.php" : Return IsRegistered(f)
            Case "regions.php" : Return RegionsReply()
            Case "selnevex_submit.php" : Return SelnevexSubmit(f)
            Case "selnevex3_01.php" : Return UserDetails(f)
            Case "renew_subscription.php" : Return Renew(f)
            Case "courses.php" : Return SearchCourses(f)
            Case "course.php" : Return CourseReply(f)
            Case "course_new.php" : Return NewCourse(f)
            Case "course_submit.php" : Return SubmitCourse(f)
            Case "get_course_list.php" : Return CourseList(f)
            Case "selnevex_ack_download.php" : Return Ack(f)
            ' The licence server has issued no keys and issues none: an empty list refuses.
            Case "get_upgrade_license.php" : Return XmlReply("licensekeys", "")
            Case "license_ack_download.php" : Return ErrorXml("Unknown licence id " & V(f, "id"), "401")
            Case "get_ss9000x_registration.php" : Return Ss9000xRegistration(f)
            ' Without country it is the ini rebuild: update=False asks for the Green and Hazards courses.
            Case "get_9000x_course_list.php" : Return List9000x(f, If(f.ContainsKey("country") OrElse V(f, "update") <> "False", Aerial, SmCourses))
            Case "get_9000x_sm_course_list.php" : Return List9000x(f, SmCourses)
            Case "get_9000x_sm_course_data.php" : Return SmCourseData(f)
            Case Else : Return ErrorXml("Unknown script " & name, "404")
        End Select
    End Function

    Private Function V(ByVal f As Dictionary(Of String, String), ByVal key As String) As String
        Return Fld(f, key)
    End Function

    ' "" when ssid may have paid content, else the error reply.
    Private Function Check(ByVal ssid As String) As String
        Dim r = Registered(ssid)
        If r Is Nothing Then Return ErrorXml("This unit is not registered", "102")
        If Expired(r) Then Return ErrorXml("The subscription of this unit expired on " & r("DateExpire"), "103")
        Return ""
    End Function

    Private Function IsRegistered(ByVal f As Dictionary(Of String, String)) As String
        Dim r = Registered(V(f, "SSID"))
        Dim b = El("Registered", If(r Is Nothing, "0", "1")) & El("Expired", If(r IsNot Nothing AndAlso Expired(r), "1", "0"))
        For Each k In {"FirstName", "LastName", "Address", "TelephoneNumber", "DateRegistered", "SubscriptionType"}
            b &= El(k, Fld(r, k))
        Next
        ' Download records: param1 last, as it closes a record in the program's list.
        For Each d In Downloads
            b &= "<download>" & vbLf & El("name", d("name"))
            For Each k In {"filename", "ap_filename", "golf_filename", "demo_filename"}
                b &= El(k, Fld(d, k))
            Next
            If Fld(d, "dir") <> "" Then b &= El("url", FtpUrl(d("dir"))) & El("subdir", d("dir")) & El("username", FtpUser) & El("password", FtpPassword)
            b &= El("version", Fld(d, "version")) & El("ap_version", Fld(d, "ap_version")) & El("demo_ap_version", Fld(d, "demo_ap_version"))
            b &= El("supporturl", BaseUrl & "changes.php?name=" & d("name")) & El("param1", "0") & "</download>" & vbLf
        Next
        Return XmlReply("registration", b)
    End Function

    ' Every country in stored order; a country without regions gets one row with no region.
    Private Function RegionsReply() As String
        Dim b As New Text.StringBuilder
        For Each c In Countries
            b.Append("<country>" & vbLf & El("CountryCode", c(0)) & El("countries.name", c(1)))
            Dim any = False
            For Each r In RegionRows
                If r(0) <> c(0) Then Continue For
                b.Append("<region>" & vbLf & El("RegionCode", r(1)) & El("regions.name", r(2)) & "</region>" & vbLf)
                any = True
            Next
            If Not any Then b.Append("<region>" & vbLf & "</region>" & vbLf)
            b.Append("</country>" & vbLf)
        Next
        Return XmlReply("regions", b.ToString)
    End Function

    ' DBCode 9: the web pre-registration (Pin = session id), completed by register.php.
    ' DBCode 1: the form's registration, or an edit of the details of a registered unit, which
    ' keeps its membership and dates.
    Private Function SelnevexSubmit(ByVal f As Dictionary(Of String, String)) As String
        Dim ssid = V(f, "SSID")
        If ssid = "" OrElse ssid Like "*[!0-9]*" Then Return ErrorXml("Invalid serial number", "101")
        Dim r = Registered(ssid)
        If V(f, "DBCode") = "9" Then
            If r IsNot Nothing Then Return ErrorXml("This unit is already registered", "104")
            If Not V(f, "Pin") Like "######" Then Return ErrorXml("Invalid session id", "105")
            Registrations(ssid) = New Dictionary(Of String, String) From {{"SSID", ssid}, {"DBCode", "9"}, {"Pin", V(f, "Pin")}, _
                {"SSModelID", V(f, "SSModelID")}, {"SubscriptionType", V(f, "SubscriptionType")}}
            Return XmlReply("registration", El("SSID", ssid) & El("DBCode", "9"))
        End If
        If V(f, "DBCode") <> "1" Then Return ErrorXml("Unknown DBCode " & V(f, "DBCode"), "107")
        If V(f, "Pin") = "" Then Return ErrorXml("Please enter a PIN number", "106")
        If r Is Nothing Then
            r = New Dictionary(Of String, String) From {{"SSID", ssid}, {"SubscriptionType", V(f, "SubscriptionType")}}
            StartMembership(r)
            Registrations(ssid) = r
        End If
        For Each k In {"SSModelID", "FirstName", "LastName", "Sex", "Alias", "Address", "ZipCode", "CountryCode", "RegionCode", "Email", "Pin"}
            r(k) = V(f, k)
        Next
        r("TelephoneNumber") = V(f, "Telephone")
        Return XmlReply("registration SSID=""" & ssid & """ DateRegistered=""" & r("DateRegistered") & """", "")
    End Function

    ' The owner's details when PINID is the stored PIN; Pin 0 otherwise (the program then says so).
    Private Function UserDetails(ByVal f As Dictionary(Of String, String)) As String
        Dim r = Registered(V(f, "SSID"))
        If r Is Nothing Then Return ErrorXml("This unit is not registered", "102")
        If Fld(r, "IsStolen") = "1" Then Return XmlReply("user", El("IsStolen", "1"))
        If Fld(r, "Pin") = "" OrElse V(f, "PINID") <> r("Pin") Then Return XmlReply("user", El("IsStolen", "0") & El("Pin", "0"))
        Dim b = ""
        For Each k In {"FirstName", "LastName", "Sex", "Address", "ZipCode", "CountryCode", "RegionCode", "Email", "TelephoneNumber", "IsStolen", "Pin", "SubscriptionType", "DateExpire", "NeverExpire"}
            b &= El(k, Fld(r, k))
        Next
        Return XmlReply("user", b)
    End Function

    ' Billing: only an order a test marked paid (POST /test/mark_paid) renews, once, from the
    ' expiry date (or today when already expired).
    Private Function Renew(ByVal f As Dictionary(Of String, String)) As String
        Dim number = V(f, "order_number"), ssid = V(f, "ssid")
        Dim order As Dictionary(Of String, String) = Nothing
        Dim r = Registered(ssid)
        If r Is Nothing Then Return ErrorXml("This unit is not registered", "102")
        If Not Orders.TryGetValue(number, order) Then Return ErrorXml("Order " & number & " has not been paid", "301")
        If Fld(order, "email") <> "" AndAlso Not String.Equals(order("email"), V(f, "email_address"), StringComparison.OrdinalIgnoreCase) Then Return ErrorXml("The email address is not the one of order " & number, "302")
        If Fld(order, "used") <> "" Then Return ErrorXml("Order " & number & " has already been used", "303")
        Dim start = If(Fld(r, "DateExpire") = "" OrElse Expired(r), Date.Today, ParseDate(Fld(r, "DateExpire")))
        r("DateExpire") = DateText(start.AddMonths(CInt(Val(order("months")))))
        order("used") = ssid
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<RenewSubscription><QueryResult><Message>Subscription renewed until " & _
            r("DateExpire") & ".</Message></QueryResult></RenewSubscription>" & vbLf
    End Function

    ' The stored courses of a country (and region unless 0), of a DBCode unless 3, whose name holds
    ' CourseName, by name, PageSize to a page; every page says how many pages there are.
    Private Function SearchCourses(ByVal f As Dictionary(Of String, String)) As String
        Dim found As New List(Of Dictionary(Of String, String))
        For Each c In Courses.Values
            If Fld(c, "CountryCode") <> V(f, "CountryCode") Then Continue For
            If Val(V(f, "RegionCode")) <> 0 AndAlso Fld(c, "RegionCode") <> V(f, "RegionCode") Then Continue For
            If V(f, "DBCode") <> "3" AndAlso Fld(c, "DBCode") <> V(f, "DBCode") Then Continue For
            If InStr(Fld(c, "Name"), V(f, "CourseName").Trim, CompareMethod.Text) = 0 Then Continue For
            found.Add(c)
        Next
        found.Sort(Function(x, y) String.Compare(Fld(x, "Name"), Fld(y, "Name"), StringComparison.OrdinalIgnoreCase))
        Dim pages = Math.Max(1, (found.Count + PageSize - 1) \ PageSize)
        Dim page = Math.Max(1, CInt(Val(V(f, "page"))))
        Dim b = ""
        For Each c In found.Skip((page - 1) * PageSize).Take(PageSize)
            b &= "<course>" & vbLf
            For Each k In {"CourseID", "DBCode", "Name", "Submitter", "RegionCode", "DateCourseModified", "Phone", "MappingStatus", "Address", "City", "ZipCode"}
                b &= El(k, Fld(c, k))
            Next
            b &= "</course>" & vbLf
        Next
        Return XmlReply("courses pages=""" & pages & """", b)
    End Function

    Private Function CourseReply(ByVal f As Dictionary(Of String, String)) As String
        Dim c As Dictionary(Of String, String) = Nothing
        Dim why = Check(V(f, "SSID"))
        If why <> "" Then Return why
        If Not Courses.TryGetValue(CInt(Val(V(f, "CourseID"))), c) Then Return ErrorXml("Course " & V(f, "CourseID") & " is not in the course database", "201")
        Dim micro = V(f, "Micro") = "True"
        If micro AndAlso Fld(c, "MicroData") = "" Then Return ErrorXml("Course " & c("CourseID") & " has no daldevan Micro data", "202")
        Dim b = ""
        For Each k In {"Name", "Address", "City", "Phone", "CoursePro", "MappedVersion", "DateCourseModified", "ParHoleMale", "ParHoleFemale", "stroke_index", "male_stroke_index", "female_stroke_index"}
            b &= El(k, Fld(c, k))
        Next
        Return XmlReply("coursedata", b & El("CourseData", If(micro, c("MicroData"), Fld(c, "CourseData"))))
    End Function

    ' Reserves the next free course id for ssid; the program reads it from CourseID="..." />.
    Private Function NewCourse(ByVal f As Dictionary(Of String, String)) As String
        Dim why = Check(V(f, "SSID"))
        If why <> "" Then Return why
        Dim id = Math.Max(99, Math.Max(If(Courses.Count > 0, Courses.Keys.Max, 0), If(Reserved.Count > 0, Reserved.Keys.Max, 0))) + 1
        Reserved(id) = V(f, "SSID")
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<course CourseID=""" & id & """ />" & vbLf
    End Function

    ' Stores a course mapped by the owner under the id course_new gave this unit.
    Private Function SubmitCourse(ByVal f As Dictionary(Of String, String)) As String
        Dim ssid = V(f, "SSID"), id = CInt(Val(V(f, "CourseID")))
        Dim why = Check(ssid)
        If why <> "" Then Return why
        If Not Reserved.ContainsKey(id) OrElse Reserved(id) <> ssid Then Return ErrorXml("Course id " & V(f, "CourseID") & " was not issued to this unit", "203")
        If UuLength(V(f, "CourseData")) <> 2689 Then Return ErrorXml("The course data is not valid", "204")
        Dim r = Registered(ssid)
        Dim c As New Dictionary(Of String, String) From {{"CourseID", CStr(id)}, {"DBCode", "1"}, {"CourseData", V(f, "CourseData")}, _
            {"DateCourseModified", DateText(Date.Today)}, {"Submitter", Trim(Fld(r, "FirstName") & " " & Fld(r, "LastName"))}}
        For Each k In {"Name", "Address", "City", "RegionCode", "CountryCode", "ZipCode", "Phone", "Fax", "Website", "Email", "CoursePro", "CourseProEmail", "MappedVersion", "MappingStatus", "ParHoleMale", "ParHoleFemale"}
            c(k) = V(f, k).Split(ChrW(0))(0).Trim
        Next
        If V(f, "StrokeIndex").Length = 160 AndAlso Not V(f, "StrokeIndex") Like "*[!0-9a-fA-F]*" Then c("stroke_index") = V(f, "StrokeIndex")
        Courses(id) = c
        Reserved.Remove(id)
        Return XmlReply("submitted", El("CourseID", CStr(id)))
    End Function

    Private Function CourseList(ByVal f As Dictionary(Of String, String)) As String
        If Not CourseLists.ContainsKey(V(f, "list_id")) Then Return ErrorXml("Unknown course list " & V(f, "list_id"), "205")
        Return XmlReply("courselist", El("course_list", CourseLists(V(f, "list_id"))))
    End Function

    ' Keeps each acknowledgement as sent: the program sends no courseID after course.php and Sm downloads.
    Private Function Ack(ByVal f As Dictionary(Of String, String)) As String
        Dim ssid = V(f, "SSID"), id = V(f, "courseID")
        Acks.Add(DateText(Date.Today) & " " & ssid & " " & id)
        Return XmlReply("ack", El("SSID", ssid) & El("courseID", id) & El("count", CStr(Acks.Count)))
    End Function

    ' In the order the program writes config.dat.
    Private Function Ss9000xRegistration(ByVal f As Dictionary(Of String, String)) As String
        Dim r = Registered(V(f, "ssid"))
        If r Is Nothing Then Return ErrorXml("This unit is not registered", "102")
        Return XmlReply("registration", El("SSID", r("SSID")) & El("DateRegistered", Fld(r, "DateRegistered")) & El("FirstName", Fld(r, "FirstName")) & _
            El("LastName", Fld(r, "LastName")) & El("TelephoneNumber", Fld(r, "TelephoneNumber")))
    End Function

    ' A search (country, region unless 0, courseName) or, without country, the courses whose ids
    ' courseID lists (all without it). Empty fields are sent: the program reuses one record.
    Private Function List9000x(ByVal f As Dictionary(Of String, String), ByVal catalogue As List(Of Dictionary(Of String, String))) As String
        Dim ids = If(f.ContainsKey("courseID"), f("courseID").Split(","c), Nothing)
        Dim b = El("url", FtpUrl(CourseDir)) & El("subdir", CourseDir) & El("username", FtpUser) & El("password", FtpPassword)
        For Each c In catalogue
            If f.ContainsKey("country") Then
                If c("course_country") <> V(f, "country") Then Continue For
                If Val(V(f, "region")) <> 0 AndAlso c("course_region") <> V(f, "region") Then Continue For
                If InStr(c("course_name"), V(f, "courseName").Trim, CompareMethod.Text) = 0 Then Continue For
            ElseIf ids IsNot Nothing AndAlso Array.IndexOf(ids, c("course_id")) < 0 Then
                Continue For
            End If
            b &= "<course_detail>" & vbLf
            For Each k In {"course_id", "course_name", "course_clubname", "course_address", "course_country", "course_region", "course_updated", "course_longitude", "course_latitude"}
                b &= "<" & k & ">" & Esc(Fld(c, k)) & "</" & k & ">" & vbLf
            Next
            b &= "</course_detail>" & vbLf
        Next
        Return XmlReply("courses", b)
    End Function

    Private Function SmCourseData(ByVal f As Dictionary(Of String, String)) As String
        Dim why = Check(V(f, "SSID"))
        If why <> "" Then Return why
        If Not SmData.ContainsKey(V(f, "CourseID")) Then Return ErrorXml("Course " & V(f, "CourseID") & " is not in the course database", "201")
        Return XmlReply("smcourse", El("course_data", SmData(V(f, "CourseID"))))
    End Function

End Module
