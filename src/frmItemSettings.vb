''' <summary>
''' Edits one item's backup settings for a caller that fills the public fields, shows the form and
''' then reads them back. Load copies the fields into the controls and resets m_Changed. Only the
''' set button writes the controls back and sets m_Changed to True, so a form that is cancelled or
''' closed leaves the fields and the flag as they were for the caller. The two numeric boxes filter
''' keystrokes and then re-check each change, going back to the last accepted text when a check
''' fails.
''' </summary>
Public Class frmItemSettings

    ' Forms -----------------------------------------------------------
    '
    ' --バックアップ設定----------------------------------------------
    ' 必要な為作成
    '
    ' ----------------------------------------------------------------
    ' --変数----------------------------------------------------------
    Public m_Title As String                        ' タイトル(パスで表示)
    Public m_BackupFolder As String                 ' バックアップファイル保存場所
    Public m_CheckCycle As Integer                  ' チェック間隔
    Public m_CheckCycleUnit As String               ' チェック間隔単位
    Public m_BackupGen As Integer                   ' バックアップ世代数
    Public m_Changed As Boolean                     ' 変更フラグ
    ''' <summary>
    ''' Last text accepted in txtTime and txtNum; TextChanged puts it back when new text fails the
    ''' checks.
    ''' </summary>
    Private m_sPreTime As String
    Private m_sPreNum As String
    ' ----------------------------------------------------------------


    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        ' フォルダ選択ダイアログ
        Dim fbd As New FolderBrowserDialog() ' フォルダ選択ダイアログ作成
        With fbd
            .Description = "フォルダを指定してください。"
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = "C:\Windows"
            .ShowNewFolderButton = True
            ' The path is copied only on OK, so cancelling the dialog keeps the current folder.
            If .ShowDialog(Me) = DialogResult.OK Then
                txtFolder.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub frmItemSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' 初期化
        m_Changed = False
        ' タイトル
        Me.Text = m_Title
        ' 中身書き込み
        txtFolder.Text = m_BackupFolder
        txtTime.Text = m_CheckCycle
        ' txtTime.Text is assigned before m_sPreTime, so the TextChanged this assignment raises is
        ' compared against whatever m_sPreTime held before.
        m_sPreTime = m_CheckCycle
        cboTime.Text = m_CheckCycleUnit
        txtNum.Text = m_BackupGen
        m_sPreNum = m_BackupGen
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        ' 確定ボタン（設定）
        m_BackupFolder = txtFolder.Text
        ' Text converts to Integer implicitly. TextChanged keeps it to digits only, and MaxLength
        ' caps it at four characters.
        m_CheckCycle = txtTime.Text
        m_CheckCycleUnit = cboTime.Text
        m_BackupGen = txtNum.Text
        m_Changed = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' キャンセルボタン
        Me.Close()
    End Sub

    ''' <summary>
    ''' Discards every key except digits and Backspace by marking the event handled. Control keys
    ''' such as Ctrl+V arrive as characters below "0", so they are discarded too.
    ''' </summary>
    Private Sub txtTime_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtTime.KeyPress
        ' チェック間隔
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTime_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTime.TextChanged
        ' チェック間隔
        Dim bReturn As Boolean = True
        ' An empty box is not numeric, so deleting the last digit restores the previous value
        ' instead of leaving the box blank.
        If IsNumeric(txtTime.Text) Then
            bReturn = False
            If txtTime.Text < 0 Then
                bReturn = True
            End If
            If InStr(txtTime.Text, "-") > 0 Then
                bReturn = True
            End If
            ' 小数や指数の形も数値だが、整数に直すと丸められるかあふれるため戻す
            If txtTime.Text Like "*[!0-9]*" Then bReturn = True
        End If
        ' With 12 accepted, pasting 1.5 gives text that is numeric but fails the digit pattern, so
        ' the box goes back to 12. Assigning Text here raises this handler again for the restored
        ' text.
        If bReturn Then
            txtTime.Text = m_sPreTime
        Else
            m_sPreTime = txtTime.Text
        End If
    End Sub

    Private Sub txtNum_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNum.KeyPress
        ' バックアップ数
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same checks as txtTime_TextChanged and keeps txtNum at the last accepted run of
    ''' digits in m_sPreNum.
    ''' </summary>
    Private Sub txtNum_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNum.TextChanged
        ' バックアップ世代数
        Dim bReturn As Boolean = True
        If IsNumeric(txtNum.Text) Then
            bReturn = False
            If txtNum.Text < 0 Then
                bReturn = True
            End If
            If InStr(txtNum.Text, "-") > 0 Then
                bReturn = True
            End If
            If txtNum.Text Like "*[!0-9]*" Then bReturn = True
        End If
        If bReturn Then
            txtNum.Text = m_sPreNum
        Else
            m_sPreNum = txtNum.Text
        End If
    End Sub
End Class
