Public Class IconTests
    ''' <summary>Adds a row as the add path builds it (name and 15 sub-items) to listTicker.</summary>
    Private Shared Function AddRow(f As AlsaLor.frmmain, key As String) As Integer
        Dim item As New ListViewItem(Enumerable.Repeat("0", 16).ToArray())
        item.Tag = key
        f.listTicker.Items.Add(item)
        Return item.Index
    End Function

    ''' <summary>Removes the rows added by a test and saves the list as it was.</summary>
    Private Shared Sub RemoveRows(f As AlsaLor.frmmain, ParamArray keys As String())
        For Each item As ListViewItem In f.listTicker.Items.Cast(Of ListViewItem).ToList()
            If keys.Contains(CStr(item.Tag)) Then item.Remove()
        Next
        Try
            CallPrivate(f, "saveTickerData")
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub SubitemIconIsReadBackAndStaysWithItsRowWhenMovedUp()
        Dim f = TestEnv.Main()
        Dim result = Ui(Function()
                            ' The list takes a selection once it is shown, as when the user opens its tab.
                            Dim shownTab = f.tabControl.SelectedTab
                            f.tabControl.SelectedTab = f.tabTicker
                            Try
                                Dim first = AddRow(f, "test_icon|A")
                                Dim second = AddRow(f, "test_icon|B")
                                f.listTicker.AddIconToSubitem(first, 1, 3)
                                f.listTicker.AddIconToSubitem(second, 1, 5)
                                Dim readBack = f.listTicker.IconNumberForSubitem(first, 1)
                                f.listTicker.Items(second).Selected = True
                                CallPrivate(f, "btnTickerUp_Click", f.btnTickerUp, EventArgs.Empty)
                                Return {readBack, If(CStr(f.listTicker.Items(first).Tag) = "test_icon|B", 1, 0),
                                        f.listTicker.IconNumberForSubitem(first, 1), f.listTicker.IconNumberForSubitem(second, 1)}
                            Finally
                                RemoveRows(f, "test_icon|A", "test_icon|B")
                                f.tabControl.SelectedTab = shownTab
                            End Try
                        End Function)
        Assert.Equal({3, 1, 5, 3}, result)
    End Sub

    <Fact>
    Public Sub HeaderMenuHidesAndShowsAColumn()
        Dim f = TestEnv.Main()
        Dim toggle = Function() As Integer
                         ' The menu opens only for a click on the header band.
                         Cursor.Position = f.listTicker.PointToScreen(New Point(20, 5))
                         Dim opening As New CancelEventArgs()
                         CallPrivate(f, "menuStripForTicker_Opening", GetPrivate(f, "menuStripForTicker"), opening)
                         Assert.False(opening.Cancel)
                         Dim menu = CType(GetPrivate(f, "menuStripForTicker"), ContextMenuStrip)
                         menu.Items.Cast(Of ToolStripItem).First(Function(x) x.Text = f.colTickerExchange.Text).PerformClick()
                         Return f.colTickerExchange.Width
                     End Function
        Dim before = Ui(Function() f.colTickerExchange.Width)
        Assert.Equal(0, Ui(toggle))
        Assert.Equal(before, Ui(toggle))
    End Sub
End Class
