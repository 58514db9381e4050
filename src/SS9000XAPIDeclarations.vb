' Declares native entry points in golf_ini.dll for reading and writing golf course records, plus a
' structure holding one record's eight text fields. Loading takes a file name in
' Golf_Ini_Load_Start, then Golf_Ini_Load_Next fills caller-supplied byte buffers, then
' Golf_Ini_Load_End. Saving takes a path and an ID in Golf_Ini_Save_Start, one Golf_Ini_Save_One
' call per record, then Golf_Ini_Save_End. Every import uses ANSI strings and the Cdecl
' convention, and SetLastError lets callers read the native error code through
' Marshal.GetLastWin32Error.
Imports System.Runtime.InteropServices

Module SS9000XAPIDeclarations
    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Load_Start(ByVal fileName As String) As Integer
    End Function

    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Load_Next(ByVal pchCourseID() As Byte, ByRef iCourseID As Integer, ByVal pchName() As Byte, ByRef iName As Integer, ByVal pchClubName() As Byte, ByRef iClubName As Integer, _
         ByVal pchCountry() As Byte, ByRef iCountry As Integer, ByVal pchState() As Byte, ByRef iState As Integer, ByVal pchCity() As Byte, ByRef iCity As Integer, ByVal pchUpdateTime() As Byte, ByRef iUpdateTime As Integer, _
         ByVal pchLonLat() As Byte, ByRef iLonLat As Integer) As Boolean
    End Function

    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Load_End() As Boolean
    End Function

    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Save_Start(ByVal pchSavePath As String, ByVal iLen As Integer, ByVal pchID As String, ByVal iIDLen As Integer) As Boolean
    End Function

    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Save_One(ByVal pchCourseID As System.IntPtr, ByVal pchName As System.IntPtr, ByVal pchClubName As System.IntPtr, ByVal _
                               pchCountry As System.IntPtr, ByVal pchState As System.IntPtr, ByVal pchCity As System.IntPtr, _
                               ByVal pchUpdateTime As System.IntPtr, ByVal latlon As System.IntPtr) As Boolean

    End Function

    <DllImport("golf_ini.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl, SetLastError:=True)> _
    Function Golf_Ini_Save_End() As Boolean
    End Function

    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Structure course9000xDetail
        Public courseID As String
        Public courseName As String
        Public clubName As String
        Public country As String
        Public state As String
        Public city As String
        Public updateTime As String
        Public lonlat As String
    End Structure

End Module
