Imports AlsaLor

Public Class PreferenceTests
    Private Shared Function PrefLines() As String()
        Return File.ReadAllLines(Path.Combine(TestEnv.DataDir, "preference.ini"))
    End Function

    <Fact>
    Public Sub CommaAndNumbersAreWrittenToThePreferenceFile()
        Dim f = TestEnv.Main()
        Dim was As Boolean = Ui(Function() f.chkComma.Checked)
        Ui(Sub()
               f.chkComma.Checked = True
               CallPrivate(f, "chkComma_CheckedChanged", f.chkComma, EventArgs.Empty)
               modPref.setPref("window_width", 1234)
           End Sub)
        Assert.Contains("localnumber=yes", PrefLines())
        Assert.Contains("window_width=1234", PrefLines())
        ' A second write replaces the line; getPref reads the file, as after a restart.
        Ui(Sub()
               f.chkComma.Checked = False
               CallPrivate(f, "chkComma_CheckedChanged", f.chkComma, EventArgs.Empty)
           End Sub)
        Assert.Single(PrefLines().Where(Function(l) l.StartsWith("localnumber=")))
        File.AppendAllText(Path.Combine(TestEnv.DataDir, "preference.ini"), "written_outside=abc" & vbLf)
        Assert.Equal("no", modPref.getPref("localnumber", ""))
        Assert.Equal("abc", modPref.getPref("written_outside", ""))
        Assert.Equal("dflt", modPref.getPref("never_set", "dflt"))
        Ui(Sub()
               f.chkComma.Checked = was
               CallPrivate(f, "chkComma_CheckedChanged", f.chkComma, EventArgs.Empty)
           End Sub)
    End Sub

    <Fact>
    Public Sub GetLangGivesTheLoadedTextElseTheDefaultElseNothing()
        TestEnv.Main()
        Dim saved = modLanguage.langDic
        Try
            modLanguage.langDic = New Dictionary(Of String, String)
            Assert.Null(modLanguage.getLang("MsgExitProgram"))
            Assert.Equal("Exit?", modLanguage.getLang("MsgExitProgram", "Exit?"))
            ' The shipped language was copied from the bundled data into the data folder.
            modLanguage.loadLanguage("Deutsch")
            Assert.Equal("Möchten Sie AlsaLor beenden?", modLanguage.getLang("MsgExitProgram", "Exit?"))
            Assert.Null(modLanguage.getLang("NoSuchKey"))
            Assert.Equal("d", modLanguage.getLang("NoSuchKey", "d"))
        Finally
            modLanguage.langDic = saved
        End Try
    End Sub

    <Fact>
    Public Sub ALoadedLanguageRenamesControlsAndColumns()
        Dim f = TestEnv.Main()
        Dim file = Path.Combine(TestEnv.DataDir, "lang", "TestLanguage.ini")
        IO.File.WriteAllText(file, "tabAbout=Über" & vbLf & "ColPrice=Preis" & vbLf)
        Dim saved = modLanguage.langDic
        Dim about As String = Ui(Function() f.tabAbout.Text)
        Dim price As String = Ui(Function() f.colTickerPrice.Text)
        Try
            Ui(Sub()
                   modLanguage.loadLanguage("TestLanguage")
                   CallPrivate(f, "overrideLanguage")
               End Sub)
            Assert.Equal("Über", Ui(Function() f.tabAbout.Text))
            Assert.Equal("Preis", Ui(Function() f.colTickerPrice.Text))
        Finally
            Ui(Sub()
                   f.tabAbout.Text = about
                   f.colTickerPrice.Text = price
               End Sub)
            modLanguage.langDic = saved
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub PrintLogWritesTheDaysLogFile()
        Dim f = TestEnv.Main()
        Dim was As Boolean = Ui(Function() f.chkSaveLog.Checked)
        Ui(Sub()
               f.chkSaveLog.Checked = True
               f.printLog("log line from the test")
               f.chkSaveLog.Checked = was
           End Sub)
        Assert.Contains(Directory.GetFiles(Path.Combine(TestEnv.DataDir, "log"), "*.log"),
                        Function(p) File.ReadAllText(p).Contains(vbTab & ":log line from the test"))
    End Sub

    <Fact>
    Public Sub BackupNowCopiesThePortfolioAndPreferences()
        Dim f = TestEnv.Main()
        Ui(Sub()
               CallPrivate(f, "saveTickerData")
               CallPrivate(f, "btnBackupNow_Click", f.btnBackupNow, EventArgs.Empty)
           End Sub)
        Dim folder = Directory.GetDirectories(Path.Combine(TestEnv.DataDir, "backup"), "manual-backup-*").OrderBy(Function(d) Directory.GetCreationTimeUtc(d)).Last()
        Assert.Equal(File.ReadAllText(Path.Combine(TestEnv.DataDir, "ticker.list")), File.ReadAllText(Path.Combine(folder, "ticker.list")))
        Assert.True(File.Exists(Path.Combine(folder, "preference.ini")))
    End Sub
End Class
