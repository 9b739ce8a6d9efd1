''' <summary>
''' Calls each public call of SupportVB on data it makes and prints what comes back.
''' </summary>
Module Program

    ''' <summary>
    ''' Page is read through the JsonPartialUrlConverter passed in Main's settings, and OpenUntil
    ''' through the attribute's converter, which counts seconds from now.
    ''' </summary>
    Class Trail
        Public Property Name As String
        Public Property Page As Uri
        <JsonConverter(GetType(JsonUnixTimespanToDateConverter))>
        Public Property OpenUntil As Date
    End Class

    Sub Main()
        Console.WriteLine("FromUnixDate(86400): " & FromUnixDate(86400.0).ToString("o"))
        ' A null Double? gives the epoch, 1970-01-01T00:00:00Z.
        Console.WriteLine("FromUnixDate(Nothing): " & FromUnixDate(CType(Nothing, Double?)).ToString("o"))

        Dim document = JToken.Parse("{""name"":""Alpine"",""days"":[{""name"":""Day 1""},{""name"":""Day 2""}]}")
        Console.WriteLine("FindTokens(name): " & String.Join(", ", FindTokens(document, "name")))

        Console.WriteLine("FromClass(New With {Alpine, 2}): " & FromClass(New With {.Name = "Alpine", .Days = 2}))
        ' The type argument is written out because Nothing carries no type; the call prints an
        ' empty pair of quotes.
        Console.WriteLine("FromClass(Nothing): """ & FromClass(Of Trail)(Nothing) & """")
        ' An object with no properties would give "{}", but isEmptyToNull turns it into "null".
        Console.WriteLine("FromClass(New Object, isEmptyToNull): " & FromClass(New Object(), isEmptyToNull:=True))

        Dim settings As New JsonSerializerSettings With {.Converters = {New JsonPartialUrlConverter("https://trails.test/pages/", "https://trails.test/pages/none")}}
        Dim trail = ToClass(Of Trail)("{""Name"":""Alpine"",""Page"":""alpine.php"",""OpenUntil"":3600}", settings)
        Console.WriteLine("ToClass: Name=" & trail.Name & ", Page (JsonPartialUrlConverter)=" & trail.Page.ToString() & ", OpenUntil (JsonUnixTimespanToDateConverter, now + 3600 s)=" & trail.OpenUntil.ToString("o"))
        ' An OpenUntil of 0 gives Date.MaxValue instead of the current time.
        Dim other = ToClass(Of Trail)("{""Page"":7,""OpenUntil"":0}", settings)
        Console.WriteLine("ToClass with a number for Page and 0 for OpenUntil: Page=" & other.Page.ToString() & ", OpenUntil=" & other.OpenUntil.ToString("o"))
        Console.WriteLine("ToClass(""""): " & If(ToClass(Of Trail)("") Is Nothing, "Nothing", "a trail"))
    End Sub
End Module
