Public Class StartTests
    <Fact>
    Public Sub ProgramStartsOnAFreshDataFolder()
        Dim f = TestEnv.Main()
        Assert.True(Ui(Function() f.Visible))
        Assert.Equal(6, Ui(Function() f.tabControl.TabPages.Count))
    End Sub
End Class
