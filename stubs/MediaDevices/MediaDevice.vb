' Stand-in for the MediaDevices MTP library, which is Windows only and talks to a real device.
' Each subfolder of the folder named by the environment variable MEDIADEVICES_ROOT is one
' connected device, its folder name the friendly name; a device path such as
' \Primary\GARMIN\Courses\x.fit is a file under that subfolder.
Imports System.IO

Public Class MediaDevice

    Private ReadOnly deviceFolder As String

    Private Sub New(folder As String)
        deviceFolder = folder
        FriendlyName = Path.GetFileName(folder)
    End Sub

    Public ReadOnly Property FriendlyName As String

    Public Shared Function GetDevices() As IEnumerable(Of MediaDevice)
        Dim root = Environment.GetEnvironmentVariable("MEDIADEVICES_ROOT")
        If String.IsNullOrEmpty(root) OrElse Not Directory.Exists(root) Then Return New List(Of MediaDevice)
        Return Directory.GetDirectories(root).Select(Function(folder) New MediaDevice(folder)).ToList()
    End Function

    ''' <summary>
    ''' A folder needs no session, so there is nothing to open.
    ''' </summary>
    Public Sub Connect()
    End Sub

    Public Function FileExists(devicePath As String) As Boolean
        Return File.Exists(LocalPath(devicePath))
    End Function

    Public Sub DeleteFile(devicePath As String)
        File.Delete(LocalPath(devicePath))
    End Sub

    Public Sub UploadFile(source As Stream, devicePath As String)
        Dim target = LocalPath(devicePath)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        Using destination = File.Create(target)
            source.CopyTo(destination)
        End Using
    End Sub

    Private Function LocalPath(devicePath As String) As String
        Return Path.Combine(deviceFolder, devicePath.TrimStart("\"c).Replace("\"c, Path.DirectorySeparatorChar))
    End Function
End Class
