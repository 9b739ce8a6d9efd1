' Turns a JSON count of seconds, measured from the moment of deserialization, into an absolute UTC
' DateTime.
Imports System
Imports Newtonsoft.Json

''' <summary>
''' Converts a Unix timestamp to absolute UTC time
''' </summary>
Public NotInheritable Class JsonUnixTimespanToDateConverter
    Inherits JsonConverter
    Public Overrides Function CanConvert(objectType As Type) As Boolean
        Return objectType Is GetType(TimeSpan) OrElse objectType Is GetType(TimeSpan?)
    End Function

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
        Dim seconds As Integer = 0
        If Int32.TryParse(Convert.ToString(reader.Value), seconds) Then
            ' For example, 3600 gives one hour after the current UTC time, and zero or a negative
            ' count gives DateTime.MaxValue. A value that does not parse as a whole Int32 returns
            ' Nothing.
            Return If(seconds > 0, DateTime.UtcNow + New TimeSpan(0, 0, seconds), DateTime.MaxValue)
        Else
            Return Nothing
        End If
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
        Throw New NotImplementedException()
    End Sub
End Class
