' Turns an XML error response into a dialog. DisplaySqlErrorMessage copies the message and
' errorcode attributes of the error elements into the module-level ErrorMessage and ErrorCode
' fields, then opens DisplayErrorMessages. The firmware constants give fixed text for numbered
' firmware failures.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports Microsoft.VisualBasic.Strings
Module Messages
    ''' <summary>
    ''' Set by DisplaySqlErrorMessage just before the dialog opens. They keep their last values
    ''' between calls.
    ''' </summary>
    Public ErrorMessage As String
    Public ErrorCode As String

    Public Const FIRMWARE_ERROR_CODE As String = "Unknown error"
    Public Const FIRMWARE_ERROR_CODE_1 As String = "Failed to allocate memory"
    Public Const FIRMWARE_ERROR_CODE_2 As String = "Magic number of firmware is invalid"
    Public Const FIRMWARE_ERROR_CODE_3 As String = "Failed to read bytes from dataflash"
    Public Const FIRMWARE_ERROR_CODE_4 As String = "Invalid header length"
    Public Const FIRMWARE_ERROR_CODE_5 As String = "Invalid CRC on header"
    Public Const FIRMWARE_ERROR_CODE_6 As String = "Header version unknown"
    Public Const FIRMWARE_ERROR_CODE_7 As String = "Hardware major version of firmware incompatible with hardware"
    Public Const FIRMWARE_ERROR_CODE_8 As String = "Invalid length field in firmware image"
    Public Const FIRMWARE_ERROR_CODE_9 As String = "Invalid CRC on image"
    Public Const FIRMWARE_ERROR_CODE_10 As String = "Mismatch bewteen header serial number and unit serial number"
    Public Const FIRMWARE_ERROR_CODE_11 As String = "Binary encrypted using unknown or invalid type"

    Public Function DisplaySqlErrorMessage(ByRef xmlResponse As String) As Boolean
        Dim reader As XmlTextReader
        Try
            reader = New Xml.XmlTextReader(New IO.StringReader(xmlResponse))
            ' Setting XmlResolver to Nothing stops the reader from fetching external resources
            ' named in the response.
            reader.XmlResolver = Nothing
            ' The first node is read and passed over before the loop, so only the nodes after it
            ' are checked.
            reader.Read()
            While reader.Read()
                ' If several error elements appear, the values from the last one are kept.
                If reader.Name = "error" AndAlso reader.NodeType = XmlNodeType.Element Then
                    reader.MoveToAttribute("message")
                    ErrorMessage = reader.Value
                    reader.MoveToAttribute("errorcode")
                    ErrorCode = reader.Value
                End If
            End While
            DisplayErrorMessages.ShowDialog()
        Catch Exception As Exception
            MsgBox("XML Error")
        End Try
    End Function

End Module
