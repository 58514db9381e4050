' Registering a unit, editing its owner details and renewing its subscription, through Desktop and
' the forms it opens, read back from the server and unit stand-ins.
Public Class RegistrationTests

    ''' <summary>
    ''' Each test body runs on a thread of its own under Ui.Run, so the default instances this
    ''' collection hands out are new for each test and do not keep text or state from an earlier
    ''' test.
    ''' </summary>
    Private Shared Function Forms() As Global.valvinor.My.MyProject.MyForms
        Return Global.valvinor.My.MyProject.Forms
    End Function

    ' Clicks a button once the timer's turn is over, so a dialog the click opens gets answered.
    Private Shared Sub Click(ByVal b As Button, Optional ByVal after As Action = Nothing)
        ' BeginInvoke queues the click on the form's message loop instead of running it inside the
        ' timer tick that called OnForm. PerformClick does not return while a modal dialog it
        ' opened is still up, so the after action runs only once that dialog has been answered and
        ' closed.
        b.FindForm.BeginInvoke(Sub()
                                   b.PerformClick()
                                   If after IsNot Nothing Then after()
                               End Sub)
    End Sub

    ''' <summary>
    ''' One fixed owner, whose values the tests read back later. Street 2 is never set, which is why
    ''' the stored address reads "5 Fairway Court | . | Geelong". The email is a parameter so a test
    ''' can leave it empty and trip the required-field check.
    ''' </summary>
    Private Shared Sub Fill(ByVal u As UserDetails, ByVal email As String)
        u.UserFirstName.Text = "Jane" : u.UserLastName.Text = "Doe" : u.UserEmail.Text = email
        u.UserStreet1.Text = "5 Fairway Court" : u.UserCity.Text = "Geelong" : u.UserPostCode.Text = "3220"
        u.UserTelephone.Text = "0352223333" : u.UserGenderFemaleOption.Checked = True : u.UserPin.Text = "4321"
    End Sub

    ' Desktop: the click on the given button once Load has enabled it, then Desktop closes;
    ' returns whether it unlocked.
    Private Shared Function RunDesktop(ByVal button As Func(Of Desktop, Button)) As Boolean
        ' Both flags are captured by the lambda. clicked keeps the button from being clicked
        ' twice, because the timer calls OnForm every 100 ms for as long as Desktop stays open.
        Dim unlocked, clicked As Boolean
        ' The handler the caller set earlier, such as RegisterFromDesktop's, still receives every
        ' form other than Desktop.
        Dim onOther As Action(Of Form) = Ui.OnForm
        Ui.OnForm = Sub(f)
                        Dim d As Desktop = TryCast(f, Desktop)
                        If d Is Nothing Then
                            onOther(f)
                        ElseIf Not clicked AndAlso button(d).Enabled Then
                            clicked = True
                            Click(button(d), Sub()
                                                 ' And does not short-circuit and all three buttons
                                                 ' must be on. A Micro leaves Manage Games off, so it
                                                 ' never counts as unlocked.
                                                 unlocked = d.btnDownloadCourse.Enabled And d.btnEditUserDetails.Enabled And d.btnManageGames.Enabled
                                                 ' Closing Desktop ends the ShowDialog below, which
                                                 ' lets RunDesktop return.
                                                 d.Close()
                                             End Sub)
                        End If
                    End Sub
        ' ShowDialog runs a modal message loop, and the Ui timer keeps ticking inside it; that is
        ' what drives every form in the test.
        Forms.Desktop.ShowDialog()
        Return unlocked
    End Function

    ' Desktop's Registration, with UserDetails filled in (then changed as given) and sent; returns
    ' whether Desktop unlocked.
    Private Shared Function RegisterFromDesktop(Optional ByVal change As Action(Of UserDetails) = Nothing) As Boolean
        ' RunDesktop saves this handler as onOther and passes on to it each form that is not
        ' Desktop.
        Ui.OnForm = Sub(f)
                        Dim u As UserDetails = TryCast(f, UserDetails)
                        ' An empty first name marks a UserDetails form that has just opened. Once
                        ' Fill has run, the name is "Jane", so later ticks while the form is still
                        ' open do not fill it or click it again.
                        If u IsNot Nothing AndAlso u.UserFirstName.Text = "" Then
                            Fill(u, "jane@mail.example")
                            If change IsNot Nothing Then change(u)
                            Click(u.ActionButton)
                        End If
                    End Sub
        Return RunDesktop(Function(d) d.btnRegistration)
    End Function

    <Fact>
    Public Sub RegistrationFromDesktopStoresTheOwnerOnTheServerAndInTheUnit()
        StartUnit("plain")
        StartServer()
        Ui.Run(Sub()
                   ' Connect returns IsRegistered, so False shows the server starts with no
                   ' registration for this unit.
                   Assert.False(Connect())
                   Assert.True(RegisterFromDesktop())
                   ' The course list counts the slots of the membership just registered (2).
                   Assert.True(GetCourseList())
                   Assert.Equal("KINGSTON_HEATH", BinaryToString(ssCourseList(1).course_name, 0, 30))
                   Assert.True(IsRegistered())
                   Assert.Equal("Jane", mRegistrationDetails.user_first_name)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("Jane Doe", ssUserDetails.owners_name)
                   ' The unit keeps street 1, street 2 and city joined with " | "; the empty
                   ' street 2 shows as ".".
                   Assert.Equal("5 Fairway Court | . | Geelong", ssUserDetails.owners_address)
                   Assert.Equal("0352223333", ssUserDetails.owners_telephone)
               End Sub)
    End Sub

    ' Typed text reaches the server as typed, "&" included; the unit gets the owner fields cut to
    ' its 30, 40 and 16 characters, so a long address leaves the telephone after it whole.
    <Fact>
    Public Sub RegistrationSendsTheFieldsAsTypedAndCutsThemToTheUnitsSizes()
        StartUnit("plain")
        StartServer()
        Ui.Run(Sub()
                   Assert.False(Connect())
                   ' The "&" is what this test is about: it must reach the server unchanged and
                   ' not be taken as a separator.
                   Assert.True(RegisterFromDesktop(Sub(u) u.UserStreet1.Text = "Cnr Bay & Beach Roads, Lower Fairway Estate"))
                   Assert.True(IsRegistered())
                   Assert.Equal("Cnr Bay & Beach Roads, Lower Fairway Estate | . | Geelong", mRegistrationDetails.user_address)
                   Assert.True(GetSelnevexDetails())
                   ' The server keeps all 43 characters of the street. The unit's address is its
                   ' first 40 characters, "… Lower Fairway Est", so " | . | Geelong" and the rest
                   ' of the street are lost.
                   Assert.Equal("Cnr Bay & Beach Roads, Lower Fairway Est", ssUserDetails.owners_address)
                   Assert.Equal("0352223333", ssUserDetails.owners_telephone)
               End Sub)
    End Sub

    ' The Micro has no owner record: its registration is stored on the server only.
    <Fact>
    Public Sub RegistrationOfAMicroStoresItOnTheServer()
        StartUnit("micro")
        StartServer()
        Ui.Run(Sub()
                   Assert.False(Connect())
                   ' Manage Games stays off for a Micro, so Desktop does not count as unlocked.
                   RegisterFromDesktop()
                   Assert.True(IsRegistered())
                   Assert.Equal("Jane", mRegistrationDetails.user_first_name)
               End Sub)
    End Sub

    ' CheckUserFields: an empty required field is named and nothing is sent; a submit the server
    ' refuses (no PIN) leaves Desktop locked.
    <Fact>
    Public Sub RegistrationWithAnEmptyFieldOrARefusedSubmitRegistersNothing()
        StartUnit("plain")
        StartServer()
        Ui.Run(Sub()
                   Assert.False(Connect())
                   ' sentAfterMessage starts True, so the assertion below fails if the second
                   ' branch never runs. logged is the Log length at this point, and Log is not
                   ' cleared between tests, so only lines added from here on are searched.
                   Dim sentAfterMessage As Boolean = True, logged As Integer = Log.Count
                   Ui.OnForm = Sub(f)
                                   Dim u As UserDetails = TryCast(f, UserDetails)
                                   ' First pass: everything is filled except the email. The
                                   ' required-field box that follows is answered by Ui.Answer and
                                   ' recorded in Ui.Shown.
                                   If u IsNot Nothing AndAlso u.UserFirstName.Text = "" Then
                                       Fill(u, "")
                                       Click(u.ActionButton)
                                   ElseIf u IsNot Nothing AndAlso u.UserEmail.Text = "" AndAlso Ui.Shown.Count > 0 Then
                                       SyncLock Log : sentAfterMessage = Log.Skip(logged).Any(Function(l) l.Contains("selnevex_submit")) : End SyncLock
                                       ' With the email now filled, the form's own check passes.
                                       ' The PIN is emptied so the submit goes out and is refused,
                                       ' giving the error message and the connection box asserted
                                       ' below.
                                       u.UserEmail.Text = "jane@mail.example" : u.UserPin.Text = ""
                                       Click(u.ActionButton)
                                   ElseIf TypeOf f Is DisplayErrorMessages Then
                                       Click(DirectCast(f, DisplayErrorMessages).ErrorMessageOKButton)
                                   End If
                               End Sub
                   ' Every path through this test leaves Desktop locked.
                   Assert.False(RunDesktop(Function(d) d.btnRegistration))
                   ' The first box shown must be the required-field message, which proves the
                   ' empty email was caught before anything was sent.
                   Assert.Equal("User Details: You must complete or select all fields." & vbCrLf & "Correct field names marked in red.", Ui.Shown(0))
                   Assert.False(sentAfterMessage)
                   Assert.Equal("Please enter a PIN number", Messages.ErrorMessage)
                   Assert.Contains("daldevan: System error. Check your Internet connection.", Ui.Shown)
                   ' Or evaluates both sides, so IsRegistered is called and the cached flag is
                   ' checked as well.
                   Assert.False(IsRegistered() Or mRegistrationDetails.registered)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditUserDetailsLoadsTheOwnerForThePinAndSavesAChange()
        StartUnit("plain")
        StartServer("tests/data/owner.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   Dim loaded As String = ""
                   Ui.OnForm = Sub(f)
                                   ' An empty PIN box marks the first tick that sees UserPin. The
                                   ' test enters 4321, the same PIN Fill uses.
                                   If TypeOf f Is UserPin AndAlso DirectCast(f, UserPin).tbxPinNumber.Text = "" Then
                                       DirectCast(f, UserPin).tbxPinNumber.Text = "4321"
                                       Click(DirectCast(f, UserPin).btnOk)
                                   ElseIf TypeOf f Is UserDetails AndAlso loaded = "" Then
                                       Dim u As UserDetails = DirectCast(f, UserDetails)
                                       ' Captures what the form loaded for this PIN, before the
                                       ' test edits anything. Street 2 comes from the owner data
                                       ' file, not from Fill.
                                       loaded = u.UserFirstName.Text & " " & u.UserStreet2.Text & " " & u.UserCity.Text
                                       u.UserTelephone.Text = "0355556666"
                                       Click(u.ActionButton)
                                   End If
                               End Sub
                   ' The result is not checked; the edit saves through the form whether or not
                   ' Desktop unlocks.
                   RunDesktop(Function(d) d.btnEditUserDetails)
                   Assert.Equal("Jane Unit 2 Geelong", loaded)
                   Assert.True(IsRegistered())
                   ' The new telephone must reach both the server and, below, the unit. The other
                   ' owner fields must come through unchanged.
                   Assert.Equal("0355556666", mRegistrationDetails.user_telephone_number)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("Jane Doe", ssUserDetails.owners_name)
                   Assert.Equal("5 Fairway Court | Unit 2 | Geelong", ssUserDetails.owners_address)
                   Assert.Equal("0355556666", ssUserDetails.owners_telephone)
                   Assert.Equal("2025-2-3", SsDateToDateFormat(ssUserDetails.reg_date))
               End Sub)
    End Sub

    <Fact>
    Public Sub EditUserDetailsWithAWrongPinSaysSoAndCloses()
        StartUnit("plain")
        StartServer("tests/data/owner.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   ' UserDetails is opened on its own, without Desktop or UserPin, with these two
                   ' globals set first. 9999 is not the owner's PIN 4321.
                   CommandAction = "edituser"
                   cmdID = "9999"
                   Assert.NotEqual(DialogResult.OK, Forms.UserDetails.ShowDialog())
                   ' Exactly one box is shown, and the seven trailing spaces are part of its text.
                   Assert.Equal({"daldevan: The pin number you entered is invalid." & Space(7)}, Ui.Shown)
               End Sub)
    End Sub

    ' Billing answers unpaid until the test marks the order paid; then Validate renews, and Desktop
    ' unlocks all but Manage Games, which a Micro never has.
    <Theory>
    <InlineData("plain", "tests/data/expired.xml", True)>
    <InlineData("micro", "tests/data/expired-micro.xml", False)>
    Public Sub RenewSubscriptionGoesThroughOnlyForAPaidOrder(ByVal unit As String, ByVal registration As String, ByVal manageGames As Boolean)
        StartUnit(unit)
        ' The address is kept for the request below that marks the order paid.
        Dim url As String = StartServer(registration)
        Ui.Run(Sub()
                   Assert.False(Connect())
                   Assert.True(mRegistrationDetails.expired)
                   Ui.OnForm = Sub(f)
                                   Dim r As RenewDaldevanSubscription = TryCast(f, RenewDaldevanSubscription)
                                   ' An empty order number marks a freshly filled form, so the
                                   ' test fills it and clicks Validate only once per run.
                                   If r IsNot Nothing AndAlso r.tbxOrderNumber.Text = "" Then
                                       r.tbxOrderNumber.Text = "77001" : r.tbxEmailAddress.Text = "alan@mail.example"
                                       Click(r.btnValidateSubscription)
                                   ElseIf TypeOf f Is DisplayErrorMessages Then
                                       Click(DirectCast(f, DisplayErrorMessages).ErrorMessageOKButton)
                                   End If
                               End Sub
                   ' The first run must fail while billing still reports the order unpaid.
                   Assert.False(RunDesktop(Function(d) d.btnRegistration))
                   Assert.Equal("Order 77001 has not been paid", Messages.ErrorMessage)
                   Assert.Contains("Renew Subscription: There was a problem updaing your subscription. Please try again.", Ui.Shown)
                   Assert.False(IsRegistered())

                   Using web As New Net.WebClient
                       web.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                       ' A form-encoded POST to the server's test route; it changes what billing
                       ' answers for this order and email.
                       web.UploadString(url & "test/mark_paid", "order_number=77001&email=alan@mail.example")
                   End Using
                   ' The default form instance still holds 77001 from the first run, and the
                   ' handler fills only an empty box. Clearing it makes the second Desktop run
                   ' fill and validate again.
                   Forms.RenewDaldevanSubscription.tbxOrderNumber.Text = ""
                   ' plain expects True. micro expects False, because Desktop stays locked without
                   ' Manage Games even after the renewal succeeds.
                   Assert.Equal(manageGames, RunDesktop(Function(d) d.btnRegistration))
                   Assert.Contains(Ui.Shown, Function(s) s.StartsWith("Renew Subscription: Subscription renewed until "))
                   Assert.True(IsRegistered())
               End Sub)
    End Sub

    ' registerunit: the server's owner details written into the unit.
    <Fact>
    Public Sub RegisterUnitWritesTheServersOwnerDetailsIntoTheUnit()
        StartUnit("plain")
        StartServer("tests/data/owner.xml")
        Ui.Run(Sub()
                   Assert.True(Connect())
                   ' No Desktop or forms are involved here; the owner comes from owner.xml on the
                   ' server, and GetSelnevexDetails reads it back from the unit.
                   Assert.True(RegisterUnit())
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("Jane Doe", ssUserDetails.owners_name)
                   Assert.Equal("5 Fairway Court | Unit 2 | Geelong", ssUserDetails.owners_address)
                   Assert.Equal("0352223333", ssUserDetails.owners_telephone)
                   Assert.Equal("2025-2-3", SsDateToDateFormat(ssUserDetails.reg_date))
               End Sub)
    End Sub

End Class
