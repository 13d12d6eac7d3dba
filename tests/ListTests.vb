''' <summary>
''' Drives frmMain end to end through drops, menu and button clicks and direct calls, then checks
''' the list rows, the per-row global lists, the data file and the copies in the work folder. Every
''' test starts with Ui.Reset, which answers the trial dialog with its try button, so adding is
''' capped at one entry. Row sub-items are read by index: 1 is the backup folder, 2 the interval
''' with its unit, 3 the generation count and 4 the next check time. Dialog answers are registered
''' with OnForm before the action that opens the dialog.
''' </summary>
Public Class ListTests
    ' 追加した直後の1件目の行と、そのバックアップ先
    Private Function StartWithFile(ByRef Main As frmMain, Optional Settings As String = "") As String
        ' The file is made 30 seconds old so that later edits in the tests (20 or 10 seconds old)
        ' count as newer versions.
        Dim l_file As String = MakeFile("src/a.txt", "1", 30)
        ' Start runs before the drop, so the ini it writes (with Settings appended) is in effect
        ' when the file is added.
        Main = Start(Settings)
        Drop(Main, l_file)
        Return l_file
    End Function

    <Fact>
    Public Sub DroppedFileIsListedSavedAndCopiedAtOnce()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        Dim l_row As ListViewItem = l_main.lstItem.Items(0)
        Assert.Equal(l_file, l_row.Text)
        ' The backup folder is the default folder (Work) joined to the file name with a backslash.
        Assert.Equal(Work + "\a.txt", l_row.SubItems(1).Text)
        ' The ini written by Start holds only DefaultBackupFolder, so the row takes the built-in
        ' defaults of 15 minutes and 2 generations.
        Assert.Equal({"15分", "2"}, {l_row.SubItems(2).Text, l_row.SubItems(3).Text})
        ' The first copy is made during the drop and named as stem_timestamp.extension, using the
        ' source's last write time; for example, a file written at 10:00:05 on 2 March 2024 gives
        ' a_20240302100005.txt.
        Assert.Equal({"a_" + File.GetLastWriteTime(l_file).ToString("yyyyMMddHHmmss") + ".txt"}, Copies(Work + "/a.txt"))
        ' A data line has eight tab-separated fields: source, backup folder, interval, unit,
        ' generations, auto-add, auto-delete and application. The application field is empty for a
        ' dropped file, which leaves the line ending in a tab.
        Assert.Equal(l_file + vbTab + Work + "\a.txt" + vbTab + "15" + vbTab + "分" + vbTab + "2" + vbTab + "False" + vbTab + "False" + vbTab,
                     File.ReadAllText(DataPath).TrimEnd(vbCr, vbLf))
        l_main.Close()
    End Sub

    <Fact>
    Public Sub AddRefusesListedPathAndSecondEntryInTrial()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        ' Adding a path that is already in the list is refused first with its own message, before
        ' the trial limit is checked.
        l_main.AddBackupItem(l_file)
        Drop(l_main, MakeFile("b.txt", "2"))
        l_main.AddBackupFolder(Work)
        ' The drop and AddBackupFolder each give the same trial-limit message, so the limit covers
        ' both files and folders.
        Assert.Equal({l_file + vbNewLine + "は既にバックアップ対象リストに登録されています",
                      "試用版のためリストに登録できるファイルは1つに制限されています",
                      "試用版のためリストに登録できるファイルは1つに制限されています"}, Messages)
        Assert.Equal(1, l_main.lstItem.Items.Count)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub SettingDialogBeforeAddGivesTheEntrysValues()
        Ui.Reset()
        ' The answer sets 3 hours and confirms; it runs only if the program opens frmItemSettings
        ' during the add.
        OnForm(Of frmItemSettings)(Sub(f)
                                       f.txtTime.Text = "3"
                                       f.cboTime.Text = "時間"
                                       f.btnSet.PerformClick()
                                   End Sub)
        Dim l_main As frmMain = Nothing
        StartWithFile(l_main, "OpenSettingDlg=True")
        ' The trial dialog opens at start, before the settings dialog opens for the added item.
        Assert.Equal({"frmTryMode", "frmItemSettings"}, Shown)
        Assert.Equal("3時間", l_main.lstItem.Items(0).SubItems(2).Text)
        ' The chosen values also go into index 0 of the per-row lists, with the interval kept as
        ' text.
        Assert.Equal({"3", "時間"}, {g_aCheckCycle(0).ToString, g_aCheckCycleUnit(0)})
        l_main.Close()
    End Sub

    <Fact>
    Public Sub BackupFolderIsNeverTheAddedPathNorInsideIt()
        Ui.Reset()
        Dim l_main As frmMain = Start()
        ' 保存場所にあるファイルと、保存場所のすぐ下のフォルダには (2) が付く
        For Each l_path In {MakeFile("a.txt", "a", 30), Path.GetDirectoryName(MakeFile("docs/c.txt", "c", 30))}
            ' The first pass drops a.txt, which lies directly in the backup folder; the second
            ' drops the docs folder, which lies directly under it.
            Drop(l_main, l_path)
            ' The expected text swaps only the separator after Work, because the program joins
            ' with a backslash. "(2)" is added because the plain name would point at the dropped
            ' item itself.
            Assert.Equal(l_path.Replace(Work + "/", Work + "\") + "(2)", l_main.lstItem.Items(0).SubItems(1).Text)
            l_main.lstItem.Items(0).Selected = True
            ' Messages later holds only the refusal, so DeleteItem(False) removes the row without
            ' asking. Deleting it keeps the next drop at row 0 and within the trial limit.
            l_main.DeleteItem(False)
        Next
        Assert.Single(Copies(Work + "/a.txt(2)"))
        Assert.Single(Copies(Work + "/docs(2)/c.txt"))
        ' 保存場所そのものは追加しない
        Drop(l_main, Work)
        ' Dropping Work itself adds nothing, because the backup folder lies inside the dropped
        ' folder.
        Assert.Equal(0, l_main.lstItem.Items.Count)
        Assert.Equal({Work + vbNewLine + "の中にバックアップファイル保存場所があるため、リストに追加できません"}, Messages)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub DroppedFolderIsMirroredWithAFolderOfGenerationsPerFile()
        Ui.Reset()
        ' Both files are made before the drop, so the first mirror already contains the subfolder.
        MakeFile("src/docs/sub/b.txt", "b", 30)
        MakeFile("src/docs/c.txt", "c", 30)
        Dim l_main As frmMain = Start()
        Drop(l_main, Work + "/src/docs")
        ' A folder entry's backup folder is named after the dropped folder's last part; "src" does
        ' not appear in it.
        Assert.Equal(Work + "\docs", l_main.lstItem.Items(0).SubItems(1).Text)
        ' Each file in the tree gets a folder of its own name at the same relative place, which
        ' holds that file's generations.
        Assert.Single(Copies(Work + "/docs/sub/b.txt"))
        Assert.Single(Copies(Work + "/docs/c.txt"))
        ' Folder entries are marked "Folder" in the application list.
        Assert.Equal("Folder", g_aApplication(0))
        l_main.Close()
    End Sub

    <Fact>
    Public Sub MonitoringCopiesChangesOnlyAndKeepsTheGenerationCount()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        Dim l_first As String = Copies(Work + "/a.txt")(0)
        Dim l_row As ListViewItem = l_main.lstItem.Items(0)
        ' The file goes from 30 seconds old to 20 (copied), then stays at 20 (not copied, since it
        ' is unchanged), then goes to 10 (copied). That makes three copies in all, and the
        ' 2-generation limit deletes the oldest one.
        For Each l_age In {20, 20, 10}
            File.SetLastWriteTime(l_file, Date.Now.AddSeconds(-l_age))
            ' Setting the next-check column one minute back makes the entry due on this pass.
            l_row.SubItems(4).Text = CStr(Date.Now.AddMinutes(-1))
            l_main.CheckItems()
        Next
        ' 20秒前の版は1回だけ写され、10秒前の版で最初の版が消される
        Assert.Equal(2, Copies(Work + "/a.txt").Length)
        Assert.DoesNotContain(l_first, Copies(Work + "/a.txt"))
        ' The last pass pushes the next check a full 15-minute interval ahead; 14 leaves room for
        ' the time the test takes.
        Assert.True(CDate(l_row.SubItems(4).Text) > Date.Now.AddMinutes(14))
        l_main.Close()
    End Sub

    <Fact>
    Public Sub BackupNowCopiesEntriesThatAreNotDue()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        ' The file changes, but its next check is still 15 minutes away.
        File.SetLastWriteTime(l_file, Date.Now.AddSeconds(-10))
        ' The single copy shows that CheckItems without arguments skips entries that are not yet
        ' due.
        l_main.CheckItems()
        Assert.Single(Copies(Work + "/a.txt"))
        ' ToolStripButton2 copies the changed file even though it is not due.
        l_main.ToolStripButton2.PerformClick()
        Assert.Equal(2, Copies(Work + "/a.txt").Length)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub StopSwitchesTitleAndButtonsAndNothingIsCopied()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        l_main.ToolBtnStop.PerformClick()
        Assert.Equal("簡単世代バックアップ - 停止中", l_main.Text)
        Assert.Equal({True, False}, {l_main.ToolBtnRun.Enabled, l_main.ToolBtnStop.Enabled})
        File.SetLastWriteTime(l_file, Date.Now.AddSeconds(-10))
        ' While stopped, backup now makes no copy, even of a changed file.
        l_main.今すぐバックアップBToolStripMenuItem.PerformClick()
        Assert.Single(Copies(Work + "/a.txt"))
        ' Run restores the monitoring title; a new Stop/Run pair is not tested.
        l_main.ToolBtnRun.PerformClick()
        Assert.Equal("簡単世代バックアップ - ファイルの更新を監視中", l_main.Text)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub EditShowsTheEntryAndSetWritesRowAndDataCancelLeavesThem()
        Ui.Reset()
        Dim l_shown As String() = Nothing
        OnForm(Of frmItemSettings)(Sub(f)
                                       ' The values are captured before any edit, so they show
                                       ' what the dialog was filled with.
                                       l_shown = {f.txtFolder.Text, f.txtTime.Text, f.cboTime.Text, f.txtNum.Text}
                                       f.txtTime.Text = "30"
                                       ' "3a" is not taken; the result below is "30日", so the
                                       ' field keeps its last numeric value.
                                       f.txtTime.Text = "3a"
                                       f.cboTime.Text = "日"
                                       f.txtNum.Text = "5"
                                       f.btnSet.PerformClick()
                                   End Sub)
        Dim l_main As frmMain = Nothing
        StartWithFile(l_main)
        l_main.lstItem.Items(0).Selected = True
        l_main.設定変更ToolStripMenuItem.PerformClick()
        ' The dialog shows the interval and unit as separate fields, taken from the row's entry.
        Assert.Equal({Work + "\a.txt", "15", "分", "2"}, l_shown)
        Assert.Equal({"30日", "5"}, {l_main.lstItem.Items(0).SubItems(2).Text, l_main.lstItem.Items(0).SubItems(3).Text})
        ' Setting also rewrites the data file with the new interval, unit and generation count.
        Assert.Contains(vbTab + "30" + vbTab + "日" + vbTab + "5" + vbTab, File.ReadAllText(DataPath))
        ' This OnForm replaces the earlier answer for frmItemSettings.
        OnForm(Of frmItemSettings)(Sub(f)
                                       f.txtNum.Text = "7"
                                       f.btnCancel.PerformClick()
                                   End Sub)
        ' 編集 opens the same dialog as 設定変更; Cancel leaves both the row and the data unchanged.
        l_main.編集ToolStripMenuItem.PerformClick()
        Assert.Equal("5", l_main.lstItem.Items(0).SubItems(3).Text)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub DeleteAsksThenRemovesRowListsAndDataFile()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        StartWithFile(l_main)
        l_main.lstItem.Items(0).Selected = True
        ' No to the confirmation keeps the row.
        MsgAnswer = DialogResult.No
        l_main.ToolBtnDel.PerformClick()
        Assert.Equal(1, l_main.lstItem.Items.Count)
        MsgAnswer = DialogResult.Yes
        ' The toolbar button and the menu item both ask before deleting.
        l_main.削除ToolStripMenuItem1.PerformClick()
        Assert.Equal(0, l_main.lstItem.Items.Count)
        ' Deleting the row also removes its entries from the per-row lists.
        Assert.Empty(g_aApplication)
        ' With the list empty, the data file is deleted rather than left empty.
        Assert.False(File.Exists(DataPath))
        ' The two messages are the two confirmations.
        Assert.Equal(2, Messages.Count)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub ListComesBackAfterRestartAndDueEntriesAreBackedUp()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        l_main.Close()
        Dim l_second As String = MakeFile("b.txt", "b")
        ' The appended line marks the entry as auto-added, not auto-deleted, application Excel,
        ' with a 2-day interval and 4 generations.
        File.AppendAllText(DataPath, l_second + vbTab + Work + "\b" + vbTab + "2" + vbTab + "日" + vbTab + "4" + vbTab + "True" + vbTab + "False" + vbTab + "Excel" + vbCrLf)
        File.SetLastWriteTime(l_file, Date.Now.AddSeconds(-10))
        l_main = Start()
        ' Rows load in file order, and both load even in trial mode, so the one-entry limit
        ' applies to adding, not to loading.
        Assert.Equal({l_file, l_second}, l_main.lstItem.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
        Assert.Equal({"15分", "2日"}, l_main.lstItem.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(2).Text))
        ' Loaded flags stay as the text from the file.
        Assert.Equal({"True", "False", "Excel"}, {g_aAutoAdd(1), g_aAutoDelete(1), g_aApplication(1)})
        ' This is the colour the program gives a row marked auto-added, the same as in the Office
        ' tests.
        Assert.Equal(Color.FromArgb(-12779596), l_main.lstItem.Items(1).BackColor)
        ' Neither entry's interval has passed since the first start, yet b gets its first copy and
        ' a.txt a second one, so loading treats each entry as due.
        Assert.Single(Copies(Work + "/b"))
        Assert.Equal(2, Copies(Work + "/a.txt").Length)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub MissingSourceTurnsRowRedUntilItIsBack()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        Dim l_file As String = StartWithFile(l_main)
        ' Renaming the file away makes the source missing without deleting it.
        File.Move(l_file, l_file + ".x")
        ' CheckItems(True) updates the row colour even though the entry is not due.
        l_main.CheckItems(True)
        Assert.Equal(Color.Red, l_main.lstItem.Items(0).BackColor)
        File.Move(l_file + ".x", l_file)
        l_main.CheckItems(True)
        ' The row returns to the normal window colour once the source exists again.
        Assert.Equal(SystemColors.Window, l_main.lstItem.Items(0).BackColor)
        l_main.Close()
    End Sub

    <Fact>
    Public Sub NextTimeMovesByTheEntrysUnit()
        Ui.Reset()
        Dim l_main As frmMain = Nothing
        StartWithFile(l_main)
        ' The interval is set as text, as the per-row list stores it.
        g_aCheckCycle(0) = "2"
        For Each l_unit In {"分", "時間", "日"}
            g_aCheckCycleUnit(0) = l_unit
            Dim l_before As Date = Date.Now
            ' BackupItem sets the next time from the current time plus the interval in the row's
            ' unit; for example, 2 with 時間 gives now plus 2 hours.
            l_main.BackupItem(0)
            Dim l_next As Date = CDate(l_main.lstItem.Items(0).SubItems(4).Text)
            Dim l_want As Date = If(l_unit = "分", l_before.AddMinutes(2), If(l_unit = "時間", l_before.AddHours(2), l_before.AddDays(2)))
            ' Two seconds of tolerance covers the time between l_before and the call.
            Assert.InRange((l_next - l_want).TotalSeconds, -2, 2)
        Next
        l_main.Close()
    End Sub

    <Fact>
    Public Sub BackupFolderNamesAreMadeUnique()
        Ui.Reset()
        ' The data file already holds rows using B\a.txt and B\a.txt(2); their sources x and y do
        ' not exist.
        File.WriteAllText(DataPath, String.Join(vbCrLf, {"x" + vbTab + "B\a.txt", "y" + vbTab + "B\a.txt(2)"}.Select(Function(l) l + vbTab + "15" + vbTab + "分" + vbTab + "2" + vbTab + "False" + vbTab + "False" + vbTab)))
        Dim l_main As frmMain = Start()
        Dim l_folder As String = "B\a.txt"
        ' CheckBackupFolder changes its argument in place (ByRef), moving on to the first numbered
        ' name not used by any row: (2) is taken, so (3).
        l_main.CheckBackupFolder(l_folder)
        Assert.Equal("B\a.txt(3)", l_folder)
        l_folder = "B\b.txt"
        ' A name no row uses comes back unchanged.
        l_main.CheckBackupFolder(l_folder)
        Assert.Equal("B\b.txt", l_folder)
        l_main.Close()
    End Sub
End Class
