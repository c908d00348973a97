Public Class ProTests
    <Fact>
    Public Sub LicenceIsNotValidAgainstTheStandIn()
        Ui(Sub() AlsaLor.modPref.setPref("licence_url", TestEnv.StubUrl & "licence/check"))
        ' The answer is kept for the session: forget it, so that the stand-in is asked.
        GetType(AlsaLor.frmmain).Assembly.GetType("AlsaLor.modPRO").GetField("proStatus", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Assert.Equal("invalid", Ui(Function() AlsaLor.modPRO.isPRO()))
    End Sub

    <Fact>
    Public Sub AlarmMessageOpensThePopUpWithItsText()
        Dim f = TestEnv.Main()
        Dim shown = Ui(Function()
                           CallPrivate(f, "CondMessage", "[Bitcoin] of [Local] is now above 1 USDT")
                           Dim alert = Application.OpenForms.OfType(Of AlsaLor.frmalert).Last()
                           Dim result = alert.Visible & "|" & alert.labMsg.Text
                           alert.Close()
                           Return result
                       End Function)
        Assert.Equal("True|[Bitcoin] of [Local] is now above 1 USDT", shown)
    End Sub

    <Fact>
    Public Sub AutoLaunchCreatesAndRemovesTheLauncher()
        Dim f = TestEnv.Main()
        Dim launcher = Path.Combine(AlsaLor.modPref.dirStartUp, "AlsaLorLauncher.lnk")
        Dim tick = Sub(ticked As Boolean) Ui(Sub()
                                             f.chkAutoLaunch.Checked = ticked
                                             CallPrivate(f, "chkAutoLaunch_CheckedChanged", f.chkAutoLaunch, EventArgs.Empty)
                                         End Sub)
        tick(True)
        Assert.Contains(Application.ExecutablePath, File.ReadAllText(launcher))
        ' The next start shows the box ticked while the launcher is there.
        Assert.True(Ui(Function()
                           Dim nextStart As New AlsaLor.frmmain()
                           CallPrivate(nextStart, "frmmain_Load", nextStart, EventArgs.Empty)
                           Return nextStart.chkAutoLaunch.Checked
                       End Function))
        tick(False)
        Assert.False(File.Exists(launcher))
    End Sub
End Class
