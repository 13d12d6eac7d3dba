<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.開くToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.一つ上のフォルダを開くToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.バックアップファイル保存場所を開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.バックアップ対象ファイルを追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダをリストに追加FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.今すぐバックアップBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolBtnRun = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolBtnAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolBtnDel = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lstItem = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.一つ上のフォルダを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バックアップフォルダを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.編集ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Readmeを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ツールTToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(805, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くToolStripMenuItem1, Me.一つ上のフォルダを開くToolStripMenuItem1, Me.バックアップファイル保存場所を開くToolStripMenuItem, Me.ToolStripMenuItem2, Me.バックアップ対象ファイルを追加ToolStripMenuItem, Me.フォルダをリストに追加FToolStripMenuItem, Me.設定変更ToolStripMenuItem, Me.削除ToolStripMenuItem1, Me.ToolStripMenuItem1, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '開くToolStripMenuItem1
        '
        Me.開くToolStripMenuItem1.Name = "開くToolStripMenuItem1"
        Me.開くToolStripMenuItem1.Size = New System.Drawing.Size(245, 22)
        Me.開くToolStripMenuItem1.Text = "開く(&O)"
        '
        '一つ上のフォルダを開くToolStripMenuItem1
        '
        Me.一つ上のフォルダを開くToolStripMenuItem1.Name = "一つ上のフォルダを開くToolStripMenuItem1"
        Me.一つ上のフォルダを開くToolStripMenuItem1.Size = New System.Drawing.Size(245, 22)
        Me.一つ上のフォルダを開くToolStripMenuItem1.Text = "一つ上のフォルダを開く(&U)"
        '
        'バックアップファイル保存場所を開くToolStripMenuItem
        '
        Me.バックアップファイル保存場所を開くToolStripMenuItem.Name = "バックアップファイル保存場所を開くToolStripMenuItem"
        Me.バックアップファイル保存場所を開くToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.バックアップファイル保存場所を開くToolStripMenuItem.Text = "バックアップファイル保存場所を開く(&B)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(242, 6)
        '
        'バックアップ対象ファイルを追加ToolStripMenuItem
        '
        Me.バックアップ対象ファイルを追加ToolStripMenuItem.Name = "バックアップ対象ファイルを追加ToolStripMenuItem"
        Me.バックアップ対象ファイルを追加ToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.バックアップ対象ファイルを追加ToolStripMenuItem.Text = "ファイルをリストに追加(&A)"
        '
        'フォルダをリストに追加FToolStripMenuItem
        '
        Me.フォルダをリストに追加FToolStripMenuItem.Name = "フォルダをリストに追加FToolStripMenuItem"
        Me.フォルダをリストに追加FToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.フォルダをリストに追加FToolStripMenuItem.Text = "フォルダをリストに追加(&F)"
        '
        '設定変更ToolStripMenuItem
        '
        Me.設定変更ToolStripMenuItem.Name = "設定変更ToolStripMenuItem"
        Me.設定変更ToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.設定変更ToolStripMenuItem.Text = "バックアップの設定変更(&C)"
        '
        '削除ToolStripMenuItem1
        '
        Me.削除ToolStripMenuItem1.Name = "削除ToolStripMenuItem1"
        Me.削除ToolStripMenuItem1.Size = New System.Drawing.Size(245, 22)
        Me.削除ToolStripMenuItem1.Text = "リストから削除(&D)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(242, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ツールTToolStripMenuItem
        '
        Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.今すぐバックアップBToolStripMenuItem, Me.設定SToolStripMenuItem, Me.登録ToolStripMenuItem})
        Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
        '
        '今すぐバックアップBToolStripMenuItem
        '
        Me.今すぐバックアップBToolStripMenuItem.Name = "今すぐバックアップBToolStripMenuItem"
        Me.今すぐバックアップBToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.今すぐバックアップBToolStripMenuItem.Text = "今すぐバックアップ(&B)"
        '
        '設定SToolStripMenuItem
        '
        Me.設定SToolStripMenuItem.Name = "設定SToolStripMenuItem"
        Me.設定SToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.設定SToolStripMenuItem.Text = "デフォルト設定(&S)"
        '
        '登録ToolStripMenuItem
        '
        Me.登録ToolStripMenuItem.Name = "登録ToolStripMenuItem"
        Me.登録ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.登録ToolStripMenuItem.Text = "登録"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Readmeを開くToolStripMenuItem, Me.バージョン情報VToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&V)"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBtnRun, Me.ToolBtnStop, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolBtnAdd, Me.ToolStripButton1, Me.ToolBtnDel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(805, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolBtnRun
        '
        Me.ToolBtnRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnRun.Image = CType(resources.GetObject("ToolBtnRun.Image"), System.Drawing.Image)
        Me.ToolBtnRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnRun.Name = "ToolBtnRun"
        Me.ToolBtnRun.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnRun.Text = "ToolStripButton1"
        Me.ToolBtnRun.ToolTipText = "ファイルの変更を監視します"
        '
        'ToolBtnStop
        '
        Me.ToolBtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnStop.Image = CType(resources.GetObject("ToolBtnStop.Image"), System.Drawing.Image)
        Me.ToolBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnStop.Name = "ToolBtnStop"
        Me.ToolBtnStop.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnStop.Text = "ToolStripButton1"
        Me.ToolBtnStop.ToolTipText = "ファイルの変更の監視を停止します"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "今すぐバックアップ"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolBtnAdd
        '
        Me.ToolBtnAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnAdd.Image = CType(resources.GetObject("ToolBtnAdd.Image"), System.Drawing.Image)
        Me.ToolBtnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnAdd.Name = "ToolBtnAdd"
        Me.ToolBtnAdd.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnAdd.Text = "ToolStripButton1"
        Me.ToolBtnAdd.ToolTipText = "バックアップ対象ファイルを追加します"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "バックアップ対象フォルダを追加します"
        '
        'ToolBtnDel
        '
        Me.ToolBtnDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolBtnDel.Image = CType(resources.GetObject("ToolBtnDel.Image"), System.Drawing.Image)
        Me.ToolBtnDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolBtnDel.Name = "ToolBtnDel"
        Me.ToolBtnDel.Size = New System.Drawing.Size(23, 22)
        Me.ToolBtnDel.Text = "ToolStripButton1"
        Me.ToolBtnDel.ToolTipText = "バックアップ対象ファイルをリストから削除します"
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'lstItem
        '
        Me.lstItem.AllowDrop = True
        Me.lstItem.BackColor = System.Drawing.SystemColors.Window
        Me.lstItem.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lstItem.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstItem.GridLines = True
        Me.lstItem.HideSelection = False
        Me.lstItem.Location = New System.Drawing.Point(0, 50)
        Me.lstItem.MultiSelect = False
        Me.lstItem.Name = "lstItem"
        Me.lstItem.Size = New System.Drawing.Size(804, 313)
        Me.lstItem.TabIndex = 2
        Me.lstItem.UseCompatibleStateImageBehavior = False
        Me.lstItem.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "バックアップ対象ファイル"
        Me.ColumnHeader1.Width = 300
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "バックアップファイル保存場所"
        Me.ColumnHeader2.Width = 300
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "監視間隔"
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "バックアップ世代数"
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "次回バックアップ"
        Me.ColumnHeader5.Width = 150
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くToolStripMenuItem, Me.一つ上のフォルダを開くToolStripMenuItem, Me.バックアップフォルダを開くToolStripMenuItem, Me.ToolStripMenuItem3, Me.編集ToolStripMenuItem, Me.削除ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(230, 120)
        '
        '開くToolStripMenuItem
        '
        Me.開くToolStripMenuItem.Name = "開くToolStripMenuItem"
        Me.開くToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.開くToolStripMenuItem.Text = "開く"
        '
        '一つ上のフォルダを開くToolStripMenuItem
        '
        Me.一つ上のフォルダを開くToolStripMenuItem.Name = "一つ上のフォルダを開くToolStripMenuItem"
        Me.一つ上のフォルダを開くToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.一つ上のフォルダを開くToolStripMenuItem.Text = "一つ上のフォルダを開く"
        '
        'バックアップフォルダを開くToolStripMenuItem
        '
        Me.バックアップフォルダを開くToolStripMenuItem.Name = "バックアップフォルダを開くToolStripMenuItem"
        Me.バックアップフォルダを開くToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.バックアップフォルダを開くToolStripMenuItem.Text = "バックアップファイル保存場所を開く"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(226, 6)
        '
        '編集ToolStripMenuItem
        '
        Me.編集ToolStripMenuItem.Name = "編集ToolStripMenuItem"
        Me.編集ToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.編集ToolStripMenuItem.Text = "バックアップの設定変更"
        '
        '削除ToolStripMenuItem
        '
        Me.削除ToolStripMenuItem.Name = "削除ToolStripMenuItem"
        Me.削除ToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.削除ToolStripMenuItem.Text = "リストから削除"
        '
        'Readmeを開くToolStripMenuItem
        '
        Me.Readmeを開くToolStripMenuItem.Name = "Readmeを開くToolStripMenuItem"
        Me.Readmeを開くToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.Readmeを開くToolStripMenuItem.Text = "readmeを開く"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(805, 361)
        Me.Controls.Add(Me.lstItem)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "簡単世代バックアップ"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lstItem As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バックアップ対象ファイルを追加ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 設定SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 編集ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 設定変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バックアップフォルダを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 開くToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一つ上のフォルダを開くToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バックアップファイル保存場所を開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一つ上のフォルダを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolBtnRun As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolBtnAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBtnDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents 登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フォルダをリストに追加FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 今すぐバックアップBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Readmeを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
