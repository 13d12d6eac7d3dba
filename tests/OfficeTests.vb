''' <summary>
''' Makes Office programs appear to run by writing, beside the executable, the per-ProgId text files
''' listing open documents. The tests check that open documents become auto-added rows and leave the
''' list once closed. CloseAll runs before and after each case, because a leftover file would make
''' the program look running in the next test.
''' </summary>
Public Class OfficeTests
    ' 代わりの Office で開いている文書を、プログラムの横のファイルに書く
    Private Sub OpenIn(ProgID As String, ParamArray Paths As String())
        ' Each path is one line; WriteAllLines replaces the list, so a later call can close
        ' documents by leaving them out.
        File.WriteAllLines(Path.Combine(ExeDir, ProgID + ".txt"), Paths)
    End Sub

    Private Sub CloseAll()
        For Each l_prog In {"Excel", "Word", "PowerPoint"}
            File.Delete(Path.Combine(ExeDir, l_prog + ".Application.txt"))
        Next
    End Sub

    <Fact>
    Public Sub OpenDocumentsJoinTheListAndLeaveItWhenClosed()
        For Each l_prog In {"Excel", "Word", "PowerPoint"}
            Ui.Reset()
            CloseAll()
            ' a.doc is 30 seconds old, so it gets a copy when it is added.
            Dim l_first As String = MakeFile("src/a.doc", "a", 30)
            ' 保存していない新しい文書 (Book1) はパスでないので追加されない
            OpenIn(l_prog + ".Application", "Book1", l_first, MakeFile("src/b.doc", "b"))
            ' The program opens after the files are written, so the documents are found during
            ' start.
            Dim l_main As frmMain = Start()
            ' All three flags are true while only one list file exists, so installed means the
            ' ProgId resolves, not that the program runs.
            Assert.True(g_bExcelInstalled And g_bWordInstalled And g_bPowerpointInstalled)
            ' 試用版では1件目だけ
            Assert.Equal({l_first}, l_main.lstItem.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
            ' Office documents get the auto-added row colour.
            Assert.Equal(Color.FromArgb(-12779596), l_main.lstItem.Items(0).BackColor)
            ' The line ends with auto-add True, auto-delete True and the program name.
            Assert.EndsWith(vbTab + "True" + vbTab + "True" + vbTab + l_prog, File.ReadAllText(DataPath).TrimEnd(vbCr, vbLf))
            Assert.Single(Copies(Work + "/a.doc"))
            ' Adding from Office shows no message, not even the trial limit for b.doc.
            Assert.Empty(Messages)
            ' a.doc is no longer listed, so it counts as closed.
            OpenIn(l_prog + ".Application", Work + "/src/b.doc")
            l_main.CheckItems()
            ' The closed document's row is removed because its entry has auto-delete set.
            Assert.Equal(0, l_main.lstItem.Items.Count)
            CloseAll()
            l_main.Close()
        Next
    End Sub

    <Fact>
    Public Sub NothingIsAddedWhenOfficeIsNotRunningOrBackupExcelIsOff()
        Ui.Reset()
        CloseAll()
        ' BackupExcel=False stops open documents from being added.
        Dim l_main As frmMain = Start("BackupExcel=False")
        OpenIn("Excel.Application", MakeFile("src/a.xls", "a"))
        l_main.CheckItems()
        Assert.Equal(0, l_main.lstItem.Items.Count)
        ' Turning the flag on with no list file present still adds nothing, because the program is
        ' not running.
        g_bBackupExcel = True
        CloseAll()
        l_main.CheckItems()
        Assert.Equal(0, l_main.lstItem.Items.Count)
        l_main.Close()
    End Sub
End Class
