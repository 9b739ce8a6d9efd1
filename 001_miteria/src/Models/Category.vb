' Holds one category record that Newtonsoft.Json fills from snake_case JSON keys, and derives a
' display label from its id.
Imports Newtonsoft.Json

Namespace Models
Public Class Category
    <JsonProperty("category_id")> Public Property CategoryId As Integer
    <JsonProperty("name")> Public Property Name As String
    <JsonProperty("meta_title")> Public Property MetaTitle As String
    <JsonProperty("meta_keywords")> Public Property MetaKeywords As String
    <JsonProperty("meta_description")> Public Property MetaDescription As String
    <JsonProperty("page_description")> Public Property PageDescription As String
    ''' <summary>
    ''' The JSON key "race_year" lands in a property named Year, kept as text rather than a number.
    ''' </summary>
    <JsonProperty("race_year")> Public Property Year As String
    <JsonProperty("category_name")> Public Property CategoryName As String
    <JsonProperty("short_name")> Public Property ShortName As String
    <JsonProperty("long_name")> Public Property LongName As String
    <JsonProperty("num_days")> Public Property NumDays As Integer

    Public ReadOnly Property FormattedId As String
        Get
            ' A missing id deserializes to 0, so 0 or a negative id gives "[UNKNOWN]", while id 7
            ' gives "ID# 7".
            If (CategoryId >= 1) Then
                Return String.Format("ID# {0}", CategoryId)
            End If
            Return "[UNKNOWN]"
        End Get
    End Property
End Class
End Namespace
