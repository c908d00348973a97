''' <summary>
''' The user's language. A language file is dirPref\lang\&lt;name&gt;.ini with key=value lines, all
''' read into langDic. A key that is a control name sets that control's Text (overrideLanguage);
''' the other keys are text keys that getLang looks up (column headers, menus, messages). Without
''' a loaded language langDic is empty and the built-in English texts stay.
''' </summary>
Module modLanguage
    Public langDic As New Dictionary(Of String, String)

    ''' <summary>The loaded language's text for key, else defaultText (Nothing when none is given).</summary>
    Public Function getLang(key As String, Optional defaultText As String = Nothing) As String
        If langDic.ContainsKey(key) Then Return langDic(key)
        Return defaultText
    End Function

    ''' <summary>Replaces the loaded texts with those of dirPref\lang\&lt;name&gt;.ini.</summary>
    Public Sub loadLanguage(name As String)
        langDic = readIniFile(Path.Combine(dirPref(), "lang", name & ".ini"))
    End Sub
End Module
