''' <summary>
''' Checks each SupportVB helper against small JSON texts and the two classes declared here: Link
''' holds a URL field and Expiry uses the Unix timespan converter. FromUnixDate counts seconds from
''' the UTC epoch, and Nothing gives the epoch itself. FindTokens returns matches for a key at any
''' depth, placing an outer match before the matches nested inside it and following arrays in
''' document order. FromClass gives an empty string for Nothing, and gives "null" for an object with
''' no properties only when isEmptyToNull is set; ToClass of empty text gives the type's default.
''' JsonPartialUrlConverter joins a string onto its prefix and maps a non-string to the fallback
''' URL, or to Nothing when there is none. The timespan converter adds the seconds to the current
''' UTC time and gives Date.MaxValue for zero (even written as "0") or a negative value.
''' </summary>
Public Class SupportTests

    Public Class Link
        Public Property Href As Uri
    End Class

    Public Class Expiry
        <JsonConverter(GetType(JsonUnixTimespanToDateConverter))>
        Public Property ExpiresAt As Date
    End Class

    <Fact>
    Public Sub FromUnixDateCountsSecondsFromTheUtcEpoch()
        Dim dayAfter = FromUnixDate(86400.0)
        Assert.Equal(New Date(1970, 1, 2, 0, 0, 0, DateTimeKind.Utc), dayAfter)
        Assert.Equal(DateTimeKind.Utc, dayAfter.Kind)
        Assert.Equal(New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc), FromUnixDate(CType(Nothing, Double?)))
    End Sub

    <Fact>
    Public Sub FindTokensFindsNestedAndArrayHeldMatchesOuterFirst()
        Dim document = JToken.Parse("{""id"":{""id"":2,""x"":1},""list"":[{""id"":3},{""y"":{""id"":4}}],""other"":5}")
        Assert.Equal({"{""id"":2,""x"":1}", "2", "3", "4"}, FindTokens(document, "id").Select(Function(token) token.ToString(Formatting.None)))
        Assert.Empty(FindTokens(document, "missing"))
    End Sub

    <Fact>
    Public Sub FromClassGivesEmptyForNothingAndNullForAnEmptyObjectOnlyWhenAsked()
        Assert.Equal("", FromClass(Of Link)(Nothing, isEmptyToNull:=True))
        Assert.Equal("{}", FromClass(New Object()))
        Assert.Equal("null", FromClass(New Object(), isEmptyToNull:=True))
        Assert.Equal("{""Href"":null}", FromClass(New Link, isEmptyToNull:=True))
    End Sub

    <Fact>
    Public Sub ToClassOfEmptyTextIsTheDefault()
        Assert.Null(ToClass(Of Link)(""))
        Assert.Equal(0, ToClass(Of Integer)(""))
        Assert.Equal("http://a.test/b", ToClass(Of Link)("{""Href"":""http://a.test/b""}").Href.ToString())
    End Sub

    <Fact>
    Public Sub PartialUrlConverterJoinsThePrefixOrFallsBack()
        Dim withFallback As New JsonSerializerSettings With {.Converters = {New JsonPartialUrlConverter("http://host.test/files/", "http://host.test/none")}}
        Dim withoutFallback As New JsonSerializerSettings With {.Converters = {New JsonPartialUrlConverter("http://host.test/files/")}}
        Assert.Equal("http://host.test/files/a.gpx", ToClass(Of Link)("{""Href"":""a.gpx""}", withFallback).Href.ToString())
        Assert.Equal("http://host.test/none", ToClass(Of Link)("{""Href"":42}", withFallback).Href.ToString())
        Assert.Null(ToClass(Of Link)("{""Href"":42}", withoutFallback).Href)
    End Sub

    <Fact>
    Public Sub UnixTimespanConverterGivesAFutureTimeOrTheMaximum()
        Dim before = Date.UtcNow
        Dim expiresAt = ToClass(Of Expiry)("{""ExpiresAt"":3600}").ExpiresAt
        Assert.InRange(expiresAt, before.AddSeconds(3600), Date.UtcNow.AddSeconds(3600))
        Assert.Equal(Date.MaxValue, ToClass(Of Expiry)("{""ExpiresAt"":""0""}").ExpiresAt)
        Assert.Equal(Date.MaxValue, ToClass(Of Expiry)("{""ExpiresAt"":-5}").ExpiresAt)
    End Sub
End Class
