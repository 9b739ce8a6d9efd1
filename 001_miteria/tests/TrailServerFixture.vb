Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Serves a trail list and two days of courses from stubs/TrailServer on 127.0.0.1, and points
''' the program's settings at it.
''' </summary>
Public Class TrailServerFixture
    Implements IDisposable

    ''' <summary>
    ''' A new GUID makes each fixture instance use its own folder in the temp directory, so runs
    ''' never share files; Dispose deletes the folder with everything in it.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "miteria-tests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Url As String
    ''' <summary>
    ''' Holds every line the server prints, starting with its banner. OutputDataReceived fires on a
    ''' worker thread while tests read the queue, so a concurrent queue is used.
    ''' </summary>
    Public ReadOnly Output As New Collections.Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly server As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "trails"))
        ' The first trail has category_id 5, short_name TST, race_year 2030 and num_days 2, the
        ' values the wizard tests expect in Globals; the second entry carries only a few fields.
        File.WriteAllText(Path.Combine(Root, "trails", "list.json"),
            "{""count"":2,""results"":[{""category_id"":5,""name"":""Test Trail"",""meta_title"":""mt"",""meta_keywords"":""mk"",""meta_description"":""md"",""page_description"":""pd"",""race_year"":""2030"",""category_name"":""test-trail"",""short_name"":""TST"",""long_name"":""Test Trail Race"",""num_days"":2}," &
            "{""category_id"":6,""short_name"":""OTH"",""num_days"":4}]}")
        ' An empty trail list, reached at Url & "empty/", so a test can point TrailsDataServer at
        ' a list with no results.
        Directory.CreateDirectory(Path.Combine(Root, "empty", "trails"))
        File.WriteAllText(Path.Combine(Root, "empty", "trails", "list.json"), "{""count"":0,""results"":[]}")
        For Each courseFormat In {"fit", "gpx"}
            Directory.CreateDirectory(Path.Combine(Root, "trails", "courses", "5", courseFormat))
        Next
        ' Writes days 1 and 2 of category 5 in both formats, for example
        ' fit/TST_D2_2030_course.fit containing "fit day 2". No day 3 file exists, so the server
        ' answers 404 when day 3 is requested.
        For day = 1 To 2
            File.WriteAllText(CourseFile("fit", "TST_D" & day & "_2030_course.fit"), "fit day " & day)
            File.WriteAllText(CourseFile("gpx", "TST_D" & day & "_2030.gpx"), "gpx day " & day)
        Next

        ' Binding to port 0 lets the OS choose a free port; the probe is stopped so the server
        ' process can take that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim started As New ManualResetEventSlim
        server = New Process With {.StartInfo = New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TrailServer.exe") & """ " & port & " """ & Root & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler server.OutputDataReceived,
            Sub(sender, e)
                Output.Enqueue(e.Data)
                ' The first line the server prints is its banner, written after listener.Start, so
                ' it signals that requests can be accepted; Wait fails the fixture after 30
                ' seconds.
                started.Set()
            End Sub
        server.Start()
        server.BeginOutputReadLine()
        Assert.True(started.Wait(30000), "TrailServer did not start")
        Url = "http://127.0.0.1:" & port & "/"

        ' These settings are changed in memory for the whole collection, and all four servers
        ' point at the one local URL.
        Dim settings = miteria.My.MySettings.Default
        settings("PingHost") = "127.0.0.1"
        settings("MiteriaServer") = Url
        settings("TrailCoursesServer") = Url
        settings("TrailsDataServer") = Url
    End Sub

    ''' <summary>
    ''' Path of a served course file, which the tests compare with the copy the program made.
    ''' </summary>
    Public Function CourseFile(courseFormat As String, name As String) As String
        Return Path.Combine(Root, "trails", "courses", "5", courseFormat, name)
    End Function

    ''' <summary>
    ''' Stops the server process and removes Root with all its files.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' One fixture is shared by every class in the "TrailServer" collection, so the server starts once.
''' Parallel test runs are disabled, so tests never change the shared settings at the same time.
''' </summary>
<CollectionDefinition("TrailServer")>
Public Class TrailServerCollection
    Implements ICollectionFixture(Of TrailServerFixture)
End Class
