''' <summary>
''' Lists up to ten played course names from ssGameList in the grid when GetGameList succeeds, and
''' otherwise warns the user; Cancel closes the form.
''' </summary>
Public Class GamesList

    Private Sub GamesList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If GetGameList() Then
            Dim countplayed As Integer
            ' Starts at -1 so the first added row gets index 0, which keeps the rows contiguous
            ' when slots are skipped.
            Dim count As Integer = -1
            For countplayed = 0 To 9
                ' A slot whose first name element holds the default value is treated as empty.
                If ssGameList(countplayed).course_name(0) <> Nothing Then
                    GameListGridView.Rows.Add()
                    count = count + 1
                    GameListGridView.Rows(count).Cells("CoursePlayed").Value = BinaryToString(ssGameList(countplayed).course_name, 0, szGAME_COURSE_NAME)
                End If
            Next countplayed
        Else
            System.Windows.Forms.MessageBox.Show("The course list could not be retrieved " & vbCrLf & _
                "from your " & DeviceName & ".", "Retrieve Game List", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub GameListCancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GameListCancelButton.Click
        Me.Close()
    End Sub
End Class
