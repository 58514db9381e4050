' Drives a subscription renewal dialog. The order button opens the store page through OpenBrowser
' from Register. The validate button sends the unit's serial number and model ID, with the typed
' order number and email, to MySql.RenewSelnevexSubscription. On success, the returned XML reply's
' message is shown. DialogResult is set to Yes or No so the caller can tell the outcome.
Imports System.Xml

Public Class RenewDaldevanSubscription

    Private Sub btnOrderDaldevanSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrderDaldevanSubscription.Click
        OpenBrowser("http://shop.example/store/")
    End Sub

    Private Sub btnValidateSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidateSubscription.Click
        Dim returnStr As String = ""
        Dim xDoc As New XmlDocument
        If MySql.RenewSelnevexSubscription(SelnevexDeclarations.ssUserDetails.decimal_serial_number, _
                                           SelnevexDeclarations.ssUserDetails.model_id, _
                                           tbxOrderNumber.Text, tbxEmailAddress.Text, returnStr) Then
            'pass vehicleName to xml message
            xDoc = New XmlDocument
            ' Clearing the resolver stops the load from fetching any external DTD or entity the
            ' reply refers to.
            xDoc.XmlResolver = Nothing
            xDoc.Load(New System.IO.StringReader(returnStr))

            ' The reply must have a RenewSubscription root with QueryResult/Message below it; that
            ' element's text is shown to the user as-is.
            MessageBox.Show(xDoc.SelectSingleNode("/RenewSubscription/QueryResult/Message").InnerText, "Renew Subscription", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Else
            MessageBox.Show("There was a problem updaing your subscription. Please try again.", "Renew Subscription", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        End If

    End Sub
End Class
