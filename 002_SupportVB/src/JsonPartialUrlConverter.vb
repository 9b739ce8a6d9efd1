Imports System
Imports Newtonsoft.Json

''' <summary>
''' Converts strings to absolute URLs
''' </summary>
Public NotInheritable Class JsonPartialUrlConverter
    Inherits JsonConverter

    Private ReadOnly prefix As String = String.Empty
    Private ReadOnly fallback As String = String.Empty

    ''' <summary>
    ''' Converts a string to absolute URL using the given prefix
    ''' </summary>
    Public Sub New(prefixUri As String)
        ' An empty fallback makes non-string values read as Nothing.
        Me.New(prefixUri, String.Empty)
    End Sub
    ''' <summary>
    ''' Converts a string to absolute URL using the given prefix, if successful, or returns the given fallback as absolute URL otherwise
    ''' </summary>
    Public Sub New(prefixUri As String, fallbackUri As String)
        prefix = prefixUri
        fallback = fallbackUri
    End Sub

    Public Overrides Function CanConvert(objectType As Type) As Boolean
        ' Only properties of type Uri use this converter.
        Return objectType Is GetType(Uri)
    End Function

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
        ' Only string tokens are joined to the prefix, with no separator added, so the prefix must
        ' end in any needed slash. The joined text must form an absolute address. Other tokens
        ' give the fallback, or Nothing when it is empty.
        Return If(reader.TokenType = JsonToken.String, New Uri(prefix + DirectCast(reader.Value, String)), If(String.IsNullOrEmpty(fallback), Nothing, New Uri(fallback)))
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
        Throw New NotImplementedException()
    End Sub
End Class
