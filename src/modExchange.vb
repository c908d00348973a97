' SKELETON (issue 4): replace with the real module.
Module modExchange
    Public dic_exc As New Dictionary(Of String, Dictionary(Of String, String))
    Public exc_api() As String = {}
    Public exc_symbol(,) As String
    Public exc_coinname(,) As String
    Public exc_coinbase(,) As String
    Public exc_coinquote(,) As String
    Public exc_coindesc(,) As String
    Public exc_coinquotename(,) As String
    Public exc_coinimagekey(,) As String
    Public exc_coinautobasename(,) As String
    Public dic_manualvalues As New Dictionary(Of String, Dictionary(Of String, String))
    Public nameAlias As New Dictionary(Of String, String)
    Public useAlias As Boolean = False
    Public currency_code As New List(Of String) From {"USD"}
    Public currency_symbol As New List(Of String) From {"$"}
    Public currency_name As New List(Of String) From {"United States Dollar"}

    Public Function LoadSettingsAsync(reload As Boolean) As Task
        Return Task.CompletedTask
    End Function
    Public Function getIndexByExcID(excID As String) As Integer
        Return -1
    End Function
    Public Function getExcNameByExcID(excID As String) As String
        Return ""
    End Function
    Public Function getExcNameByKey(key As String) As String
        Return ""
    End Function
    Public Function getCoinNameByKey(key As String) As String
        Return ""
    End Function
    Public Function getCoinBaseByKey(key As String) As String
        Return ""
    End Function
    Public Function getCoinQuoteByKey(key As String) As String
        Return ""
    End Function
    Public Function getCoinDescByKey(key As String) As String
        Return ""
    End Function
    Public Function getBaseNameByKey(key As String) As String
        Return ""
    End Function
    Public Function getQuoteNameByKey(key As String) As String
        Return ""
    End Function
    Public Function getNameBySymbol(symbol As String) As String
        Return ""
    End Function
    Public Function existCurrentKey(key As String) As Boolean
        Return False
    End Function
    Public Function isManualExchange(excID As String) As Boolean
        Return False
    End Function
    Public Function ReplaceManualVariables(template As String, fields As Dictionary(Of String, String)) As String
        Return template
    End Function
End Module
