<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDefaultSettings
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDefaultSettings))
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.cboTime = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNum = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDoubleClick = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkExcel = New System.Windows.Forms.CheckBox()
        Me.chkAutoDeleteExcel = New System.Windows.Forms.CheckBox()
        Me.txtLoopWait = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkOpenSettingDlg = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(15, 30)
        Me.txtFolder.MaxLength = 260
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(348, 19)
        Me.txtFolder.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "バックアップファイル保存場所"
        '
        'btnFolder
        '
        Me.btnFolder.Location = New System.Drawing.Point(369, 29)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(53, 20)
        Me.btnFolder.TabIndex = 2
        Me.btnFolder.Text = "参照"
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "チェック間隔"
        '
        'txtTime
        '
        Me.txtTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTime.Location = New System.Drawing.Point(15, 105)
        Me.txtTime.MaxLength = 4
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(90, 19)
        Me.txtTime.TabIndex = 3
        '
        'cboTime
        '
        Me.cboTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTime.FormattingEnabled = True
        Me.cboTime.Items.AddRange(New Object() {"分", "時間", "日"})
        Me.cboTime.Location = New System.Drawing.Point(111, 104)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Size = New System.Drawing.Size(54, 20)
        Me.cboTime.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "バックアップ世代数"
        '
        'txtNum
        '
        Me.txtNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNum.Location = New System.Drawing.Point(15, 157)
        Me.txtNum.MaxLength = 4
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(90, 19)
        Me.txtNum.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(358, 405)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 41)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(225, 405)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(88, 41)
        Me.btnSet.TabIndex = 10
        Me.btnSet.Text = "設定"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 214)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "ダブルクリックした時の動作"
        '
        'cboDoubleClick
        '
        Me.cboDoubleClick.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDoubleClick.FormattingEnabled = True
        Me.cboDoubleClick.Items.AddRange(New Object() {"ファイルを開く", "設定ダイアログを開く"})
        Me.cboDoubleClick.Location = New System.Drawing.Point(12, 229)
        Me.cboDoubleClick.Name = "cboDoubleClick"
        Me.cboDoubleClick.Size = New System.Drawing.Size(150, 20)
        Me.cboDoubleClick.TabIndex = 13
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtFolder)
        Me.GroupBox1.Controls.Add(Me.btnFolder)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtTime)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboTime)
        Me.GroupBox1.Controls.Add(Me.txtNum)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 188)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "バックアップファイル登録時のデフォルト設定"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(33, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(344, 24)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "バックアップ保存場所をオリジナルファイルと異なるハードディスクやサーバー" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "にする" & _
    "とハードウェアの故障が原因のファイル損失を防ぐことができます。"
        '
        'chkExcel
        '
        Me.chkExcel.AutoSize = True
        Me.chkExcel.Location = New System.Drawing.Point(16, 262)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Size = New System.Drawing.Size(322, 16)
        Me.chkExcel.TabIndex = 15
        Me.chkExcel.Text = "開いているWord、Excelファイルをリストに追加してバックアップする"
        Me.chkExcel.UseVisualStyleBackColor = True
        '
        'chkAutoDeleteExcel
        '
        Me.chkAutoDeleteExcel.AutoSize = True
        Me.chkAutoDeleteExcel.Location = New System.Drawing.Point(31, 285)
        Me.chkAutoDeleteExcel.Name = "chkAutoDeleteExcel"
        Me.chkAutoDeleteExcel.Size = New System.Drawing.Size(271, 16)
        Me.chkAutoDeleteExcel.TabIndex = 16
        Me.chkAutoDeleteExcel.Text = "Word、Excelファイルが閉じられたらリストから削除する"
        Me.chkAutoDeleteExcel.UseVisualStyleBackColor = True
        '
        'txtLoopWait
        '
        Me.txtLoopWait.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLoopWait.Location = New System.Drawing.Point(12, 328)
        Me.txtLoopWait.MaxLength = 4
        Me.txtLoopWait.Name = "txtLoopWait"
        Me.txtLoopWait.Size = New System.Drawing.Size(90, 19)
        Me.txtLoopWait.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 313)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "リスト巡回間隔"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(108, 331)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "秒"
        '
        'chkOpenSettingDlg
        '
        Me.chkOpenSettingDlg.AutoSize = True
        Me.chkOpenSettingDlg.Location = New System.Drawing.Point(12, 353)
        Me.chkOpenSettingDlg.Name = "chkOpenSettingDlg"
        Me.chkOpenSettingDlg.Size = New System.Drawing.Size(217, 16)
        Me.chkOpenSettingDlg.TabIndex = 20
        Me.chkOpenSettingDlg.Text = "リストに追加する前に設定ダイアログを開く"
        Me.chkOpenSettingDlg.UseVisualStyleBackColor = True
        '
        'frmDefaultSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 458)
        Me.Controls.Add(Me.chkOpenSettingDlg)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtLoopWait)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.chkAutoDeleteExcel)
        Me.Controls.Add(Me.chkExcel)
        Me.Controls.Add(Me.cboDoubleClick)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDefaultSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents cboTime As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNum As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDoubleClick As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkExcel As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoDeleteExcel As System.Windows.Forms.CheckBox
    Friend WithEvents txtLoopWait As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkOpenSettingDlg As System.Windows.Forms.CheckBox
End Class
