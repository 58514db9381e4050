''' <summary>
''' Declares the Win32 GetLastError and FormatMessage calls from kernel32.dll and the
''' FORMAT_MESSAGE_FROM_SYSTEM flag, for turning system error codes into text.
''' </summary>
Module DebuggingDeclarations

    Public Const FORMAT_MESSAGE_FROM_SYSTEM As Short = &H1000S

    Declare Function GetLastError Lib "kernel32.dll" () As Integer
    Declare Auto Function FormatMessage Lib "kernel32.dll" (ByVal dwFlags As Integer, ByRef lpSource As Long, ByVal dwMessageId As Integer, ByVal dwLanguageZId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByVal Arguments As Integer) As Integer

End Module
