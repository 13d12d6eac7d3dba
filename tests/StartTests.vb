''' <summary>
''' Covers what happens when frmMain opens: the first-start dialogs, the trial and license dialog,
''' restoring the saved window, the check for a second running copy, and the default settings
''' dialog. Most tests use Ui.Start, which writes an ini only when none exists, so they run as a
''' later start; the first test deletes the ini and builds frmMain itself. The two second-copy tests
''' start real processes and depend on /bin/sleep, chmod and the built part launcher.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub FirstStartShowsTrialThenDefaultSettingsThenMonitors()
        Ui.Reset()
        Dim l_shown As Object() = Nothing
        OnForm(Of frmDefaultSettings)(Sub(f)
                                          l_shown = {f.txtFolder.Text, f.txtTime.Text, f.cboTime.Text, f.txtNum.Text, f.txtLoopWait.Text}
                                          f.btnSet.PerformClick()
                                      End Sub)
        ' Without an ini the program treats this as the first start and opens the default
        ' settings.
        File.Delete(IniPath)
        Dim l_main As New frmMain
        l_main.Show()
        ' Pump lets Load run and the timer answer both dialogs.
        Pump()
        Assert.Equal({"frmTryMode", "frmDefaultSettings"}, Shown)
        ' The dialog offers the user's documents folder, 15 分, 2 generations and a 60-second loop
        ' as defaults.
        Assert.Equal({Environment.GetFolderPath(Environment.SpecialFolder.Personal), "15", "分", "2", "60"}, l_shown)
        Assert.Equal("簡単世代バックアップ - ファイルの更新を監視中", l_main.Text)
        Assert.True(g_bTryMode)
        ' Confirming the dialog saves the defaults to the ini.
        Assert.Contains("LoopCycle=60", File.ReadAllText(IniPath))
        l_main.Close()
    End Sub

    <Fact>
    Public Sub TrialDialogRefusesAWrongKeyAndOpensAgainFromTheMenu()
        Ui.Reset()
        Dim l_enabled As New List(Of Boolean)
        OnForm(Of frmTryMode)(Sub(f)
                                  ' The register button starts disabled because the key box is
                                  ' empty.
                                  l_enabled.Add(f.btnReg.Enabled)
                                  f.txtKey.Text = "ABCD-1234"
                                  l_enabled.Add(f.btnReg.Enabled)
                                  ' The key is refused, because TestLK accepts no key here.
                                  f.btnReg.PerformClick()
                                  f.txtKey.Text = ""
                                  l_enabled.Add(f.btnReg.Enabled)
                                  ' Try closes the dialog and the program continues in trial mode.
                                  f.btnTry.PerformClick()
                              End Sub)
        Dim l_main As frmMain = Start("DefaultBackupGen=10")
        Assert.Equal({False, True, False}, l_enabled)
        Assert.Equal({"ライセンスキーが間違っています"}, Messages)
        Assert.True(g_bTryMode)
        ' The ini asks for 10 generations, but trial mode keeps 2.
        Assert.Equal(2, g_DefaultBackupGen)
        l_main.登録ToolStripMenuItem.PerformClick()
        ' The register menu opens the trial dialog again; the menu item stays available and no key
        ' is saved.
        Assert.Equal({"frmTryMode", "frmTryMode"}, Shown)
        Assert.True(l_main.登録ToolStripMenuItem.Available)
        Assert.DoesNotContain("LicenseKey", File.ReadAllText(IniPath))
        l_main.Close()
    End Sub

    <Fact>
    Public Sub WindowComesBackWhereItWasClosedAndOffScreenFallsBackToZero()
        Ui.Reset()
        Dim l_main As frmMain = Start()
        ' Both position and size are changed, to check that all four are saved.
        l_main.Bounds = New Rectangle(30, 40, 700, 400)
        l_main.lstItem.Columns(1).Width = 222
        Pump()
        l_main.Close()
        ' The bounds are written to the ini on close.
        Assert.Contains("FormLeft=30", File.ReadAllText(IniPath))
        l_main = Start()
        Assert.Equal(New Rectangle(30, 40, 700, 400), l_main.Bounds)
        Assert.Equal(222, l_main.lstItem.Columns(1).Width)
        l_main.Close()
        ' The ini is edited directly to put the window off screen for the next start.
        File.WriteAllText(IniPath, File.ReadAllText(IniPath).Replace("FormLeft=30", "FormLeft=-5000"))
        l_main = Start()
        ' A left edge of -5000 moves the whole window to 0,0, not just the off-screen coordinate.
        Assert.Equal(New Point(0, 0), l_main.Location)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub SecondCopyClosesItself()
        Ui.Reset()
        ' 同じ名前のプロセスがもう1つ動いている
        Dim l_other As String = Path.Combine(Work, Diagnostics.Process.GetCurrentProcess.ProcessName)
        ' A copy of sleep renamed to this process's name makes a second process with that name
        ' appear.
        File.Copy("/bin/sleep", l_other)
        Diagnostics.Process.Start("chmod", "+x " + l_other).WaitForExit()
        Dim l_process As Diagnostics.Process = Diagnostics.Process.Start(l_other, "30")
        ' The pause gives the copy time to start before frmMain looks for it.
        Threading.Thread.Sleep(300)
        ' リストの読み込みもバックアップもしない
        File.WriteAllText(DataPath, MakeFile("a.txt", "a") + vbTab + Work + "\b" + vbTab + "15" + vbTab + "分" + vbTab + "2" + vbTab + "False" + vbTab + "False" + vbTab + vbCrLf)
        ' The data file was written before this start, so loading it would show a row and make a
        ' copy.
        Dim l_main As frmMain = Start()
        l_process.Kill()
        ' The form hides or closes itself, and neither the list nor a copy is made.
        Assert.False(l_main.Visible)
        Assert.Equal(0, l_main.lstItem.Items.Count)
        Assert.Empty(Copies(Work + "/b"))
    End Sub

    <Fact>
    Public Sub SecondCopyStartedAsTheReadmeSaysEndsByItself()
        Ui.Reset()
        ' This ini is written by hand because Start is not used here.
        File.WriteAllText(IniPath, "[Setting]" + vbLf + "DefaultBackupFolder=" + Work + vbLf)
        ' README の起動のとおり、ビルドが置いた名前付きの Mono で動かす
        Dim l_first As Diagnostics.Process = Diagnostics.Process.Start(Path.Combine(ExeDir, "part"), Path.Combine(ExeDir, "part.exe"))
        ' Three seconds let the first instance start before the second looks for it.
        Threading.Thread.Sleep(3000)
        Dim l_second As Diagnostics.Process = Diagnostics.Process.Start(Path.Combine(ExeDir, "part"), Path.Combine(ExeDir, "part.exe"))
        ' The wait is at most 20 seconds; a second copy still running is killed before the
        ' asserts, so no process outlives the test.
        Dim l_ended As Boolean = l_second.WaitForExit(20000)
        Dim l_firstRuns As Boolean = Not l_first.HasExited
        If Not l_ended Then l_second.Kill()
        l_first.Kill()
        Assert.True(l_ended)
        ' Exit code 0 means the second copy ended normally, not with an error.
        Assert.Equal(0, l_second.ExitCode)
        ' l_firstRuns was read before the kill, so it shows that the second copy did not stop the
        ' first.
        Assert.True(l_firstRuns)
    End Sub

    <Fact>
    Public Sub DefaultSettingsRefuseAMissingFolderThenStoreWriteAndApply()
        Ui.Reset()
        Dim l_state As New List(Of Object)
        OnForm(Of frmDefaultSettings)(Sub(f)
                                          ' In trial mode the generation field shows 2 and is
                                          ' disabled.
                                          l_state.AddRange({f.txtNum.Text, f.txtNum.Enabled})
                                          f.txtTime.Text = "30"
                                          ' "x" is not taken, so the field keeps 30.
                                          f.txtTime.Text = "x"
                                          f.txtLoopWait.Text = "5"
                                          ' 0 is not taken for the loop wait; the interval of 5000
                                          ' below shows that 5 stayed.
                                          f.txtLoopWait.Text = "0"
                                          f.cboTime.Text = "時間"
                                          ' Clearing chkExcel also clears and disables
                                          ' chkAutoDeleteExcel.
                                          f.chkExcel.Checked = False
                                          l_state.AddRange({f.txtTime.Text, f.chkAutoDeleteExcel.Checked, f.chkAutoDeleteExcel.Enabled})
                                          f.txtFolder.Text = Work + "/none"
                                          ' A missing folder gives a message, and the dialog stays
                                          ' open (Visible is True) for another try.
                                          f.btnSet.PerformClick()
                                          l_state.Add(f.Visible)
                                          f.txtFolder.Text = Work + "/src"
                                          f.btnSet.PerformClick()
                                      End Sub)
        Dim l_main As frmMain = Start()
        ' The folder is made before the menu click; the answer runs later from the timer, so it
        ' exists by the second Set.
        Directory.CreateDirectory(Work + "/src")
        l_main.設定SToolStripMenuItem.PerformClick()
        Assert.Equal(New Object() {"2", False, "30", False, False, True}, l_state)
        Assert.Equal({"バックアップファイル保存場所がみつからないかアクセスできません"}, Messages)
        ' The new loop wait is applied to the timer at once: 5 seconds is 5000 ms.
        Assert.Equal(5000, l_main.Timer1.Interval)
        Dim l_ini As String = File.ReadAllText(IniPath)
        For Each l_line In {"DefaultCheckCycle=30", "DefaultCheckCycleUnit=時間", "LoopCycle=5", "BackupExcel=False", "AutoDeleteExcel=False", "DefaultBackupFolder=" + Work + "/src"}
            Assert.Contains(l_line, l_ini)
        Next
        ' A new drop uses the new folder and interval, joined with a backslash after the
        ' forward-slash path.
        Drop(l_main, MakeFile("b.txt", "b"))
        Assert.Equal({Work + "/src\b.txt", "30時間"}, {l_main.lstItem.Items(0).SubItems(1).Text, l_main.lstItem.Items(0).SubItems(2).Text})
        l_main.Close()
    End Sub

    <Fact>
    Public Sub DefaultSettingsCancelChangesNothing()
        Ui.Reset()
        OnForm(Of frmDefaultSettings)(Sub(f)
                                          ' The edits made before Cancel must not reach the
                                          ' globals, the timer or the ini.
                                          f.txtTime.Text = "45"
                                          f.txtLoopWait.Text = "9"
                                          f.btnCancel.PerformClick()
                                      End Sub)
        Dim l_main As frmMain = Start()
        l_main.設定SToolStripMenuItem.PerformClick()
        ' The built-in defaults remain: 15 for the interval and 60 seconds (60000 ms) for the
        ' timer.
        Assert.Equal({15, 60000}, {g_DefaultCheckCycle, l_main.Timer1.Interval})
        Assert.DoesNotContain("DefaultCheckCycle=45", File.ReadAllText(IniPath))
        l_main.Close()
    End Sub
End Class
