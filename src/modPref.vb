' SKELETON (issue 3): replace with the real module.
Module modPref
    Public global_ini_zoomfactor_bar As Integer = 100
    Public global_ini_scaling As Integer = 0
    Public global_ini_expandbar As Boolean = False
    Public global_ini_shadow As String = "no"
    Public params_tradeurl_prefix As String = ""
    Public params_gopage_prefix As String = ""
    Public defaultHandler As New Net.Http.HttpClientHandler()
    Public defaultUserAgent As String = "AlsaLor"
    Public defaultTimeOutSeconds As Integer = 15
    Public dirStartUp As String = ""

    Public Function dirPref() As String
        Throw New NotImplementedException()
    End Function

    Public Function getPref(key As String, defaultValue As String) As String
        Return defaultValue
    End Function

    Public Sub setPref(key As String, value As Object)
    End Sub

    Public Function getPrefFrom(key As String, iniPath As String) As String
        Return ""
    End Function

    Public Function YesNoConvert(value As Boolean) As String
        Return If(value, "yes", "no")
    End Function

    Public Function YesNoConvert(value As String) As Boolean
        Return value = "yes"
    End Function
End Module
