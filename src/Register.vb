Imports System
Imports System.IO.Ports
Imports System.Text

Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

''' <summary>
''' Each routine builds a vendor page URL by appending a page name straight onto a base, so that
''' base must already end with a path separator.
''' </summary>
Module Register
    Public Function RegisterDaldevan() As Boolean

        'open the database and write in data and then generate a session ID to update the selnevex server
        Dim SSServerUrl As String
        'add url to customer information urls
        If Declarations.cmdID = "" Then
            ' A non-empty Declarations.cmdID replaces the registry base.
            SSServerUrl = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "RegisterURL", Nothing)
        Else
            SSServerUrl = Declarations.cmdID
        End If

        Dim rndStr As String
        Dim i As Integer
        rndStr = ""

        'add session ID to registration 
        Dim digitByte(0) As Byte
        ' Bytes 250 to 255 are redrawn so each digit 0 to 9 stays equally likely, since 250 is 25
        ' times 10. Keeping them would make digits 0 to 5 come up slightly more often.
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            For i = 1 To 6
                Do
                    rng.GetBytes(digitByte)
                Loop While digitByte(0) >= 250
                ' The result is six digits kept as text, so leading zeros survive, e.g. "049317".
                rndStr = rndStr & (digitByte(0) Mod 10)
            Next
        End Using

        Dim xmlData As String
        xmlData = ""
        ' The session ID is stored before the browser opens, so the page can match the sessionid
        ' parameter. If storing fails, no page opens.
        If MySql.AddSelnevexToDatabase(xmlData, rndStr) Then


            SSServerUrl = SSServerUrl & "register.php?ssid=" & SelnevexDeclarations.ssUserDetails.decimal_serial_number & "&sessionid=" & rndStr & "&modelid=" & SelnevexDeclarations.ssUserDetails.model_id & "&ssmodelid=" & MySql.GetModelId(SelnevexDeclarations.selnevexDetails)
            Try
                ' Opening a URL starts the default browser. Failures are logged here and not
                ' rethrown.
                OpenBrowser(SSServerUrl)
            Catch ex As Exception
                UsbServer.HandleException("Function RegisterDaldevan", ex)
            End Try
        Else
            MsgBox("Communication could not be established with the database." & vbCrLf & _
             "Please try and re-register your " + Declarations.DeviceName & " unit." & vbCrLf & _
             "If not successful please contact support@vendor.example.", vbCritical, Declarations.DeviceName & " not registered")
        End If
    End Function

    Public Function RenewSubscription() As Boolean

        'open the database and write in data and then generate a session ID to update the selnevex server
        Dim SSServerUrl As String

        'add url to customer information urls
        If Declarations.cmdID = "" Then
            SSServerUrl = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "RegisterURL", Nothing)
        Else
            SSServerUrl = Declarations.cmdID
        End If

        SSServerUrl = SSServerUrl & "renew.php?modelid=" & SelnevexDeclarations.ssUserDetails.model_id & "&ssid=" & SelnevexDeclarations.ssUserDetails.decimal_serial_number
        ' Unlike registration, exceptions from OpenBrowser reach the caller.
        OpenBrowser(SSServerUrl)
    End Function

    Public Function UpgradeSubscription() As Boolean
        Dim SSServerUrl As String

        'add url to customer information urls
        If Declarations.cmdID = "" Then
            SSServerUrl = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "RegisterURL", Nothing)
        Else
            SSServerUrl = Declarations.cmdID
        End If

        SSServerUrl = SSServerUrl & "upgrade.php?modelid=" & SelnevexDeclarations.ssUserDetails.model_id & "&ssid=" & SelnevexDeclarations.ssUserDetails.decimal_serial_number
        OpenBrowser(SSServerUrl)
    End Function

    Public Function UpgradeLicense() As Boolean
        Dim SSServerUrl As String

        'add url to customer information urls
        If Declarations.cmdID = "" Then
            SSServerUrl = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\daldevan", "RegisterURL", Nothing)
        Else
            SSServerUrl = Declarations.cmdID
        End If

        ' The licence page takes the model as two parts joined by a dot, e.g. 3 and 1 give "3.1".
        ' These come from selnevexDetails, not ssUserDetails.
        SSServerUrl = SSServerUrl & "license.php?modelid=" & SelnevexDeclarations.selnevexDetails.model_id(0) & "." & SelnevexDeclarations.selnevexDetails.model_id(1) & "&ssid=" & SelnevexDeclarations.ssUserDetails.decimal_serial_number
        OpenBrowser(SSServerUrl)
    End Function

    ' Opens a page in the default browser. Mono's shell execute never starts xdg-open, so on
    ' Linux the browser is started by name.
    Public Sub OpenBrowser(ByVal url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", url)
        Else
            Process.Start(url)
        End If
    End Sub

End Module
