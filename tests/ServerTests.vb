' The registration check and the region table against the server stand-in.
Public Class ServerTests

    <Fact>
    Public Sub IsRegisteredReportsARegisteredUnitAndItsOwner()
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   ' And does not short-circuit, so GetSelnevexDetails runs even if FindSSDevice
                   ' returns False; the assertion still needs both to be True.
                   Assert.True(FindSSDevice() And GetSelnevexDetails())
                   Assert.True(IsRegistered())
                   Assert.True(mRegistrationDetails.registered)
                   Assert.False(mRegistrationDetails.expired)
                   Assert.Equal("Alan", mRegistrationDetails.user_first_name)
               End Sub)
    End Sub

    <Fact>
    Public Sub IsRegisteredReportsAnUnregisteredUnit()
        StartUnit("plain")
        StartServer()
        Ui.Run(Sub()
                   Assert.True(FindSSDevice() And GetSelnevexDetails())
                   Assert.False(IsRegistered())
                   Assert.False(mRegistrationDetails.registered)
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckForRegionUpdatesWritesANewerRegionTable()
        ' The file is deleted first, so the lines read below can only come from the table
        ' CheckForRegionUpdates writes.
        Dim db As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "daldevan/regions.db")
        IO.File.Delete(db)
        StartUnit("plain")
        StartServer("tests/data/registered.xml")
        Ui.Run(Sub()
                   ' With the program's table version at "0", the test expects the server's table
                   ' to be written.
                   RegionsDatabaseVersion = "0"
                   Assert.True(FindSSDevice() And GetSelnevexDetails() And IsRegistered())
                   CheckForRegionUpdates()
                   Dim lines() As String = IO.File.ReadAllLines(db)
                   ' The written file starts with a line beginning "0,0001," and contains the
                   ' Victoria row.
                   Assert.StartsWith("0,0001,", lines(0))
                   Assert.Contains("9,Australia,8,Victoria", lines)
               End Sub)
    End Sub

End Class
