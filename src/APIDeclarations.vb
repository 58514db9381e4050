' Win32 interop declarations for finding devices through the SetupAPI and for receiving plug and
' unplug notices through user32. A typical use chain opens a device info set with
' SetupDiGetClassDevs and walks it by index with SetupDiEnumDeviceInterfaces or
' SetupDiEnumDeviceInfo until the call returns False. Each entry is then read with
' SetupDiGetDeviceInterfaceDetail or SetupDiGetDeviceRegistryProperty, and the set is released
' with SetupDiDestroyDeviceInfoList. For notices, a window registers a
' DEV_BROADCAST_DEVICEINTERFACE filter and then reads DEV_BROADCAST_* blocks from WM_DEVICECHANGE
' messages.
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices

Module APIDeclarations


    ''' <summary>
    ''' Returns a notification handle, or zero on failure; keep it and pass it to
    ''' UnregisterDeviceNotification before the recipient window or service goes away.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
    Public Function RegisterDeviceNotification _
    (ByVal hRecipient As IntPtr, _
     ByVal NotificationFilter As IntPtr, _
     ByVal Flags As Integer) As IntPtr
    End Function

    Public Declare Function SetupDiClassGuidsFromName Lib "setupapi.dll" _
        (ByVal ClassName As System.Text.StringBuilder, _
          ByRef ClassGuids As System.Guid, _
          ByVal ClassGuidSize As Integer, _
          ByRef ClassGuidRequiredSize As Integer) As Boolean


    <DllImport("setupapi.dll")> _
    Public Function SetupDiCreateDeviceInfoList _
      (ByRef ClassGuid As System.Guid, _
       ByVal hwndParent As Integer) As Integer
    End Function

    <DllImport("setupapi.dll")> _
    Public Function SetupDiDestroyDeviceInfoList _
     (ByVal DeviceInfoSet As IntPtr) As Integer
    End Function

    Public Declare Function SetupDiEnumDeviceInfo Lib "setupapi.dll" _
          (ByVal DeviceInfoSet As IntPtr, _
           ByVal MemberIndex As Integer, _
           ByRef DeviceInfoData As SP_DEVINFO_DATA) As Boolean

    <DllImport("setupapi.dll")> _
    Public Function SetupDiEnumDeviceInterfaces _
    (ByVal DeviceInfoSet As IntPtr, _
    ByVal DeviceInfoData As Integer, _
    ByRef InterfaceClassGuid As System.Guid, _
    ByVal MemberIndex As Integer, _
    ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    End Function

    ''' <summary>
    ''' The IntPtr returned is the device info set that the enumeration, detail and property calls
    ''' below take as DeviceInfoSet.
    ''' </summary>
    Public Declare Function SetupDiGetClassDevs Lib "setupapi.dll" _
        (ByRef ClassGuid As System.Guid, _
         ByVal Enumerator As IntPtr, _
         ByVal hwndParent As Integer, _
         ByVal Flags As Integer) As IntPtr

    ''' <summary>
    ''' Usually called twice: first with a zero pointer and size 0, so it fails but fills
    ''' RequiredSize; then again with an unmanaged buffer of that size.
    ''' </summary>
    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Public Function SetupDiGetDeviceInterfaceDetail _
    (ByVal DeviceInfoSet As IntPtr, _
    ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, _
    ByVal DeviceInterfaceDetailData As IntPtr, _
    ByVal DeviceInterfaceDetailDataSize As Integer, _
    ByRef RequiredSize As Integer, _
    ByVal DeviceInfoData As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' nProperty takes an SPDRP_ value. Calling with an empty buffer reports the byte count needed
    ''' in RequiredSize, which sizes the second call.
    ''' </summary>
    Public Declare Function SetupDiGetDeviceRegistryProperty Lib "setupapi.dll" _
      (ByVal DeviceInfoSet As IntPtr, _
       ByRef DeviceInfoData As SP_DEVINFO_DATA, _
       ByVal nProperty As Integer, _
       ByRef PropertyRegDataType As Integer, _
       ByVal PropertyBuffer() As Byte, _
       ByVal PropertyBufferSize As Integer, _
       ByRef RequiredSize As Integer) As Boolean

    ''' <summary>
    ''' Every string is marshalled as ANSI (LPStr). OEMSourceMediaType takes SPOST_PATH and
    ''' CopyStyle takes SP_COPY_ flags such as SP_COPY_NOOVERWRITE.
    ''' </summary>
    Public Declare Function SetupCopyOEMInf Lib "setupapi.dll" _
         (<MarshalAs(UnmanagedType.LPStr)> ByVal SourceInfFileName As String, _
          <MarshalAs(UnmanagedType.LPStr)> ByVal OEMSourceMediaLocation As String, _
          ByVal OEMSourceMediaType As Integer, _
          ByVal CopyStyle As Integer, _
          <MarshalAs(UnmanagedType.LPStr)> ByVal DestinationInfFileName As String, _
          ByVal DestinationInfFileNameSize As Integer, _
          ByRef RequiredSize As Integer, _
          <MarshalAs(UnmanagedType.LPStr)> ByVal DestinationInfFileNameComponent As String) As Boolean

    <DllImport("user32.dll")> _
    Public Function UnregisterDeviceNotification _
        (ByVal Handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' cbSize must be set to Marshal.SizeOf of this structure before SetupDiEnumDeviceInfo fills
    ''' it, or the call rejects it.
    ''' </summary>
    Public Structure SP_DEVINFO_DATA
        Dim cbSize As Integer
        Dim ClassGuid As System.Guid
        Dim DevInst As Integer
        Dim Reserved As Integer
    End Structure

    ''' <summary>
    ''' As with SP_DEVINFO_DATA, cbSize must be set before enumeration. The filled value identifies
    ''' the interface for SetupDiGetDeviceInterfaceDetail.
    ''' </summary>
    Public Structure SP_DEVICE_INTERFACE_DATA
        Dim cbSize As Integer
        Dim InterfaceClassGuid As System.Guid
        Dim Flags As Integer
        Dim Reserved As Integer
    End Structure

    Public Structure SP_DEVICE_INTERFACE_DETAIL_DATA
        Dim cbSize As Integer
        Dim DevicePath As String
    End Structure

    '---CONSTANTS---



    Public Const DIGCF_PRESENT As Short = &H2S
    Public Const DIGCF_DEVICEINTERFACE As Short = &H10S
    ''' <summary>
    ''' Held as text, so it must be parsed into a System.Guid before being passed to the ByRef
    ''' ClassGuid parameters.
    ''' </summary>
    Public Const GUID_DEVINTERFACE_COMPORT As String = "86E0D1E0-8089-11D0-9CE4-08003E301F73"

    Public Const DBT_DEVICEARRIVAL As Integer = &H8000
    Public Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    ''' <summary>
    ''' WM_DEVICECHANGE carries no broadcast block for this event, so lParam must not be marshalled.
    ''' </summary>
    Public Const DBT_DEVNODES_CHANGED As Integer = &H7

    Public Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
    Public Const DBT_DEVTYP_PORT As Integer = 3
    Public Const DBT_DEVTYP_HANDLE As Integer = 6


    ''' <summary>
    ''' Can be combined with Or with a handle-type flag so that the filter's dbcc_classguid is
    ''' ignored.
    ''' </summary>
    Public Const DEVICE_NOTIFY_ALL_INTERFACE_CLASSES As Integer = 4
    Public Const DEVICE_NOTIFY_SERVICE_HANDLE As Integer = 1
    Public Const DEVICE_NOTIFY_WINDOW_HANDLE As Integer = 0

    Public Const DICS_FLAG_GLOBAL As Integer = 1

    Public Const DIREG_DEV As Integer = 1


    Public Const KEY_QUERY_VALUE As Long = &H1&

    Public Const SPDRP_DEVICEDESC As Integer = 0
    Public Const SPDRP_FRIENDLYNAME As Integer = 12
    Public Const SPDRP_HARDWAREID As Integer = 1
    Public Const SPOST_PATH As Integer = 1
    Public Const SP_COPY_NOOVERWRITE As Integer = 8


    Public Const WM_DEVICECHANGE As Integer = &H219

    ''' <summary>
    ''' Unicode layout with a fixed 255-character name buffer, for marshalling an arriving device
    ''' interface notice so that dbcc_name can be read as a path.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Class DEV_BROADCAST_DEVICEINTERFACE_1
        Public dbcc_size As Integer
        Public dbcc_devicetype As Integer
        Public dbcc_reserved As Integer
        <MarshalAs(UnmanagedType.ByValArray, ArraySubType:=UnmanagedType.U1, SizeConst:=16)> _
        Public dbcc_classguid As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=255)> _
        Public dbcc_name() As Char
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class DEV_BROADCAST_DEVICEINTERFACE
        Public dbcc_size As Integer
        Public dbcc_devicetype As Integer
        Public dbcc_reserved As Integer
        Public dbcc_classguid As System.Guid
        Public dbcc_name As Short
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class DEV_BROADCAST_HANDLE
        Public dbch_size As Integer
        Public dbch_devicetype As Integer
        Public dbch_reserved As Integer
        Public dbch_handle As Integer
        Public dbch_hdevnotify As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class DEV_BROADCAST_HDR
        Public dbch_size As Integer
        Public dbch_devicetype As Integer
        Public dbch_reserved As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class DEV_BROADCAST_PORT
        Public dbcP_size As Integer
        Public dbcP_devicetype As Integer
        Public dbcP_reserved As Integer
        Public dbcP_name As Long
    End Class


End Module
