' Holds the request parameters echoed back by a list response, read from its "tag" key.
Imports Newtonsoft.Json

Namespace Models
Public Class Params
    <JsonProperty("tag")> Public Property Tag As String
End Class
End Namespace
