Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Text.Encoding
''' <summary>
''' Sends HTTP POST requests to a remote web service and turns the XML replies into program state.
''' Every call goes through GetMySqlData: it reads the base URL from the registry, adds a script
''' name, posts a form-encoded body and returns the raw reply. It reports failure on an exception or
''' when the reply contains an "error message=" marker. The other functions build name=value request
''' strings, escaping user text with AddEscapeCodes, then walk the reply with an XmlTextReader and
''' copy element text into shared records, form controls or the caller's arrays. Course bytes travel
''' uuencoded: CourseSubmit packs them with uuEncode and CodeOf, and CourseDetail unpacks them with
''' uuDecode into the device's info-message layout.
''' </summary>
Module MySql

    ''' <summary>
    ''' Posts RequestData to the base URL joined with ScriptName and returns the whole reply text in
    ''' XmlResponse. It returns True only when no exception occurs and the reply lacks the text
    ''' "error message=". A server-reported error and a transport failure both return False;
    ''' InternetDown is set only for the transport case.
    ''' </summary>
    Public Function GetMySqlData(ByRef ScriptName As String, ByRef RequestData As String, ByRef XmlResponse As String) As Boolean
        Dim RegistryAddress As String
        Dim ReceiveDataStream As Stream
        Dim WebResp As WebResponse
        Dim SR As StreamReader
        Dim PostBytes() As Byte
        Dim WebReq As HttpWebRequest

        ' Clearing the output first means a caller that parses XmlResponse after a failed
        ' connection sees an empty string and finds no elements.
        XmlResponse = ""
        GetMySqlData = True
        ' InternetDown is shared state that is reset on every call and set to True only by the
        ' Catch block, so it always describes the most recent request.
        InternetDown = False  'Assume that everything is fine at the start of the communication
        Dim LocalDebug As Boolean = False
        If LocalDebug Then
            If InStr(ScriptName, "mgi") = 0 Then
                RegistryAddress = "http://localhost/selnevex/" & "daldevan/" & ScriptName
            Else
                RegistryAddress = "http://192.168.0.1/public_html/" & ScriptName
            End If
        Else
            ' The script name is appended directly to the HomeURL registry value, so that value
            ' must already end with the path separator the scripts need. If the value is missing,
            ' CStr(Nothing) yields "", the URL is just the relative script name, and
            ' WebRequest.Create throws; the Catch below handles that.
            RegistryAddress = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "HomeURL", Nothing)) & ScriptName
        End If

        Try
            WebReq = CType(WebRequest.Create(RegistryAddress), HttpWebRequest)
            ' A Nothing proxy sends the request directly instead of through any system-configured
            ' proxy.
            WebReq.Proxy = Nothing
            ' NoCacheNoStore makes every reply come from the server, so status checks such as
            ' registration are never answered from a local cache.
            WebReq.CachePolicy = New System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.NoCacheNoStore)
            WebReq.Method = "POST"
            WebReq.ContentType = "application/x-www-form-urlencoded"
            WebReq.UserAgent = "SureAnalaysis/1.0"
            ' Turning off keep-alive closes the connection after each reply, so every call opens a
            ' new one.
            WebReq.KeepAlive = False
            ' Both timeouts are in milliseconds, so 60000 allows 60 seconds for the response and
            ' for each stream read or write.
            WebReq.Timeout = 60000
            WebReq.ReadWriteTimeout = 60000
            ' Expect100Continue is a process-wide ServicePointManager setting, so this line also
            ' affects every other HTTP request the program makes afterwards; it stops the POST
            ' from waiting for a 100-Continue reply before sending the body.
            Net.ServicePointManager.Expect100Continue = False
            ' The body is UTF-8, so ContentLength below must be the byte count rather than the
            ' character count; for example, a value holding one "é" adds two bytes.
            PostBytes = System.Text.Encoding.UTF8.GetBytes(RequestData)

            WebReq.ContentLength = PostBytes.Length
            ' DoEvents lets the window repaint before the blocking network calls, but it also lets
            ' other queued UI events run at this point.
            Application.DoEvents()
            ' The request stream must be written and closed before GetResponse is called, or the
            ' request is never completed; the same variable is reused later for the response
            ' stream.
            ReceiveDataStream = WebReq.GetRequestStream()
            ReceiveDataStream.Write(PostBytes, 0, PostBytes.Length)
            ReceiveDataStream.Close()

            ' Get Response   
            UpdateProgressBar(True)
            ' GetResponse blocks for up to the 60-second Timeout, and an HTTP error status raises
            ' a WebException that lands in the Catch block.
            WebResp = WebReq.GetResponse()

            UpdateProgressBar(True)
            ReceiveDataStream = WebResp.GetResponseStream
            SR = New StreamReader(ReceiveDataStream)
            ' StreamReader decodes the reply as UTF-8 unless a byte-order mark says otherwise, and
            ' reads it to the end in one piece.
            XmlResponse = SR.ReadToEnd
            UpdateProgressBar(True)

            ' Check for error tag
            If InStr(XmlResponse, "error message=") > 0 Then
                ' Short error replies are passed to DisplaySqlErrorMessage for display, while
                ' longer ones get a fixed message; either way the function returns False.
                If Len(XmlResponse) < 2000 Then  ' Display error message if it is less than 2000 char long

                    DisplaySqlErrorMessage(XmlResponse)
                Else
                    MsgBox("There was an error returned by the database. " & vbNewLine & "Syntax error in the course submit script.", MsgBoxStyle.Critical, DeviceName)
                End If
                ' There was an error in the SQL statement
                GetMySqlData = False
            Else
                'no error tag
                GetMySqlData = True
            End If
            ' Closing the reader, the stream and then the response releases the connection, which
            ' matters because keep-alive is off.
            SR.Close()
            ReceiveDataStream.Close()
            WebResp.Close()
            Application.DoEvents()

        Catch ex As System.Exception
            ' Every exception shows this firewall message, whether it comes from creating the URL,
            ' connecting, a timeout or an HTTP error status.
            MsgBox("Please check your firewall configuration. It must" & vbNewLine & _
                   "be configured to allow valvinor.exe to access" & vbNewLine & _
                   "the Internet." & vbNewLine & vbNewLine & _
                   "The error detected was Error Code: " & ex.Message & vbNewLine & _
                   ex.Message, MsgBoxStyle.Critical, "Internet Communication Error")
            GetMySqlData = False
            ' Callers can check InternetDown to tell this transport failure apart from a reply
            ' that carried an error tag.
            InternetDown = True
        Finally
            ' Closing the response releases its stream and connection after an exception too.
            If WebResp IsNot Nothing Then WebResp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sends the order number and e-mail address, both escaped, together with the serial number and
    ''' model id read from ssUserDetails. The raw reply is returned in xmlData, and the result is
    ''' GetMySqlData's success flag.
    ''' </summary>
    Public Function RenewSelnevexSubscription(ByRef SSID As String, ByVal modelId As String, ByVal orderNumber As String, ByVal email As String, ByRef xmlData As String) As Boolean
        Dim RequestData As String
        RequestData = ""
        ' Create request string
        RequestData = "order_number=" & AddEscapeCodes(orderNumber)
        RequestData = RequestData & "&email_address=" & AddEscapeCodes(email)
        ' The serial and model fields come from the shared ssUserDetails record and are sent
        ' unescaped.
        RequestData = RequestData & "&ssid=" & ssUserDetails.decimal_serial_number
        RequestData = RequestData & "&model_id=" & ssUserDetails.model_id
        If GetMySqlData("renew_subscription.php?", RequestData, xmlData) Then
            RenewSelnevexSubscription = True
        Else
            RenewSelnevexSubscription = False
        End If
    End Function

    ''' <summary>
    ''' Posts list_id and looks for a course_list element whose text is a comma-separated list. That
    ''' text replaces courseList; for example, "12,34,56" gives {"12","34","56"}. When the element
    ''' is absent or empty, courseList is left unchanged and the function still returns True; it
    ''' returns False only when the request fails.
    ''' </summary>
    Public Function GetCourses(ByVal listID As String, ByRef courseList() As String) As Boolean
        Dim xmlData As String
        Dim reader As XmlTextReader
        GetCourses = True
        xmlData = ""

        ' The progress bar is shown here but not hidden by this function.
        UpdateProgressBar(True, "Retrieving list of courses")

        If GetMySqlData("get_course_list.php?", "list_id=" & listID, xmlData) Then

            reader = New XmlTextReader(New IO.StringReader(xmlData))
            ' This first Read moves onto the first node, such as the declaration or the root, so
            ' the loop below starts with the nodes after it.
            reader.Read()  ' Skip the root element

            While reader.Read
                ' The Select matches the element name on both the start tag and the end tag. After
                ' a start tag, the extra Read lands on the text child. After an end tag, it lands
                ' on the next node, which is whitespace or markup rather than Text, so nothing is
                ' assigned.
                Select Case reader.Name
                    Case "course_list"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' Split keeps empty entries, so "12,,34" yields three items, the
                            ' middle one "".
                            courseList = reader.Value.Split(","c)
                        End If
                End Select
            End While
        Else
            GetCourses = False
        End If

    End Function

    ''' <summary>
    ''' Appends one CountryRegions item to Regions for each closing region tag; the list is not
    ''' cleared first. Country code and name are not reset between regions. A reply can therefore
    ''' give a country once and have it apply to every following region until another country value
    ''' appears.
    ''' </summary>
    Public Function GetCountryRegions(ByRef Regions As ArrayList) As Boolean
        Dim strCountryCode As String
        Dim strCountryName As String
        Dim strRegionCode As String
        Dim strRegionName As String

        Dim Status As Boolean
        Dim xmlData As String
        Dim reader As XmlTextReader

        Status = True
        strCountryCode = ""
        strCountryName = ""

        strRegionCode = ""
        strRegionName = ""

        xmlData = ""

        UpdateProgressBar(True, "Retrieving country regions")

        If GetMySqlData("regions.php?", "", xmlData) Then

            reader = New XmlTextReader(New IO.StringReader(xmlData))
            reader.Read()  ' Skip the root element

            While reader.Read
                ' This check runs before the Select, so the record is built from the values read
                ' inside the element that is just closing.
                If reader.Name = "region" And reader.NodeType = XmlNodeType.EndElement Then
                    Regions.Add(New CountryRegions(strCountryCode, strCountryName, strRegionCode, strRegionName))
                    ' Only the region fields are cleared, so a region that lacks RegionCode or
                    ' regions.name gets "" rather than the previous region's value.
                    strRegionCode = ""
                    strRegionName = ""
                End If
                Select Case reader.Name
                    Case "CountryCode"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            strCountryCode = reader.Value
                        End If
                    ' Element names containing a dot are valid XML names, and they are compared
                    ' here as literal strings.
                    Case "countries.name"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            strCountryName = reader.Value
                        End If
                    Case "RegionCode"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            strRegionCode = reader.Value
                        End If
                    Case "regions.name"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            strRegionName = reader.Value
                        End If
                End Select
            End While
        Else
            Status = False
        End If
        ' The progress bar is hidden whether or not the request succeeded.
        UpdateProgressBar(False, "")
        GetCountryRegions = Status
    End Function

    ''' <summary>
    ''' Posts the serial number and appends one LicenseKeys item to LicenseKey for each closing
    ''' licensekey tag. The constructor takes id, license, install date and validity in that order.
    ''' It returns False when the request fails or when the list is still empty afterwards. The
    ''' count check includes any items the caller had already put in the list.
    ''' </summary>
    Public Function GetLicenseKeys(ByRef LicenseKey As ArrayList) As Boolean
        Dim Status As Boolean
        Dim id As String
        Dim installdate As String
        Dim License As String
        Dim isValid As Boolean
        Dim xmlData As String
        Dim reader As XmlTextReader
        Status = True
        id = ""
        installdate = ""
        License = ""
        isValid = False

        xmlData = ""

        ' The progress bar is shown here and is not hidden by this function.
        UpdateProgressBar(True, "Retrieving license keys")

        If GetMySqlData("get_upgrade_license.php?", "ssid=" & ssUserDetails.decimal_serial_number, xmlData) Then

            reader = New XmlTextReader(New IO.StringReader(xmlData))
            reader.Read()  ' Skip the root element

            While reader.Read
                ' The record is built when the closing tag is seen, and every field is then reset,
                ' so a key missing an element gets "" or False rather than the previous key's
                ' value.
                If reader.Name = "licensekey" And reader.NodeType = XmlNodeType.EndElement Then
                    LicenseKey.Add(New LicenseKeys(id, License, installdate, isValid))
                    id = ""
                    License = ""
                    installdate = ""
                    isValid = False
                End If
                Select Case reader.Name
                    Case "id"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            id = reader.Value
                        End If
                    Case "license"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            License = reader.Value
                        End If
                    Case "install_date"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            installdate = reader.Value
                        End If
                    Case "is_valid"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' Only the exact text "0" marks a key invalid. Any other text, such as
                            ' "1", marks it valid, and a missing element leaves it False.
                            If reader.Value = "0" Then
                                isValid = False
                            Else
                                isValid = True
                            End If
                        End If
                End Select
            End While
            If LicenseKey.Count = 0 Then
                Status = False
            End If
        Else
            Status = False
        End If
        GetLicenseKeys = Status
    End Function

    ''' <summary>
    ''' Joins the four version bytes as hex in the order 2, 3, 0, 1. Hex does not pad, so bytes
    ''' {&amp;H01,&amp;H02,&amp;H03,&amp;H0A} give "3" &amp; "A" &amp; "1" &amp; "2" = "3A12", and a
    ''' byte &amp;H05 contributes "5" rather than "05".
    ''' </summary>
    Public Function GetFirmwareVersion(ByVal device As deviceDetail) As String
        GetFirmwareVersion = Hex(device.sw_version(2)) & Hex(device.sw_version(3)) & Hex(device.sw_version(0)) & Hex(device.sw_version(1))
    End Function

    ''' <summary>
    ''' Uses the same unpadded 2, 3, 0, 1 byte ordering as GetFirmwareVersion, applied to
    ''' hw_version.
    ''' </summary>
    Public Function GetHardwareVersion(ByVal device As deviceDetail) As String
        GetHardwareVersion = Hex(device.hw_version(2)) & Hex(device.hw_version(3)) & Hex(device.hw_version(0)) & Hex(device.hw_version(1))
    End Function
    ''' <summary>
    ''' Uses the same unpadded 2, 3, 0, 1 byte ordering, applied to boot_loader_version.
    ''' </summary>
    Public Function GetBootLoaderVersion(ByVal device As deviceDetail) As String
        GetBootLoaderVersion = Hex(device.boot_loader_version(2)) & Hex(device.boot_loader_version(3)) & Hex(device.boot_loader_version(0)) & Hex(device.boot_loader_version(1))
    End Function

    ''' <summary>
    ''' Unlike the other helpers, each byte is padded to two hex digits, so bytes &amp;H10 and
    ''' &amp;H0A give "100A". Any exception while reading the two bytes produces "" instead.
    ''' </summary>
    Public Function GetModelId(ByVal device As deviceDetail) As String
        Try
            GetModelId = device.model_id(0).ToString("X2") & device.model_id(1).ToString("X2")
        Catch
            GetModelId = ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the same unpadded 2, 3, 0, 1 byte ordering, applied to remote_pin.
    ''' </summary>
    Public Function GetRemotePinNumber(ByVal device As deviceDetail) As String
        GetRemotePinNumber = Hex(device.remote_pin(2)) & Hex(device.remote_pin(3)) & Hex(device.remote_pin(0)) & Hex(device.remote_pin(1))
    End Function

    ''' <summary>
    ''' Describes the device and software to the server and parses the reply into
    ''' mRegistrationDetails and the firmwareVersions array. It returns True only when Registered
    ''' reads 1 and Expired does not. If the request fails, no return value is assigned, so the
    ''' Boolean default False is returned. Only the name, address and telephone fields are cleared
    ''' first, so the registered, expired and download fields keep earlier values when the reply
    ''' omits them.
    ''' </summary>
    Public Function IsRegistered() As Boolean
        Dim xmlData As String
        Dim reader As XmlTextReader

        Dim RequestData As String
        Dim firmwareVersion As String
        Dim hardwareVersion As String

        Dim k As Integer

        xmlData = ""
        ' These are cleared so that a reply without personal details shows blanks rather than a
        ' previous user's data.
        mRegistrationDetails.user_first_name = ""
        mRegistrationDetails.user_last_name = ""
        mRegistrationDetails.user_address = ""
        mRegistrationDetails.user_telephone_number = ""

        ' k is the firmwareVersions slot being filled; it starts at 0 and moves on after each
        ' param1 element.
        k = 0
        hardwareVersion = ""
        ' Assign program version number in HEX format MMMmmIII
        firmwareVersion = Hex(ssUserDetails.sw_version(2)) & Hex(ssUserDetails.sw_version(3)) & Hex(ssUserDetails.sw_version(0)) & Hex(ssUserDetails.sw_version(1))
        ' Create hardware version
        Select Case selnevexDetails.hw_id
            ' For these hardware ids, the version is built from hw_version bytes in the order 1,
            ' 0, 3, 2, which differs from the 2, 3, 0, 1 order used for firmware.
            Case H1010, H1030, H0401 ' Model 1010 and 1030 can connect via USB or RS232, mobile phone USB interface
                hardwareVersion = Hex(ssUserDetails.hw_version(1)) & Hex(ssUserDetails.hw_version(0)) & Hex(ssUserDetails.hw_version(3)) & Hex(ssUserDetails.hw_version(2))

            Case Else
                ' Mid from position 2 drops the first character, so an hw_id of "C1010" is
                ' reported as "1010".
                hardwareVersion = Mid(selnevexDetails.hw_id, 2) ' C1010 and C1030 stores H1010 and H1020 in their firmware but needs to report C1010 and C1020 to database
        End Select

        ' Look for other variants between different devices

        Select Case ssUserDetails.model_id
            ' With a remote attached, the request also carries serial, model, firmware, hardware,
            ' boot-loader and pin values for RemoteDetails, and the same set except pin for
            ' BuggyDetails, each formatted by the Get helpers above.
            Case C5000
                If Remote = True Then
                    RequestData = "SSID=" & ssUserDetails.decimal_serial_number & _
                        "&FWVersion=" & firmwareVersion & _
                        "&SWVersion=" & Application.ProductVersion & _
                        "&HWVersion=" & hardwareVersion & _
                        "&SSModelId=" & GetModelId(selnevexDetails) & _
                        "&rmSerialNumber=" & RemoteDetails.decimal_serial_number & _
                        "&rmModelID=" & GetModelId(RemoteDetails) & _
                        "&rmFWVersion=" & GetFirmwareVersion(RemoteDetails) & _
                        "&rmHWVersion=" & GetHardwareVersion(RemoteDetails) & _
                        "&rmBLVersion=" & GetBootLoaderVersion(RemoteDetails) & _
                        "&rmPinNumber=" & GetRemotePinNumber(RemoteDetails) & _
                        "&mcSerialNumber=" & BuggyDetails.decimal_serial_number & _
                        "&mcModelID=" & GetModelId(BuggyDetails) & _
                        "&mcFWVersion=" & GetFirmwareVersion(BuggyDetails) & _
                        "&mcHWVersion=" & GetHardwareVersion(BuggyDetails) & _
                        "&mcBLVersion=" & GetBootLoaderVersion(BuggyDetails)
                Else
                    ' Without a remote, this model sends only the same base fields as the default
                    ' case.
                    RequestData = "SSID=" & ssUserDetails.decimal_serial_number & _
                        "&FWVersion=" & firmwareVersion & _
                        "&SWVersion=" & Application.ProductVersion & _
                        "&SSModelId=" & GetModelId(selnevexDetails) & _
                        "&HWVersion=" & hardwareVersion
                End If
            ' This branch sends ssUserDetails.model_id through string concatenation instead of
            ' GetModelId(selnevexDetails), so its text follows that field's own string conversion.
            Case C9000
                ' Check registration status and record server comms in database
                RequestData = "SSID=" & ssUserDetails.decimal_serial_number & _
                        "&FWVersion=" & firmwareVersion & _
                        "&SWVersion=" & Application.ProductVersion & _
                        "&SSModelId=" & ssUserDetails.model_id & _
                        "&HWVersion=" & hardwareVersion
            ' This model reports the fm_version, ap_version and course_version values from
            ' selnevexDetails as they are, instead of the hex firmwareVersion built above.
            Case C9001
                RequestData = "SSID=" & ssUserDetails.decimal_serial_number & _
                        "&FWVersion=" & selnevexDetails.fm_version & _
                        "&APVersion=" & selnevexDetails.ap_version & _
                        "&SWVersion=" & Application.ProductVersion & _
                        "&CourseVersion=" & selnevexDetails.course_version & _
                        "&SSModelId=" & GetModelId(selnevexDetails) & _
                        "&HWVersion=" & hardwareVersion

            Case Else
                RequestData = "SSID=" & ssUserDetails.decimal_serial_number & _
                        "&FWVersion=" & firmwareVersion & _
                        "&SWVersion=" & Application.ProductVersion & _
                        "&SSModelId=" & GetModelId(selnevexDetails) & _
                        "&HWVersion=" & hardwareVersion

        End Select

        ' The operating system string is appended for every model, after the model-specific
        ' fields.
        RequestData = RequestData & "&OSVersion=" & GetOperatingSystem()

        UpdateProgressBar(True, "Checking registration status", 5)
        If GetMySqlData("is_registered.php?", RequestData, xmlData) Then

            reader = New XmlTextReader(New IO.StringReader(xmlData))
            reader.Read()  ' Skip the root element

            While reader.Read
                Select Case reader.Name
                    Case "Registered"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' Val returns 0 for text that is not numeric, so only text that reads
                            ' as 1 sets the flag; anything else clears it.
                            If Val(reader.Value) = 1 Then
                                mRegistrationDetails.registered = True
                            Else
                                mRegistrationDetails.registered = False
                            End If
                        End If
                    Case "Expired"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            If Val(reader.Value) = 1 Then
                                mRegistrationDetails.expired = True
                            Else
                                mRegistrationDetails.expired = False
                            End If
                        End If
                    Case "FirstName"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.user_first_name = reader.Value
                        End If
                    Case "LastName"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.user_last_name = reader.Value
                        End If
                    Case "Address"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.user_address = reader.Value
                        End If
                    Case "TelephoneNumber"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.user_telephone_number = reader.Value
                        End If
                    Case "DateRegistered"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.registration_date = reader.Value
                        End If
                    Case "SubscriptionType"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            mRegistrationDetails.subscription_type = reader.Value
                        End If

                    'Add the new download file details into firmware arrays
                    Case "name"
                        ' Each download element writes into slot k, so an entry's fields must all
                        ' arrive before its param1 element, which closes the entry.
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).name = reader.Value
                        End If
                    Case "filename"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).filename = reader.Value
                        End If
                    Case "ap_filename"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).ap_filename = reader.Value
                        End If
                    Case "golf_filename"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).golf_filename = reader.Value
                        End If
                    Case "demo_filename"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).demo_filename = reader.Value
                        End If
                    Case "course_data_filename"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).course_data_filename = reader.Value
                        End If
                    Case "course_ini"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).course_ini = reader.Value
                        End If
                    Case "url"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).url = reader.Value
                        End If
                    Case "subdir"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).subdir = reader.Value
                        End If
                    Case "username"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).username = reader.Value
                        End If
                    Case "password"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).password = reader.Value
                        End If
                    Case "version"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).version = reader.Value
                        End If
                    Case "ap_version"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).ap_version = reader.Value
                        End If
                    Case "demo_ap_version"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).demo_ap_version = reader.Value
                        End If
                    Case "course_data_version"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).course_data_version = reader.Value
                        End If
                    Case "course_ini_version"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).course_ini_version = reader.Value
                        End If
                    Case "supporturl"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            firmwareVersions(k).supporturl = reader.Value
                        End If
                    Case "param1"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' param1 closes an entry. k then wraps to 0 after reaching
                            ' MAX_VERSIONS, so slots 0 through MAX_VERSIONS are used and the array
                            ' needs at least MAX_VERSIONS + 1 elements. For example, with
                            ' MAX_VERSIONS of 2, a fourth entry overwrites slot 0. An entry with
                            ' no param1 text does not advance k, so the next entry overwrites its
                            ' fields.
                            firmwareVersions(k).param1 = reader.Value
                            If k <> MAX_VERSIONS Then
                                k = k + 1
                            Else
                                k = 0
                            End If
                        End If
                End Select
            End While
            ' Evaluate for registration status
            If mRegistrationDetails.registered = True And mRegistrationDetails.expired = False Then
                ' A user counts as registered only when both flags agree: registered and not
                ' expired.
                IsRegistered = True
            Else
                IsRegistered = False
            End If

        End If

        UpdateProgressBar(False, "")
    End Function

    ''' <summary>
    ''' Clears CourseDownloads.DatabaseGridView and fills it one reply page at a time, starting at
    ''' page 1. The page count comes from the pages attribute of each courses element. If no reply
    ''' carries that attribute, NumberOfPages stays 0 and the loop stops after page 1. A failed page
    ''' sets the result to False but does not stop later pages, and a user cancel exits early, keeps
    ''' the rows already added and still returns True.
    ''' </summary>
    Public Function GetDatabaseCourseList(ByVal CountryCode As String, ByVal Regioncode As String, ByVal DBCode As String, ByVal CourseName As String) As Boolean
        Dim xmlData As String
        Dim reader As XmlTextReader

        Dim NumberOfPages As Integer
        Dim CurrentPage As Integer
        Dim CurrentRow As Integer

        CurrentPage = 1      ' AIC to start at page 1
        ' CurrentRow starts at -1 so that the first Rows.Add makes it 0, the index of the new row.
        CurrentRow = -1
        GetDatabaseCourseList = True
        CourseDownloads.DatabaseGridView.Rows.Clear()

        UpdateProgressBar(True, "Retrieve course list from course database")
        ' A Maximum of 0 marks the bar as not yet sized, so only the first pages attribute sets
        ' it. The value NumberOfPages * 4 matches the four UpdateProgressBar(True) calls made per
        ' page: three inside GetMySqlData and one at the end of the loop.
        CommsProgressBar.ProgressBar.Maximum = 0
        Do

            xmlData = ""

            ' Only CourseName is escaped; the codes are sent as given, SubRegionCode is always 0,
            ' and the page number rises with each pass.
            If GetMySqlData("courses.php?", "CountryCode=" & CountryCode & "&RegionCode=" & Regioncode & "&SubRegionCode=0" & "&DBCode=" & DBCode & "&CourseName=" & AddEscapeCodes(CourseName) & "&page=" & CurrentPage, xmlData) Then

                reader = New XmlTextReader(New IO.StringReader(xmlData))
                reader.Read()  ' Skip the root element

                While reader.Read
                    If reader.Name = "courses" AndAlso reader.NodeType = XmlNodeType.Element Then
                        ' MoveToAttribute leaves the reader on the attribute, so Value is the
                        ' attribute's text; the next Read then continues with the element's
                        ' content.
                        reader.MoveToAttribute("pages")
                        NumberOfPages = CInt(reader.Value)
                        If CommsProgressBar.ProgressBar.Maximum = 0 Then
                            UpdateProgressBar(True, "", (NumberOfPages * 4))
                        End If
                    End If
                    ' Each course start tag adds a grid row, and the field elements that follow
                    ' are written into that row through CurrentRow.
                    If reader.Name = "course" And reader.NodeType = XmlNodeType.Element Then
                        CourseDownloads.DatabaseGridView.Rows.Add()
                        CurrentRow = CurrentRow + 1
                        ' CurrentRow + 1 is the number of rows added so far, because rows are
                        ' counted from 0.
                        CourseDownloads.RetrievedCourseCountLabel.Text = "Retrieved Course Count = " & CurrentRow + 1
                    End If
                    Select Case reader.Name
                        Case "CourseID"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseCourseID").Value = reader.Value
                            End If
                        Case "DBCode"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseDBCode").Value = reader.Value
                            End If
                        Case "Name"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                ' ProperCase capitalises each word and lowers the rest, so "ROYAL
                                ' OAKS GC" becomes "Royal Oaks Gc".
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseCourseName").Value = StrConv(reader.Value, VbStrConv.ProperCase)
                            End If
                        Case "Submitter"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                ' This test reads the DBCode cell of the current row, so it
                                ' depends on DBCode appearing before Submitter within each course.
                                ' A code of "0" shows the fixed label instead of the submitter's
                                ' name.
                                If CStr(CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseDBCode").Value) = "0" Then
                                    CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseSubmittedBy").Value = "Professionally Mapped"
                                Else
                                    CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseSubmittedBy").Value = reader.Value
                                End If
                            End If
                        Case "RegionCode"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseRegion").Value = reader.Value
                            End If
                        Case "DateCourseModified"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseDateCourseModified").Value = reader.Value
                            End If
                        Case "Phone"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseTelephone").Value = reader.Value
                            End If
                        Case "MappingStatus"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                With CourseDownloads.DatabaseGridView.Rows(CurrentRow)
                                    ' Only codes 1 to 4 set a label; any other value leaves the
                                    ' cell as it was, which is empty for a new row.
                                    Select Case reader.Value
                                        Case "1"
                                            .Cells("DatabaseMappingStatus").Value = "Complete"
                                        Case "2"
                                            .Cells("DatabaseMappingStatus").Value = "Green Points Only"
                                        Case "3"
                                            .Cells("DatabaseMappingStatus").Value = "Greens and Hazards"
                                        Case "4"
                                            .Cells("DatabaseMappingStatus").Value = "To be mapped"
                                    End Select
                                End With
                            End If
                        Case "Address"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseStreet").Value = reader.Value
                            End If
                        Case "City"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabaseCity").Value = reader.Value
                            End If
                        Case "ZipCode"
                            reader.Read()
                            If reader.NodeType = XmlNodeType.Text Then
                                CourseDownloads.DatabaseGridView.Rows(CurrentRow).Cells("DatabasePostCode").Value = reader.Value
                            End If

                    End Select
                End While
            Else
                GetDatabaseCourseList = False
            End If

            ' The page number is advanced before the cancel test, so the loop condition compares
            ' the next page with the count from the last reply.
            CurrentPage = CurrentPage + 1
            Application.DoEvents()
            ' CancelCommunications can be set by a UI handler during DoEvents. It is cleared here
            ' so that the next operation does not start out cancelled.
            If CancelCommunications = True Then
                UpdateProgressBar(False, "")
                CancelCommunications = False

                Exit Do
            Else
                UpdateProgressBar(True, "")
            End If
        Loop While CurrentPage <= NumberOfPages

    End Function

    ''' <summary>
    ''' Requests a new course id and parses it out of the reply text without using an XML reader;
    ''' the success flag from GetMySqlData is not checked. Any reply without "CourseID=" returns
    ''' False.
    ''' </summary>
    Public Function GetNewCourseID(ByRef CourseID As String) As Boolean
        Dim NextLine As String
        Dim StartPos As Integer
        Dim EndPos As Integer

        NextLine = ""

        ' Download the new course ID then initialise the ssCourseData record with this value
        GetMySqlData("course_new.php?", "SSID=" & ssUserDetails.decimal_serial_number, NextLine)
        If InStr(NextLine, "CourseID=") > 0 Then
            StartPos = InStr(NextLine, "CourseID=")
            EndPos = InStr(NextLine, "/>")
            ' StartPos + 10 skips the nine characters of "CourseID=" and the opening quote. The
            ' length then drops the closing quote and one character before "/>". For a reply of
            ' <course CourseID="1234" />, StartPos is 9, EndPos is 25 and the length is 25 - 19 -
            ' 2 = 4, giving "1234". The first "/>" in the reply must come after the value, or Mid
            ' gets a wrong or negative length.
            CourseID = Mid(NextLine, StartPos + 10, EndPos - (StartPos + 10) - 2)
            GetNewCourseID = True
        Else
            GetNewCourseID = False
        End If
    End Function

    ''' <summary>
    ''' Tells the server that a course download finished, sending the serial number from
    ''' ssUserDetails. The course id is sent without ".zip", so "4567.zip" becomes "4567". Replace
    ''' removes every occurrence, and the default "" sends an empty courseID value.
    ''' </summary>
    Public Function SelnevexAckDownload(ByRef SSID As String, Optional ByVal courseID As String = "") As Boolean
        Dim NextLine As String

        NextLine = ""
        courseID = courseID.Replace(".zip", "")
        If GetMySqlData("selnevex_ack_download.php?", "SSID=" & ssUserDetails.decimal_serial_number & "&courseID=" & courseID, NextLine) Then
            SelnevexAckDownload = True
        Else
            SelnevexAckDownload = False
        End If
    End Function

    ''' <summary>
    ''' Acknowledges a license download; the id is sent unescaped, with the serial number taken from
    ''' ssUserDetails.
    ''' </summary>
    Public Function LicenseAckDownload(ByRef id As String) As Boolean
        Dim NextLine As String

        NextLine = ""

        If GetMySqlData("license_ack_download.php?", "id=" & id & "&SSID=" & ssUserDetails.decimal_serial_number, NextLine) Then
            LicenseAckDownload = True
        Else
            LicenseAckDownload = False
        End If

    End Function

    ''' <summary>
    ''' Gets a new course id, stores it in ssCourseData, then uploads the course's text fields and
    ''' its uuencoded data block. Each failure shows its own message box and returns False. A
    ''' GetMySqlData failure may already have shown a box of its own.
    ''' </summary>
    Public Function CourseSubmit(ByRef xmlData As String) As Boolean
        Dim CourseID As String
        Dim xmlResponse As String
        Dim CourseString As String
        Dim TempPtr As Integer
        ' Declared upper bounds give 4001 output bytes and 2693 input bytes. Both are more than
        ' the 3648 and 2689 bytes used, so uuEncode's last three-byte group can read past the data
        ' without leaving the array.
        Dim UUenCodeBuffer(4000) As Byte
        Dim UUdeCodeBuffer(2692) As Byte

        'Retrieve courseid for new course
        CourseID = ""
        ' The progress form is updated directly here rather than through UpdateProgressBar.
        CommsProgressBar.Text = "Getting new course ID"
        CommsProgressBar.Visible = True
        If GetNewCourseID(CourseID) Then
            ' The id is stored big-endian across four bytes. For example, 70000 is &H00011170,
            ' giving course_id {&H00, &H01, &H11, &H70}. Val of non-numeric text gives 0.
            ssCourseData.course_id(3) = CByte(CInt(Val(CourseID)) >> 0 And &HFF)
            ssCourseData.course_id(2) = CByte(CInt(Val(CourseID)) >> 8 And &HFF)
            ssCourseData.course_id(1) = CByte(CInt(Val(CourseID)) >> 16 And &HFF)
            ssCourseData.course_id(0) = CByte(CInt(Val(CourseID)) >> 24 And &HFF)
        Else
            MsgBox("There was a fatal error during course upload" & vbNewLine & "Invalid courseID value", MsgBoxStyle.Critical, "Upload Course to Database")
            CourseSubmit = False
            Exit Function
        End If

        xmlResponse = ""
        ' The first byte of the block is a flag: 1 when info_version(0) is 128, otherwise 0.
        ' CourseDetail turns this flag back into 128 or 0.
        If ssCourseData.info_version(0) = 128 Then
            UUdeCodeBuffer(0) = 1
        Else
            UUdeCodeBuffer(0) = 0
        End If
        ' The course bytes follow the flag byte, so szCOURSE_DATA bytes fill positions 1 onwards.
        Array.Copy(ssCourseData.course_data, 0, UUdeCodeBuffer, 1, szCOURSE_DATA)
        ' Encoding 2689 bytes gives 59 full 45-byte lines of 61 characters each, plus one 34-byte
        ' line of 49 characters, so TempPtr is 3648. CourseDetail checks for the same 2689 count
        ' when decoding.
        TempPtr = uuEncode(UUdeCodeBuffer, 2689, UUenCodeBuffer, 0)
        ' Encoded characters run from "!" to "`", a range that contains all six characters
        ' AddEscapeCodes replaces, so escaping is needed to keep the block inside its form field.
        CourseString = AddEscapeCodes(ASCII.GetString(UUenCodeBuffer, 0, TempPtr))
        CommsProgressBar.Text = "Uploading course to database"

        ' RegionCode and CountryCode are sent unescaped, PinData is empty, and MappedVersion and
        ' MappingStatus are always 1.
        If GetMySqlData("course_submit.php?", "SSID=" & ssUserDetails.decimal_serial_number & _
                "&CourseID=" & CourseID & _
                "&Name=" & AddEscapeCodes(ssCourseData.name) & _
                "&Address=" & AddEscapeCodes(ssCourseData.address) & _
                "&City=" & AddEscapeCodes(ssCourseData.city) & _
                "&RegionCode=" & ssCourseData.region & _
                "&CountryCode=" & ssCourseData.country & _
                "&ZipCode=" & AddEscapeCodes(ssCourseData.postcode) & _
                "&Phone=" & AddEscapeCodes(ssCourseData.telephone) & _
                "&Fax=" & AddEscapeCodes(ssCourseData.facsimile) & _
                "&Website=" & AddEscapeCodes(ssCourseData.website) & _
                "&Email=" & AddEscapeCodes(ssCourseData.email) & _
                "&CoursePro=" & AddEscapeCodes(ssCourseData.pro_name) & _
                "&CourseProEmail=" & AddEscapeCodes(ssCourseData.pro_email) & _
                "&PinData=" & _
                "&MappedVersion=1" & _
                "&MappingStatus=1" & _
                "&CourseData=" & CourseString & _
                "&ParHoleMale=" & ParArrayToString(ssCourseData.male_par) & _
                "&ParHoleFemale=" & ParArrayToString(ssCourseData.female_par) & _
                "&StrokeIndex=" & StrokeIndexToString(ssCourseData.stroke_index), _
                xmlResponse) Then
            CourseSubmit = True
        Else
            MsgBox("There was a fatal error submitting the course to the database. " & vbNewLine & "Please check your Internet connection and try again.", MsgBoxStyle.Critical, "Upload Course to Database")
            CourseSubmit = False
        End If

    End Function

    ''' <summary>
    ''' Builds a registration request from the UserDetails form controls and posts it, returning the
    ''' reply in xmlData and the request's success flag.
    ''' </summary>
    Public Function SelnevexSubmit(ByRef xmlData As String) As Boolean
        Dim sex As String
        Dim location As String
        Dim subscription As String
        If UserDetails.UserGenderMaleOption.Checked Then
            sex = "M"
        Else
            sex = "F"
        End If

        ' Cater for having an empty string in the street 2 item
        If Len(UserDetails.UserStreet2.Text) > 0 Then
            ' The address is sent as three parts separated by " | ". An empty second street is
            ' sent as "." so that the part count stays fixed, and mySqlUserDetails turns a "."
            ' part back into "". For example, "Street1 | . | City".
            location = UserDetails.UserStreet1.Text & " | " & UserDetails.UserStreet2.Text & " | " & UserDetails.UserCity.Text
        Else
            location = UserDetails.UserStreet1.Text & " | " & ". | " & UserDetails.UserCity.Text
        End If

        ' C1010 and C1030 get subscription type "9"; every other model gets "2", since both
        ' remaining branches assign the same value.
        If ssUserDetails.model_id = C1010 OrElse ssUserDetails.model_id = C1030 Then
            subscription = "9"
        ElseIf ssUserDetails.model_id = C1040 OrElse _
            ssUserDetails.model_id = C7000 OrElse _
            ssUserDetails.model_id = C5000 OrElse _
            ssUserDetails.model_id = C9000 Then
            subscription = "2"
        Else
            subscription = "2"
        End If

        ' The alias is the first three characters of the first and last names, escaped, followed
        ' by three unescaped digits from the middle of the serial. Len / 2 is a Double that Mid
        ' rounds to an Integer with banker's rounding, so a 9-character serial "123456789" starts
        ' at 4 and gives "456".
        If GetMySqlData("selnevex_submit.php?", "SSID=" & ssUserDetails.decimal_serial_number & _
                "&SSModelID=" & GetModelId(selnevexDetails) & _
                "&FirstName=" & AddEscapeCodes(UserDetails.UserFirstName.Text) & _
                "&LastName=" & AddEscapeCodes(UserDetails.UserLastName.Text) & _
                "&Sex=" & sex & _
                "&Alias=" & AddEscapeCodes(Mid(UserDetails.UserFirstName.Text, 1, 3) & Mid(UserDetails.UserLastName.Text, 1, 3)) & Mid(ssUserDetails.decimal_serial_number, Len(ssUserDetails.decimal_serial_number) / 2, 3) & _
                "&Address=" & AddEscapeCodes(location) & _
                "&ZipCode=" & AddEscapeCodes(UserDetails.UserPostCode.Text) & _
                "&CountryCode=" & UserDetails.UserCountryComboBox.SelectedValue.ToString & _
                "&RegionCode=" & UserDetails.UserRegionComboBox.SelectedValue.ToString & _
                "&SubRegionCode=0" & _
                "&Telephone=" & AddEscapeCodes(UserDetails.UserTelephone.Text) & _
                "&Email=" & AddEscapeCodes(UserDetails.UserEmail.Text) & _
                "&SubscriptionType=" & subscription & _
                "&DBCode=1" & _
                "&Pin=" & AddEscapeCodes(UserDetails.UserPin.Text), _
                xmlData) Then
            SelnevexSubmit = True
        Else
            SelnevexSubmit = False
        End If
    End Function

    ''' <summary>
    ''' Posts to a script one folder below HomeURL. Every field except the serial and sessionid is a
    ''' literal written in the code; the sessionid value is sent with a leading space.
    ''' </summary>
    Public Function MgiSelnevexSubmit(ByRef xmlData As String, ByVal sessionid As String) As Boolean

        If GetMySqlData("showandtell/mgi_selnevex_submit.php?", "ssid=" & ssUserDetails.decimal_serial_number & _
                "&firstname= Test" & _
                "&lastname= User" & _
                "&sex=M" & _
                "&alias=1234" & _
                "&address=1 Sample Street | Sampletown" & _
                "&zipcode=0000" & _
                "&countrycode=9" & _
                "&regioncode=8" & _
                "&subregioncode=0" & _
                "&telephone=000 000 0000" & _
                "&email=test.user@mail.example" & _
                "&subscriptionType=1" & _
                "&sessionid= " & sessionid & _
                "&buyercode=5678" & _
                "&pin=1234", xmlData) Then
            MgiSelnevexSubmit = True
        Else
            MgiSelnevexSubmit = False
        End If
    End Function

    ''' <summary>
    ''' Uses the same script as SelnevexSubmit, but sends only the serial, model and subscription
    ''' type, zero codes for country and region, DBCode 9 instead of 1, and sessionID in the Pin
    ''' field, unescaped.
    ''' </summary>
    Public Function AddSelnevexToDatabase(ByRef xmlData As String, ByVal sessionID As String) As Boolean
        Dim subscription As String
        If ssUserDetails.model_id = C1010 OrElse ssUserDetails.model_id = C1030 Then
            subscription = "9"
        Else
            subscription = "2"
        End If

        If GetMySqlData("selnevex_submit.php?", "SSID=" & ssUserDetails.decimal_serial_number & _
                "&SSModelID=" & GetModelId(selnevexDetails) & _
                "&SubscriptionType=" & subscription & _
                "&CountryCode=0" & _
                "&RegionCode=0" & _
                "&SubRegionCode=0" & _
                "&DBCode=9" & _
                "&Pin=" & sessionID, xmlData) Then
            AddSelnevexToDatabase = True
        Else
            AddSelnevexToDatabase = False
        End If
    End Function

    ''' <summary>
    ''' Fetches the record for the serial number and PIN and copies its fields into the UserDetails
    ''' form controls. isStolen and inValidID are written only when their elements appear, so the
    ''' caller's starting values otherwise survive and still count in the final check. It returns
    ''' False when the request fails or either flag ends up True.
    ''' </summary>
    Public Function mySqlUserDetails(ByRef isStolen As Boolean, ByRef inValidID As Boolean, ByVal pinID As String) As Boolean

        ' Holds up to four address parts; the split loop below fills index k and k + 1 on each
        ' pass.
        Dim Address() As String = {"", "", "", ""}
        Dim StartLine As String
        Dim xmlData As String
        Dim reader As XmlTextReader

        mySqlUserDetails = True

        UpdateProgressBar(True, "Retrieving user details")

        'First try and retrieve the customer details from the website
        If GetMySqlData("selnevex3_01.php?", "SSID=" & ssUserDetails.decimal_serial_number & "&PINID=" & pinID, xmlData) Then
            reader = New XmlTextReader(New IO.StringReader(xmlData))
            reader.Read()  ' Skip the root element

            While reader.Read
                Select Case reader.Name
                    Case "FirstName"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.UserFirstName.Text = reader.Value
                        End If
                    Case "LastName"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.UserLastName.Text = reader.Value
                        End If
                    Case "Sex"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            If reader.Value = "M" Then
                                UserDetails.UserGenderMaleOption.Checked = True
                            Else
                                UserDetails.UserGenderFemaleOption.Checked = True
                            End If
                        End If
                    Case "Address"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then

                            Dim k As Integer
                            k = 0
                            StartLine = reader.Value
                            ' Parsing runs only when a "|" appears at position 2 or later, so an
                            ' address with no separator, or one starting with "|", leaves the
                            ' street and city boxes unchanged.
                            If InStr(StartLine, "|") - 1 > 0 Then  ' look for separator char
                                ' Each pass stores the text before the first "|" in Address(k) and
                                ' the remainder in Address(k + 1); the next pass then replaces
                                ' Address(k + 1) with its own leading part. For "A | . | C", pass
                                ' 1 gives "A" and ". | C", and pass 2 gives "" and "C". The loop
                                ' stops when no "|" remains.
                                Do
                                    If Trim(Mid(StartLine, 1, InStr(StartLine, "|") - 1)) = "." Then
                                        Address(k) = ""
                                    Else
                                        Address(k) = Trim(Mid(StartLine, 1, InStr(StartLine, "|") - 1))
                                    End If
                                    StartLine = Mid(StartLine, InStr(StartLine, "|") + 1)
                                    If Trim(StartLine) = "." Then
                                        Address(k + 1) = ""
                                    Else
                                        Address(k + 1) = Trim(StartLine)
                                    End If
                                    k = k + 1
                                Loop While InStr(StartLine, "|") <> 0
                                UserDetails.UserStreet1.Text = Address(0)
                                UserDetails.UserStreet2.Text = Address(1)
                                ' The third and fourth parts are joined without a separator to
                                ' form the city.
                                UserDetails.UserCity.Text = Address(2) & Address(3)
                            End If
                        End If
                    Case "ZipCode"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.UserPostCode.Text = reader.Value
                        End If
                    Case "CountryCode"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            'Updating the United States (country code 9) region code to the users actual state
                            UserDetails.UserCountryComboBox.SelectedValue = reader.Value
                            ' Choosing the country rebuilds the region list for it and selects the
                            ' first region, so CountryCode must come before RegionCode in the
                            ' reply or the region choice is lost.
                            AddRegionsToRegionComboBox(UserDetails.UserCountryComboBox, UserDetails.UserRegionComboBox)
                            UserDetails.UserRegionComboBox.SelectedIndex = 0
                        End If
                    Case "RegionCode"
                        Dim i As Integer
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' The loop tries the selected values "0", "1" and so on up to the item
                            ' count minus 1, and stops at the first one whose value reads back as
                            ' the reply text; with ten items, a reply of "7" stops at i = 7. Zero
                            ' or non-numeric text selects the first item.
                            If Val(reader.Value) > 0 Then
                                For i = 0 To UserDetails.UserRegionComboBox.Items.Count - 1
                                    UserDetails.UserRegionComboBox.SelectedValue = CStr(i)
                                    If UserDetails.UserRegionComboBox.SelectedValue.ToString = reader.Value Then
                                        Exit For
                                    End If
                                Next
                            Else
                                UserDetails.UserRegionComboBox.SelectedIndex = 0
                            End If
                        End If
                    Case "Email"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.UserEmail.Text = reader.Value
                        End If
                    Case "TelephoneNumber"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.UserTelephone.Text = reader.Value
                        End If
                    Case "IsStolen"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            If Val(reader.Value) = 1 Then
                                isStolen = True
                            Else
                                isStolen = False
                            End If
                        End If
                    Case "Pin"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' A PIN of "0" marks the id as invalid and leaves the PIN box
                            ' unchanged; any other value is shown in the box.
                            If reader.Value = "0" Then
                                inValidID = True
                            Else
                                UserDetails.UserPin.Text = reader.Value
                                inValidID = False
                            End If
                        End If
                    Case "SubscriptionType"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' Codes map to membership names, and any unknown code is shown as
                            ' Gold, the same name as code "9".
                            Select Case reader.Value
                                Case "2"
                                    UserDetails.SubscriptionTypeLabel.Text = "Silver Membership"
                                Case "9"
                                    UserDetails.SubscriptionTypeLabel.Text = "Gold Membership"
                                Case "19"
                                    UserDetails.SubscriptionTypeLabel.Text = "Platinum Membership"
                                Case "39"
                                    UserDetails.SubscriptionTypeLabel.Text = "Platinum Plus Membership"
                                Case "99"
                                    UserDetails.SubscriptionTypeLabel.Text = "Professional Membership"
                                Case Else
                                    UserDetails.SubscriptionTypeLabel.Text = "Gold Membership"
                            End Select
                        End If
                    Case "DateExpire"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            UserDetails.DateExpireLabel.Text = reader.Value
                        End If
                    Case "NeverExpire"
                        reader.Read()
                        If reader.NodeType = XmlNodeType.Text Then
                            ' This overrides both labels only if it comes after DateExpire and
                            ' SubscriptionType in the reply; a later DateExpire or
                            ' SubscriptionType element would overwrite it.
                            If reader.Value = "1" Then
                                UserDetails.DateExpireLabel.Text = "Never expires"
                                UserDetails.SubscriptionTypeLabel.Text = "Lifetime Membership"
                            End If
                        End If
                End Select
            End While
        Else
            mySqlUserDetails = False
        End If

        ' A stolen device or an invalid id makes the result False even when the request itself
        ' succeeded.
        If inValidID = True Or isStolen = True Then
            mySqlUserDetails = False
        End If
        UpdateProgressBar(False, "")

    End Function

    ''' <summary>
    ''' Parses a course reply the caller has already fetched into CourseInfo (the info-message bytes
    ''' at COURSE_* offsets), StrokeIndex and MicroCourse. The shared Micro flag chooses between the
    ''' large and the standard data layout. It returns False only when the decoded block has the
    ''' wrong size; the other fields are still written. Address and City are combined after the
    ''' loop.
    ''' </summary>
    Public Function CourseDetail(ByRef xmlData As String, ByRef CourseInfo() As Byte, ByRef StrokeIndex() As Byte, ByRef StrokeIndexStatus As Boolean, ByRef MicroCourse() As Byte) As Boolean
        Dim reader As XmlTextReader
        Dim UUdeCodeBuffer(4000) As Byte
        ' 7268 bytes hold the flag byte, 7264 data bytes and slack for uuDecode's whole three-byte
        ' groups.
        Dim MicroBuffer(7267) As Byte
        Dim Address As String
        Dim City As String
        Dim i As Integer, j As Integer, k As Integer
        Dim uuDecodeCount As Integer
        Address = ""
        City = ""

        CourseDetail = True

        reader = New XmlTextReader(New IO.StringReader(xmlData))
        reader.Read()  ' Skip the root element
        While reader.Read
            Select Case reader.Name
                Case "Address"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        Address = reader.Value
                    End If
                Case "City"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        City = reader.Value
                    End If
                Case "CourseData"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        If Micro = True Then
                            uuDecodeCount = uuDecode(reader.Value, MicroBuffer, 0)
                            ' The large layout accepts 7264 or 7265 decoded bytes. The copy always
                            ' takes 7264 bytes starting after the flag byte, and MicroBuffer is
                            ' long enough for either count.
                            If (uuDecodeCount <> 7265) And (uuDecodeCount <> 7264) Then
                                MsgBox("Major system error in CourseDetail.uudecoded course data wrong size", MsgBoxStyle.Critical, DeviceName)
                                CourseDetail = False
                            Else
                                Array.Copy(MicroBuffer, 1, MicroCourse, 0, 7264)
                            End If
                            ' The flag byte and CourseInfo(1) are set even when the size check
                            ' failed, so they may come from a partial decode.
                            If MicroBuffer(0) = 2 Then
                                CourseInfo(0) = 128
                            Else
                                CourseInfo(0) = 0
                            End If
                            CourseInfo(1) = 1
                        Else
                            uuDecodeCount = uuDecode(reader.Value, UUdeCodeBuffer, 0)
                            ' 2689 is the flag byte plus 2688 data bytes, the same count
                            ' CourseSubmit encodes. The copy places uuDecodeCount - 1 bytes at
                            ' COURSE_DATA.
                            If uuDecodeCount <> 2689 Then
                                MsgBox("Major system error in CourseDetail.uudecoded course data wrong size", MsgBoxStyle.Critical, DeviceName)
                                CourseDetail = False
                            Else
                                Array.Copy(UUdeCodeBuffer, 1, CourseInfo, COURSE_DATA, uuDecodeCount - 1)
                            End If

                            ' A flag of 1 becomes 128, reversing CourseSubmit, which writes 1 when
                            ' info_version(0) is 128.
                            If UUdeCodeBuffer(0) = 1 Then
                                CourseInfo(0) = 128
                            Else
                                CourseInfo(0) = 0
                            End If
                            CourseInfo(1) = 1
                        End If
                    End If
                Case "CoursePro"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' Mid cuts the text to the field size. A shorter value writes only its own
                        ' length, so the rest of the field keeps its earlier bytes, and non-ASCII
                        ' characters become "?".
                        ASCII.GetBytes(Mid(reader.Value, 1, szCOURSE_PRO_NAME)).CopyTo(CourseInfo, COURSE_PRO_NAME)
                    End If
                Case "DateCourseModified"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        'This field is passed to the device in the info message. Therefore we need to pass year, month and day values
                        CourseInfo(10) = CByte((CLng(Val(Mid(reader.Value, 1, 4))) - 2000) << 2)
                        CourseInfo(10) = CourseInfo(10) Or ((CByte(Val(Mid(reader.Value, 6, 2))) >> 2) And &H3)
                        ' Shifting a Byte drops the bits moved past bit 7, so month << 6 keeps
                        ' only the month's low two bits in bits 7 and 6.
                        CourseInfo(11) = (CByte(Val(Mid(reader.Value, 6, 2))) << 6) And &HFC
                        CourseInfo(11) = CourseInfo(11) Or ((CByte(Val(Mid(reader.Value, 9, 2))) >> 0) And &H3F)
                    End If
                Case "MappedVersion"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' The mapped version is stored as a single byte at offset 9.
                        CourseInfo(9) = CByte(Val(reader.Value))
                    End If
                Case "Name"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ASCII.GetBytes(Mid(reader.Value, 1, szCOURSE_NAME)).CopyTo(CourseInfo, COURSE_NAME)
                    End If
                Case "ParHoleFemale"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' Convert string into 4 bit nibbles and assign to info message
                        j = 0
                        ' Eighteen single-digit pars pack into nine bytes, two holes per byte with
                        ' the first hole in the high nibble, so "45" becomes &H45. This is the
                        ' reverse of ParArrayToString. With single digits, the shift never exceeds
                        ' &H90, so the female and male variants give the same result.
                        For i = 0 To 17 Step 2
                            CourseInfo(COURSE_FEMALE_PAR + j) = CByte(Val(Mid(reader.Value, i + 1, 1)))
                            CourseInfo(COURSE_FEMALE_PAR + j) = CourseInfo(COURSE_FEMALE_PAR + j) << 4
                            CourseInfo(COURSE_FEMALE_PAR + j) = CourseInfo(COURSE_FEMALE_PAR + j) Or (CByte(Val(Mid(reader.Value, i + 2, 1))) And &HF)
                            j = j + 1
                        Next i
                    End If
                Case "ParHoleMale"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' Convert string into 4 bit nibbles and assign to info message
                        j = 0
                        For i = 0 To 17 Step 2
                            CourseInfo(COURSE_MALE_PAR + j) = CByte(Val(Mid(reader.Value, i + 1, 1)))
                            CourseInfo(COURSE_MALE_PAR + j) = (CourseInfo(COURSE_MALE_PAR + j) << 4) And &HF0
                            CourseInfo(COURSE_MALE_PAR + j) = CourseInfo(COURSE_MALE_PAR + j) Or (CByte(Val(Mid(reader.Value, i + 2, 1))) And &HF)
                            j = j + 1
                        Next i
                    End If
                Case "Phone"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ASCII.GetBytes(Mid(reader.Value, 1, szCOURSE_TELEPHONE)).CopyTo(CourseInfo, COURSE_TELEPHONE)
                    End If
                ' Reads 18 two-character values as decimal, so "0103" gives 1 and 3 at
                ' MALE_STROKE_POSITION onwards.
                Case "male_stroke_index"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        j = 0
                        k = 1
                        Do While (j < 18)
                            StrokeIndex(MALE_STROKE_POSITION + j) = CByte(Val(Mid(reader.Value, k, 2)))
                            j = j + 1
                            k = k + 2
                        Loop
                        StrokeIndexStatus = True
                    End If
                Case "female_stroke_index"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        j = 0
                        k = 1
                        Do While (j < 18)
                            StrokeIndex(FEMALE_STROKE_POSITION + j) = CByte(Val(Mid(reader.Value, k, 2)))
                            j = j + 1
                            k = k + 2
                        Loop
                        StrokeIndexStatus = True
                    End If

                ' Unlike the male and female forms, each pair here is read as hex from offset 0,
                ' matching StrokeIndexToString's lowercase output; for example, Val("&H0a") is 10.
                Case "stroke_index"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        j = 0
                        k = 1
                        Do While j < szSTROKE_INDEX
                            StrokeIndex(j) = CByte(Val("&H" & Mid(reader.Value, k, 2)))
                            j = j + 1
                            k = k + 2
                        Loop

                        StrokeIndexStatus = True
                    End If
                ' This alternative element name uses the same nibble packing as ParHoleMale.
                Case "male_par"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' Convert string into 4 bit nibbles and assign to info message
                        j = 0
                        For i = 0 To 17 Step 2
                            CourseInfo(COURSE_MALE_PAR + j) = CByte(Val(Mid(reader.Value, i + 1, 1)))
                            CourseInfo(COURSE_MALE_PAR + j) = (CourseInfo(COURSE_MALE_PAR + j) << 4) And &HF0
                            CourseInfo(COURSE_MALE_PAR + j) = CourseInfo(COURSE_MALE_PAR + j) Or (CByte(Val(Mid(reader.Value, i + 2, 1))) And &HF)
                            j = j + 1
                        Next i
                    End If
                ' This alternative element name uses the same nibble packing as ParHoleFemale.
                Case "female_par"
                    reader.Read()
                    If reader.NodeType = XmlNodeType.Text Then
                        ' Convert string into 4 bit nibbles and assign to info message
                        j = 0
                        For i = 0 To 17 Step 2
                            CourseInfo(COURSE_FEMALE_PAR + j) = CByte(Val(Mid(reader.Value, i + 1, 1)))
                            CourseInfo(COURSE_FEMALE_PAR + j) = CourseInfo(COURSE_FEMALE_PAR + j) << 4
                            CourseInfo(COURSE_FEMALE_PAR + j) = CourseInfo(COURSE_FEMALE_PAR + j) Or (CByte(Val(Mid(reader.Value, i + 2, 1))) And &HF)
                            j = j + 1
                        Next i
                    End If
            End Select
        End While

        ' This runs even when neither element was found, in which case the field starts with a
        ' lone ",".
        ASCII.GetBytes(Mid(Address & "," & City, 1, szCOURSE_ADDRESS)).CopyTo(CourseInfo, COURSE_ADDRESS)

    End Function

    ''' <summary>
    ''' Decodes back-to-back uuencoded lines, each starting with a character worth the byte count
    ''' plus &amp;H20 and followed by groups of four characters that each yield three bytes. It
    ''' returns the sum of the line counts rather than the number of bytes written. It returns -1
    ''' when the text runs out before a short line is seen, or when the next group would not fit in
    ''' bOutput.
    ''' </summary>
    Public Function uuDecode(ByRef sBuffer As String, ByRef bOutput() As Byte, ByVal oBufPtr As Integer) As Integer
        Dim bDataByte1 As Integer
        Dim bDataByte2 As Integer
        Dim bDataByte3 As Integer
        Dim bDataByte4 As Integer
        Dim currentpos As Integer
        Dim CurrentIndex As Integer
        Dim CurrentCount As Integer
        Dim octetcount As Integer
        Dim EOL As Boolean
        Dim outputbufferptr As Integer
        outputbufferptr = oBufPtr

        currentpos = 0
        CurrentCount = 0
        EOL = False
        While EOL = False   ' Keep looping until all the lines in the chunk have been processed

            currentpos = currentpos + 1
            ' Running past the end of the text before reaching a line shorter than 45 bytes means
            ' the input was cut off.
            If currentpos > Len(sBuffer) Then Return -1
            ' For example, "M" (&H4D) gives 45, a full line, and "B" gives 34.
            octetcount = AscW(Mid(sBuffer, currentpos, 1)) - &H20              ' Do the calculation to strip off the space and establish the octet count
            ' Only a line shorter than 45 bytes ends decoding; full lines always continue with the
            ' next count character.
            If octetcount < &H2D Then EOL = True                                   ' If the octet count is less than a full line then this is the last line to process
            CurrentCount = CurrentCount + octetcount
            ' Groups are whole, so a 34-byte line runs 12 groups and writes 36 bytes. The two
            ' extra bytes are why callers give their output buffers slack beyond the counted data.
            For CurrentIndex = 0 To octetcount - 1 Step 3
                ' This check requires four input characters and room for three output bytes before
                ' the group is decoded.
                If currentpos + 4 > Len(sBuffer) OrElse outputbufferptr < 0 OrElse outputbufferptr + 2 > UBound(bOutput) Then Return -1
                bDataByte1 = AscW(Mid(sBuffer, currentpos + 1, 1))
                bDataByte2 = AscW(Mid(sBuffer, currentpos + 2, 1))
                bDataByte3 = AscW(Mid(sBuffer, currentpos + 3, 1))
                bDataByte4 = AscW(Mid(sBuffer, currentpos + 4, 1))

                ' Each character minus &H20 is a 6-bit value, and the masks also turn the "`" that
                ' CodeOf writes for zero (&H40 after the subtraction) back into 0.
                bOutput(outputbufferptr) = CByte((((bDataByte1 - &H20) And &H3F) << 2) Or (((bDataByte2 - &H20) >> 4) And &H3))
                bOutput(outputbufferptr + 1) = CByte((((bDataByte2 - &H20) << 4) And &HF0) Or (((bDataByte3 - &H20) >> 2) And &HF))
                bOutput(outputbufferptr + 2) = CByte((((bDataByte3 - &H20) << 6) And &HC0) Or (((bDataByte4 - &H20) >> 0) And &H3F))

                currentpos = currentpos + 4
                outputbufferptr = outputbufferptr + 3
            Next
        End While
        Return CurrentCount
    End Function

    ''' <summary>
    ''' Encodes iLength bytes from the start of iBuffer as back-to-back lines with no line breaks,
    ''' writing from oBufPtr onwards, and returns the index just past the last character. When
    ''' iLength is not a multiple of 3, the last group reads up to two bytes beyond the data, so
    ''' iBuffer needs that slack.
    ''' </summary>
    Public Function uuEncode(ByRef iBuffer() As Byte, ByVal iLength As Integer, ByRef bOutput() As Byte, ByVal oBufPtr As Integer) As Integer
        Dim CurrentChar As Integer
        Dim CurrentIndex As Integer

        CurrentChar = 0
        While iLength > 0
            ' Each line carries at most 45 (&H2D) bytes, and the final line carries the remainder.
            CurrentIndex = CByte(IIf(iLength >= &H2D, &H2D, iLength))
            ' The count character is the byte count plus &H20, so 45 becomes "M" and 34 becomes
            ' "B".
            bOutput(oBufPtr) = CodeOf(CByte(CurrentIndex + &H20))
            oBufPtr = oBufPtr + 1
            For I As Integer = 0 To CurrentIndex - 1 Step 3

                ' Each output character carries six bits plus &H20. A zero value would be a space,
                ' which CodeOf turns into "`".
                bOutput(oBufPtr) = CodeOf((iBuffer(CurrentChar) >> 2) + &H20)
                bOutput(oBufPtr + 1) = CodeOf(CByte(((iBuffer(CurrentChar) And &H3) << 4) Or ((iBuffer(CurrentChar + 1) >> 4) And &HF)) + &H20)
                bOutput(oBufPtr + 2) = CodeOf(CByte(((iBuffer(CurrentChar + 1) And &HF) << 2) Or ((iBuffer(CurrentChar + 2) >> 6) And &H3)) + &H20)
                bOutput(oBufPtr + 3) = CodeOf(CByte(((iBuffer(CurrentChar + 2) And &H3F) << 0) + &H20))

                CurrentChar = CurrentChar + 3
                oBufPtr = oBufPtr + 4
            Next
            iLength = iLength - CurrentIndex
        End While

        Return oBufPtr

    End Function

    ''' <summary>
    ''' Maps 32, the space, to &amp;H60 ("`") and leaves every other value unchanged, so encoded
    ''' text never contains spaces; uuDecode's masking reads "`" as 0.
    ''' </summary>
    Public Function CodeOf(ByVal nInput As Byte) As Byte
        CodeOf = CByte(IIf(nInput = 32, &H60, nInput))
    End Function

    ''' <summary>
    ''' Percent-encodes only the six characters that would break a form body or URL: "&amp;", "=",
    ''' "+", "?", "%" and "#". For example, "A&amp;B=1" becomes "A%26B%3D1". Spaces and non-ASCII
    ''' characters pass through unchanged.
    ''' </summary>
    Public Function AddEscapeCodes(ByVal sBuffer As String) As String
        Dim Escapedstring As String
        Dim CurrentChar As String
        Dim CurrentPos As Integer

        Escapedstring = ""

        ' Len takes Nothing as "", as the concatenations it is used in do.
        For CurrentPos = 1 To Len(sBuffer)
            CurrentChar = Mid(sBuffer, CurrentPos, 1)
            Select Case CurrentChar
                Case "&"
                    Escapedstring = Escapedstring & "%26"
                Case "="
                    Escapedstring = Escapedstring & "%3D"
                Case "+"
                    Escapedstring = Escapedstring & "%2B"
                Case "?"
                    Escapedstring = Escapedstring & "%3F"
                Case "%"
                    ' Encoding "%" itself keeps text that already looks escaped from being decoded
                    ' twice, so "%26" is sent as "%2526".
                    Escapedstring = Escapedstring & "%25"
                Case "#"
                    Escapedstring = Escapedstring & "%23"
                Case Else
                    Escapedstring = Escapedstring + CurrentChar
            End Select
        Next

        Return Escapedstring
    End Function

    ''' <summary>
    ''' Turns nine packed par bytes into 18 digits, high nibble first, so &amp;H45 gives "45".
    ''' CourseDetail's par branches unpack this format. The array must have at least nine elements.
    ''' </summary>
    Public Function ParArrayToString(ByVal par() As Byte) As String
        Dim parString As String = ""
        Dim i As Integer
        For i = 0 To 8
            parString = parString & CStr(par(i) >> 4) & CStr(par(i) And &HF)
        Next i

        Return parString
    End Function

    ''' <summary>
    ''' Writes 80 bytes as 160 lowercase hex characters, two per byte, so 10 becomes "0a".
    ''' CourseDetail's stroke_index branch reads them back as hex pairs.
    ''' </summary>
    Public Function StrokeIndexToString(ByVal si() As Byte) As String
        Dim strokeIndexString As String = ""
        Dim i As Integer

        For i = 0 To 79
            strokeIndexString = strokeIndexString & si(i).ToString("x2")
        Next

        Return strokeIndexString
    End Function
End Module
