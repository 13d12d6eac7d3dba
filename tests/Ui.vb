' テストから画面を動かす補助。開いたモーダルのダイアログとメッセージに、タイマーで答える。
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    ''' <summary>
    ''' The tests assume the program keeps part.ini and part.dat beside its assembly; deleting them
    ''' gives a first start.
    ''' </summary>
    Public ReadOnly ExeDir As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    Public ReadOnly IniPath As String = Path.Combine(ExeDir, "part.ini")
    Public ReadOnly DataPath As String = Path.Combine(ExeDir, "part.dat")
    ''' <summary>
    ''' The log is found by a path four levels up, so it depends on the build output layout.
    ''' </summary>
    Public ReadOnly ExplorerLog As String = Path.Combine(ExeDir, "../../../../stubs/bin/explorer.log")
    Public Work As String                                   ' テストごとの作業フォルダ
    ''' <summary>
    ''' These are the message texts, read in the order the timer saw the boxes.
    ''' </summary>
    Public Messages As New List(Of String)                  ' 出たメッセージ
    Public Shown As New List(Of String)                     ' 開いたダイアログの名前
    ''' <summary>
    ''' Every message box gets this answer until a test changes it; Reset sets it back to Yes.
    ''' </summary>
    Public MsgAnswer As DialogResult = DialogResult.Yes     ' メッセージへの答え
    ''' <summary>
    ''' There is one answer per exact form type; a later OnForm for the same type replaces the
    ''' earlier one.
    ''' </summary>
    Private m_Handlers As New Dictionary(Of System.Type, Action(Of Form))
    ''' <summary>
    ''' This holds the forms already answered, so a dialog that stays open across ticks is answered
    ''' only once.
    ''' </summary>
    Private m_Handled As New HashSet(Of Form)
    ''' <summary>
    ''' Reset starts it, and it then ticks every 20 ms for the rest of the run.
    ''' </summary>
    Private WithEvents m_Timer As Timer

    ''' <summary>
    ''' ini と dat を消し、共有の値を初期化する。試用ダイアログには「試用する」で答える。
    ''' </summary>
    Public Sub Reset()
        ' File.Delete does not fail when a file is missing, so Reset also works before the first
        ' test.
        File.Delete(IniPath)
        File.Delete(DataPath)
        File.Delete(ExplorerLog)
        Messages.Clear()
        Shown.Clear()
        MsgAnswer = DialogResult.Yes
        m_Handlers.Clear()
        m_Handled.Clear()
        ' Each test gets a new folder under the temp path; old folders are not removed here.
        Work = Path.Combine(Path.GetTempPath(), "gentest_" + Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Work)
        ' Every test answers the trial dialog with try unless it registers another answer.
        OnForm(Of frmTryMode)(Sub(f) f.btnTry.PerformClick())
        ' The timer is created only once and reused by all tests.
        If m_Timer Is Nothing Then m_Timer = New Timer With {.Interval = 20}
        m_Timer.Start()
    End Sub

    Public Sub OnForm(Of T As Form)(Answer As Action(Of T))
        ' The typed answer is wrapped as an Action(Of Form), so it can be kept in one dictionary
        ' and called with the open form.
        m_Handlers(GetType(T)) = Sub(f) Answer(f)
    End Sub

    ''' <summary>
    ''' 2回目以降の起動として ini を書き、frmMain を開く(バックアップ先は作業フォルダ)。
    ''' </summary>
    Public Function Start(Optional Settings As String = "") As frmMain
        ' An existing ini is kept, so a second Start within a test sees what the program saved on
        ' close; Settings only take effect on the first write.
        If Not File.Exists(IniPath) Then
            File.WriteAllText(IniPath, "[Setting]" + vbLf + "DefaultBackupFolder=" + Work + vbLf + Settings)
        End If
        ' 新しいプロセスと同じく、リストは空から始まる
        For Each l_list In {g_aCheckCycle, g_aCheckCycleUnit, g_aAutoAdd, g_aAutoDelete, g_aApplication}
            ' The per-row lists are module fields that outlive a closed frmMain within the test
            ' process.
            l_list.Clear()
        Next
        Dim l_form As New frmMain
        l_form.Show()
        ' Pumping lets Load finish and the timer answer dialogs opened during start.
        Pump()
        Return l_form
    End Function

    Public Sub Pump()
        ' Five rounds of DoEvents is a fixed count with no wait; it covers work queued a few
        ' messages deep.
        For i = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' 作業フォルダにファイルを作る。時刻は秒単位でずらす。
    ''' </summary>
    Public Function MakeFile(Name As String, Text As String, Optional Age As Integer = 0) As String
        Dim l_path As String = Path.Combine(Work, Name)
        Directory.CreateDirectory(Path.GetDirectoryName(l_path))
        File.WriteAllText(l_path, Text)
        ' Age moves the write time back by that many seconds, so Age 30 gives a file written 30
        ' seconds ago.
        File.SetLastWriteTime(l_path, Date.Now.AddSeconds(-Age))
        Return l_path
    End Function

    ''' <summary>
    ''' パスをリストにドロップする
    ''' </summary>
    Public Sub Drop(Main As frmMain, ItemPath As String)
        Dim l_data As New DataObject(DataFormats.FileDrop, New String() {ItemPath})
        ' The private DragDrop handler is called through reflection with a FileDrop of one path,
        ' because no real drag can be made.
        Main.GetType.GetMethod("lstItem_DragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main.lstItem, New DragEventArgs(l_data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
        Pump()
    End Sub

    ''' <summary>
    ''' バックアップ先フォルダの中のファイル名(並べたもの)
    ''' </summary>
    Public Function Copies(Folder As String) As String()
        ' A missing folder returns an empty array, so assertions like Assert.Empty work before any
        ' copy exists.
        If Not Directory.Exists(Folder) Then Return {}
        ' Names are sorted, so timestamped copies come out oldest first.
        Return Directory.GetFiles(Folder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' エクスプローラーの代わり (stubs/explorer.exe) が表示したもの。出るまで待つ。
    ''' </summary>
    Public Function Explorer() As String
        ' The loop polls up to 100 times at 100 ms, about 10 seconds, for the log to appear.
        For i = 1 To 100
            If File.Exists(ExplorerLog) Then
                ' The extra 200 ms lets the process finish writing before the file is read.
                Threading.Thread.Sleep(200)
                Explorer = File.ReadAllText(ExplorerLog)
                ' The log is deleted so the next call sees only new output.
                File.Delete(ExplorerLog)
                Return Explorer
            End If
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
        ' The forms are copied to a list first, because closing a form changes OpenForms during
        ' the loop.
        For Each l_form As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' HashSet.Add returns False for a form already handled, so only modal forms not yet
            ' answered go on.
            If Not l_form.Modal OrElse Not m_Handled.Add(l_form) Then Continue For
            ' 閉じただけのダイアログを終了時の後始末で破棄すると、Mono は GDI+ のエラーで止まる
            GC.SuppressFinalize(l_form)
            ' 閉じたダイアログは、同じものがまた開いたときにも答える
            AddHandler l_form.VisibleChanged, Sub(f, a) If Not f.Visible Then m_Handled.Remove(f)
            ' Mono shows message boxes as this form type and keeps the text in the private field
            ' msgbox_text.
            If l_form.GetType.Name = "MessageBoxForm" Then
                Messages.Add(l_form.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(l_form))
                ' Setting DialogResult closes the modal box with that answer.
                l_form.DialogResult = MsgAnswer
            ElseIf m_Handlers.ContainsKey(l_form.GetType) Then
                ' Shown records the form's Name, such as "frmTryMode", in opening order.
                Shown.Add(l_form.Name)
                ' タイマーの外で答えるので、答えの中で開いたメッセージにも答えられる
                l_form.BeginInvoke(m_Handlers(l_form.GetType), l_form)
            Else
                ' An unexpected dialog is recorded and closed, so a test fails on Messages instead
                ' of hanging on the modal loop.
                Messages.Add("答えのないダイアログ: " + l_form.Text)
                l_form.Close()
            End If
        Next
    End Sub
End Module
