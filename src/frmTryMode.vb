''' <summary>
''' Registers a license key or continues in trial mode. When TestLK accepts the key, g_bTryMode is
''' cleared, Rgk receives the key, g_DefaultBackupGen becomes 10 and the form closes. A rejected key
''' keeps the form open. The trial button sets g_bTryMode and closes.
''' </summary>
Public Class frmTryMode

    Private Sub btnReg_Click(sender As System.Object, e As System.EventArgs) Handles btnReg.Click
        ' 登録ボタン
        If TestLK(txtKey.Text) Then
            g_bTryMode = False
            Rgk(txtKey.Text)
            MsgBox("ご登録ありがとうございました")

            g_DefaultBackupGen = 10

            Me.Close()
        Else
            MsgBox("ライセンスキーが間違っています")
        End If

    End Sub

    Private Sub txtKey_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtKey.TextChanged
        ' ライセンスキーを打ち込んだら登録ボタン解放
        If txtKey.Text <> "" Then
            btnReg.Enabled = True
        Else
            btnReg.Enabled = False
        End If

    End Sub

    Private Sub btnTry_Click(sender As System.Object, e As System.EventArgs) Handles btnTry.Click
        g_bTryMode = True
        Me.Close()
    End Sub
End Class
