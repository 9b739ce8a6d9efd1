' Stand-in for one member of Visual Basic's run-time library, compiled in only off Windows:
' under Mono, My.Computer.Network.DownloadFile with showUI:=True throws NullReferenceException
' (its progress dialog), and it does not create the target folder as .NET's does. This creates
' the folder (a Windows path's backslashes read as separators) and hands the download on to the
' run-time's own DownloadFile without the dialog.
Imports System.IO

Namespace My

    Partial Friend Class MyComputer

        Public Shadows ReadOnly Property Network As FolderCreatingNetwork = New FolderCreatingNetwork

        Friend Class FolderCreatingNetwork
            Inherits Global.Microsoft.VisualBasic.Devices.Network

            Public Shadows Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
                Dim target = destinationFileName.Replace("\"c, Path.DirectorySeparatorChar)
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                MyBase.DownloadFile(address, target, userName, password, False, connectionTimeout, overwrite)
            End Sub
        End Class
    End Class
End Namespace
