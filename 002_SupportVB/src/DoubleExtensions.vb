Public Module DoubleExtensions
    ''' <summary>
    ''' Converts a Unix date to a .NET DateTime
    ''' </summary>
    Public Function FromUnixDate(ByVal unixDate As Double?) As Date
        ' A null value counts as zero seconds and gives Epoch itself.
        Return Unix.Epoch.AddSeconds(unixDate.GetValueOrDefault())
    End Function
    ''' <summary>
    ''' Converts a Unix date to a .NET DateTime
    ''' </summary>
    Public Function FromUnixDate(ByVal unixDate As Double) As Date
        ' Seconds are added to the UTC Epoch, so 86400 gives one day after Epoch, in UTC.
        Return Unix.Epoch.AddSeconds(unixDate)
    End Function
End Module
