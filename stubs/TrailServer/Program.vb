' Stand-in for the servers the program calls (course files, the trail list, the brand pages and
' the postdata endpoint), which can't be had here. Usage: TrailServer <port> <folder>. It listens
' on 127.0.0.1 only, answers a GET with the file at that path under the folder (404 when there is
' none) and a POST with 200 after printing its body.
Imports System.IO
Imports System.Net

Module Program

    Sub Main(args As String())
        Dim root = Path.GetFullPath(args(1))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("TrailServer serving " & root & " on http://127.0.0.1:" & args(0) & "/")
        Do
            Dim context = listener.GetContext()
            Dim request = context.Request
            Dim response = context.Response
            If request.HttpMethod = "POST" Then
                Using reader As New StreamReader(request.InputStream)
                    Console.WriteLine("POST " & request.RawUrl & " " & reader.ReadToEnd())
                End Using
            Else
                Dim filePath = Path.Combine(root, Uri.UnescapeDataString(request.Url.AbsolutePath).TrimStart("/"c))
                If File.Exists(filePath) Then
                    Dim content = File.ReadAllBytes(filePath)
                    response.OutputStream.Write(content, 0, content.Length)
                Else
                    response.StatusCode = 404
                End If
                Console.WriteLine(request.HttpMethod & " " & request.RawUrl & " " & response.StatusCode)
            End If
            response.Close()
        Loop
    End Sub
End Module
