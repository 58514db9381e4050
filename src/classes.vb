''' <summary>
''' Declares Win32 locale constants and kernel32 imports, small read-only holder classes, and helper
''' functions for locale text, Win32 error text and OS version text. Each holder class copies its
''' constructor arguments into private fields and exposes them only through read-only properties, so
''' an instance never changes after it is built. The selnevex classes and LocalRegions override
''' ToString to return their display name, which is the text list controls show for an item.
''' GetUserLocaleInfo calls GetLocaleInfo twice, first to learn the size and then to fill a buffer
''' of that size. ResultOfAPICall turns the last Win32 error into a labelled message.
''' </summary>
Module SystemDeclarations

#Region "Declarations"

    ''' <summary>
    ''' These locale constants are meant to be passed as the dwLCType argument of GetUserLocaleInfo,
    ''' which forwards them to GetLocaleInfo.
    ''' </summary>
    Public Const LOCALE_ICOUNTRY As Long = 5&
    Public Const LOCALE_SCOUNTRY As Long = 6&
    Public Const LOCALE_SENGCOUNTRY As Long = &H1002&
    Public Const LOCALE_IDEFAULTCOUNTRY As Long = &HA&

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns the system default locale ID, which can be used as the dwLocaleID argument of
    ''' GetUserLocaleInfo.
    ''' </summary>
    Declare Function GetSystemDefaultLCID Lib "kernel32.dll" () As Integer
    ''' <summary>
    ''' The API writes into lpLCData, so the string must already be long enough. Passing 0 for
    ''' cchData returns the required length, counting the terminating null.
    ''' </summary>
    Declare Function GetLocaleInfo Lib "kernel32.dll" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer


#End Region


End Module

Module SystemFunctions

#Region "Variables"

#End Region

    Private Const LOCALE_SYSTEM_DEFAULT As Long = &H800&
    Private Const LOCALE_S1159 As Long = &H28&

    ''' <summary>
    ''' Pairs a course name with a game slot ID.
    ''' </summary>
    Public Class selnevexGameList

        Private _CourseName As String
        Public ReadOnly Property CourseName() As String
            Get
                Return _CourseName
            End Get
        End Property

        Private _GameSlotID As String
        Public ReadOnly Property GameSlotID() As String
            Get
                Return _GameSlotID
            End Get
        End Property

        ' Constructor
        Public Sub New(ByVal CourseName As String, ByVal GameSlotID As String)
            _CourseName = CourseName
            _GameSlotID = GameSlotID
        End Sub

        ' Returns the string representation
        Public Overrides Function ToString() As String
            Return CourseName
        End Function

    End Class

    ''' <summary>
    ''' Pairs a course name with a course slot ID, in the same shape as selnevexGameList.
    ''' </summary>
    Public Class selnevexCourseList

        Private _CourseName As String
        Public ReadOnly Property CourseName() As String
            Get
                Return _CourseName
            End Get
        End Property

        Private _CourseSlotID As String
        Public ReadOnly Property CourseSlotID() As String
            Get
                Return _CourseSlotID
            End Get
        End Property

        ' Constructor
        Public Sub New(ByVal CourseName As String, ByVal CourseSlotID As String)
            _CourseName = CourseName
            _CourseSlotID = CourseSlotID
        End Sub

        ' Returns the string representation
        Public Overrides Function ToString() As String
            Return CourseName
        End Function

    End Class

    ''' <summary>
    ''' ToString returns RegionValue, not RegionID, so a list shows the value while the ID stays
    ''' available for lookups.
    ''' </summary>
    Public Class LocalRegions

        Private _RegionID As String
        Public ReadOnly Property RegionID() As String
            Get
                Return _RegionID
            End Get
        End Property

        Private _RegionValue As String
        Public ReadOnly Property RegionValue() As String
            Get
                Return _RegionValue
            End Get
        End Property

        ' Constructor
        Public Sub New(ByVal RegionID As String, ByVal RegionValue As String)
            _RegionID = RegionID
            _RegionValue = RegionValue
        End Sub

        ' Returns the string representation
        Public Overrides Function ToString() As String
            Return RegionValue
        End Function

    End Class

    ''' <summary>
    ''' Has no ToString override, so a list control bound to it would show the type name unless a
    ''' display member is set.
    ''' </summary>
    Public Class CountryRegions
        Private _CountryCode As String
        Public ReadOnly Property CountryCode() As String
            Get
                Return _CountryCode
            End Get
        End Property

        Private _CountryName As String
        Public ReadOnly Property CountryName() As String
            Get
                Return _CountryName
            End Get
        End Property

        Private _RegionCode As String
        Public ReadOnly Property RegionCode() As String
            Get
                Return _RegionCode
            End Get
        End Property

        Private _RegionName As String
        Public ReadOnly Property RegionName() As String
            Get
                Return _RegionName
            End Get
        End Property

        Public Sub New(ByVal CountryCode As String, ByVal CountryName As String, ByVal RegionCode As String, ByVal RegionName As String)
            _CountryCode = CountryCode
            _CountryName = CountryName
            _RegionCode = RegionCode
            _RegionName = RegionName
        End Sub
    End Class

    ''' <summary>
    ''' IssueDate is stored as a string and IsValid is whatever the caller passes. The class
    ''' performs no parsing or validation.
    ''' </summary>
    Public Class LicenseKeys
        Private _id As String
        Public ReadOnly Property id() As String
            Get
                Return _id
            End Get
        End Property

        Private _License As String
        Public ReadOnly Property License() As String
            Get
                Return _License
            End Get
        End Property

        Private _IssueDate As String
        Public ReadOnly Property IssueDate() As String
            Get
                Return _IssueDate
            End Get
        End Property

        Private _IsValid As Boolean
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return _IsValid
            End Get
        End Property

        Public Sub New(ByVal id As String, ByVal License As String, ByVal IssueDate As String, ByVal IsValid As Boolean)
            _id = id
            _License = License
            _IssueDate = IssueDate
            _IsValid = IsValid
        End Sub
    End Class

#Region "Functions"

    ''' <summary>
    ''' Returns an empty string when either GetLocaleInfo call returns 0.
    ''' </summary>
    Function GetUserLocaleInfo(ByVal dwLocaleID As Long, ByVal dwLCType As Long) As String

        'Get a locale from any available locale in the system

        Dim sBuff As String
        Dim lChars As Long
        sBuff = Space$(256)
        GetUserLocaleInfo = ""
        ' This sizing call writes nothing. If the value is 7 characters long, it returns 8, the
        ' extra one being the terminating null.
        lChars = GetLocaleInfo(dwLocaleID, dwLCType, sBuff, 0&)
        If lChars > 0& Then
            ' In that example the buffer becomes 8 spaces, and the second call returns 8.
            sBuff = Space$(lChars)
            lChars = GetLocaleInfo(dwLocaleID, dwLCType, sBuff, Len(sBuff))
            ' Left$ with lChars - 1 keeps the 7 text characters and drops the null.
            If lChars > 0& Then GetUserLocaleInfo = Left$(sBuff, lChars - 1&)
        End If
    End Function

    ''' <summary>
    ''' Call this immediately after the API call, because any later API call can overwrite the last
    ''' error. FunctionName is only read, and it heads the message.
    ''' </summary>
    Friend Function ResultOfAPICall(ByRef FunctionName As String) As String

        ' *** replacement for native vb "Err.LastDllError" ***

        Dim CharCount As Integer
        Dim ErrorCode As Integer
        Dim LastError As String = ""

        Try

            ' FormatMessage is told the buffer holds 128 characters, which is one fewer than are
            ' allocated.
            LastError = New String(Chr(0), 129)
            ErrorCode = Runtime.InteropServices.Marshal.GetLastWin32Error

            CharCount = DebuggingDeclarations.FormatMessage(DebuggingDeclarations.FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrorCode, 0, LastError, 128, 0)
            ' Removes the last two characters, which in system message text are the line break.
            If CharCount > 2 Then LastError = LastError.Remove(CharCount - 2, 2)
            LastError = vbNewLine & FunctionName & vbNewLine & "Result = " & LastError & vbNewLine

        Catch ex As Exception

        End Try

        ' Any exception is swallowed, so the caller gets whatever LastError held at the point of
        ' failure.
        Return LastError

    End Function

    Function GetOperatingSystem() As String
        GetOperatingSystem = System.Environment.OSVersion.Version.Major.ToString + "." + System.Environment.OSVersion.Version.MajorRevision.ToString + "." + System.Environment.OSVersion.Version.Minor.ToString + "." + System.Environment.OSVersion.Version.MinorRevision.ToString + "." + System.Environment.OSVersion.Version.Build.ToString + ":" + System.Environment.OSVersion.ServicePack
    End Function

#End Region

End Module
