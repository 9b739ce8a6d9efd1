' Lists the ready removable drives in a combo box and copies multi-day course files from the
' MiteriaServer setting onto the chosen drive. The model name in DriveLetter.Text decides the file
' format and the folder on the device. The drive list is filled on load and rebuilt by Button1.
' bnDoAPI_Click pings PingHost, reads the selected entry and downloads one file per day from 1 to
' course_no, naming each from cc, course_name_short and year, which this class reads but never
' sets. Button3_Click posts the model name with cc to gpscourse.php, and the other buttons exit or
' switch to Form1.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Net
Imports System.Text

Public Class fmMain

    Dim frmGpsType

    ''' <summary>
    ''' Fills the drive list the same way Button1_Click does, but without clearing it first.
    ''' </summary>
    Private Sub fmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BringToFront()

        For Each foundDrive In My.Computer.FileSystem.Drives
            ' Only removable drives that report IsReady are listed, so an empty card reader slot
            ' never appears.
            If foundDrive.DriveType = System.IO.DriveType.Removable And foundDrive.IsReady = True Then
                ' Drive names come back as "E:\", and trimming the backslash leaves "E:", the
                ' two-character form later cut out with Mid.
                cbxDriveLetters.Items.Add(foundDrive.Name.TrimEnd("\"))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sizes a buffer to the stream's Length, reads into it from the stream's current position,
    ''' writes it to a file that is created or overwritten, then closes the caller's memory stream,
    ''' so the caller must not use that stream afterwards.
    ''' </summary>
    Private Shared Sub WriteStreamToDisk(filePath As String, memoryStream As MemoryStream)
        Using fileStream = New FileStream(filePath, FileMode.Create, FileAccess.Write)
            ' A stream longer than Integer.MaxValue bytes makes CInt throw OverflowException
            ' before anything is written.
            Dim ReadByteArray As Byte() = New Byte(CInt(memoryStream.Length) - 1) {}
            memoryStream.Read(ReadByteArray, 0, CType(memoryStream.Length, Integer))
            fileStream.Write(ReadByteArray, 0, ReadByteArray.Length)
            memoryStream.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Asks USB_Serial for the serial number of the selected drive after checking that one is
    ''' chosen, and shows any exception with its message and stack trace instead of letting it
    ''' propagate.
    ''' </summary>
    Private Sub bnDoWMI_Click(sender As Object, e As EventArgs)
        Dim obj As New USB_Serial


        If cbxDriveLetters.Text = "" Then
            MsgBox("Hey, you forgot to select a drive letter")
            Exit Sub
        Else
            Try
                MsgBox(obj.GetSerialNumber(cbxDriveLetters.Text))

            Catch ex As Exception
                MsgBox("Ooops, something went wrong" & vbCr & ex.Message & vbCr & ex.StackTrace, MsgBoxStyle.Exclamation, "Error")
            End Try
        End If

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clearing first keeps a refresh from listing the same drive twice.
        cbxDriveLetters.Items.Clear()
        Me.BringToFront()

        For Each foundDrive In My.Computer.FileSystem.Drives
            If foundDrive.DriveType = System.IO.DriveType.Removable And foundDrive.IsReady = True Then
                cbxDriveLetters.Items.Add(foundDrive.Name.TrimEnd("\"))
            End If
        Next

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' The query string carries cc and gpstype, and gpstype is also sent as the body, so for
        ' "Fenix 3" both the URL and the body end in "&gpstype=Fenix 3".
        Dim URLAuth As String = My.Settings.MiteriaServer & "trails/gpscourse.php?cc=" & cc
        Dim gpstype As String = "&gpstype=" & DriveLetter.Text

        Dim request As WebRequest = WebRequest.Create(URLAuth & gpstype)
        ' ContentLength must equal the UTF-8 byte count of the body, not its character count, or
        ' writing or closing the request stream throws.
        Dim byteArray As Byte() = New UTF8Encoding().GetBytes(gpstype)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        request.ContentLength = byteArray.Length

        ' The stream is opened only after Method, ContentType and ContentLength are set, because
        ' those can't be changed once it is open.
        Using dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
        End Using
        ' GetResponse sends the request and waits for the reply, and the response is closed
        ' unread, so only a thrown exception shows a failure.
        request.GetResponse().Close()

    End Sub

    Private Sub bnQuit_Click_1(sender As Object, e As EventArgs) Handles bnQuit.Click
        Application.Exit()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Uses Form1's default instance, and this form is hidden rather than closed, so its drive
        ' selection stays.
        Form1.Show()
        Me.Hide()
    End Sub

    Private Sub bnDoAPI_Click_1(sender As Object, e As EventArgs) Handles bnDoAPI.Click

        ' Set process-wide before any request, so HTTPS requests made from here on, including
        ' Button3_Click's, use TLS 1.2.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim MsgNotice As String = "Tracks will now be copied to your "

        ' Reachability is checked before the drive selection, so an offline user gets the
        ' connection message even with no drive chosen.
        If My.Computer.Network.Ping(My.Settings.PingHost) Then
            If cbxDriveLetters.Text = "" Then
                MsgBox("Hey, you forgot to select a drive letter or connect a GPS")
                Exit Sub
            Else
                ' Each branch differs only in the server subfolder (fit, tcx, gpx), the file
                ' suffix and the folder on the device. A model name that matches no branch does
                ' nothing and shows no message.
                Try
                    'This collection of devices all take *.fit files
                    If DriveLetter.Text = "Garmin Edge 20" Or DriveLetter.Text = "Garmin Edge 25" Or DriveLetter.Text = "Garmin Edge 130" Or DriveLetter.Text = "Garmin Edge 200" Or DriveLetter.Text = "Garmin Edge 500" Or DriveLetter.Text = "Garmin Edge 510" Or DriveLetter.Text = "Garmin Edge 520" Or DriveLetter.Text = "Garmin Edge 530" Or DriveLetter.Text = "Garmin Edge 800" Or DriveLetter.Text = "Garmin Edge 810" Or DriveLetter.Text = "Garmin Edge 820" Or DriveLetter.Text = "Garmin Edge 830" Or DriveLetter.Text = "Garmin Edge 1000" Or DriveLetter.Text = "Garmin Edge 1030" Or DriveLetter.Text = "Forerunner 920XT" Or DriveLetter.Text = "Forerunner 935" Or DriveLetter.Text = "Forerunner 935" Or DriveLetter.Text = "Fenix 3" Then
                        MsgBox(MsgNotice & DriveLetter.Text)
                        ' One file per day, so course_no 3 fetches the _D1, _D2 and _D3 files,
                        ' while course_no 0 or less fetches none and still reaches the completion
                        ' message.
                        For loop_cnt = 1 To course_no
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/fit/" & course_name_short & "_D" & loop_cnt & "_" & year & "_course.fit"
                            ' Keeps the drive letter and colon, so with "E:" selected day 2 is
                            ' written to
                            ' "E:\Garmin\Courses\<course_name_short>_D2_<year>_course.fit".
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            ' The arguments are empty credentials, a progress dialog the user can
                            ' cancel, a 500 ms timeout, and overwrite of existing files. A failed or
                            ' cancelled download throws out of the loop to the error message, so
                            ' later days are not fetched.
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\Garmin\Courses\" & course_name_short & "_D" & loop_cnt & "_" & year & "_course.fit", "", "", True, 500, True)

                        Next
                        ' Reached only when no download in the loop threw.
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")

                        'This collection of devices all take *.tcx files
                    ElseIf DriveLetter.Text = "Garmin Edge 705" Then
                        MsgBox(MsgNotice & DriveLetter.Text & " click OK to continue")
                        For loop_cnt = 1 To course_no
                            ' Same loop as the FIT branch, but it uses the tcx folder and a ".tcx"
                            ' name without the "_course" suffix.
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/tcx/" & course_name_short & "_D" & loop_cnt & "_" & year & ".tcx"
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\Garmin\Courses\" & course_name_short & "_D" & loop_cnt & "_" & year & ".tcx", "", "", True, 500, True)

                        Next
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")
                        'This collection of devices all take *.gpx files
                    ElseIf DriveLetter.Text = "eTrex 10" Or DriveLetter.Text = "eTrex 20" Or DriveLetter.Text = "eTrex 20x" Or DriveLetter.Text = "eTrex 30" Or DriveLetter.Text = "eTrex 30x" Or DriveLetter.Text = "eTrex Touch 35" Or DriveLetter.Text = "GPSMAP 64" Or DriveLetter.Text = "GPSMAP 64s" Or DriveLetter.Text = "GPSMAP 78s" Or DriveLetter.Text = "Oregon 450" Or DriveLetter.Text = "Oregon 600" Or DriveLetter.Text = "Oregon 650" Or DriveLetter.Text = "Montana 600" Or DriveLetter.Text = "Montana 610" Or DriveLetter.Text = "Montana 650" Or DriveLetter.Text = "Montana 680" Or DriveLetter.Text = "Monterra" Or DriveLetter.Text = "Fenix" Or DriveLetter.Text = "Fenix 2" Then
                        MsgBox(MsgNotice & DriveLetter.Text & " click OK to continue")
                        For loop_cnt = 1 To course_no
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/gpx/" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx"
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            ' These models read gpx files from Garmin\gpx rather than
                            ' Garmin\Courses.
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\Garmin\gpx\" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx", "", "", True, 500, True)

                        Next
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")
                        ' This collection of devices use the *.gpx file also but save it into different locations to the Garmins

                    ElseIf DriveLetter.Text = "Cyclo 500" Or DriveLetter.Text = "Cyclo 505" Then
                        MsgBox(MsgNotice & DriveLetter.Text & " click OK to continue")
                        For loop_cnt = 1 To course_no
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/gpx/" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx"
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            ' Same gpx files as the eTrex branch, written to the DODGE\tracks
                            ' folder instead.
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\DODGE\tracks\" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx", "", "", True, 500, True)

                        Next
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")

                    ElseIf DriveLetter.Text = "Navi2Coach" Then
                        MsgBox(MsgNotice & DriveLetter.Text & " click OK to continue")
                        For loop_cnt = 1 To course_no
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/fit/" & course_name_short & "_D" & loop_cnt & "_" & year & "_course.fit"
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            ' Same FIT file as the first branch, written to a top-level Courses
                            ' folder instead of Garmin\Courses.
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\Courses\" & course_name_short & "_D" & loop_cnt & "_" & year & "_course.fit", "", "", True, 500, True)

                        Next
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")

                    ElseIf DriveLetter.Text = "Bryton Rider 330" Or DriveLetter.Text = "Bryton Rider 530" Then
                        MsgBox(MsgNotice & DriveLetter.Text & " click OK to continue")
                        For loop_cnt = 1 To course_no
                            Dim file_to_download As String = My.Settings.MiteriaServer & "trails/courses/" & cc & "/gpx/" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx"
                            Dim devicedrive = Mid(cbxDriveLetters.Text, 1, 2)
                            ' The gpx files go to the extrafiles folder at the root of the drive.
                            My.Computer.Network.DownloadFile(
                file_to_download, devicedrive & "\extrafiles\" & course_name_short & "_D" & loop_cnt & "_" & year & ".gpx", "", "", True, 500, True)

                        Next
                        MsgBox("All files have been uploaded to your " & DriveLetter.Text & ", the Miteria application will now close")

                    End If
                Catch ex As Exception
                    ' Any failure in a branch ends here, and files already copied for earlier days
                    ' stay on the drive.
                    MsgBox("Ooops, something went wrong" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try

            End If

        Else
            ' Reached when Ping returns False.
            MsgBox("Please check you internet connection !! You will need access to the internet to download the Courses")
        End If

    End Sub
End Class
