' Stand-in of the outside USBLib library: only what valvinor calls. FindDriveLetter looks up the
' block device mounted at a drive in /proc/mounts and reads the USB product name and serial
' number of the USB device behind it from sysfs.
Imports System.IO

Public Class USB

    Public Class USBDevice
        Public Product As String = ""
        Public SerialNumber As String = ""
    End Class

    Public Shared Function FindDriveLetter(ByVal driveName As String) As USBDevice
        Dim found As New USBDevice
        Dim mountPoint As String = driveName.TrimEnd("/"c, "\"c)
        If mountPoint = "" Then mountPoint = "/"
        For Each line As String In File.ReadAllLines("/proc/mounts")
            Dim fields() As String = line.Split(" "c)
            If fields.Length < 2 OrElse fields(1).Replace("\040", " ") <> mountPoint OrElse Not fields(0).StartsWith("/dev/") Then Continue For
            ' /sys/class/block/<name> links to the device; its USB device is the first parent
            ' folder that holds a product file.
            Dim blockDir As String = "/sys/class/block/" & Path.GetFileName(fields(0))
            If Not Directory.Exists(blockDir) Then Continue For
            Dim dir As DirectoryInfo = New DirectoryInfo(ReadLink(blockDir))
            While dir IsNot Nothing
                If File.Exists(Path.Combine(dir.FullName, "product")) Then
                    found.Product = File.ReadAllText(Path.Combine(dir.FullName, "product")).Trim
                    If File.Exists(Path.Combine(dir.FullName, "serial")) Then found.SerialNumber = File.ReadAllText(Path.Combine(dir.FullName, "serial")).Trim
                    Return found
                End If
                dir = dir.Parent
            End While
        Next
        Return found
    End Function

    ' The full path that a symbolic link leads to, read through the readlink command.
    Private Shared Function ReadLink(ByVal linkPath As String) As String
        Dim info As New ProcessStartInfo("readlink", "-f """ & linkPath & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p As Process = Process.Start(info)
            Dim target As String = p.StandardOutput.ReadToEnd.Trim
            p.WaitForExit()
            Return target
        End Using
    End Function

End Class
