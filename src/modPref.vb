''' <summary>
''' The per-user data folder, the preferences and the values every part of the program shares.
''' </summary>
Module modPref
    ' Percent zoom of the bar widget; 100 is the skin's own height.
    Public global_ini_zoomfactor_bar As Integer = 100
    ' Monitor scale in percent; 0 is auto. cboScaling sets it together with the "scaling" preference.
    Public global_ini_scaling As Integer = 0
    Public global_ini_expandbar As Boolean = False
    ' "yes" or "no", taken from the box skin's settings.ini.
    Public global_ini_shadow As String = "no"
    ' Prefixes put before trade links and exchange links. No setting gives one, so they stay empty.
    Public params_tradeurl_prefix As String = ""
    Public params_gopage_prefix As String = ""
    ' Every request of the program shares this one handler (and its connections).
    Public defaultHandler As New Net.Http.HttpClientHandler()
    Public defaultUserAgent As String = "AlsaLor"
    Public defaultTimeOutSeconds As Integer = 15
    ' The folder for the launcher shortcut of chkAutoLaunch. Mono has no Startup folder; there the
    ' autostart folder of the user's config folder is used (for example ~/.config/autostart).
    Public dirStartUp As String = If(Environment.GetFolderPath(Environment.SpecialFolder.Startup) <> "", Environment.GetFolderPath(Environment.SpecialFolder.Startup), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart"))

    Private ReadOnly prefLock As New Object
    Private dataCopied As Boolean

    ''' <summary>
    ''' The data folder, ApplicationData\AlsaLor. The first call of a run creates it and copies
    ''' into it the bundled data (the exe folder's data\) where files are missing.
    ''' </summary>
    Public Function dirPref() As String
        Dim dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "AlsaLor")
        SyncLock prefLock
            If Not dataCopied Then
                Directory.CreateDirectory(dir)
                copyMissing(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"), dir)
                dataCopied = True
            End If
        End SyncLock
        Return dir
    End Function

    ' Copies the files of src and its subfolders into dest, leaving files that dest already has.
    Private Sub copyMissing(src As String, dest As String)
        If Not Directory.Exists(src) Then Exit Sub
        Directory.CreateDirectory(dest)
        For Each f As String In Directory.GetFiles(src)
            If Not File.Exists(Path.Combine(dest, Path.GetFileName(f))) Then File.Copy(f, Path.Combine(dest, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(src)
            copyMissing(d, Path.Combine(dest, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>
    ''' Reads a file of key=value lines. Lines without "=" (such as [section] headers) are skipped;
    ''' a missing file gives no keys. The value is everything after the first "=".
    ''' </summary>
    Friend Function readIniFile(iniPath As String) As Dictionary(Of String, String)
        Dim dic As New Dictionary(Of String, String)
        If File.Exists(iniPath) Then
            For Each line As String In File.ReadAllLines(iniPath, Encoding.UTF8)
                If line.IndexOf("=") > 0 Then dic(line.Substring(0, line.IndexOf("="))) = line.Substring(line.IndexOf("=") + 1)
            Next
        End If
        Return dic
    End Function

    ''' <summary>The preference key from dirPref\preference.ini, or defaultValue when it is not there.</summary>
    Public Function getPref(key As String, defaultValue As String) As String
        SyncLock prefLock
            Dim pref = readIniFile(Path.Combine(dirPref(), "preference.ini"))
            If pref.ContainsKey(key) Then Return pref(key)
        End SyncLock
        Return defaultValue
    End Function

    ''' <summary>
    ''' Writes key=value into dirPref\preference.ini at once, replacing the key's line or adding one.
    ''' Numbers are written as text.
    ''' </summary>
    Public Sub setPref(key As String, value As Object)
        SyncLock prefLock
            Dim prefPath As String = Path.Combine(dirPref(), "preference.ini")
            Dim lines As New List(Of String)
            If File.Exists(prefPath) Then lines.AddRange(File.ReadAllLines(prefPath, Encoding.UTF8))
            Dim i As Integer = lines.FindIndex(Function(l) l.StartsWith(key & "="))
            If i >= 0 Then lines(i) = key & "=" & CStr(value) Else lines.Add(key & "=" & CStr(value))
            ' Written without a byte order mark, so the first line stays a plain key=value line.
            File.WriteAllLines(prefPath, lines, New UTF8Encoding(False))
        End SyncLock
    End Sub

    ''' <summary>The key from another key=value file (a skin's settings.ini), or "" when it is not there.</summary>
    Public Function getPrefFrom(key As String, iniPath As String) As String
        Dim ini = readIniFile(iniPath)
        If ini.ContainsKey(key) Then Return ini(key)
        Return ""
    End Function

    Public Function YesNoConvert(value As Boolean) As String
        Return If(value, "yes", "no")
    End Function

    Public Function YesNoConvert(value As String) As Boolean
        Return value = "yes"
    End Function
End Module
