Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' frmMain をメインフォームにする
        ''' </summary>
        <Global.System.Diagnostics.DebuggerStepThrough()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.簡単世代バックアップ.frmMain
        End Sub
    End Class
End Namespace
