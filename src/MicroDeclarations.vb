Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Strings
Module MicroDeclarations
    Structure microDetails
        Dim sw_version As String
        Dim hw_version As String
        Dim model_id As String
        Dim hw_id As String
        Dim serial_number As String
        Dim decimal_serial_number As String
    End Structure
    ''' <summary>
    ''' Connect and close both expect "$OKCN", so this reply alone does not show which request it
    ''' answers.
    ''' </summary>
    Public Const rFCON As String = "$OKCN" 'the response from the device to successfull connection request
    Public Const rCRLS As String = "$OKCN" 'the response from the device to successfull closing connection request
    Public Const rNCFS As String = "$OKFS" 'the response to $NCFS (start a3/down download) - Prior to sending ';STRT' followed by x04
    Public Const rSTRT As String = "C" 'prior to sending data packets the output should clear the character 'C'
    Public Const rNCFR As String = "$OKFR" 'the response to $NCFR (start a3/down download)
    Public Const rCRDC As String = "$OKDC" 'the response from the device to successfull changing download file command download speed
    Public Const rCRCA As String = "$OKCA" 'the response from the device to successfull changing download file command soft ack
    Public Const rRDSN As String = "$OKRD" 'the response from the device to successfull serial number command
    Public Const rFDIS As String = "$EXCN" 'the response from the device to disconnecting
    Public Const MICRO_DEVICE As String = "daldevan Micro" 'string returned by the GetUsbDeviceDescription API call
    Public C9000 As String = "9"
    ''' <summary>
    ''' Commands go out as ASCII with a trailing carriage return. These are shared arrays, not
    ''' constants, so writing into one changes every later send of that command.
    ''' </summary>
    Public FCON() As Byte = System.Text.Encoding.ASCII.GetBytes("$FCON" & vbCr)
    Public CRLS() As Byte = System.Text.Encoding.ASCII.GetBytes("$CRLS" & vbCr)
    Public NCFS() As Byte = System.Text.Encoding.ASCII.GetBytes("$NCFS" & vbCr)
    Public STRT() As Byte = System.Text.Encoding.ASCII.GetBytes("$STRT" & vbCr)
    Public NCFR() As Byte = System.Text.Encoding.ASCII.GetBytes("$NCFR" & vbCr)
    ''' <summary>
    ''' Unlike the other commands, this one ends in a space and the byte 148, with no carriage return.
    ''' </summary>
    Public CRDC() As Byte = System.Text.Encoding.ASCII.GetBytes("$CRDC ").Concat({CByte(148)}).ToArray
    Public CRCA() As Byte = System.Text.Encoding.ASCII.GetBytes("$CRCA" & vbCr)
    Public RDSN() As Byte = System.Text.Encoding.ASCII.GetBytes("$RDSN" & vbCr)
    Public FDIS() As Byte = System.Text.Encoding.ASCII.GetBytes("$EXIT" & vbCr)
    Public xTERMINATE() As Byte = {4} 'terminate transmission of binary files

    ' global variable to indicate micro type selected - true for micro false for sidestick/comet mk2
    Public Micro As Boolean

    'Globa Structure to hold the micro version, hardware version, model id, hardware id, and serial number
    Public microUserDetails As microDetails
End Module
