' Keeps a list of files and folders to back up in generations, shown as rows of lstItem, with each
' row's extra settings held in the global lists g_aCheckCycle, g_aCheckCycleUnit, g_aAutoAdd,
' g_aAutoDelete and g_aApplication at the same index as the row. Load reads settings from an .ini
' and entries from a tab-separated .dat, both named after the executable, then BackupStart enables
' Timer1 and runs a first CheckItems. On each tick, CheckItems adds documents open in the probed
' applications, backs up due rows through BackupItem (which calls BackupFile or BackUpFolderItem
' and sets the next due time) and drops auto-delete rows whose document is no longer open. Every
' method that adds, edits or removes a row must update the global lists at the same index and call
' SaveItems, or the .dat and the indexes fall out of step. Closing the form writes window geometry
' and column widths back to the .ini.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Public Class frmMain
    ''' <summary>
    ''' True while Load is building the form, so that the Move and Resize handlers don't store the
    ''' passing bounds of a window that is still being placed.
    ''' </summary>
    Dim m_bInit As Boolean
    ''' <summary>
    ''' Shared by all rows and keyed by file extension, or by "Folder" for folder rows, so the shell
    ''' is asked for each kind of icon only once.
    ''' </summary>
    Dim imageList1 As New ImageList()
    ''' <summary>
    ''' Consulted only for automatic additions, and it is not saved, so a refused open document is
    ''' asked about again after a restart.
    ''' </summary>
    Dim m_aRefused As New ArrayList     ' 登録されているフォルダに含まれるため、追加を断られたパス
    ''' <summary>
    ''' Combined as SHGFI_ICON Or SHGFI_SMALLICON below, these ask SHGetFileInfo to put a small icon
    ''' handle into SHFILEINFO.hIcon.
    ''' </summary>
    Const SHGFI_ICON As Integer = &H100,
        SHGFI_LARGEICON As Integer = &H0,
        SHGFI_SMALLICON As Integer = &H1
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
    ''' <summary>
    ''' Passed ByRef to SHGetFileInfo, with Marshal.SizeOf of this structure as cbFileInfo; the
    ''' fixed-length string fields reserve the 260- and 80-character buffers that the native
    ''' structure has inline.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr        ' : icon
        Public iIcon As IntPtr        ' : icon index
        Public dwAttributes As Integer 'SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String 'displayname (or extension)
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String 'type name

    End Structure

    ''' <summary>
    ''' Only the first dropped path is used: an existing file goes to AddBackupItem, an existing
    ''' folder goes to AddBackupFolder, and anything else is ignored.
    ''' </summary>
    Private Sub lstItem_DragDrop(sender As Object,
                                 e As System.Windows.Forms.DragEventArgs) Handles lstItem.DragDrop

        Dim sFiles As String() = e.Data.GetData(DataFormats.FileDrop, False)
        ' The one-entry limit in trial mode is checked before the dropped path is looked at, so
        ' the drop is refused whatever it holds.
        If g_bTryMode And lstItem.Items.Count >= 1 Then
            MsgBox("試用版のためリストに登録できるファイルは1つに制限されています")
            Exit Sub
        End If
        If IO.File.Exists(sFiles(0)) Then
            'ファイルのドロップがあった場合、lstItemにファイルパスを表示する
            AddBackupItem(sFiles(0))
        ElseIf IO.Directory.Exists(sFiles(0)) Then
            AddBackupFolder(sFiles(0))
        End If
    End Sub
    ''' <summary>
    ''' Rewrites the whole .dat on each call, one row per line with eight tab-separated fields:
    ''' target path, backup folder, cycle count, cycle unit, generation count (column 3), auto-add
    ''' flag, auto-delete flag and application tag. Load reads the fields by these positions, so
    ''' both sides must change together. The next-run column is not saved.
    ''' </summary>
    Sub SaveItems()
        'アイテム保存
        Dim i As Integer
        Dim Line As String = ""
        Dim nItemCount As Integer = lstItem.Items.Count
        If nItemCount > 0 Then
            ' Row i and element i of each global list must describe the same entry; the loop
            ' assumes all five lists are at least as long as the list view.
            For i = 0 To nItemCount - 1
                '1行1レコードの形式に変更
                Line = Line + lstItem.Items(i).Text + vbTab + lstItem.Items(i).SubItems(1).Text + vbTab +
                    g_aCheckCycle(i).ToString + vbTab + g_aCheckCycleUnit(i).ToString + vbTab +
                    lstItem.Items(i).SubItems(3).Text + vbTab + g_aAutoAdd(i).ToString + vbTab +
                    g_aAutoDelete(i).ToString + vbTab + g_aApplication(i).ToString + vbCrLf
            Next
            ' Written with the same Encoding.Default that Load uses to read the file back.
            Dim sWriter As New StreamWriter(g_DataPath, False, System.Text.Encoding.Default)
            sWriter.Write(Line)
            sWriter.Close()
        ElseIf nItemCount = 0 Then
            ' An empty list removes the file rather than leaving an empty one, so Load then finds
            ' no .dat and adds no rows.
            File.Delete(g_DataPath)
        End If
    End Sub

    ''' <summary>
    ''' Showing the Copy effect only for file-drop data is what allows DragDrop to fire, and it
    ''' means DragDrop always receives file paths.
    ''' </summary>
    Private Sub lstItem_DragEnter(sender As Object,
                                  e As System.Windows.Forms.DragEventArgs) Handles lstItem.DragEnter


        'コントロール内にドラッグされたとき実行される
        'ドラッグされているデータファイルの時は、
        'ドラッグされているときのカーソルを変える
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Position and size are saved only in the Normal state. They come from the g_nForm* values
    ''' kept by Move and Resize, so a window closed while maximized keeps its last normal bounds for
    ''' the next start.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object,
                                    e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveIni()
        If WindowState = FormWindowState.Normal Then
            'ウィンドウサイズと位置の保存
            WritePrivateProfileString("Setting", "FormTop", CStr(g_nFormTop) + vbNullChar, g_IniPath + vbNullChar)
            WritePrivateProfileString("Setting", "FormLeft", CStr(g_nFormLeft) + vbNullChar, g_IniPath + vbNullChar)
            WritePrivateProfileString("Setting", "FormWidth", CStr(g_nFormWidth) + vbNullChar, g_IniPath + vbNullChar)
            WritePrivateProfileString("Setting", "FormHeight", CStr(g_nFormHeight) + vbNullChar, g_IniPath + vbNullChar)
        End If
        ' Saved as the enum's integer value; Load reads it back with a default of 0, which is
        ' FormWindowState.Normal.
        WritePrivateProfileString("Setting", "WindowState", CStr(Me.WindowState) + vbNullChar, g_IniPath + vbNullChar)
        ' The keys ColWidth1 to ColWidth5 map to columns 0 to 4, the same keys Load reads.
        WritePrivateProfileString("Setting", "ColWidth1", CStr(Me.lstItem.Columns(0).Width) + vbNullChar, g_IniPath + vbNullChar)
        WritePrivateProfileString("Setting", "ColWidth2", CStr(Me.lstItem.Columns(1).Width) + vbNullChar, g_IniPath + vbNullChar)
        WritePrivateProfileString("Setting", "ColWidth3", CStr(Me.lstItem.Columns(2).Width) + vbNullChar, g_IniPath + vbNullChar)
        WritePrivateProfileString("Setting", "ColWidth4", CStr(Me.lstItem.Columns(3).Width) + vbNullChar, g_IniPath + vbNullChar)
        WritePrivateProfileString("Setting", "ColWidth5", CStr(Me.lstItem.Columns(4).Width) + vbNullChar, g_IniPath + vbNullChar)
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: single-instance check, .ini path, image list, application
    ''' probes, settings (first run or saved), trial limits, .dat entries, timer interval and
    ''' finally BackupStart. The rows must exist before BackupStart runs its first check.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object,
                             e As System.EventArgs) Handles Me.Load
        Dim l_sLine As String
        Dim l_sMyPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location

        '一重起動の禁止
        If Diagnostics.Process.GetProcessesByName(
            Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Me.Close()
            Exit Sub
        End If

        'iniパス決定
        g_IniPath = l_sMyPath.Replace(".exe", ".ini")

        ' Set before the window is sized and placed, and cleared only just before BackupStart.
        m_bInit = True
        'ListView用のイメージリスト作成
        imageList1.ImageSize = New Size(16, 16)
        imageList1.ColorDepth = ColorDepth.Depth32Bit
        'リストに関連付ける
        lstItem.SmallImageList = imageList1

        'アプリケーションがインストールされているか調べる
        If Type.GetTypeFromProgID("Excel.Application") Is Nothing Then
            g_bExcelInstalled = False
        Else
            g_bExcelInstalled = True
        End If
        If Type.GetTypeFromProgID("Word.Application") Is Nothing Then
            g_bWordInstalled = False
        Else
            g_bWordInstalled = True
        End If
        If Type.GetTypeFromProgID("PowerPoint.Application") Is Nothing Then
            g_bPowerpointInstalled = False
        Else
            g_bPowerpointInstalled = True
        End If

        ' A missing .ini is treated as the first run: trial mode is set before frmTryMode is
        ' shown, and that dialog may clear it, which is why the generation default is chosen only
        ' afterwards. The defaults are a 15-minute cycle, 2 generations in trial mode or 10
        ' otherwise, and an 821x523 window at 0,0. frmDefaultSettings is then shown so the user
        ' can change them.
        If Not IO.File.Exists(g_IniPath) Then
            g_bTryMode = True
            frmTryMode.ShowDialog()
            g_DefaultBackupFolder = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            g_DefaultCheckCycle = 15
            g_DefaultCheckCycleUnit = "分"
            If g_bTryMode Then
                g_DefaultBackupGen = 2
            Else
                g_DefaultBackupGen = 10
            End If
            g_sDoubleClick = "ファイルを開く"
            g_bBackupExcel = True
            g_bAutoDeleteExcel = True
            g_nLoopCycle = 60
            g_bOpenSettingDlg = False
            frmDefaultSettings.ShowDialog()
            g_nFormTop = 0
            g_nFormLeft = 0
            g_nFormWidth = 821
            g_nFormHeight = 523
        Else
            ' Each setting falls back to the same value the first-run branch uses when its key is
            ' missing.
            g_DefaultBackupFolder = GetIni("DefaultBackupFolder", Environment.GetFolderPath(Environment.SpecialFolder.Personal), g_IniPath)
            g_DefaultCheckCycle = GetIni("DefaultCheckCycle", 15, g_IniPath)
            g_DefaultCheckCycleUnit = GetIni("DefaultCheckCycleUnit", "分", g_IniPath)
            g_DefaultBackupGen = GetIni("DefaultBackupGen", 10, g_IniPath)
            g_sDoubleClick = GetIni("ItemDoubleClick", "ファイルを開く", g_IniPath)
            g_nFormTop = GetIni("FormTop", 0, g_IniPath)
            g_nFormLeft = GetIni("FormLeft", 0, g_IniPath)
            g_nFormWidth = GetIni("FormWidth", 821, g_IniPath)
            g_nFormHeight = GetIni("FormHeight", 523, g_IniPath)
            g_bBackupExcel = CBool(GetIni("BackupExcel", True, g_IniPath))
            g_bAutoDeleteExcel = CBool(GetIni("AutoDeleteExcel", True, g_IniPath))
            g_nLoopCycle = GetIni("LoopCycle", 60, g_IniPath)
            g_bOpenSettingDlg = CBool(GetIni("OpenSettingDlg", False, g_IniPath))
            'カラム幅の設定
            Me.lstItem.Columns(0).Width = GetIni("ColWidth1", 300, g_IniPath)
            Me.lstItem.Columns(1).Width = GetIni("ColWidth2", 300, g_IniPath)
            Me.lstItem.Columns(2).Width = GetIni("ColWidth3", 100, g_IniPath)
            Me.lstItem.Columns(3).Width = GetIni("ColWidth4", 100, g_IniPath)
            Me.lstItem.Columns(4).Width = GetIni("ColWidth5", 150, g_IniPath)

            Dim LK As String = GetIni("LicenseKey", "", g_IniPath)
            ' Only the saved top-left corner is tested. If no screen's working area contains it,
            ' for example after a monitor has been removed, the window is moved to 0,0.
            If Not IsFormInScreen(g_nFormLeft, g_nFormTop) Then
                g_nFormTop = 0
                g_nFormLeft = 0
            End If
            ' Negative sizes fall back to the default 821x523 size.
            If g_nFormWidth < 0 Then g_nFormWidth = 821
            If g_nFormHeight < 0 Then g_nFormHeight = 523
            Me.Top = g_nFormTop
            Me.Left = g_nFormLeft
            Me.Width = g_nFormWidth
            Me.Height = g_nFormHeight
            Me.WindowState = GetIni("WindowState", 0, g_IniPath)
            ' When TestLK accepts the stored value, the registration menu item is hidden and trial
            ' mode is turned off; otherwise frmTryMode is shown again on each start.
            If TestLK(LK) Then
                登録ToolStripMenuItem.Visible = False
                g_bTryMode = False
            Else
                g_bTryMode = True
                frmTryMode.ShowDialog()
            End If
        End If
        ' In trial mode the default generation count is forced to 2, whatever the .ini holds.
        If g_bTryMode Then
            g_DefaultBackupGen = 2
        End If

        ' The same naming rule as the .ini, so the .dat sits next to the executable.
        g_DataPath = l_sMyPath.Replace(".exe", ".dat")

        If IO.File.Exists(g_DataPath) Then
            '保存ファイルのファイルパスの読み込み
            Dim sReader As New StreamReader(g_DataPath,
                                            System.Text.Encoding.Default)
            Dim l_aLine() As String
            Dim l_sExt As String = ""
            Dim l_nIcon As IntPtr
            Dim l_fInfo As New SHFILEINFO
            Dim l_icoAppIcon As System.Drawing.Icon = Nothing '作成するアイコン
            Dim l_sGetItem() As String
            Dim l_lviItem As ListViewItem
            ' Each non-empty line must have at least eight tab-separated fields, because indexes 0
            ' to 7 are read with no error handling in this method.
            Do While sReader.Peek() >= 0
                l_sLine = sReader.ReadLine()
                If l_sLine <> "" Then
                    l_aLine = l_sLine.Split(vbTab)
                    ' A path that repeats in the file is skipped before anything is appended, so
                    ' its settings never reach the global lists and the indexes stay in step with
                    ' the rows.
                    If Not IsExistItemInList(l_aLine(0)) Then
                        ' The columns are target, backup folder, cycle text made from the count
                        ' and unit (for example "15" and "分" give "15分"), generations, and a
                        ' next-run time of now, so every loaded row is due when the first check
                        ' runs after this point.
                        l_sGetItem = {l_aLine(0),
                                      l_aLine(1),
                                      l_aLine(2) + l_aLine(3),
                                      l_aLine(4),
                                      System.DateTime.Now}
                        ' Folder rows share the icon key "Folder"; files are keyed by extension,
                        ' so all files with one extension show the icon fetched for the first of
                        ' them.
                        If l_aLine(7) = "Folder" Then
                            l_sExt = "Folder"
                        Else
                            l_sExt = IO.Path.GetExtension(l_aLine(0))
                        End If
                        'アイコンを取得し、ListViewにアイコンを登録
                        l_lviItem = New ListViewItem(l_sGetItem, 1)

                        ' The values are stored as the strings read from the file, in the same
                        ' order the row is added, so each list index matches the row index.
                        g_aCheckCycle.Add(l_aLine(2))
                        g_aCheckCycleUnit.Add(l_aLine(3))
                        g_aAutoAdd.Add(l_aLine(5))
                        g_aAutoDelete.Add(l_aLine(6))
                        g_aApplication.Add(l_aLine(7))
                        ' SaveItems writes the flag with Boolean.ToString, which CBool reads back.
                        If CBool(l_aLine(5)) Then
                            ' Marks automatically added rows with the same back color that
                            ' AddBackupItem gives them.
                            l_lviItem.BackColor = Color.FromArgb(-12779596)
                        End If
                        'ファイル種類の確認
                        If Not imageList1.Images.ContainsKey(l_sExt) Then
                            ' With SHGFI_ICON, a non-zero return means the call succeeded and
                            ' l_fInfo.hIcon holds an icon handle.
                            l_nIcon = SHGetFileInfo(l_aLine(0), 0, l_fInfo, Marshal.SizeOf(l_fInfo), SHGFI_ICON Or SHGFI_SMALLICON)
                            'アイコンIDがゼロでない時
                            If Not l_nIcon.Equals(IntPtr.Zero) Then
                                l_icoAppIcon = System.Drawing.Icon.FromHandle(l_fInfo.hIcon)
                                'imageList1にアイコンを登録
                                imageList1.Images.Add(l_sExt, l_icoAppIcon)
                                ' ImageList は絵を写すため、シェルが渡したハンドルはここで破棄する
                                DestroyIcon(l_fInfo.hIcon)
                            End If
                        End If
                        'ListViewに登録したアイコンを設定
                        l_lviItem.ImageKey = l_sExt
                        lstItem.Items.Add(l_lviItem)
                    End If
                End If
            Loop
            sReader.Close()
        End If
        ' g_nLoopCycle is in seconds and Interval in milliseconds, so 60 gives 60000. This is the
        ' polling rate; a row whose own cycle is shorter is still checked only once per tick.
        Timer1.Interval = g_nLoopCycle * 1000

        ' Cleared before BackupStart so that later moves and resizes are recorded again.
        m_bInit = False
        BackupStart()
    End Sub
    ''' <summary>
    ''' Both edges of each working area count as inside, so a point lying exactly on a right or
    ''' bottom edge counts as on screen.
    ''' </summary>
    Public Function IsFormInScreen(X As Integer, Y As Integer) As Boolean
        '指定した座標がスクリーン上にあるかを調べる
        Dim bRtn As Boolean = False
        For Each s In System.Windows.Forms.Screen.AllScreens
            If X >= s.WorkingArea.X And X <= s.WorkingArea.X + s.WorkingArea.Width Then
                If Y >= s.WorkingArea.Y And Y <= s.WorkingArea.Y + s.WorkingArea.Height Then
                    bRtn = True
                    Exit For
                End If
            End If
        Next
        Return bRtn
    End Function

    ''' <summary>
    ''' Bounds are skipped while minimized, so the off-screen position Windows gives a minimized
    ''' window is never saved.
    ''' </summary>
    Private Sub frmMain_Move(sender As Object, e As System.EventArgs) Handles Me.Move
        'ウィンドウサイズと位置の保存
        If WindowState <> FormWindowState.Minimized And Not m_bInit Then
            g_nFormTop = Me.Top
            g_nFormLeft = Me.Left
            g_nFormWidth = Me.Width
            g_nFormHeight = Me.Height
        End If

    End Sub

    ''' <summary>
    ''' Keeps the list filling the client area below the menu and the tool strip. Stored bounds
    ''' update here just as they do in Move.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            lstItem.Width = Me.ClientSize.Width
            lstItem.Height = Me.ClientSize.Height - MenuStrip1.Height - ToolStrip1.Height
            If Not m_bInit Then
                g_nFormTop = Me.Top
                g_nFormLeft = Me.Left
                g_nFormWidth = Me.Width
                g_nFormHeight = Me.Height
            End If
        End If
    End Sub

    Private Sub 終了XToolStripMenuItem_Click(sender As Object,
                                             e As System.EventArgs) Handles 終了XToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Delete acts only when exactly one row is selected; DeleteItem still asks for confirmation.
    ''' </summary>
    Private Sub lstItem_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstItem.KeyDown
        '対象アイテムの削除
        If e.KeyCode = Keys.Delete Then
            If lstItem.SelectedItems.Count = 1 Then
                DeleteItem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the context menu at the screen position of the pointer.
    ''' </summary>
    Private Sub lstItem_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstItem.MouseClick
        If (e.Button = System.Windows.Forms.MouseButtons.Right) Then
            'マウスポインタの位置を取得
            Dim pos As Point = System.Windows.Forms.Cursor.Position
            '右クリック
            'ポップアップメニューを表示
            ContextMenuStrip1.Show(pos)
        End If
    End Sub

    Private Sub 削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        DeleteItem()
    End Sub
    ''' <summary>
    ''' Works only on a single selected row. The index is read before the row is removed, and the
    ''' same index is removed from each of the five global lists before SaveItems, so the rows and
    ''' lists stay aligned.
    ''' </summary>
    Public Sub DeleteItem(Optional ShowMessage As Boolean = True)
        If lstItem.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        Dim l_Index As Integer = lstItem.SelectedItems(0).Index
        ' With ShowMessage False the entry is removed without asking.
        Dim l_nResult As Integer = MsgBoxResult.Yes
        If ShowMessage Then
            l_nResult = MsgBox(lstItem.SelectedItems(0).Text + " を" + vbNewLine +
                               "バックアップ対象ファイルのリストから削除してよろしいですか？",
                               MsgBoxStyle.Question Or
                               MsgBoxStyle.YesNo)
        End If
        If l_nResult = MsgBoxResult.Yes Then
            lstItem.Items(l_Index).Remove()
            g_aCheckCycle.RemoveAt(l_Index)
            g_aCheckCycleUnit.RemoveAt(l_Index)
            g_aAutoDelete.RemoveAt(l_Index)
            g_aAutoAdd.RemoveAt(l_Index)
            g_aApplication.RemoveAt(l_Index)
            SaveItems()
        End If
    End Sub

    Private Sub 編集ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 編集ToolStripMenuItem.Click
        ItemMod()
    End Sub

    ''' <summary>
    ''' Opens the target only when g_sDoubleClick equals the default action text exactly; any other
    ''' value opens the settings dialog.
    ''' </summary>
    Private Sub lstItem_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstItem.MouseDoubleClick
        If g_sDoubleClick = "ファイルを開く" Then
            OpenSelectedItem()
        Else
            ItemMod()
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected row's values into frmItemSettings, shows it modally and writes back only
    ''' when m_Changed is set. CInt fails if the generation column does not hold a number.
    ''' </summary>
    Sub ItemMod()
        If lstItem.SelectedItems.Count <> 1 Then
            Exit Sub
        End If
        Dim l_Index As Integer = lstItem.SelectedItems(0).Index
        frmItemSettings.m_Title = lstItem.Items(l_Index).Text + " の設定"
        frmItemSettings.m_BackupFolder = lstItem.Items(l_Index).SubItems(1).Text
        frmItemSettings.m_CheckCycle = CInt(g_aCheckCycle(l_Index).ToString)
        frmItemSettings.m_CheckCycleUnit = g_aCheckCycleUnit(l_Index).ToString
        frmItemSettings.m_BackupGen = CInt(lstItem.Items(l_Index).SubItems(3).Text)
        frmItemSettings.ShowDialog()
        If frmItemSettings.m_Changed Then
            lstItem.Items(l_Index).SubItems(1).Text = frmItemSettings.m_BackupFolder
            ' Rebuilds the cycle column from count and unit, for example 30 and "時間" give "30時間".
            lstItem.Items(l_Index).SubItems(2).Text = CStr(frmItemSettings.m_CheckCycle) + frmItemSettings.m_CheckCycleUnit
            lstItem.Items(l_Index).SubItems(3).Text = CStr(frmItemSettings.m_BackupGen)
            ' Updating the global lists is what makes BackupItem schedule with the new cycle; the
            ' next-run column keeps its current time until the next backup.
            g_aCheckCycle.Item(l_Index) = frmItemSettings.m_CheckCycle
            g_aCheckCycleUnit.Item(l_Index) = frmItemSettings.m_CheckCycleUnit
            SaveItems()
        End If
    End Sub
    Private Sub 削除ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 削除ToolStripMenuItem1.Click
        DeleteItem()
    End Sub

    Private Sub 設定変更ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 設定変更ToolStripMenuItem.Click
        ItemMod()
    End Sub

    Private Sub 設定SToolStripMenuItem_Click(sender As Object,
                                             e As System.EventArgs) Handles 設定SToolStripMenuItem.Click
        ' The timer interval is refreshed only when the dialog reports a change, because
        ' g_nLoopCycle may have changed there.
        frmDefaultSettings.ShowDialog()
        If frmDefaultSettings.bChanged Then
            Timer1.Interval = g_nLoopCycle * 1000
        End If
    End Sub

    Private Sub ToolBtnDel_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtnDel.Click
        DeleteItem()
    End Sub
    ''' <summary>
    ''' The trial limit is checked before the dialog opens, so no file is picked in vain.
    ''' </summary>
    Sub SelectAddItem()
        If g_bTryMode And lstItem.Items.Count >= 1 Then
            MsgBox("試用版のためリストに登録できる数は1つに制限されています")
            Exit Sub
        End If
        '「開く」ダイアログボックスを表示する
        Dim ofd As New OpenFileDialog()
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ofd.Filter =
            "すべてのファイル(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = "バックアップ対象のファイルを選択してください"
        ofd.RestoreDirectory = True
        ofd.CheckPathExists = True
        'ダイアログを表示する
        If ofd.ShowDialog() = DialogResult.OK Then
            Me.AddBackupItem(ofd.FileName)
        End If
    End Sub
    ''' <summary>
    ''' Called by the drop handler, the file dialog and CheckItems, and only CheckItems passes
    ''' AutoAdd as True. The path is checked for duplicates and for containment in a listed path,
    ''' then the backup folder is built and made unique, then optionally edited in frmItemSettings.
    ''' After that the row and the five global values are appended together and saved.
    ''' </summary>
    Sub AddBackupItem(ItemPath As String,
                      Optional AutoAdd As Boolean = False,
                      Optional AutoDelete As Boolean = False,
                      Optional AppName As String = "")
        ' A duplicate shows a message; CheckItems avoids this by checking IsExistItemInList before
        ' calling.
        If Not IsExistItemInList(ItemPath) Then
            If g_bTryMode And lstItem.Items.Count >= 1 Then
                MsgBox("試用版のためリストに登録できるファイルは1つに制限されています")
                Exit Sub
            End If
            If IsChild(ItemPath) Then
                ' 開いている文書で一度断られたものは、タイマーのたびに聞き直さない
                If AutoAdd And m_aRefused.Contains(ItemPath) Then Exit Sub
                If MsgBox(ItemPath + vbNewLine + "は既に登録されているフォルダに含まれています。" + vbNewLine +
                          "このままリストに追加してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    m_aRefused.Add(ItemPath)
                    Exit Sub
                End If
            End If
            ' The default backup folder is the default location plus the file name, so D:\Bak and
            ' C:\Docs\a.xlsx give a folder named D:\Bak\a.xlsx.
            Dim l_BackupFolder As String = g_DefaultBackupFolder
            Dim l_sExt As String = IO.Path.GetExtension(ItemPath)
            Dim l_nIcon As IntPtr
            Dim l_fInfo As New SHFILEINFO()
            Dim l_sCheckCycle As String = g_DefaultCheckCycle
            Dim l_sCheckCycleUnit As String = g_DefaultCheckCycleUnit
            Dim l_sBackupGen As String = g_DefaultBackupGen
            Dim l_icoAppIcon As System.Drawing.Icon = Nothing
            'バックアップ先を変数として持っておく
            If Mid(l_BackupFolder, l_BackupFolder.Length) <> "\" Then
                l_BackupFolder = l_BackupFolder + "\"
            End If
            l_BackupFolder += IO.Path.GetFileName(ItemPath)
            ' 同じ名前のファイル(保存場所にある対象そのものなど)があるとフォルダを作れないため、(2)を付ける
            If IO.File.Exists(l_BackupFolder) Then l_BackupFolder += "(2)"
            ' Appends "(2)", "(3)" and so on until no existing row uses the same backup folder.
            CheckBackupFolder(l_BackupFolder)
            If g_bOpenSettingDlg Then
                frmItemSettings.m_Title = ItemPath + " の設定"
                frmItemSettings.m_BackupFolder = l_BackupFolder
                frmItemSettings.m_CheckCycle = g_DefaultCheckCycle
                frmItemSettings.m_CheckCycleUnit = g_DefaultCheckCycleUnit
                frmItemSettings.m_BackupGen = g_DefaultBackupGen
                frmItemSettings.ShowDialog()
                If frmItemSettings.m_Changed Then
                    l_BackupFolder = frmItemSettings.m_BackupFolder
                    ' A folder chosen in the dialog goes through the same uniqueness check.
                    CheckBackupFolder(l_BackupFolder)
                    l_sCheckCycle = frmItemSettings.m_CheckCycle
                    l_sCheckCycleUnit = frmItemSettings.m_CheckCycleUnit
                    l_sBackupGen = frmItemSettings.m_BackupGen
                End If
            End If
            ' The columns are target, backup folder, cycle text, generations, and a next-run time
            ' of now, so the row is due at once.
            Dim l_aItem() As String = {ItemPath,
                              l_BackupFolder,
                              l_sCheckCycle + l_sCheckCycleUnit,
                              l_sBackupGen,
                              System.DateTime.Now}
            Dim l_lviItem As New ListViewItem(l_aItem, 1)
            If AutoAdd Then
                l_lviItem.BackColor = Color.FromArgb(-12779596)
            End If
            'ファイル種類の確認
            If Not imageList1.Images.ContainsKey(l_sExt) Then
                l_nIcon = SHGetFileInfo(ItemPath, 0, l_fInfo, Marshal.SizeOf(l_fInfo), SHGFI_ICON Or SHGFI_SMALLICON)
                'アイコンIDがゼロでない時
                If Not l_nIcon.Equals(IntPtr.Zero) Then
                    l_icoAppIcon = System.Drawing.Icon.FromHandle(l_fInfo.hIcon)
                    'imageList1にアイコンを登録
                    imageList1.Images.Add(l_sExt, l_icoAppIcon)
                    ' ImageList は絵を写すため、シェルが渡したハンドルはここで破棄する
                    DestroyIcon(l_fInfo.hIcon)
                End If
            End If
            'ListViewに登録したアイコンを設定
            l_lviItem.ImageKey = l_sExt
            ' The row and its five global values are appended together so that they share an
            ' index.
            lstItem.Items.Add(l_lviItem)
            g_aCheckCycle.Add(l_sCheckCycle)
            g_aCheckCycleUnit.Add(l_sCheckCycleUnit)
            g_aAutoDelete.Add(AutoDelete)
            g_aAutoAdd.Add(AutoAdd)
            g_aApplication.Add(AppName)
            SaveItems()
            'バックアップが止まっている場合、即時実行する
            If Not ToolBtnRun.Enabled Then
                BackupItem(lstItem.Items.Count - 1)
            End If
        Else
            MsgBox(ItemPath + vbNewLine + "は既にバックアップ対象リストに登録されています",
                   MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Compares with column 1 of every row and restarts the scan after each rename. For example, if
    ''' D:\Bak\a.xlsx and D:\Bak\a.xlsx(2) are both taken, the first pass gives (2), the rescan
    ''' finds that too and gives (3). The result goes back through the ByRef argument.
    ''' </summary>
    Sub CheckBackupFolder(ByRef BackupFolder As String)
        Dim Index As Integer = 1
        Dim lvi As ListViewItem
        Dim l_sBackupFolder As String = BackupFolder
        Dim l_bLoop As Boolean = False
        Do
            l_bLoop = False
            For Each lvi In lstItem.Items
                If lvi.SubItems(1).Text = l_sBackupFolder Then
                    Index = Index + 1
                    l_sBackupFolder = BackupFolder + "(" + CStr(Index) + ")"
                    l_bLoop = True
                    Exit For
                End If
            Next
        Loop While l_bLoop = True
        BackupFolder = l_sBackupFolder
    End Sub
    ''' <summary>
    ''' Compares exactly against the row text in column 0, so the same path written differently
    ''' counts as a new entry.
    ''' </summary>
    Function IsExistItemInList(ItemPath) As Boolean
        Dim lvi As ListViewItem
        IsExistItemInList = False
        For Each lvi In lstItem.Items
            If lvi.Text = ItemPath Then
                IsExistItemInList = True
                Exit For
            End If
        Next
    End Function
    Private Sub バックアップ対象ファイルを追加ToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles バックアップ対象ファイルを追加ToolStripMenuItem.Click
        SelectAddItem()
    End Sub

    Private Sub ToolBtnAdd_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtnAdd.Click
        SelectAddItem()
    End Sub
    Private Sub 開くToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 開くToolStripMenuItem1.Click
        OpenSelectedItem()
    End Sub
    ''' <summary>
    ''' A file is opened by the shell with its associated program; a folder opens Explorer with
    ''' /select, which highlights the folder inside its parent.
    ''' </summary>
    Sub OpenSelectedItem()
        If lstItem.SelectedItems.Count = 1 Then
            If File.Exists(lstItem.SelectedItems(0).Text) Then
                System.Diagnostics.Process.Start(lstItem.SelectedItems(0).Text)
            ElseIf Directory.Exists(lstItem.SelectedItems(0).Text) Then
                System.Diagnostics.Process.Start("explorer.exe", "/select," + lstItem.SelectedItems(0).Text)
            Else
                MsgBox("ファイルが見つからないかアクセスできません",
                       MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A file is highlighted in Explorer. Otherwise the parent directory of the listed path is
    ''' opened, even when the path itself no longer exists.
    ''' </summary>
    Sub OpenUpperFolder()
        If lstItem.SelectedItems.Count = 1 Then
            If File.Exists(lstItem.SelectedItems(0).Text) Then
                System.Diagnostics.Process.Start("explorer.exe", "/select," + lstItem.SelectedItems(0).Text)
            Else
                System.Diagnostics.Process.Start("explorer.exe",
                                                 IO.Path.GetDirectoryName(lstItem.SelectedItems(0).Text))
            End If
        End If
    End Sub
    Private Sub 一つ上のフォルダを開くToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles 一つ上のフォルダを開くToolStripMenuItem1.Click
        OpenUpperFolder()
    End Sub

    Private Sub 一つ上のフォルダを開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 一つ上のフォルダを開くToolStripMenuItem.Click
        OpenUpperFolder()
    End Sub

    Private Sub 開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 開くToolStripMenuItem.Click
        OpenSelectedItem()
    End Sub
    ''' <summary>
    ''' Column 1 holds the row's backup folder.
    ''' </summary>
    Sub OpenBackupFolder()
        If lstItem.SelectedItems.Count = 1 Then
            ' 保存場所には "\" が入るため、引数を分ける Mono でも崩れないよう引用符で囲む
            System.Diagnostics.Process.Start("explorer.exe", """" + lstItem.SelectedItems(0).SubItems(1).Text + """")
        End If
    End Sub
    Private Sub バックアップフォルダを開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles バックアップフォルダを開くToolStripMenuItem.Click
        OpenBackupFolder()
    End Sub

    Private Sub バックアップファイル保存場所を開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles バックアップファイル保存場所を開くToolStripMenuItem.Click
        OpenBackupFolder()
    End Sub

    Private Sub ToolBtnStop_Click(sender As System.Object, e As System.EventArgs) Handles ToolBtnStop.Click
        BackupStop()
    End Sub
    ''' <summary>
    ''' ToolBtnRun.Enabled doubles as the running flag: BackupItem and both Add methods read it. The
    ''' first check runs at once rather than waiting a full interval.
    ''' </summary>
    Sub BackupStart()
        ToolBtnRun.Enabled = False
        ToolBtnStop.Enabled = True
        Me.Text = "簡単世代バックアップ - ファイルの更新を監視中"
        Timer1.Enabled = True
        CheckItems()
    End Sub
    ''' <summary>
    ''' Enabling ToolBtnRun also makes BackupItem return at once, so "backup now" does nothing while
    ''' stopped.
    ''' </summary>
    Sub BackupStop()
        ToolBtnRun.Enabled = True
        ToolBtnStop.Enabled = False
        Me.Text = "簡単世代バックアップ - 停止中"
        Timer1.Enabled = False
    End Sub
    Private Sub ToolBtnRun_Click(sender As Object, e As System.EventArgs) Handles ToolBtnRun.Click
        BackupStart()
    End Sub

    ''' <summary>
    ''' The timer is stopped during CheckItems so that a tick cannot start a second check while a
    ''' message box inside the first one is pumping messages.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        CheckItems()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' On Error Resume Next covers the whole method, including the per-row loop, so any failing
    ''' statement is skipped and the next one runs. CheckNow makes every row due.
    ''' </summary>
    Sub CheckItems(Optional CheckNow As Boolean = False)
        Dim i As Integer
        On Error Resume Next
        ' The auto-add phase for all three applications depends on this one setting.
        If g_bBackupExcel Then
            If g_bExcelInstalled Then
                Dim objExcel As Object
                Dim objWorkbook As Object
                ' GetObject without a path attaches to a running instance; when none is running it
                ' sets Err, which is cleared and the application is skipped.
                objExcel = GetObject(, "Excel.Application")
                If Err.Number <> 0 Then
                    Err.Clear()
                Else
                    ' Documents that are not yet listed and exist on disk are added with AutoAdd
                    ' True and the application tag, which the auto-delete phase uses later.
                    For Each objWorkbook In objExcel.Workbooks
                        ' 保存していない新しい文書は FullName がパスでないため、追加しない
                        If Not IsExistItemInList(objWorkbook.FullName) And IO.File.Exists(objWorkbook.FullName) Then
                            ' The trial limit is tested here so that the limit message from
                            ' AddBackupItem does not appear on every tick.
                            If Not (g_bTryMode And lstItem.Items.Count >= 1) Then
                                AddBackupItem(objWorkbook.FullName, True, g_bAutoDeleteExcel, "Excel")
                            End If
                        End If
                    Next
                    objWorkbook = Nothing
                End If
                objExcel = Nothing
            End If
            If g_bWordInstalled Then
                Dim objWord As Object
                Dim objDocument As Object
                objWord = GetObject(, "Word.Application")
                If Err.Number <> 0 Then
                    Err.Clear()
                Else
                    For Each objDocument In objWord.Documents
                        If Not IsExistItemInList(objDocument.FullName) And IO.File.Exists(objDocument.FullName) Then
                            If Not (g_bTryMode And lstItem.Items.Count >= 1) Then
                                AddBackupItem(objDocument.FullName, True, g_bAutoDeleteExcel, "Word")
                            End If
                        End If
                    Next
                    objDocument = Nothing
                End If
                objWord = Nothing
            End If
            If g_bPowerpointInstalled Then
                Dim objPpt As Object
                Dim objPresentation As Object
                objPpt = GetObject(, "PowerPoint.Application")
                If Err.Number <> 0 Then
                    Err.Clear()
                Else
                    For Each objPresentation In objPpt.Presentations
                        If Not IsExistItemInList(objPresentation.FullName) And IO.File.Exists(objPresentation.FullName) Then
                            If Not (g_bTryMode And lstItem.Items.Count >= 1) Then
                                AddBackupItem(objPresentation.FullName, True, g_bAutoDeleteExcel, "PowerPoint")
                            End If
                        End If
                    Next
                    objPresentation = Nothing
                End If
                objPpt = Nothing
            End If
        End If
        ' The loop runs backwards because a row may be removed inside it, and removing row i
        ' leaves the indexes of the rows below it unchanged.
        For i = lstItem.Items.Count - 1 To 0 Step -1
            ' A row is due when its stored next-run text parses to a time before now. A missing
            ' target turns the row red and is skipped; when the target reappears, the row goes
            ' back to the window color and is backed up.
            If CDate(lstItem.Items(i).SubItems(4).Text) < System.DateTime.Now Or CheckNow Then
                If g_aApplication(i) = "Folder" Then
                    If Not IO.Directory.Exists(lstItem.Items(i).Text) Then
                        lstItem.Items(i).BackColor = Color.Red
                    Else
                        If lstItem.Items(i).BackColor = Color.Red Then
                            lstItem.Items(i).BackColor = SystemColors.Window
                        End If
                        BackupItem(i)
                    End If
                ElseIf Not IO.File.Exists(lstItem.Items(i).Text) Then
                    lstItem.Items(i).BackColor = Color.Red
                Else
                    If lstItem.Items(i).BackColor = Color.Red Then
                        lstItem.Items(i).BackColor = SystemColors.Window
                    End If
                    BackupItem(i)
                End If
            End If
            ' Checked on every tick, due or not. bNotExist stays True unless the tagged
            ' application is running and has a document whose FullName equals the row text, so
            ' quitting the application also removes the row together with its settings.
            If g_aAutoDelete(i) = True Then
                'バックアップ対象がアプリケーション開いていない場合などは
                'リストから削除する
                Err.Clear()
                Dim bNotExist As Boolean = True
                If g_aApplication(i).ToString = "Excel" Then
                    If g_bExcelInstalled Then
                        Dim objExcel As Object = GetObject(, "Excel.Application")
                        Dim objWorkbook As Object
                        If Err.Number <> 0 Then
                            Err.Clear()
                        Else
                            For Each objWorkbook In objExcel.Workbooks
                                If StrComp(lstItem.Items(i).Text, objWorkbook.FullName) = 0 Then
                                    bNotExist = False
                                    Exit For
                                End If
                            Next
                            objWorkbook = Nothing
                        End If
                        objExcel = Nothing
                    End If
                ElseIf g_aApplication(i).ToString = "Word" Then
                    If g_bWordInstalled Then
                        Dim objWord As Object = GetObject(, "Word.Application")
                        Dim objDocument As Object
                        If Err.Number <> 0 Then
                            Err.Clear()
                        Else
                            For Each objDocument In objWord.Documents
                                If StrComp(lstItem.Items(i).Text, objDocument.FullName) = 0 Then
                                    bNotExist = False
                                    Exit For
                                End If
                            Next
                            objDocument = Nothing
                        End If
                        objWord = Nothing
                    End If
                ElseIf g_aApplication(i).ToString = "PowerPoint" Then
                    If g_bPowerpointInstalled Then
                        Dim objPpt As Object = GetObject(, "PowerPoint.Application")
                        Dim objPresentation As Object
                        If Err.Number <> 0 Then
                            Err.Clear()
                        Else
                            For Each objPresentation In objPpt.Presentations
                                If StrComp(lstItem.Items(i).Text, objPresentation.FullName) = 0 Then
                                    bNotExist = False
                                    Exit For
                                End If
                            Next
                            objPresentation = Nothing
                        End If
                        objPpt = Nothing
                    End If
                End If

                If bNotExist Then
                    lstItem.Items(i).Remove()
                    g_aCheckCycle.RemoveAt(i)
                    g_aCheckCycleUnit.RemoveAt(i)
                    g_aAutoDelete.RemoveAt(i)
                    g_aAutoAdd.RemoveAt(i)
                    g_aApplication.RemoveAt(i)
                    SaveItems()
                End If
            End If
        Next
        ' Leaves no error pending for the caller.
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Backs up one row and, on success, sets its next-run column to now plus the row's cycle.
    ''' </summary>
    Sub BackupItem(Index As Integer)
        Err.Clear()
        ' Errors jump to ERROR_EXIT, which shows the message without advancing the next-run time,
        ' so the row stays due and is tried again on the next check.
        On Error GoTo ERROR_EXIT
        If ToolBtnRun.Enabled Then Exit Sub
        Dim SourceFilePath As String = lstItem.Items(Index).Text
        Dim n As Date      '日付
        Dim BackupFolder As String = lstItem.Items(Index).SubItems(1).Text
        Dim BackupGen As Integer = CInt(lstItem.Items(Index).SubItems(3).Text)
        Cursor = Cursors.WaitCursor
        If g_aApplication(Index) = "Folder" Then
            If Not IO.Directory.Exists(SourceFilePath) Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            BackUpFolderItem(SourceFilePath, BackupFolder, BackupGen)
        Else
            If Not IO.File.Exists(SourceFilePath) Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            BackupFile(SourceFilePath, BackupFolder, BackupGen)
        End If

        ' The next run is counted from when the copy finishes: with cycle 15 and unit "分", a
        ' backup ending at 10:00 is due again at 10:15. Any other unit shows a message and leaves
        ' the schedule unchanged.
        n = System.DateTime.Now
        '次の実行時間を設定
        If g_aCheckCycleUnit(Index) = "日" Then
            n = n.AddDays(g_aCheckCycle(Index))
        ElseIf g_aCheckCycleUnit(Index) = "時間" Then
            n = n.AddHours(g_aCheckCycle(Index))
        ElseIf g_aCheckCycleUnit(Index) = "分" Then
            n = n.AddMinutes(g_aCheckCycle(Index))
        Else
            MsgBox("バックアップ間隔の指定が不正です", MsgBoxStyle.Exclamation)
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Stored as text with CStr, and CCheckItems reads it back with CDate, both in the current
        ' culture.
        lstItem.Items(Index).SubItems(4).Text = CStr(n)

        Cursor = Cursors.Default
        Exit Sub
ERROR_EXIT:
        Cursor = Cursors.Default
        MsgBox(Err.Description + vbNewLine + "at BackupItem", MsgBoxStyle.Exclamation)
        Err.Clear()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Keeps generations of one file in BackupFolder, named after the file plus the source's last
    ''' write time as 14 digits from year to second, followed by the original extension.
    ''' </summary>
    Sub BackupFile(FilePath As String, BackupFolder As String, BackupGen As Integer)
        Dim nLastModDate As DateTime
        Dim fname As String, fext As String
        Dim saveFilePath As String     ' : 待避ファイルのフルパス
        Dim aFiles() As String

        'シビアな世代管理
        fname = IO.Path.GetFileNameWithoutExtension(FilePath)
        fext = IO.Path.GetExtension(FilePath)
        nLastModDate = IO.File.GetLastWriteTime(FilePath)

        'ファイル名+年月日時分秒(-または_拡張子)でファイル作成
        saveFilePath = fname + "_" + nLastModDate.ToString("yyyyMMddHHmmss") + fext

        ' A missing folder is created and receives the first copy.
        If Not IO.Directory.Exists(BackupFolder) Then
            'バックアップ先にフォルダが存在しない場合
            'バックアップ先のフォルダを作成
            System.IO.Directory.CreateDirectory(BackupFolder)
            'バックアップ元ファイルをバックアップ先ファイルフォルダにコピー
            IO.File.Copy(FilePath, BackupFolder + "\" + saveFilePath)
        Else
            '元ファイル名で始まる全てのファイルのリストを取得する
            aFiles = IO.Directory.GetFiles(BackupFolder, fname + "*")
            ' Sorted oldest first by last write time. File.Copy keeps the source's last write
            ' time, so the last element is the newest copy.
            Array.Sort(aFiles, AddressOf CompareLastWriteTime)
            Dim nFileCount As Integer = aFiles.Count
            If nFileCount = 0 Then
                IO.File.Copy(FilePath, BackupFolder + "\" + saveFilePath)
            Else

                ' A copy is made only when the source is newer than the newest copy. When
                ' BackupGen or more copies already exist, the oldest one is deleted, so with 10
                ' generations and 10 copies a change leaves 10. Only one is removed per change, so
                ' lowering the generation count trims old copies gradually.
                If IO.File.GetLastWriteTime(aFiles(nFileCount - 1)) < nLastModDate Then
                    IO.File.Copy(FilePath, BackupFolder + "\" + saveFilePath)
                    If nFileCount >= BackupGen Then
                        IO.File.Delete(aFiles(0))
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The comparison used by Array.Sort in BackupFile; it reads both files' times on every call.
    ''' </summary>
    Public Shared Function CompareLastWriteTime(fileX As String, fileY As String) As Integer
        Return IO.File.GetLastWriteTime(fileX).CompareTo(IO.File.GetLastWriteTime(fileY))
    End Function

    ''' <summary>
    ''' frmTryMode may clear g_bTryMode, and the menu item is hidden once it has.
    ''' </summary>
    Private Sub 登録ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 登録ToolStripMenuItem.Click
        If g_bTryMode Then
            frmTryMode.ShowDialog()
        End If
        If Not g_bTryMode Then 登録ToolStripMenuItem.Visible = False
    End Sub

    Private Sub フォルダをリストに追加FToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles フォルダをリストに追加FToolStripMenuItem.Click
        SelectAddFolder()
    End Sub
    ''' <summary>
    ''' Same trial check as for files, then a folder picker that starts in the Documents folder.
    ''' </summary>
    Sub SelectAddFolder()
        If g_bTryMode And lstItem.Items.Count >= 1 Then
            MsgBox("試用版のためリストに登録できる数は1つに制限されています")
            Exit Sub
        End If
        Dim dlg As New FolderBrowserDialog()
        dlg.Description = "フォルダを指定してください。"
        dlg.RootFolder = Environment.SpecialFolder.Desktop
        '初期選択するパスを指定する
        dlg.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        dlg.ShowNewFolderButton = True

        If dlg.ShowDialog(Me) = DialogResult.OK Then
            AddBackupFolder(dlg.SelectedPath)
        End If


    End Sub
    ''' <summary>
    ''' Works like AddBackupItem, with these differences: both child and parent containment are
    ''' asked about, refusals are not remembered, a backup location inside the folder is rejected,
    ''' the icon key is "Folder", and both auto flags are False.
    ''' </summary>
    Sub AddBackupFolder(FolderPath As String)
        If Not IsExistItemInList(FolderPath) Then
            If g_bTryMode And lstItem.Items.Count >= 1 Then
                MsgBox("試用版のためリストに登録できるファイルは1つに制限されています")
                Exit Sub
            End If
            If IsChild(FolderPath) Then
                If MsgBox(FolderPath + vbNewLine + "は既に登録されているフォルダに含まれています。" + vbNewLine +
                          "このままリストに追加してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' IsParent looks only at folder rows, asking whether the new path occurs in any of
            ' their paths.
            If IsParent(FolderPath) Then
                If MsgBox(FolderPath + vbNewLine + "は既に登録されているファイルまたはフォルダを含んでいます。" + vbNewLine +
                          "このままリストに追加してよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Dim l_BackupFolder As String = g_DefaultBackupFolder
            Dim l_sCheckCycle As String = g_DefaultCheckCycle
            Dim l_sCheckCycleUnit As String = g_DefaultCheckCycleUnit
            Dim l_sBackupGen As String = g_DefaultBackupGen
            'バックアップ先を変数として持っておく
            If Mid(l_BackupFolder, l_BackupFolder.Length) <> "\" Then
                l_BackupFolder = l_BackupFolder + "\"
            End If
            ' With D:\Bak as the default and C:\Work as the folder, the backup location becomes
            ' D:\Bak\Work.
            l_BackupFolder += IO.Path.GetFileName(FolderPath)
            ' 追加するフォルダそのものにはバックアップできないため、(2)を付ける
            If String.Equals(l_BackupFolder.Replace("/", "\"), FolderPath.Replace("/", "\"), StringComparison.OrdinalIgnoreCase) Then l_BackupFolder += "(2)"
            CheckBackupFolder(l_BackupFolder)
            If g_bOpenSettingDlg Then
                frmItemSettings.m_Title = FolderPath + " の設定"
                frmItemSettings.m_BackupFolder = l_BackupFolder
                frmItemSettings.m_CheckCycle = g_DefaultCheckCycle
                frmItemSettings.m_CheckCycleUnit = g_DefaultCheckCycleUnit
                frmItemSettings.m_BackupGen = g_DefaultBackupGen
                frmItemSettings.ShowDialog()
                If frmItemSettings.m_Changed Then
                    l_BackupFolder = frmItemSettings.m_BackupFolder
                    CheckBackupFolder(l_BackupFolder)
                    l_sCheckCycle = frmItemSettings.m_CheckCycle
                    l_sCheckCycleUnit = frmItemSettings.m_CheckCycleUnit
                    l_sBackupGen = frmItemSettings.m_BackupGen
                End If
            End If
            ' バックアップ先が追加するフォルダの中にあると、バックアップが自分の出力をたどり続ける
            If (l_BackupFolder.Replace("/", "\").TrimEnd("\"c) + "\").StartsWith(FolderPath.Replace("/", "\").TrimEnd("\"c) + "\", StringComparison.OrdinalIgnoreCase) Then
                MsgBox(FolderPath + vbNewLine + "の中にバックアップファイル保存場所があるため、リストに追加できません", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Dim l_sExt As String
            Dim l_nIcon As IntPtr
            Dim l_fInfo As New SHFILEINFO()
            l_sExt = "Folder"
            Dim l_aItem() As String = {FolderPath,
                              l_BackupFolder,
                              l_sCheckCycle + l_sCheckCycleUnit,
                              l_sBackupGen,
                              System.DateTime.Now}
            Dim l_lviItem As New ListViewItem(l_aItem, 1)
            Dim l_icoAppIcon As System.Drawing.Icon = Nothing
            'ファイル種類の確認
            If Not imageList1.Images.ContainsKey(l_sExt) Then
                l_nIcon = SHGetFileInfo(FolderPath, 0, l_fInfo, Marshal.SizeOf(l_fInfo), SHGFI_ICON Or SHGFI_SMALLICON)
                'アイコンIDがゼロでない時
                If Not l_nIcon.Equals(IntPtr.Zero) Then
                    l_icoAppIcon = System.Drawing.Icon.FromHandle(l_fInfo.hIcon)
                    'imageList1にアイコンを登録
                    imageList1.Images.Add(l_sExt, l_icoAppIcon)
                    ' ImageList は絵を写すため、シェルが渡したハンドルはここで破棄する
                    DestroyIcon(l_fInfo.hIcon)
                End If
            End If
            'ListViewに登録したアイコンを設定
            l_lviItem.ImageKey = l_sExt
            lstItem.Items.Add(l_lviItem)
            g_aCheckCycle.Add(l_sCheckCycle)
            g_aCheckCycleUnit.Add(l_sCheckCycleUnit)
            ' Folder rows are never added or removed automatically.
            g_aAutoDelete.Add(False)
            g_aAutoAdd.Add(False)
            g_aApplication.Add("Folder")
            SaveItems()
            'バックアップが止まっている場合、即時実行する
            If Not ToolBtnRun.Enabled Then
                BackupItem(lstItem.Items.Count - 1)
            End If
        Else
            MsgBox(FolderPath + vbNewLine + "は既にバックアップ対象リストに登録されています", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Recursively mirrors the folder tree under BackupFolder, creating empty subfolders as well.
    ''' Each file gets its own folder named after the file, so C:\Work\a.txt keeps its generations
    ''' in D:\Bak\Work\a.txt\, and BackupFile copies it only when it has changed.
    ''' </summary>
    Private Sub BackUpFolderItem(FolderPath As String, BackupFolder As String, BackupGen As Integer)

        ' Makes sure BackupFolder + s below forms a child path.
        If Mid(BackupFolder, BackupFolder.Length) <> "\" Then
            BackupFolder = BackupFolder + "\"
        End If
        If Not IO.Directory.Exists(BackupFolder) Then
            IO.Directory.CreateDirectory(BackupFolder)
        End If
        Dim aFolders() As String = IO.Directory.GetDirectories(FolderPath)
        Dim n As Integer
        Dim s As String
        For n = 0 To aFolders.Count - 1
            s = IO.Path.GetFileName(aFolders(n))
            If Not IO.Directory.Exists(BackupFolder + s) Then
                IO.Directory.CreateDirectory(BackupFolder + s)
            End If
            BackUpFolderItem(aFolders(n), BackupFolder + s, BackupGen)
        Next
        Dim aFiles() As String = IO.Directory.GetFiles(FolderPath)
        For n = 0 To aFiles.Count - 1
            s = IO.Path.GetFileName(aFiles(n))
            BackupFile(aFiles(n), BackupFolder + s, BackupGen)
        Next
    End Sub
    ''' <summary>
    ''' True when ItemPath occurs anywhere in the path of a folder row, for example when C:\Work is
    ''' being added while C:\Work\Sub is already listed.
    ''' </summary>
    Private Function IsParent(ItemPath As String) As Boolean
        '追加するファイルがフォルダの親かどうか確認する
        Dim i As Integer
        IsParent = False
        For i = 0 To lstItem.Items.Count - 1
            If g_aApplication(i) = "Folder" Then
                If InStr(lstItem.Items(i).Text, ItemPath) > 0 Then
                    IsParent = True
                    Exit For
                End If
            End If

        Next
    End Function
    ''' <summary>
    ''' True when the path of any listed row, file or folder, occurs anywhere in ItemPath, for
    ''' example C:\Work\a.txt while C:\Work is listed. The test is a substring search, so
    ''' C:\Work2\b.txt also matches.
    ''' </summary>
    Private Function IsChild(ItemPath As String) As Boolean
        '追加するファイルがフォルダの子供かどうか確認する
        Dim i As Integer
        IsChild = False
        For i = 0 To lstItem.Items.Count - 1
            If InStr(ItemPath, lstItem.Items(i).Text) > 0 Then
                IsChild = True
                Exit For
            End If
        Next
    End Function
    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        SelectAddFolder()
    End Sub
    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' Forces every row to be due; the backups still run only while monitoring is active.
        CheckItems(True)
    End Sub

    Private Sub 今すぐバックアップBToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 今すぐバックアップBToolStripMenuItem.Click
        CheckItems(True)
    End Sub

    Private Sub バージョン情報VToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click
        frmVer.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens readme.pdf from the executable's folder with its associated program.
    ''' </summary>
    Private Sub Readmeを開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Readmeを開くToolStripMenuItem.Click
        Dim l_sMyPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        If Mid(l_sMyPath, l_sMyPath.Length) <> "\" Then
            l_sMyPath += "\"
        End If
        l_sMyPath += "readme.pdf"
        System.Diagnostics.Process.Start(l_sMyPath)
    End Sub
End Class
