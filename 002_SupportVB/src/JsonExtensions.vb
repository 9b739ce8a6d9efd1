Imports System.Collections.Generic
Imports Newtonsoft.Json.Linq

''' <summary>
''' Extend the JSON library with new methods
''' </summary>
Public Module JsonExtensions
    ''' <summary>
    ''' Method providing "Find All" functionality in a JSON tree
    ''' </summary>
    ''' <param name="containerToken">Container token. All children will be scanned recursively.</param>
    ''' <param name="name">Name of the node in the tree to find.</param>
    Public Function FindTokens(containerToken As JToken, name As String) As List(Of JToken)
        ' One list is shared across the whole recursion and keeps document order.
        Dim matches As New List(Of JToken)
        FindTokens(containerToken, name, matches)
        Return matches
    End Function

    ''' <summary>
    ''' Method providing "Find All" functionality in a JSON tree
    ''' </summary>
    ''' <param name="containerToken">Container token. All children will be scanned recursively.</param>
    ''' <param name="name">Name of the node in the tree to find.</param>
    ''' <param name="matches">List with nodes that match criteria.</param>
    Private Sub FindTokens(containerToken As JToken, name As String, matches As List(Of JToken))
        ' Only objects and arrays are searched. Any other token adds nothing, and a property's
        ' name is checked only inside an object.
        If containerToken.Type = JTokenType.[Object] Then
            For Each child As JProperty In containerToken.Children(Of JProperty)()
                If child.Name = name Then
                    matches.Add(child.Value)
                End If
                ' A matched value is searched as well, so nested nodes with the same name are all
                ' returned, outer first.
                FindTokens(child.Value, name, matches)
            Next
        ElseIf containerToken.Type = JTokenType.Array Then
            For Each child As JToken In containerToken.Children()
                ' Array items carry no names, so each item is only searched further.
                FindTokens(child, name, matches)
            Next
        End If
    End Sub
End Module
