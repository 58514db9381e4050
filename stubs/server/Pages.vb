' Stand-in of the vendor's web server: the browser pages the program opens (register.php, renew.php,
' upgrade.php, license.php, the download records' changes.php) and the test-only endpoint
' POST /test/mark_paid (order_number, optional email and months, default 12), which nothing in the
' program calls: billing stays unpaid until a test marks an order paid.
Module Pages

    Public Function Page(ByVal name As String, ByVal method As String, ByVal f As Dictionary(Of String, String)) As String
        Select Case name
            Case "register.php"
                Return If(method = "POST", CompleteRegistration(f), RegisterForm(f))
            Case "changes.php"
                Dim d = Downloads.Find(Function(x) x("name") = Fld(f, "name"))
                If d Is Nothing Then Return Html("Changes", "<p>No download named " & Esc(Fld(f, "name")) & ".</p>")
                Return Html("Changes in " & d("name") & " " & Fld(d, "version"), "<p>" & Esc(Fld(d, "note")) & "</p>")
            Case "renew.php"
                Return Unpaid("Renew membership", f)
            Case "upgrade.php"
                Return Unpaid("Upgrade membership", f)
            Case Else
                Return Unpaid("Upgrade licence", f)
        End Select
    End Function

    Private Function Unpaid(ByVal title As String, ByVal f As Dictionary(Of String, String)) As String
        Return Html(title, "<p>Order unpaid: no payment has been received for unit " & Esc(Fld(f, "ssid")) & " (model " & Esc(Fld(f, "modelid")) & _
            "), so nothing has been renewed, upgraded or licensed.</p>")
    End Function

    ' The pending web registration (DBCode 9) whose PIN is the page's session id.
    Private Function Pending(ByVal f As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim r As Dictionary(Of String, String) = Nothing
        If Registrations.TryGetValue(Fld(f, "ssid"), r) AndAlso Fld(r, "DBCode") = "9" AndAlso Fld(f, "sessionid") <> "" AndAlso r("Pin") = Fld(f, "sessionid") Then Return r
        Return Nothing
    End Function

    Private Function RegisterForm(ByVal f As Dictionary(Of String, String)) As String
        If Pending(f) Is Nothing Then Return Html("Registration", "<p>No registration is waiting for unit " & Esc(Fld(f, "ssid")) & " with this session.</p>")
        Dim b As New Text.StringBuilder("<form method=""post"" action=""register.php"">" & vbLf)
        b.Append("<input type=""hidden"" name=""ssid"" value=""" & Esc(Fld(f, "ssid")) & """>" & vbLf)
        b.Append("<input type=""hidden"" name=""sessionid"" value=""" & Esc(Fld(f, "sessionid")) & """>" & vbLf)
        For Each k In {"FirstName", "LastName", "Street1", "Street2", "City", "ZipCode", "Telephone", "Email", "Pin"}
            b.Append("<p><label>" & k & " <input name=""" & k & """></label></p>" & vbLf)
        Next
        b.Append("<p><label>Sex <select name=""Sex""><option>M</option><option>F</option></select></label></p>" & vbLf)
        b.Append("<p><label>CountryCode <select name=""CountryCode"">")
        For Each c In Countries
            b.Append("<option value=""" & c(0) & """" & If(c(0) = "9", " selected", "") & ">" & Esc(c(1)) & "</option>")
        Next
        b.Append("</select></label></p>" & vbLf & "<p><label>RegionCode <input name=""RegionCode"" value=""0""></label></p>" & vbLf)
        Return Html("Register unit " & Esc(Fld(f, "ssid")), b.ToString & "<p><input type=""submit"" value=""Register""></p>" & vbLf & "</form>")
    End Function

    Private Function CompleteRegistration(ByVal f As Dictionary(Of String, String)) As String
        Dim r = Pending(f)
        If r Is Nothing Then Return Html("Registration", "<p>No registration is waiting for unit " & Esc(Fld(f, "ssid")) & " with this session.</p>")
        Dim missing = String.Join(", ", {"FirstName", "LastName", "Street1", "City", "ZipCode", "Email", "Pin"}.Where(Function(k) Fld(f, k).Trim = ""))
        If missing <> "" Then Return Html("Registration", "<p>Please fill in: " & missing & ".</p>")
        For Each k In {"FirstName", "LastName", "Sex", "ZipCode", "CountryCode", "RegionCode", "Email", "Pin"}
            r(k) = Fld(f, k).Trim
        Next
        r("Address") = Fld(f, "Street1").Trim & " | " & If(Fld(f, "Street2").Trim = "", ".", Fld(f, "Street2").Trim) & " | " & Fld(f, "City").Trim
        r("TelephoneNumber") = Fld(f, "Telephone").Trim
        StartMembership(r)
        Return Html("Registration complete", "<p>Unit " & Esc(r("SSID")) & " is registered to " & Esc(r("FirstName") & " " & r("LastName")) & _
            ", membership type " & Esc(Fld(r, "SubscriptionType")) & " from " & r("DateRegistered") & " until " & r("DateExpire") & ".</p>")
    End Function

    Public Function MarkPaid(ByVal f As Dictionary(Of String, String)) As String
        If Fld(f, "order_number") = "" Then Return ErrorXml("order_number is missing", "304")
        Orders(Fld(f, "order_number")) = New Dictionary(Of String, String) From {{"email", Fld(f, "email")}, {"months", If(Fld(f, "months") = "", "12", Fld(f, "months"))}}
        Return XmlReply("order", El("order_number", Fld(f, "order_number")) & El("paid", "1"))
    End Function

    Private Function Html(ByVal title As String, ByVal body As String) As String
        Return "<!DOCTYPE html>" & vbLf & "<html><head><title>" & title & "</title></head><body>" & vbLf & "<h1>" & title & "</h1>" & vbLf & body & vbLf & "</body></html>" & vbLf
    End Function

End Module
