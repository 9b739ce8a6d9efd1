' Downloads the trails list as JSON from the configured server and copies its categories into a
' bindable list. HandleClicked runs this fetch synchronously on the caller's thread.
Imports Support.VB
Imports System.ComponentModel
Imports System.IO
Imports System.Net

Imports miteria.Models

Namespace ViewModels
Public Class MainViewModel

    Property Categories As New BindingList(Of Category)

    Public Sub HandleClicked()
        GetData()
    End Sub

    Private Sub GetData()
        ' Sets TLS 1.2 for the whole process before the request is created.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Dim request = CType(WebRequest.Create(My.Settings.TrailsDataServer & "trails/list.json"), HttpWebRequest)
        Dim response = CType(request.GetResponse(), HttpWebResponse)
        Dim jsonResp = New StreamReader(response.GetResponseStream()).ReadToEnd()
        response.Close()
        Dim parsed = JsonHelper.ToClass(Of Response(Of Category))(jsonResp)
        ' A null parse result, null results or zero results leave the existing Categories
        ' untouched instead of clearing them.
        If ((parsed IsNot Nothing) AndAlso
            (parsed.Results IsNot Nothing) AndAlso
            (parsed.Results.Count > 0)) Then
            Categories.Clear()
            For i = 0 To parsed.Results.Count - 1
                Categories.Add(parsed.Results(i))
            Next
        End If
    End Sub
End Class
End Namespace
