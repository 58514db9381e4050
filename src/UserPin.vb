''' <summary>
''' Form that clears the PIN box on load and copies the typed text to pinNumber when OK is pressed.
''' </summary>
Public Class UserPin
    Public pinNumber As String

    Private Sub UserPin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbxPinNumber.Text = ""
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        pinNumber = tbxPinNumber.Text
        ' ShowDialog callers then receive OK.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
