Public Class frmDefaultSettings

    ''' <summary>
    ''' Set to True only when the Set button saves, so the caller can tell a save from a cancel
    ''' after the dialog closes.
    ''' </summary>
    Public bChanged As Boolean  '設定を保存したかを取得するためのフラグ

    '元の値を保持しておく為の変数群
    Private m_sPreTime As String
    Private m_sPreNum As String

    Private m_sPreLoopWait As String

    '保存場所を指定する
    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click

        Dim fbd As New FolderBrowserDialog()

        'フォルダダイアログに説明文をタイトルに表示する
        fbd.Description = "フォルダを指定してください。"

        'ルートルフォルダを指定する(デスクトップの所にしておく）
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        'デフォルト選択ディレクトリを指定するプロパティ
        fbd.SelectedPath = "C:\"

        'ユーザーがフォルダを新規作成可能にしておく
        fbd.ShowNewFolderButton = True

        'ダイアログを表示する
        If fbd.ShowDialog(Me) = DialogResult.OK Then

            txtFolder.Text = fbd.SelectedPath

        End If

    End Sub

    Private Sub frmDefaultSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reset on every load so a reused instance does not report an earlier save.
        bChanged = False

        '初期値を表示
        txtFolder.Text = g_DefaultBackupFolder
        txtTime.Text = g_DefaultCheckCycle
        cboTime.Text = g_DefaultCheckCycleUnit
        m_sPreTime = g_DefaultCheckCycle
        txtNum.Text = g_DefaultBackupGen
        m_sPreNum = g_DefaultBackupGen
        cboDoubleClick.Text = g_sDoubleClick
        chkExcel.Checked = g_bBackupExcel
        chkAutoDeleteExcel.Checked = g_bAutoDeleteExcel
        ' チェックが変わらないと CheckedChanged が起きないため、削除の欄をここでも合わせる
        chkExcel_CheckedChanged(chkExcel, EventArgs.Empty)
        txtLoopWait.Text = g_nLoopCycle
        chkOpenSettingDlg.Checked = g_bOpenSettingDlg

        ' In trial mode the copy count is forced to 2 and locked. Setting the text raises
        ' TextChanged, which stores "2" as the value to restore, and the Set button saves 2.
        If g_bTryMode = True Then

            '試用モードでは世代数が制限される
            txtNum.Text = 2
            txtNum.Enabled = False

        End If
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        'チェックOKの場合保存してiniファイルを書き出して閉じる

        '保存場所の存在確認
        If System.IO.Directory.Exists(txtFolder.Text) = False Then

            MsgBox("バックアップファイル保存場所がみつからないかアクセスできません", MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        ' Set only after the folder check passes, so a rejected save leaves the flag False.
        bChanged = True

        '保存
        g_DefaultBackupFolder = txtFolder.Text
        g_DefaultCheckCycle = txtTime.Text
        g_DefaultCheckCycleUnit = cboTime.Text
        g_DefaultBackupGen = txtNum.Text
        g_sDoubleClick = cboDoubleClick.Text
        g_bBackupExcel = chkExcel.Checked
        g_bAutoDeleteExcel = chkAutoDeleteExcel.Checked
        g_nLoopCycle = txtLoopWait.Text
        g_bOpenSettingDlg = chkOpenSettingDlg.Checked

        'iniファイルに出力
        Call SaveIni()

        Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub


    Private Sub chkExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExcel.CheckedChanged
        'EXCELのバックアップを無効にすると削除も無効

        If chkExcel.Checked = True Then

            chkAutoDeleteExcel.Enabled = True

        Else

            ' Unchecking Excel backup also clears auto-delete, so auto-delete is never saved on
            ' while Excel backup is off.
            chkAutoDeleteExcel.Checked = False
            chkAutoDeleteExcel.Enabled = False

        End If

    End Sub

    Private Sub txtTime_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTime.KeyPress
        ' Only digits and Backspace get through. Text pasted from the context menu does not raise
        ' KeyPress, so TextChanged checks it again.
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtLoopWait_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLoopWait.KeyPress
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtNum_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNum.KeyPress
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub txtTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTime.TextChanged
        Dim bBack As Boolean = True

        ' Empty or non-numeric text puts back the last accepted value, so the box never stays
        ' empty.
        If IsNumeric(txtTime.Text) = True Then
            bBack = False

            ' IsNumeric has already passed, so this string-to-number comparison does not throw.
            If txtTime.Text < 0 Then
                bBack = True
            End If

            ' Rejects any minus sign, including "-0", which the comparison above lets through.
            If InStr(txtTime.Text, "-") > 0 Then
                bBack = True
            End If

            ' 小数や指数の形も数値だが、整数に直すと丸められるかあふれるため戻す
            If txtTime.Text Like "*[!0-9]*" Then bBack = True

        End If

        If bBack = True Then

            txtTime.Text = m_sPreTime

        Else

            m_sPreTime = txtTime.Text
        End If
    End Sub

    Private Sub txtNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNum.TextChanged
        Dim bBack As Boolean = True

        If IsNumeric(txtNum.Text) = True Then
            bBack = False

            If txtNum.Text < 0 Then
                bBack = True
            End If

            If InStr(txtNum.Text, "-") > 0 Then
                bBack = True
            End If

            If txtNum.Text Like "*[!0-9]*" Then bBack = True

        End If

        If bBack = True Then

            txtNum.Text = m_sPreNum

        Else

            m_sPreNum = txtNum.Text
        End If
    End Sub
    Private Sub txtLoopWait_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLoopWait.TextChanged
        Dim bBack As Boolean = True

        If IsNumeric(txtLoopWait.Text) = True Then
            bBack = False

            ' 0秒はタイマーが受け付けず、設定したとたんに落ちるため戻す
            If txtLoopWait.Text <= 0 Then
                bBack = True
            End If

            If InStr(txtLoopWait.Text, "-") > 0 Then
                bBack = True
            End If

            If txtLoopWait.Text Like "*[!0-9]*" Then bBack = True

        End If

        If bBack = True Then

            txtLoopWait.Text = m_sPreLoopWait

        Else

            m_sPreLoopWait = txtLoopWait.Text
        End If
    End Sub


End Class
