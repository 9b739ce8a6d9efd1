' Lets the user pick a GPS device model and get the current race course onto it, or be sent
' elsewhere to do so. On load, course details are copied from the first category of a
' MainViewModel into Globals. Choosing a brand in the combo box fills the model list. The main
' button then sends the model name to fmMain, uploads .fit course files to a media device, or
' opens a course web page. The Globals values must be set by the load handler before any of these
' paths run, because the file names and URLs are built from them.
Imports MediaDevices
Imports System.IO
Imports System.Net

''' <summary>
''' Holds no fields of its own; the selected model is read back from ListBox1.Text, and the course
''' state it needs lives in Globals.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The race's course details are taken from the first trail of the trail list.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' HandleClicked is called before Categories is read, so the list is filled first; the load
        ' reads the list only after that call.
        Dim viewModel As New ViewModels.MainViewModel
        viewModel.HandleClicked()
        ' With no categories, Globals keeps whatever values it had, and later file names and URLs
        ' are built from those values.
        If viewModel.Categories.Count > 0 Then
            Dim trail = viewModel.Categories(0)
            ' Only index 0 is used, so any further categories are ignored. NumDays sets how many
            ' daily course files the upload loop fetches.
            Globals.cc = trail.CategoryId
            Globals.course_no = trail.NumDays
            Globals.course_name_short = trail.ShortName
            Globals.year = trail.Year
            Globals.course_folder = trail.CategoryName
        End If
    End Sub

    Private Sub _DownloadProgressChanged(ByVal sender As Object, _
                ByVal e As System.Net.DownloadProgressChangedEventArgs)

    End Sub

    Private Sub gpstypecombobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles gpstypecombobox.SelectedIndexChanged
        ' Each SelectedIndex from 0 to 7 maps to one brand's model list. Index -1 or any higher
        ' index matches no branch, and the list is left as it was.
        If (gpstypecombobox.SelectedIndex = 0) Then
            ' Clearing first stops a brand change from appending to the previous brand's models;
            ' every branch does the same.
            ListBox1.Items.Clear()
            ListBox1.Items.Add("Garmin Edge 20")
            ListBox1.Items.Add("Garmin Edge 25")
            ListBox1.Items.Add("Garmin Edge 130")
            ListBox1.Items.Add("Garmin Edge 200")
            ListBox1.Items.Add("Garmin Edge 500")
            ListBox1.Items.Add("Garmin Edge 510")
            ListBox1.Items.Add("Garmin Edge 520")
            ListBox1.Items.Add("Garmin Edge 530")
            ListBox1.Items.Add("Garmin Edge 705")
            ListBox1.Items.Add("Garmin Edge 800")
            ListBox1.Items.Add("Garmin Edge 810")
            ListBox1.Items.Add("Garmin Edge 820")
            ListBox1.Items.Add("Garmin Edge 830")
            ListBox1.Items.Add("Garmin Edge 1000")
            ListBox1.Items.Add("Garmin Edge 1030")
            ListBox1.Items.Add("Forerunner 920XT")
            ListBox1.Items.Add("Forerunner 935")
            ListBox1.Items.Add("Fenix")
            ListBox1.Items.Add("Fenix 2")
            ListBox1.Items.Add("Fenix 3")
            ListBox1.Items.Add("Fenix 5")
            ListBox1.Items.Add("Fenix 6")
            ListBox1.Items.Add("eTrex 10")
            ListBox1.Items.Add("eTrex 20")
            ListBox1.Items.Add("eTrex 20x")
            ListBox1.Items.Add("eTrex 30")
            ListBox1.Items.Add("eTrex 30x")
            ListBox1.Items.Add("eTrex Touch 35")
            ListBox1.Items.Add("GPSMAP 64")
            ListBox1.Items.Add("GPSMAP 64s")
            ListBox1.Items.Add("GPSMAP 78s")
            ListBox1.Items.Add("Oregon 450")
            ListBox1.Items.Add("Oregon 600")
            ListBox1.Items.Add("Oregon 650")
            ListBox1.Items.Add("Montana 600")
            ListBox1.Items.Add("Montana 610")
            ListBox1.Items.Add("Montana 650")
            ListBox1.Items.Add("Montana 680")
            ListBox1.Items.Add("Monterra")

        ElseIf (gpstypecombobox.SelectedIndex = 1) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Suunto Ambit")
            ListBox1.Items.Add("Suunto Ambit2")
            ListBox1.Items.Add("Suunto Ambit2 R")
            ListBox1.Items.Add("Suunto Ambit2 S")
            ListBox1.Items.Add("Suunto Ambit3 Peak")
            ListBox1.Items.Add("Suunto Ambit3 Sport")
            ListBox1.Items.Add("Suunto Ambit3 Run")
            ListBox1.Items.Add("Suunto Ambit3 Vertical")
            ListBox1.Items.Add("Suunto Traverse")
            ListBox1.Items.Add("Suunto Traverse Alpha")
            ListBox1.Items.Add("Suunto Alpha")
            ListBox1.Items.Add("Suunto Spartan")
            ListBox1.Items.Add("Suunto Spartan Sport")
            ListBox1.Items.Add("Suunto Spartan Ultra")

        ElseIf (gpstypecombobox.SelectedIndex = 2) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Polar V650")
            ListBox1.Items.Add("Polar V800")
            ListBox1.Items.Add("Grit X")
            ListBox1.Items.Add("Vantage V")
            ListBox1.Items.Add("Vantage V2")

        ElseIf (gpstypecombobox.SelectedIndex = 3) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Bryton Rider 330")
            ListBox1.Items.Add("Bryton Rider 530")

        ElseIf (gpstypecombobox.SelectedIndex = 4) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Cyclo 500")
            ListBox1.Items.Add("Cyclo 505")

        ElseIf (gpstypecombobox.SelectedIndex = 5) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Navi2Coach")

        ElseIf (gpstypecombobox.SelectedIndex = 6) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Wahoo ELEMNT")
            ListBox1.Items.Add("Wahoo ELEMNTBOLT")

        ElseIf (gpstypecombobox.SelectedIndex = 7) Then

            ListBox1.Items.Clear()
            ListBox1.Items.Add("Sigma Rox 10")
            ListBox1.Items.Add("Sigma Rox 11")
            ListBox1.Items.Add("Sigma Rox 12")
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim request As WebRequest
        ' The string starts with "&", so after "cc=" & cc on the URL it forms a second query
        ' parameter; the same bytes are also sent as the POST body.
        Dim postData As String = "&gpstype=" + ListBox1.Text

        Dim byteArray As Byte() = New System.Text.UTF8Encoding().GetBytes(postData)

        request = WebRequest.Create(My.Settings.MiteriaServer & "trails/gpscourse.php?cc=" & cc & postData)
        request.Method = "POST"
        request.ContentType = "application/x-www-form-urlencoded"
        ' ContentLength is the UTF-8 byte count, not the character count, so it still matches the
        ' body when a model name has non-ASCII characters.
        request.ContentLength = byteArray.Length

        Try

            ' Get the request stream.
            Using stream = request.GetRequestStream()
                ' Write the data to the request stream.
                stream.Write(byteArray, 0, byteArray.Length)
            End Using
            ' The response is only closed, which frees the connection; its content is never read.
            request.GetResponse().Close()
        Catch e1 As WebException
            Console.WriteLine(e1.Message)
            ' Only ProtocolError guarantees the server sent a reply, which is why Response is cast
            ' to HttpWebResponse only in that case.
            If e1.Status = WebExceptionStatus.ProtocolError Then
                Console.WriteLine("Status Code : {0}", CType(e1.Response, HttpWebResponse).StatusCode)
                Console.WriteLine("Status Description : {0}", CType(e1.Response, HttpWebResponse).StatusDescription)
            End If

        Catch ex As Exception
            ' Errors go to the console only, so the user sees no message when the post fails.
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub bnDoAPI2_Click_1(sender As Object, e As EventArgs) Handles bnDoAPI2.Click

        ' The setting applies to the whole process, so it also covers the later WebClient
        ' downloads made in this handler.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim msg As String

        msg = "You will need to use the Sunnto Website to load your GPS files. For further instructions click OK"
        Dim msg_polar As String

        msg_polar = "You will need to use the Polar Website to load your GPS files. For further instructions click OK"

        Dim msg_wahoo As String

        msg_wahoo = "You will need to use the Wahoo Website to load your GPS files. For further instructions click OK"

        Dim msg_sigma As String

        msg_sigma = "You will need to use the Powertap Website to load your GPS files. For further instructions click OK"

        ' An empty Text means no model is selected, because every list entry is a non-empty name.
        If (ListBox1.Text = "") Then
            MsgBox("Hey, you forgot to select a gps type")

        ElseIf (ListBox1.Text = "Garmin Edge 20") Or (ListBox1.Text = "Garmin Edge 25") Or (ListBox1.Text = "Garmin Edge 130") Or (ListBox1.Text = "Garmin Edge 200") Or (ListBox1.Text = "Garmin Edge 500") Or (ListBox1.Text = "Garmin Edge 510") Or (ListBox1.Text = "Garmin Edge 520") Or (ListBox1.Text = "Garmin Edge 530") Or (ListBox1.Text = "Garmin Edge 705") Or (ListBox1.Text = "Garmin Edge 800") Or (ListBox1.Text = "Garmin Edge 810") Or (ListBox1.Text = "Garmin Edge 820") Or (ListBox1.Text = "Garmin Edge 830") Or (ListBox1.Text = "Garmin Edge 1000") Or (ListBox1.Text = "Garmin Edge 1030") Or (ListBox1.Text = "Forerunner 920XT") Or (ListBox1.Text = "Forerunner 935") Or (ListBox1.Text = "Fenix") Or (ListBox1.Text = "Fenix 2") Or (ListBox1.Text = "Fenix 3") Or (ListBox1.Text = "eTrex 10") Or (ListBox1.Text = "eTrex 20") Or (ListBox1.Text = "eTrex 20x") Or (ListBox1.Text = "eTrex 30") Or (ListBox1.Text = "eTrex 30x") Or (ListBox1.Text = "eTrex Touch 35") Or (ListBox1.Text = "GPSMAP 64") Or (ListBox1.Text = "GPSMAP 64s") Or (ListBox1.Text = "GPSMAP 78s") Or (ListBox1.Text = "Oregon 450") Or (ListBox1.Text = "Oregon 600") Or (ListBox1.Text = "Oregon 650") Or (ListBox1.Text = "Montana 600") Or (ListBox1.Text = "Montana 610") Or (ListBox1.Text = "Montana 650") Or (ListBox1.Text = "Montana 680") Or (ListBox1.Text = "Monterra") Then

            ' These models are passed on by name through fmMain.DriveLetter. Hide keeps this form
            ' alive rather than closing it, so the default fmMain instance carries on the work.
            fmMain.Show()
            fmMain.DriveLetter.Text = ListBox1.Text

            Hide()

        ElseIf (ListBox1.Text = "Fenix 6") Or (ListBox1.Text = "Fenix 5") Then

            ' Returns instances of real media devices.
            Dim devices As IEnumerable(Of MediaDevice) = MediaDevice.GetDevices()
            ' This is a second, separate enumeration. The first is only searched for a matching
            ' name; the upload loop runs over this one.
            Dim uploadDevices As IEnumerable(Of MediaDevice) = MediaDevice.GetDevices()

            Dim fenixFound = 0

            For Each device In devices
                ' Contains is case-sensitive, so only a FriendlyName with lowercase "fenix" sets
                ' the flag. One match is enough, and the flag is never reset.
                If (device.FriendlyName.Contains("fenix")) Then
                    fenixFound = 1
                End If
            Next

            If (fenixFound = 1) Then

                MsgBox("Files will now be uploaded")

                Try
                    ' Every enumerated device is connected and written to, not only the one whose
                    ' name matched. An exception on any of them jumps to the Catch and ends the
                    ' whole loop.
                    For Each device In uploadDevices
                        device.Connect()
                        Dim u As Integer
                        ' Days run from 1 to course_no inclusive; with course_no 0 nothing is
                        ' uploaded, but the success message still shows. Example: short name "XY",
                        ' year value 7 and u = 2 give "XY_D2_7_course.fit".
                        For u = 1 To Globals.course_no

                            ' Any file already at the target path is removed first, so each day's
                            ' course is replaced by the freshly downloaded copy.
                            If device.FileExists("\Primary\GARMIN\Courses\" & Globals.course_name_short & "_D" & u & "_" & Globals.year & "_course.fit") Then
                                device.DeleteFile("\Primary\GARMIN\Courses\" & Globals.course_name_short & "_D" & u & "_" & Globals.year & "_course.fit")
                            End If

                            ' The server path uses Globals.cc as the folder, while the file name
                            ' repeats the device-side name so both sides match.
                            Dim URL As String = My.Settings.TrailCoursesServer & "trails/courses/" & Globals.cc & "/fit/" & Globals.course_name_short & "_D" & u & "_" & Globals.year & "_course.fit"
                            Dim client As New WebClient()
                            ' DownloadData holds the whole file in memory. A WebException here ends
                            ' the upload with the error message, so courses uploaded earlier in the
                            ' loop stay on the device and later ones are skipped.
                            Dim fileData As Byte() = client.DownloadData(URL)
                            ' The downloaded bytes are wrapped in a MemoryStream because
                            ' UploadFile takes a stream rather than a byte array.
                            device.UploadFile(New MemoryStream(fileData), "\Primary\GARMIN\Courses\" & Globals.course_name_short & "_D" & u & "_" & Globals.year & "_course.fit")
                        Next
                        ' Shown once per device, after all of its days have been processed.
                        MsgBox("All your file have been uploaded to your " & ListBox1.Text & ", the Miteria application will now close")

                    Next device
                Catch ex As Exception
                    ' Covers failures from connecting, deleting, downloading and uploading alike,
                    ' and shows only the exception message.
                    MsgBox("Ooops, something went wrong" & vbCr & ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try

            Else
                MsgBox("Fenix not connected")

            End If

        ElseIf (ListBox1.Text = "Suunto Ambit") Or (ListBox1.Text = "Suunto Ambit2") Or (ListBox1.Text = "Suunto Ambit2 R") Or (ListBox1.Text = "Suunto Ambit2 S") Or (ListBox1.Text = "Suunto Ambit3 Peak") Or (ListBox1.Text = "Suunto Ambit3 Sport") Or (ListBox1.Text = "Suunto Ambit3 Run") Or (ListBox1.Text = "Suunto Ambit3 Vertical") Or (ListBox1.Text = "Suunto Traverse") Or (ListBox1.Text = "Suunto Traverse Alpha") Or (ListBox1.Text = "Suunto Alpha") Or (ListBox1.Text = "Suunto Spartan") Or (ListBox1.Text = "Suunto Spartan Sport") Or (ListBox1.Text = "Suunto Spartan Ultra") Then

            ' The message box blocks, so the browser opens only after the user dismisses it;
            ' Process.Start then hands the URL to the system's default handler.
            MsgBox(msg)

            ' Globals.course_folder comes from CategoryName at load, so the page path follows the
            ' first category.
            System.Diagnostics.Process.Start(My.Settings.TrailCoursesServer & "trails/" & Globals.course_folder & "/suunto.php")

        ElseIf (ListBox1.Text = "Polar V650") Or (ListBox1.Text = "Polar V800") Or (ListBox1.Text = "Grit X") Or (ListBox1.Text = "Vantage V") Or (ListBox1.Text = "Vantage V2") Then

            MsgBox(msg_polar)

            System.Diagnostics.Process.Start(My.Settings.TrailCoursesServer & "trails/" & Globals.course_folder & "/polar.php")

        ElseIf (ListBox1.Text = "Cyclo 500") Or (ListBox1.Text = "Cyclo 505") Then

            ' Handled the same way as the first brand's models: the name goes to fmMain and this
            ' form hides.
            fmMain.Show()
            fmMain.DriveLetter.Text = ListBox1.Text
            Hide()

        ElseIf (ListBox1.Text = "Navi2Coach") Then

            fmMain.Show()
            fmMain.DriveLetter.Text = ListBox1.Text
            Hide()

        ElseIf (ListBox1.Text = "Bryton Rider 330") Or (ListBox1.Text = "Bryton Rider 530") Then

            fmMain.Show()
            fmMain.DriveLetter.Text = ListBox1.Text
            Hide()

        ElseIf (ListBox1.Text = "Wahoo ELEMNT") Or (ListBox1.Text = "Wahoo ELEMNTBOLT") Then

            MsgBox(msg_wahoo)

            System.Diagnostics.Process.Start(My.Settings.TrailCoursesServer & "trails/" & Globals.course_folder & "/wahoo.php")

        ElseIf (ListBox1.Text = "Sigma Rox 10") Or (ListBox1.Text = "Sigma Rox 11") Or (ListBox1.Text = "Sigma Rox 12") Then

            ' The page opened for these models is sigma.php under the course folder, and the
            ' message text is the one stored in msg_sigma.
            MsgBox(msg_sigma)

            System.Diagnostics.Process.Start(My.Settings.TrailCoursesServer & "trails/" & Globals.course_folder & "/sigma.php")

        End If

    End Sub

    ''' <summary>
    ''' Deletes depth-first: the files, then each subfolder by recursion, and last the folder
    ''' itself. The final Directory.Delete is non-recursive, so it works only because the folder is
    ''' empty by then. A path that does not exist is silently ignored.
    ''' </summary>
    Private Sub DeleteDirectory(ByVal path As String)
        If Directory.Exists(path) Then
            'This deletes the files inside the folder
            Dim filePaths As String() = Directory.GetFiles(path)
            For Each filePath As String In filePaths
                File.Delete(filePath)
            Next
            'This deletes the sub-directories inside the folder
            Dim directoryPath As String() = Directory.GetDirectories(path)
            For Each dirPath As String In directoryPath
                DeleteDirectory(dirPath)
            Next
            'This finally deletes the folder
            Directory.Delete(path)
        End If
    End Sub

    ''' <summary>
    ''' Application.Exit asks the message loops to close; End then stops the process at once,
    ''' including any hidden forms still open.
    ''' </summary>
    Private Sub bnQuit_Click_1(sender As Object, e As EventArgs) Handles bnQuit.Click
        Application.Exit()
        End
    End Sub
End Class
