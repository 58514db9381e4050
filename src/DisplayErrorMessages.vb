''' <summary>
''' Shows the text and code held in Messages on a topmost dialog and plays the exclamation sound; OK
''' only closes it.
''' </summary>
Public Class DisplayErrorMessages

    Private Sub ErrorMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.Text = "Error Message"
        ' Messages must be filled before the dialog opens, because only Load reads them.
        ErrorMessageLabel.Text = Messages.ErrorMessage
        ErrorCodeLabel.Text = "Error Code " & Messages.ErrorCode
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)

    End Sub

    Private Sub ErrorMessageOKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorMessageOKButton.Click
        ' Exit this dialog
        Me.Close()
    End Sub
End Class
