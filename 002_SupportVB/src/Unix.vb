' Holds the Unix epoch, midnight UTC on 1 January 1970.
Imports System

Friend Module Unix
    Friend ReadOnly Epoch As New Date(1970, 1, 1, 0, 0, 0, 0, DateTimeKind.Utc)
End Module
