' SKELETON (issue 7): fetching.
Imports Newtonsoft.Json.Linq

Partial Public Class frmmain
    Inherits Form

    Private Async Function getTickerFromWebAsync(url As String, client As HttpClient, excid As String, symbol As String, batch As Boolean, batchForce As Boolean) As Task(Of Dictionary(Of String, String))
        Return Nothing
    End Function

    Private Async Function getTickerFromWebAsyncPOST(url As String, client As HttpClient, bodyTemplate As String, excid As String, symbol As String, batch As Boolean, batchForce As Boolean) As Task(Of Dictionary(Of String, String))
        Return Nothing
    End Function

    Private Function ProcessEvalEquation(expression As String, json As JToken, key As String, base As String, quote As String) As String
        Return ""
    End Function
End Class
