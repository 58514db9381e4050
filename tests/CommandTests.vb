' Web-link commands: the program's start cuts "daldevan:<command>[=<id>]" from its argument and
' acts on the command.
Imports System.Collections.ObjectModel
Imports System.Reflection

Public Class CommandTests

    ' Starts the program as a web link does, with the argument arg, on the test's thread (the
    ' program's My.Application belongs to the thread). Update offers are declined; Desktop, where
    ' every start ends, is closed after look has seen it.
    Private Shared Sub StartWith(ByVal arg As String, Optional ByVal look As Action = Nothing)
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .SetValue(Global.valvinor.My.MyProject.Application, New ReadOnlyCollection(Of String)({arg}))
        Ui.OnForm = Sub(f)
                        If TypeOf f Is Update Then
                            f.DialogResult = DialogResult.No
                        ElseIf TypeOf f Is Desktop Then
                            If look IsNot Nothing Then look()
                            f.Close()
                        End If
                    End Sub
        Global.valvinor.My.MyProject.Forms.CommsProgressBar.Show()
    End Sub

    ' With no unit attached the start goes no further than the command: a short command, whose
    ' "=" comes before character 13, and a command with no id.
    <Theory>
    <InlineData("daldevan:ab=1", "ab", "1")>
    <InlineData("daldevan:managegames", "managegames", "")>
    Public Sub TheCommandAndItsIdAreCutFromTheLink(ByVal arg As String, ByVal command As String, ByVal id As String)
        Ui.Run(Sub()
                   StartWith(arg)
                   Assert.Equal(command, ssCommand)
                   Assert.Equal(id, cmdID)
               End Sub, withStart:=True)
    End Sub

    ' loadcourses=1 on a registered unit: the server's list 1 (courses 1001, 1002 and 1011) is
    ' written into the unit's free slots, as the unit's course list read at the end shows.
    <Fact>
    Public Sub LoadCoursesPutsTheListsCoursesOnTheUnit()
        Dim ids As New List(Of Integer)
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   StartWith("daldevan:loadcourses=1",
                             Sub()
                                 If ids.Count > 0 OrElse Not GetCourseList() Then Return
                                 For Each c In ssCourseList.Take(NumberOfCourses).Where(Function(s) s.course_name IsNot Nothing AndAlso s.course_name(0) <> 0)
                                     ids.Add(CInt(c.web_id(0)) << 24 Or CInt(c.web_id(1)) << 16 Or CInt(c.web_id(2)) << 8 Or c.web_id(3))
                                 Next
                             End Sub)
                   Assert.Equal("1", cmdID)
                   Assert.Subset(New HashSet(Of Integer)(ids), New HashSet(Of Integer)({1001, 1002, 1011}))
               End Sub, withStart:=True)
    End Sub

End Class
