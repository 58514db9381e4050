' Connecting: the program finds the unit stand-in behind the native stand-in's COM port, and
' exchanges with a unit whose replies come over several reads.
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

    ' Another program holds the unit's port (here the handle the program opened and let go of).
    <Fact>
    Public Sub FindSSDeviceFindsNothingWhenAnotherProgramHoldsThePort()
        StartUnit("plain")
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Dim held As Integer = myRS232Handle
                   myRS232Handle = 0
                   Try
                       Assert.False(FindSSDevice())
                   Finally
                       CloseHandle(held)
                   End Try
               End Sub)
    End Sub

    ' The line drops after the request: the exchange fails and its reply timer stops, so it
    ' cannot cut a later exchange short.
    <Fact>
    Public Sub AFailedReadStopsTheReplyTimer()
        StartSlowUnit("USB\VID_1E6C&PID_0011", New String() {})
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Dim reply(511) As Byte, count As Integer
                   Assert.False(SendReceivePacket({8, 0, 2, 4, 0, 0, 0, 0, 0, 0}, 10, reply, count))
                   commsTimeOut = False
                   Threading.Thread.Sleep(2 * CommsPortTimeOut)
                   Assert.False(commsTimeOut)
               End Sub)
    End Sub

    ' A Micro that answers in parts: the serial's CR and the course list's end record come in a
    ' later read and are waited for. $CRDC goes out with its byte 148 before the name.
    <Fact>
    Public Sub MicroRepliesInSeveralPartsAreReadWhole()
        Dim record = Function(name As String) Chr(20) & name.PadRight(20, Chr(0))
        Dim requests As List(Of Byte()) = StartSlowUnit("USB\VID_067B&PID_2303", {"$OKRDMC0001234567", vbCr},
            {"$OKCN" & Chr(3) & record("ROYAL_MELBOURNE_WEST") & record("KINGSTON_HEATH"), record("YARRA_YARRA") & Chr(0)}, {"$OKDC" & vbCr})
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Assert.True(GetMicroDetails())
                   Assert.Equal("$OKRDMC0001234567", ssUserDetails.serial_number)
                   mRegistrationDetails.subscription_type = "9"
                   Assert.True(GetMicroCourseList())
                   Assert.Equal({"ROYAL_MELBOURNE_WEST", "KINGSTON_HEATH", "YARRA_YARRA", ""}, Enumerable.Range(0, 4).Select(Function(i) BinaryToString(ssCourseList(i).course_name, 0, 30)))
                   Assert.True(DeleteMicroCourse(1))
                   Assert.Equal(Text.Encoding.ASCII.GetBytes("$CRDC ").Concat({CByte(148)}).Concat(Text.Encoding.ASCII.GetBytes("KINGSTON_HEATH")).Concat({CByte(0)}), requests(2))
               End Sub)
    End Sub

    ' No whole reply to the first send: the command goes again and only the new reply is read.
    <Fact>
    Public Sub AMicroCommandSentAgainReadsOnlyTheNewReply()
        StartSlowUnit("USB\VID_067B&PID_2303", {"$OKRD99"}, {"$OKRDMC0001234567" & vbCr})
        Ui.Run(Sub()
                   Assert.True(FindSSDevice())
                   Assert.True(GetMicroDetails())
                   Assert.Equal("$OKRDMC0001234567", ssUserDetails.serial_number)
               End Sub)
    End Sub

End Class
