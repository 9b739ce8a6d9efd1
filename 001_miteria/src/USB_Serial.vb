Imports System.Management

''' <summary>
''' Reads the serial number of the USB disk behind a drive letter through WMI.
''' </summary>
Public Class USB_Serial

    ''' <summary>
    ''' Follows the logical disk (for example "E:") to its partition and on to the physical disk.
    ''' Returns an empty string when no disk stands behind the letter.
    ''' </summary>
    Public Function GetSerialNumber(driveLetter As String) As String
        Dim partitions As New ManagementObjectSearcher("ASSOCIATORS OF {Win32_LogicalDisk.DeviceID='" & Mid(driveLetter, 1, 2) & "'} WHERE AssocClass = Win32_LogicalDiskToPartition")
        For Each partition As ManagementObject In partitions.Get()
            Dim disks As New ManagementObjectSearcher("ASSOCIATORS OF {Win32_DiskPartition.DeviceID='" & CStr(partition("DeviceID")) & "'} WHERE AssocClass = Win32_DiskDriveToDiskPartition")
            For Each disk As ManagementObject In disks.Get()
                Return Trim(disk("SerialNumber"))
            Next
        Next
        Return ""
    End Function
End Class
