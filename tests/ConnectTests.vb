' Connecting: the program finds the unit stand-in behind the native stand-in's COM port.
Public Class ConnectTests

    <Fact>
    Public Sub GetSelnevexDetailsReadsTheOwnerRecordAndModel()
        StartUnit("plain")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Assert.False(Remote Or Micro)
                   Assert.True(GetSelnevexDetails())
                   Assert.Equal("122578490065", ssUserDetails.decimal_serial_number)
                   Assert.Equal("7", ssUserDetails.model_id)
                   Assert.Equal("Alan Pritchard", ssUserDetails.owners_name)
               End Sub)
    End Sub

    <Fact>
    Public Sub GetMicroDetailsReadsTheMicrosSerialNumber()
        StartUnit("micro")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Assert.True(Micro)
                   ConnectMicro()
                   Assert.True(GetMicroDetails())
                   Assert.Contains("MC0001234567", ssUserDetails.serial_number)
               End Sub)
    End Sub

    <Fact>
    Public Sub FindSSDeviceFindsNothingWithoutAUnit()
        Ui.Run(Sub() Assert.False(FindSSDevice()))
    End Sub

End Class
