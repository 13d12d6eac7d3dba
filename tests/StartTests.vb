Public Class StartTests
    <Fact>
    Public Sub FirstStartShowsTrialThenDefaultSettingsThenMonitors()
        Ui.Reset()
        OnForm(Of frmDefaultSettings)(Sub(f) f.btnSet.PerformClick())
        File.Delete(IniPath)
        Dim l_main As New frmMain
        l_main.Show()
        Pump()
        Assert.Equal({"frmTryMode", "frmDefaultSettings"}, Shown)
        Assert.Equal("簡単世代バックアップ - ファイルの更新を監視中", l_main.Text)
        Assert.True(g_bTryMode)
        Assert.True(File.Exists(IniPath))
        l_main.Close()
    End Sub
End Class
