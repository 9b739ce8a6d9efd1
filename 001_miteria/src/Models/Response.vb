' Generic envelope for list responses: results deserialize as a list of TModel, next to the count,
' echoed params, type text and pagination block.
Imports Newtonsoft.Json

Namespace Models
Public Class Response(Of TModel As Class)
    <JsonProperty("count")> Public Property Count As Integer
    <JsonProperty("results")> Public Property Results As IList(Of TModel)
    <JsonProperty("params")> Public Property Params As Params
    <JsonProperty("type")> Public Property Type As String
    <JsonProperty("pagination")> Public Property Pagination As Pagination
End Class
End Namespace
