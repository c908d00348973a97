''' <summary>
''' The update check (checkUpdateAsync) against the update stand-in, whose database.xml is the
''' shipped database with a newer version and one more coin (binance|SOLUSDT).
''' </summary>
Public Class UpdateTests
    Private ReadOnly database As String = Ui(Function() Path.Combine(AlsaLor.dirPref(), "exchanges.bti"))
    Private ReadOnly previous As String = Path.Combine(DataDir, "exchanges_previous.bti")

    ''' <summary>Runs checkUpdateAsync(mode) against the stand-in, the database as it is before.</summary>
    Private Sub CheckUpdate(f As AlsaLor.frmmain, mode As Integer)
        Ui(Sub() AlsaLor.setPref("service_url", StubUrl & "service/"))
        SyncLock Messages
            Messages.Clear()
        End SyncLock
        UiAwait(Function() CallPrivate(f, "checkUpdateAsync", mode))
    End Sub

    <Fact>
    Public Sub NewerDatabaseIsDownloadedKeptAsPreviousAndReloaded()
        Dim f = TestEnv.Main()
        Dim original = File.ReadAllText(database)
        File.Delete(previous)
        Try
            CheckUpdate(f, 2)
            Assert.Contains("SOLUSDT", File.ReadAllText(database))
            Assert.Equal(original, File.ReadAllText(previous))
            Assert.Equal(original, File.ReadAllText(Path.Combine(DataDir, "backup", "exchanges_previous.bti")))
            Dim deadline = Now.AddSeconds(20)
            While Not Ui(Function() AlsaLor.existCurrentKey("binance|SOLUSDT")) AndAlso Now < deadline
                Threading.Thread.Sleep(200)
            End While
            Assert.True(Ui(Function() AlsaLor.existCurrentKey("binance|SOLUSDT")))
            Assert.True(Ui(Function() f.btnCheckUpdate.Enabled AndAlso f.btnForceContentUpdate.Enabled))

            ' Now the database is as new as the service's: the check says so and downloads nothing.
            File.Delete(previous)
            CheckUpdate(f, 2)
            Assert.Contains(Messages, Function(m) m.Contains("latest"))
            Assert.False(File.Exists(previous))
        Finally
            File.WriteAllText(database, original)
            UiAwait(Function() AlsaLor.LoadSettingsAsync(True))
        End Try
    End Sub

    <Fact>
    Public Sub InvalidDatabaseLeavesTheDatabaseAsItWas()
        Dim f = TestEnv.Main()
        Dim original = File.ReadAllText(database)
        Environment.SetEnvironmentVariable("STUB_UPDATE_INVALID", "1")
        Try
            CheckUpdate(f, 3)
        Finally
            Environment.SetEnvironmentVariable("STUB_UPDATE_INVALID", Nothing)
        End Try
        Assert.Equal(original, File.ReadAllText(database))
        Assert.Contains(Messages, Function(m) m.Contains("invalid"))
    End Sub
End Class
