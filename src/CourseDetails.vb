''' <summary>
''' Fills this details window, when it loads, from the row currently selected in the
''' DatabaseGridView on CourseDownloads, reading each cell by its column name, and closes on Done.
''' </summary>
Public Class CourseDetails
    Private Sub CourseDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This will bring in the details about the selected course and shows them in new window

        With CourseDownloads.DatabaseGridView.Rows.Item(CourseDownloads.DatabaseGridView.CurrentRow.Index)
            Me.Text = "Course Details - " & CStr(.Cells("DatabaseCoursename").Value) ' Name course in the window
            Dim mappingstatus As String = .Cells("DatabaseDBCode").Value
            ' Change values for mapping status
            If mappingstatus = "0" Then
                DatabaseLabel.Text = "Professionally mapped"
            ElseIf mappingstatus = "1" Then
                DatabaseLabel.Text = "Player mapped"
            ElseIf mappingstatus = "2" Then
                DatabaseLabel.Text = "Green points only mapped"
            End If
            Me.CourseIDLabel.Text = .Cells("DatabaseCourseID").Value
            Me.SubmittedByLabel.Text = .Cells("DatabaseSubmittedBy").Value
            Me.DateCourseModifiedLabel.Text = .Cells("DatabaseDateCourseModified").Value
            Me.AddressLabel.Text = .Cells("DatabaseStreet").Value
            Me.CityLabel.Text = .Cells("DatabaseCity").Value
            Me.PostCodeLabel.Text = .Cells("DatabasePostCode").Value
            Me.TelephoneLabel.Text = .Cells("DatabaseTelephone").Value
            ' This label shows the raw DatabaseMappingStatus cell, separate from the coded
            ' DatabaseDBCode text set above.
            Me.MappingStatusLabel.Text = .Cells("DatabaseMappingStatus").Value
        End With
    End Sub
    Private Sub DoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneButton.Click
        ' Only this window closes; the CourseDownloads grid it read from is left as it is.
        Me.Close()
    End Sub
End Class
