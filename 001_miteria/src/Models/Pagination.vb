' Captures the pagination block of a list response; each field is nullable, so an absent or null
' JSON key leaves it Nothing instead of zero.
Imports Newtonsoft.Json

Namespace Models
Public Class Pagination
    <JsonProperty("effective_limit")> Public Property EffectiveLimit As Nullable(Of Integer)
    <JsonProperty("effective_offset")> Public Property EffectiveOffset As Nullable(Of Integer)
    <JsonProperty("effective_page")> Public Property EffectivePage As Nullable(Of Integer)
    <JsonProperty("next_offset")> Public Property NextOffset As Nullable(Of Integer)
    <JsonProperty("next_page")> Public Property NextPage As Nullable(Of Integer)
End Class
End Namespace
