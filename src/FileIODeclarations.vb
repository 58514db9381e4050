' Declares the Win32 serial-port interop used by FileIO: kernel32 functions, their flag and return
' constants, structures laid out for marshaling, and shared timeout settings. SetPortParameters
' chains GetCommState, SetCommState, BuildCommDCB and SetCommTimeouts on the port handle. The
' packet routines clear, purge, write and read through the same handle. CommsPortTimeOut and the
' V*_PORT_TIME_OUT fields are mutable state shared across those calls.
Imports System.Runtime.InteropServices

Module FileIODeclarations

    ''' <summary>
    ''' SendReceivePacket reads this once into its timer interval, then resets it to PORT_TIMEOUT. A
    ''' longer value set before a call therefore lasts for that exchange only. The default is 1400
    ''' ms.
    ''' </summary>
    Public CommsPortTimeOut As Integer = PORT_TIMEOUT
    Public Const FILE_FLAG_OVERLAPPED = &H40000000


    'Constants for CreatefileW
    Public Const FILE_SHARE_READ As Short = 1
    Public Const FILE_SHARE_WRITE As Short = 2
    Public Const GENERIC_READ = &H80000000
    Public Const GENERIC_WRITE = &H40000000
    Public Const INVALID_HANDLE_VALUE = -1
    Public Const OPEN_EXISTING As Short = 3

    'Required for WaitForSingleObject
    Public Const WAIT_TIMEOUT = &H102
    ''' <summary>
    ''' These are WaitForSingleObject results that the Old* routines select on. Any other result
    ''' matches no case, so those routines return their result flag, which is still False.
    ''' </summary>
    Public Const WAIT_OBJECT_0 = 0
    Public Const WAIT_ABANDONED = 128

    'Required for PurgeComm 
    Public Const PURGE_RXABORT = &H2
    ''' <summary>
    ''' SendReceivePacket combines the CLEAR flags, 8 Or 4 = 12. This empties both driver buffers
    ''' without the ABORT bits, so pending operations are not cancelled.
    ''' </summary>
    Public Const PURGE_RXCLEAR = &H8
    Public Const PURGE_TXABORT = &H1
    Public Const PURGE_TXCLEAR = &H4

    'Required for Overlapped I/O
    Public Const ERROR_IO_PENDING = 997 'http://support.microsoft.com/kb/156932

    'Constants for BaudRate
    Public Const CBR_115200 = 115200

    ''' <summary>
    ''' Both values are in milliseconds and are meant for CommsPortTimeOut and the
    ''' System.Timers.Timer interval.
    ''' </summary>
    Public Const PORT_TIMEOUT_HIGH = 16000

    Public Const PORT_TIMEOUT = 1400

    Public Const MAX_PACKET_SIZE_WRITE = 512

    ''' <summary>
    ''' Sequential layout with Pack 1 keeps the five 32-bit fields in declared order, matching the
    ''' native structure passed to SetCommTimeouts.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure COMMTIMEOUTS
        Public ReadIntervalTimeout As Integer
        Public ReadTotalTimeoutMultiplier As Integer
        Public ReadTotalTimeoutConstant As Integer
        Public WriteTotalTimeoutMultiplier As Integer
        Public WriteTotalTimeoutConstant As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure DCB
        Public DCBlength As Integer
        Public BaudRate As Integer
        ''' <summary>
        ''' The native DCB's one-bit flags, such as parity checking and DTR/RTS control, are packed
        ''' into this single Integer. SetPortParameters leaves them for BuildCommDCB to fill from
        ''' its settings string.
        ''' </summary>
        Public Bits1 As Integer
        Public wReserved As Short
        Public XonLim As Short
        Public XoffLim As Short
        Public ByteSize As Byte
        Public Parity As Byte
        Public StopBits As Byte
        Public XonChar As Byte
        Public XoffChar As Byte
        Public ErrorChar As Byte
        Public EofChar As Byte
        Public EvtChar As Byte
        Public wReserved2 As Short
    End Structure

    Enum Mode
        NonOverlapped = 0
        Overlapped = 1
    End Enum

    ''' <summary>
    ''' For a serial port the Offset fields are ignored. hEvent carries the event handle that the
    ''' Old* routines create, wait on and close.
    ''' </summary>
    Structure OVERLAPPED
        Dim Internal As Integer
        Dim InternalHigh As Integer
        Dim Offset As Integer
        Dim OffsetHigh As Integer
        Dim hEvent As Integer
    End Structure

    Enum PurgeBuffers
        RXAbort = &H2
        RXClear = &H8
        TxAbort = &H1
        TxClear = &H4
    End Enum

    ''' <summary>
    ''' CreateEvent receives this by reference. The Old* routines pass a zero-initialised instance.
    ''' </summary>
    Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure


    Public Declare Function BuildCommDCB Lib "kernel32.dll" (ByVal lpDef As String,
          ByRef lpDCB As DCB) As Integer

    Public Declare Function CancelIo Lib "kernel32.dll" (ByVal hFile As Integer) As Integer

    Public Declare Function ClearCommError Lib "kernel32.dll" (ByVal hFile As Integer, ByVal lpErrors As Integer, ByVal l As Integer) As Integer

    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As Integer) As Boolean

    Public Declare Auto Function CreateEvent Lib "kernel32.dll" (ByRef SecurityAttributes As SECURITY_ATTRIBUTES, ByVal bManualReset As Integer, ByVal bInitialState As Integer, ByVal lpName As String) As Integer

    Public Declare Auto Function CreateFile Lib "kernel32.dll" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer

    Public Declare Function FlushFileBuffers Lib "kernel32.dll" (ByVal hFile As Integer) As Integer

    Public Declare Function GetCommState Lib "kernel32.dll" (ByVal hCommDev As Integer, ByRef lpDCB As DCB) As Integer

    Public Declare Function GetCommTimeouts Lib "kernel32.dll" (ByVal hFile As Integer, ByRef lpCommTimeouts As COMMTIMEOUTS) As Integer

    Public Declare Function GetOverlappedResult Lib "kernel32.dll" (ByVal hFile As Integer, ByRef lpOverlapped As OVERLAPPED, ByRef lpNumberOfBytesTransferred As Integer, ByVal bWait As Boolean) As Integer

    Public Declare Function PurgeComm Lib "kernel32.dll" (ByVal hFile As Integer, ByVal dwFlags As Integer) As Integer

    ''' <summary>
    ''' The byte array is marshaled so the native call fills it. A zero return is failure, and both
    ''' packet readers then return False at once.
    ''' </summary>
    Public Declare Function ReadFile Lib "kernel32.dll" (ByVal hFile As Integer, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByRef lpOverlapped As OVERLAPPED) As Integer

    Public Declare Function SetCommTimeouts Lib "kernel32.dll" (ByVal hFile As Integer,
          ByRef lpCommTimeouts As COMMTIMEOUTS) As Integer

    Public Declare Function SetCommState Lib "kernel32.dll" (ByVal hCommDev As Integer, ByRef lpDCB As DCB) As Integer

    Public Declare Function WaitForSingleObject Lib "kernel32.dll" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    Public Declare Function WriteFile Lib "kernel32.dll" (ByVal hFile As Integer, ByVal lpBuffer As Byte(), ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByRef lpOverlapped As OVERLAPPED) As Integer

    ''' <summary>
    ''' These are read timeouts in milliseconds. With ReadIntervalTimeout and the multiplier at 0,
    ''' ReadFile returns after this long even with zero bytes, and the receive loops then retry.
    ''' SetPortParameters falls back to V3 for any model other than v3 or v4.
    ''' </summary>
    Public V1_PORT_TIME_OUT As Integer = 50
    Public V3_PORT_TIME_OUT As Integer = 50
    Public V4_PORT_TIME_OUT As Integer = 50
End Module
