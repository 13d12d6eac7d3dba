''' <summary>
''' フォーム間で共有する設定値と、iniファイルの読み書き
''' </summary>
Module modCommon
    ' --変数----------------------------------------------------------
    Public g_bTryMode As Boolean = True             ' 試用モード
    ''' <summary>
    ''' This is set outside this module; SaveIni and Rgk write to whatever path it holds at the
    ''' moment they are called.
    ''' </summary>
    Public g_IniPath As String                      ' iniファイルのパス
    ''' <summary>
    ''' Tests expect this file to be gone once the last list row is deleted.
    ''' </summary>
    Public g_DataPath As String                     ' リスト保存ファイルのパス
    ' リストの行と同じ順番で持つ設定値
    Public g_aCheckCycle As New ArrayList           ' チェック間隔
    ''' <summary>
    ''' These five lists run parallel to the list rows, so index i in each one belongs to row i.
    ''' Adding or removing a row has to update all five, or later rows will read another entry's
    ''' settings.
    ''' </summary>
    Public g_aCheckCycleUnit As New ArrayList       ' チェック間隔単位
    ''' <summary>
    ''' After the data file is loaded, this holds the text "True" or "False" rather than Booleans.
    ''' </summary>
    Public g_aAutoAdd As New ArrayList              ' 開いているファイルから自動追加したか
    Public g_aAutoDelete As New ArrayList           ' 閉じられたら自動削除するか
    Public g_aApplication As New ArrayList          ' アプリケーション名(フォルダは"Folder")
    ' アプリケーションがインストールされているか
    Public g_bExcelInstalled As Boolean
    Public g_bWordInstalled As Boolean
    Public g_bPowerpointInstalled As Boolean
    ' デフォルト設定
    Public g_DefaultBackupFolder As String          ' バックアップファイル保存場所
    Public g_DefaultCheckCycle As Integer           ' チェック間隔
    Public g_DefaultCheckCycleUnit As String        ' チェック間隔単位
    Public g_DefaultBackupGen As Integer            ' バックアップ世代数
    Public g_sDoubleClick As String                 ' ダブルクリックした時の動作
    Public g_bBackupExcel As Boolean                ' 開いているファイルをバックアップする
    Public g_bAutoDeleteExcel As Boolean            ' 閉じられたらリストから削除する
    ''' <summary>
    ''' The value is in seconds; tests expect the main timer's interval to be this value times 1000,
    ''' so 60 gives 60000.
    ''' </summary>
    Public g_nLoopCycle As Integer                  ' リスト巡回間隔(秒)
    Public g_bOpenSettingDlg As Boolean             ' 追加する前に設定ダイアログを開く
    ' ウィンドウの位置とサイズ
    Public g_nFormTop As Integer
    Public g_nFormLeft As Integer
    Public g_nFormWidth As Integer
    Public g_nFormHeight As Integer
    ' ----------------------------------------------------------------

    ' 文字列は書き戻さない(LPStr)。既定の書き戻しでは、Mono は日本語の値で失敗する。
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Both declarations use the ANSI (A) entry points, so keys and values pass through the system
    ''' code page. Passing Nothing as lpString removes the key instead of writing it.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' iniファイルの[Setting]からキーの値を読む。ファイルやキーがなければ既定値を返す。
    ''' </summary>
    Public Function GetIni(ByVal KeyName As String, ByVal DefaultValue As String, ByVal IniPath As String) As String
        ' A returned value can be at most 1024 characters; the API cuts longer values to fit the
        ' buffer.
        Dim l_sValue As New System.Text.StringBuilder(1024)
        ' The return value (the count of characters copied) is ignored. A missing file or key
        ' leaves DefaultValue in the buffer, so a caller cannot tell a stored value equal to the
        ' default from no value at all.
        GetPrivateProfileString("Setting", KeyName, DefaultValue, l_sValue, l_sValue.Capacity, IniPath)
        Return l_sValue.ToString
    End Function

    ''' <summary>
    ''' デフォルト設定をiniファイルに書き出す。キーはfrmMain_Loadが読むものと同じ。
    ''' </summary>
    Public Sub SaveIni()
        ' Each call writes one key straight to the file and creates the file or section if needed,
        ' so a failure partway through leaves the earlier keys saved. CStr turns Booleans into
        ' "True"/"False" and Integers into plain digits.
        WritePrivateProfileString("Setting", "DefaultBackupFolder", g_DefaultBackupFolder, g_IniPath)
        WritePrivateProfileString("Setting", "DefaultCheckCycle", CStr(g_DefaultCheckCycle), g_IniPath)
        WritePrivateProfileString("Setting", "DefaultCheckCycleUnit", g_DefaultCheckCycleUnit, g_IniPath)
        WritePrivateProfileString("Setting", "DefaultBackupGen", CStr(g_DefaultBackupGen), g_IniPath)
        WritePrivateProfileString("Setting", "ItemDoubleClick", g_sDoubleClick, g_IniPath)
        WritePrivateProfileString("Setting", "BackupExcel", CStr(g_bBackupExcel), g_IniPath)
        WritePrivateProfileString("Setting", "AutoDeleteExcel", CStr(g_bAutoDeleteExcel), g_IniPath)
        WritePrivateProfileString("Setting", "LoopCycle", CStr(g_nLoopCycle), g_IniPath)
        WritePrivateProfileString("Setting", "OpenSettingDlg", CStr(g_bOpenSettingDlg), g_IniPath)
    End Sub

    ''' <summary>
    ''' 受け付けたライセンスキーを、frmMain_Loadが読むLicenseKeyに保存する
    ''' </summary>
    Public Sub Rgk(ByVal LicenseKey As String)
        ' The key goes into the same [Setting] section as the defaults, and SaveIni writes only
        ' its own keys, so saving defaults does not touch it.
        WritePrivateProfileString("Setting", "LicenseKey", LicenseKey, g_IniPath)
    End Sub
End Module
