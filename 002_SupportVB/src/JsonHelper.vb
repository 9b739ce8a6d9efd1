Imports System
Imports System.Collections.Generic
Imports Newtonsoft.Json

''' <summary>
''' Helper module to convert classes back and forth from JSON
''' </summary>
Public Module JsonHelper
    ''' <summary>
    ''' Converts a Class into a JSON string
    ''' </summary>
    Public Function FromClass(Of T)(data As T, Optional isEmptyToNull As Boolean = False, Optional jsonSettings As JsonSerializerSettings = Nothing) As String
        Dim json As String = String.Empty
        ' Nothing gives an empty string, not the text "null".
        If Not EqualityComparer(Of T).Default.Equals(data, Nothing) Then
            json = JsonConvert.SerializeObject(data, jsonSettings)
        End If
        ' Only an exact "{}" becomes "null". An empty string from Nothing stays empty.
        Return If(isEmptyToNull, If(json = "{}", "null", json), json)
    End Function

    ''' <summary>
    ''' Converts a raw JSON string into a class of type "T"
    ''' </summary>
    Public Function ToClass(Of T)(data As String, Optional jsonSettings As JsonSerializerSettings = Nothing) As T
        Dim result As T = Nothing
        ' Null or empty text gives the default of T without calling the parser.
        If Not String.IsNullOrEmpty(data) Then
            result = If(jsonSettings Is Nothing, JsonConvert.DeserializeObject(Of T)(data), JsonConvert.DeserializeObject(Of T)(data, jsonSettings))
        End If
        Return result
    End Function
End Module
