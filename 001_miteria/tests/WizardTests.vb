Imports miteria.ViewModels

''' <summary>
''' Runs the wizard's jobs through its default forms, as the program joins them, against the
''' stand-in trail server; the drive "E:" and the MTP devices are folders under a work folder.
''' </summary>
<Collection("TrailServer")>
Public Class WizardTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit injects the same fixture into every test of the collection.
    ''' </summary>
    Private ReadOnly server As TrailServerFixture
    ''' <summary>
    ''' Captured before the constructor changes the current directory, and restored in Dispose.
    ''' </summary>
    Private ReadOnly startFolder As String = Environment.CurrentDirectory
    Private ReadOnly workFolder As String = Path.Combine(Path.GetTempPath(), "miteria-work-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh work folder and a fresh
    ''' device root.
    ''' </summary>
    Public Sub New(server As TrailServerFixture)
        Me.server = server
        Directory.CreateDirectory(Path.Combine(workFolder, "devices"))
        ' With the work folder as the current directory, the relative path "E:" resolves to a
        ' folder named "E:" inside it.
        Environment.CurrentDirectory = workFolder
        ' MediaDevice.GetDevices reads this variable, and each subfolder created under devices
        ' counts as one connected device.
        Environment.SetEnvironmentVariable("MEDIADEVICES_ROOT", Path.Combine(workFolder, "devices"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting a My.Forms default instance to Nothing disposes it, so the next test's Wizard
        ' gets a new Form1 and fmMain instead of this test's forms.
        miteria.My.MyProject.Forms.fmMain = Nothing
        miteria.My.MyProject.Forms.Form1 = Nothing
        Environment.CurrentDirectory = startFolder
        Directory.Delete(workFolder, True)
    End Sub

    ''' <summary>
    ''' Showing the default Form1 runs its Load handler, which fills Globals from the first trail on
    ''' the server.
    ''' </summary>
    Private Function Wizard() As Form1
        Dim form = miteria.My.MyProject.Forms.Form1
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' brand is an index into gpstypecombobox: the tests use 0 for Garmin, 3 for Bryton and 4 for
    ''' Cyclo models. Setting the index replaces ListBox1's items, so the model has to be selected
    ''' afterwards.
    ''' </summary>
    Private Function ChooseModel(brand As Integer, model As String) As Form1
        Dim form = Wizard()
        form.gpstypecombobox.SelectedIndex = brand
        form.ListBox1.SelectedItem = model
        Return form
    End Function

    ''' <summary>
    ''' For a model that is not a Fenix, next hides Form1 and shows the default fmMain, which the
    ''' caller then drives.
    ''' </summary>
    Private Function DriveStep(brand As Integer, model As String) As fmMain
        ChooseModel(brand, model).bnDoAPI2.PerformClick()
        Return miteria.My.MyProject.Forms.fmMain
    End Function

    ''' <summary>
    ''' Compares each served day file byte for byte with the copy. For example, format "fit" with
    ''' suffix "_course.fit" checks TST_D1_2030_course.fit and TST_D2_2030_course.fit in both
    ''' places.
    ''' </summary>
    Private Sub AssertCoursesCopied(format As String, folder As String, suffix As String)
        For day = 1 To 2
            Dim name = "TST_D" & day & "_2030" & suffix
            Assert.Equal(File.ReadAllBytes(server.CourseFile(format, name)), File.ReadAllBytes(Path.Combine(folder, name)))
        Next
    End Sub

    <Fact>
    Public Sub PickingABrandReplacesTheModelList()
        Dim form = Wizard()
        form.gpstypecombobox.SelectedIndex = 3
        Assert.Equal({"Bryton Rider 330", "Bryton Rider 530"}, form.ListBox1.Items.Cast(Of String)())
        form.gpstypecombobox.SelectedIndex = 4
        Assert.Equal({"Cyclo 500", "Cyclo 505"}, form.ListBox1.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub NextWithoutAModelOnlyWarns()
        Dim form = Wizard()
        ' Answer closes the warning box so PerformClick returns; the wizard then stays visible and
        ' no fmMain is opened.
        Assert.Equal({"Hey, you forgot to select a gps type"}, MessageBoxes.Answer(Sub() form.bnDoAPI2.PerformClick()))
        Assert.True(form.Visible)
        Assert.Empty(Application.OpenForms.OfType(Of fmMain)())
    End Sub

    <Fact>
    Public Sub NextWithABrytonOpensTheDriveStep()
        Dim drive = DriveStep(3, "Bryton Rider 330")
        Assert.True(drive.Visible)
        Assert.Equal("Bryton Rider 330", drive.DriveLetter.Text)
        Assert.False(miteria.My.MyProject.Forms.Form1.Visible)
    End Sub

    <Fact>
    Public Sub LoadingTheWizardTakesTheFirstTrailsDetails()
        ' Globals are cleared first because earlier tests may already have loaded the wizard. The
        ' expected values come from this Load: cc 5 from category_id, course_no 2 from num_days,
        ' "TST", "2030" and "test-trail".
        Globals.cc = 0
        Globals.course_no = 0
        Globals.course_name_short = Nothing
        Globals.year = Nothing
        Globals.course_folder = Nothing
        Wizard()
        Assert.Equal(New Object() {5, 2, "TST", "2030", "test-trail"}, {Globals.cc, Globals.course_no, Globals.course_name_short, Globals.year, Globals.course_folder})
    End Sub

    <Fact>
    Public Sub HandleClickedReadsEachFieldOfTheTrailList()
        Dim viewModel As New MainViewModel
        viewModel.HandleClicked()
        Assert.Equal({"TST", "OTH"}, viewModel.Categories.Select(Function(trail) trail.ShortName))
        Dim first = viewModel.Categories(0)
        Assert.Equal(New Object() {5, "Test Trail", "mt", "mk", "md", "pd", "2030", "test-trail", "TST", "Test Trail Race", 2},
                     {first.CategoryId, first.Name, first.MetaTitle, first.MetaKeywords, first.MetaDescription, first.PageDescription, first.Year, first.CategoryName, first.ShortName, first.LongName, first.NumDays})
    End Sub

    <Fact>
    Public Sub HandleClickedKeepsTheListWhenTheResultsAreEmpty()
        Dim viewModel As New MainViewModel
        viewModel.HandleClicked()
        ' Points the trail list at the empty list for one call. Finally restores the URL even if
        ' HandleClicked throws, so later tests still see the full list.
        miteria.My.MySettings.Default("TrailsDataServer") = server.Url & "empty/"
        Try
            viewModel.HandleClicked()
        Finally
            miteria.My.MySettings.Default("TrailsDataServer") = server.Url
        End Try
        ' The count stays 2 from the first call, so an empty results array leaves Categories as it
        ' was.
        Assert.Equal(2, viewModel.Categories.Count)
    End Sub

    <Fact>
    Public Sub NextCopiesEachDaysFitCourseToTheDrive()
        Dim drive = DriveStep(0, "Garmin Edge 520")
        ' The drive letter is typed in without a scan; the files then go to E:/Garmin/Courses
        ' under the work folder.
        drive.cbxDriveLetters.Text = "E:"
        Assert.Equal({"Tracks will now be copied to your Garmin Edge 520", "All files have been uploaded to your Garmin Edge 520, the Miteria application will now close"},
                     MessageBoxes.Answer(Sub() drive.bnDoAPI.PerformClick()))
        AssertCoursesCopied("fit", Path.Combine("E:", "Garmin", "Courses"), "_course.fit")
    End Sub

    <Fact>
    Public Sub NextCopiesGpxCoursesToTheGpxFolder()
        Dim drive = DriveStep(0, "eTrex 30")
        drive.cbxDriveLetters.Text = "E:"
        MessageBoxes.Answer(Sub() drive.bnDoAPI.PerformClick())
        AssertCoursesCopied("gpx", Path.Combine("E:", "Garmin", "gpx"), ".gpx")
    End Sub

    <Fact>
    Public Sub NextReportsADayThatFailsToDownload()
        Dim drive = DriveStep(0, "Garmin Edge 520")
        drive.cbxDriveLetters.Text = "E:"
        ' Raising course_no to 3 after the drive step makes the copy also request day 3, which has
        ' no file on the server. The 404 appears in the second box, after vbCr, in place of the
        ' success message.
        Globals.course_no = 3
        Assert.Equal({"Tracks will now be copied to your Garmin Edge 520", "Ooops, something went wrong" & vbCr & "The remote server returned an error: (404) Not Found."},
                     MessageBoxes.Answer(Sub() drive.bnDoAPI.PerformClick()))
    End Sub

    <Fact>
    Public Sub NextWithoutADriveOnlyWarns()
        Dim drive = DriveStep(0, "Garmin Edge 520")
        Assert.Equal({"Hey, you forgot to select a drive letter or connect a GPS"}, MessageBoxes.Answer(Sub() drive.bnDoAPI.PerformClick()))
        ' No entry starting with E was created in the work folder, so nothing was copied.
        Assert.Empty(Directory.GetFileSystemEntries(workFolder, "E*"))
    End Sub

    <Fact>
    Public Sub FindDeviceClearsTheListBeforeItRescans()
        Dim drive = DriveStep(3, "Bryton Rider 530")
        ' A leftover "X:" entry must be gone after Button1 rescans the drives.
        drive.cbxDriveLetters.Items.Add("X:")
        drive.Button1.PerformClick()
        Assert.DoesNotContain("X:", drive.cbxDriveLetters.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub BackShowsTheWizardAgain()
        Dim drive = DriveStep(3, "Bryton Rider 530")
        drive.Button2.PerformClick()
        Assert.True(miteria.My.MyProject.Forms.Form1.Visible)
        Assert.False(drive.Visible)
    End Sub

    <Fact>
    Public Sub PostdataPostsTheChosenModel()
        Dim form = ChooseModel(0, "Garmin Edge 520")
        ' PerformClick raises Click only on a button that can be selected, so the hidden Button1
        ' is made visible first.
        form.Button1.Visible = True
        form.Button1.PerformClick()
        ' The post is not awaited. SpinUntil polls the server output for up to 5 seconds for the
        ' exact line TrailServer prints (the raw URL, then the body), and on failure the message
        ' lists all output lines.
        Assert.True(Threading.SpinWait.SpinUntil(Function() server.Output.Contains("POST /trails/gpscourse.php?cc=5&gpstype=Garmin%20Edge%20520 &gpstype=Garmin Edge 520"), 5000), String.Join(vbLf, server.Output))
    End Sub

    <Fact>
    Public Sub NextUploadsEachDaysCourseToAConnectedFenix()
        ' The folder "fenix 6" acts as a connected device, and this path matches the device path
        ' \Primary\GARMIN\Courses.
        Dim courses = Path.Combine(workFolder, "devices", "fenix 6", "Primary", "GARMIN", "Courses")
        Directory.CreateDirectory(courses)
        ' An older day 1 file already exists on the device, so the upload has to replace it; the
        ' byte comparison shows it was overwritten.
        File.WriteAllText(Path.Combine(courses, "TST_D1_2030_course.fit"), "an older course")
        Dim form = ChooseModel(0, "Fenix 6")
        Assert.Equal({"Files will now be uploaded", "All your file have been uploaded to your Fenix 6, the Miteria application will now close"},
                     MessageBoxes.Answer(Sub() form.bnDoAPI2.PerformClick()))
        AssertCoursesCopied("fit", courses, "_course.fit")
    End Sub

    <Fact>
    Public Sub NextWithNoFenixConnectedSaysSo()
        ' No device folder exists for this test, so no Fenix is found.
        Dim form = ChooseModel(0, "Fenix 5")
        Assert.Equal({"Fenix not connected"}, MessageBoxes.Answer(Sub() form.bnDoAPI2.PerformClick()))
    End Sub
End Class
