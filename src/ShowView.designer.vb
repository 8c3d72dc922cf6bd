<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルよりToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダよりToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Snw = New System.Windows.Forms.ToolStripMenuItem()
        Me.TstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.名前の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.単独名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全てのファイルをToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.関連付けられたアプリケーションで開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダへ移動ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイルを削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.全自動で並べ替える = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.自動で並べ替えるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全てのアイテムを並べ替えるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択したアイテム以降のみ並べ替えるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.上絵ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上へToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.下へToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.一番下へToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.全てToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択アイテムをクリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択アイテム以外をクリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.未対応アイテムを削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.選択したファイルを基準にフィルタするToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フィルタ設定ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.フィルタを初期値に戻すToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.イメージの削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.イメージの再取り込みToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.イメージの手動取り込みToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.最初のイメージを使用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.中間のイメージを使用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.最後のイメージを使用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.最初のイメージを使用ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.中間のイメージを使用ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.最後のイメージを使用ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.Location = New System.Drawing.Point(12, 59)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(378, 244)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripSeparator5, Me.Snw, Me.TstToolStripMenuItem, Me.RunW, Me.ToolStripSeparator7, Me.名前の変更ToolStripMenuItem, Me.ToolStripMenuItem5, Me.関連付けられたアプリケーションで開くToolStripMenuItem, Me.フォルダへ移動ToolStripMenuItem, Me.ファイルを削除ToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem6, Me.ToolStripMenuItem2, Me.ToolStripMenuItem8, Me.ToolStripMenuItem7, Me.ToolStripSeparator3, Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.設定ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(268, 386)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルよりToolStripMenuItem, Me.フォルダよりToolStripMenuItem})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem3.Text = "アイテムの追加"
        '
        'ファイルよりToolStripMenuItem
        '
        Me.ファイルよりToolStripMenuItem.Name = "ファイルよりToolStripMenuItem"
        Me.ファイルよりToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ファイルよりToolStripMenuItem.Text = "ファイルより"
        '
        'フォルダよりToolStripMenuItem
        '
        Me.フォルダよりToolStripMenuItem.Name = "フォルダよりToolStripMenuItem"
        Me.フォルダよりToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.フォルダよりToolStripMenuItem.Text = "フォルダより"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(264, 6)
        '
        'Snw
        '
        Me.Snw.Name = "Snw"
        Me.Snw.Size = New System.Drawing.Size(267, 22)
        Me.Snw.Text = "サムネイル表示"
        '
        'TstToolStripMenuItem
        '
        Me.TstToolStripMenuItem.Name = "TstToolStripMenuItem"
        Me.TstToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.TstToolStripMenuItem.Text = "イメージプレビュー"
        '
        'RunW
        '
        Me.RunW.Name = "RunW"
        Me.RunW.Size = New System.Drawing.Size(267, 22)
        Me.RunW.Text = "再生ウインドウ"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(264, 6)
        '
        '名前の変更ToolStripMenuItem
        '
        Me.名前の変更ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.単独名ToolStripMenuItem, Me.全てのファイルをToolStripMenuItem})
        Me.名前の変更ToolStripMenuItem.Name = "名前の変更ToolStripMenuItem"
        Me.名前の変更ToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.名前の変更ToolStripMenuItem.Text = "名前の変更"
        '
        '単独名ToolStripMenuItem
        '
        Me.単独名ToolStripMenuItem.Name = "単独名ToolStripMenuItem"
        Me.単独名ToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.単独名ToolStripMenuItem.Text = "単独名"
        '
        '全てのファイルをToolStripMenuItem
        '
        Me.全てのファイルをToolStripMenuItem.Name = "全てのファイルをToolStripMenuItem"
        Me.全てのファイルをToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.全てのファイルをToolStripMenuItem.Text = "連番名（全ファイル）"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem5.Text = "選択したアイテムを別のフォルダに移動する"
        '
        '関連付けられたアプリケーションで開くToolStripMenuItem
        '
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Name = "関連付けられたアプリケーションで開くToolStripMenuItem"
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Text = "関連付けられたアプリケーションで開く"
        '
        'フォルダへ移動ToolStripMenuItem
        '
        Me.フォルダへ移動ToolStripMenuItem.Name = "フォルダへ移動ToolStripMenuItem"
        Me.フォルダへ移動ToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.フォルダへ移動ToolStripMenuItem.Text = "保存されたフォルダを開く"
        '
        'ファイルを削除ToolStripMenuItem
        '
        Me.ファイルを削除ToolStripMenuItem.Name = "ファイルを削除ToolStripMenuItem"
        Me.ファイルを削除ToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.ファイルを削除ToolStripMenuItem.Text = "選択したアイテムを削除する。"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(264, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全自動で並べ替える, Me.ToolStripSeparator6, Me.自動で並べ替えるToolStripMenuItem, Me.ToolStripSeparator4, Me.上絵ToolStripMenuItem, Me.上へToolStripMenuItem1, Me.下へToolStripMenuItem1, Me.一番下へToolStripMenuItem})
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem6.Text = "アイテムの順番を変更する"
        '
        '全自動で並べ替える
        '
        Me.全自動で並べ替える.Name = "全自動で並べ替える"
        Me.全自動で並べ替える.Size = New System.Drawing.Size(225, 22)
        Me.全自動で並べ替える.Text = "全自動で並べ替える"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(222, 6)
        '
        '自動で並べ替えるToolStripMenuItem
        '
        Me.自動で並べ替えるToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全てのアイテムを並べ替えるToolStripMenuItem, Me.選択したアイテム以降のみ並べ替えるToolStripMenuItem})
        Me.自動で並べ替えるToolStripMenuItem.Name = "自動で並べ替えるToolStripMenuItem"
        Me.自動で並べ替えるToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.自動で並べ替えるToolStripMenuItem.Text = "選択アイテムを基準に並べ替える"
        '
        '全てのアイテムを並べ替えるToolStripMenuItem
        '
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Name = "全てのアイテムを並べ替えるToolStripMenuItem"
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Text = "全てのアイテムを並べ替える"
        '
        '選択したアイテム以降のみ並べ替えるToolStripMenuItem
        '
        Me.選択したアイテム以降のみ並べ替えるToolStripMenuItem.Name = "選択したアイテム以降のみ並べ替えるToolStripMenuItem"
        Me.選択したアイテム以降のみ並べ替えるToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.選択したアイテム以降のみ並べ替えるToolStripMenuItem.Text = "選択したアイテム以降のみ並べ替える"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(222, 6)
        '
        '上絵ToolStripMenuItem
        '
        Me.上絵ToolStripMenuItem.Name = "上絵ToolStripMenuItem"
        Me.上絵ToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.上絵ToolStripMenuItem.Text = "一番上へ"
        '
        '上へToolStripMenuItem1
        '
        Me.上へToolStripMenuItem1.Name = "上へToolStripMenuItem1"
        Me.上へToolStripMenuItem1.Size = New System.Drawing.Size(225, 22)
        Me.上へToolStripMenuItem1.Text = "上へ"
        '
        '下へToolStripMenuItem1
        '
        Me.下へToolStripMenuItem1.Name = "下へToolStripMenuItem1"
        Me.下へToolStripMenuItem1.Size = New System.Drawing.Size(225, 22)
        Me.下へToolStripMenuItem1.Text = "下へ"
        '
        '一番下へToolStripMenuItem
        '
        Me.一番下へToolStripMenuItem.Name = "一番下へToolStripMenuItem"
        Me.一番下へToolStripMenuItem.Size = New System.Drawing.Size(225, 22)
        Me.一番下へToolStripMenuItem.Text = "一番下へ"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全てToolStripMenuItem, Me.選択アイテムをクリアToolStripMenuItem, Me.選択アイテム以外をクリアToolStripMenuItem, Me.未対応アイテムを削除ToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem2.Text = "リストのクリア"
        '
        '全てToolStripMenuItem
        '
        Me.全てToolStripMenuItem.Name = "全てToolStripMenuItem"
        Me.全てToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.全てToolStripMenuItem.Text = "全て"
        '
        '選択アイテムをクリアToolStripMenuItem
        '
        Me.選択アイテムをクリアToolStripMenuItem.Name = "選択アイテムをクリアToolStripMenuItem"
        Me.選択アイテムをクリアToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.選択アイテムをクリアToolStripMenuItem.Text = "選択アイテムをクリア"
        '
        '選択アイテム以外をクリアToolStripMenuItem
        '
        Me.選択アイテム以外をクリアToolStripMenuItem.Name = "選択アイテム以外をクリアToolStripMenuItem"
        Me.選択アイテム以外をクリアToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.選択アイテム以外をクリアToolStripMenuItem.Text = "選択アイテム以外をクリア"
        '
        '未対応アイテムを削除ToolStripMenuItem
        '
        Me.未対応アイテムを削除ToolStripMenuItem.Name = "未対応アイテムを削除ToolStripMenuItem"
        Me.未対応アイテムを削除ToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.未対応アイテムを削除ToolStripMenuItem.Text = "未対応アイテムを削除"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.選択したファイルを基準にフィルタするToolStripMenuItem, Me.フィルタ設定ToolStripMenuItem1, Me.フィルタを初期値に戻すToolStripMenuItem})
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem8.Text = "フィルタ"
        '
        '選択したファイルを基準にフィルタするToolStripMenuItem
        '
        Me.選択したファイルを基準にフィルタするToolStripMenuItem.Name = "選択したファイルを基準にフィルタするToolStripMenuItem"
        Me.選択したファイルを基準にフィルタするToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.選択したファイルを基準にフィルタするToolStripMenuItem.Text = "選択したアイテムを基準にフィルタする"
        '
        'フィルタ設定ToolStripMenuItem1
        '
        Me.フィルタ設定ToolStripMenuItem1.Name = "フィルタ設定ToolStripMenuItem1"
        Me.フィルタ設定ToolStripMenuItem1.Size = New System.Drawing.Size(243, 22)
        Me.フィルタ設定ToolStripMenuItem1.Text = "フィルタ設定"
        '
        'フィルタを初期値に戻すToolStripMenuItem
        '
        Me.フィルタを初期値に戻すToolStripMenuItem.Name = "フィルタを初期値に戻すToolStripMenuItem"
        Me.フィルタを初期値に戻すToolStripMenuItem.Size = New System.Drawing.Size(243, 22)
        Me.フィルタを初期値に戻すToolStripMenuItem.Text = "フィルタを初期値に戻す"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.イメージの削除ToolStripMenuItem, Me.イメージの再取り込みToolStripMenuItem, Me.イメージの手動取り込みToolStripMenuItem})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem7.Text = "イメージの編集"
        '
        'イメージの削除ToolStripMenuItem
        '
        Me.イメージの削除ToolStripMenuItem.Name = "イメージの削除ToolStripMenuItem"
        Me.イメージの削除ToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.イメージの削除ToolStripMenuItem.Text = "イメージの削除"
        '
        'イメージの再取り込みToolStripMenuItem
        '
        Me.イメージの再取り込みToolStripMenuItem.Name = "イメージの再取り込みToolStripMenuItem"
        Me.イメージの再取り込みToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.イメージの再取り込みToolStripMenuItem.Text = "イメージの再取り込み"
        '
        'イメージの手動取り込みToolStripMenuItem
        '
        Me.イメージの手動取り込みToolStripMenuItem.Name = "イメージの手動取り込みToolStripMenuItem"
        Me.イメージの手動取り込みToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.イメージの手動取り込みToolStripMenuItem.Text = "イメージの手動取り込み"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(264, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mt1, Me.Mt2})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(267, 22)
        Me.ToolStripMenuItem1.Text = "面陳用ファイルとして保存"
        '
        'Mt1
        '
        Me.Mt1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最初のイメージを使用ToolStripMenuItem, Me.中間のイメージを使用ToolStripMenuItem, Me.最後のイメージを使用ToolStripMenuItem})
        Me.Mt1.Name = "Mt1"
        Me.Mt1.Size = New System.Drawing.Size(152, 22)
        Me.Mt1.Text = "WMPリスト出力"
        '
        'Mt2
        '
        Me.Mt2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最初のイメージを使用ToolStripMenuItem1, Me.中間のイメージを使用ToolStripMenuItem1, Me.最後のイメージを使用ToolStripMenuItem1})
        Me.Mt2.Name = "Mt2"
        Me.Mt2.Size = New System.Drawing.Size(152, 22)
        Me.Mt2.Text = "単独ファイル出力"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(264, 6)
        '
        '設定ToolStripMenuItem
        '
        Me.設定ToolStripMenuItem.Name = "設定ToolStripMenuItem"
        Me.設定ToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.設定ToolStripMenuItem.Text = "詳細設定"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(68, 31)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "スキップ"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(86, 12)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(88, 31)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "中断"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 185)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(344, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(250, 16)
        Me.ToolStripProgressBar1.Step = 1
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(4, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.ToolStripStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(4, 17)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        '最初のイメージを使用ToolStripMenuItem
        '
        Me.最初のイメージを使用ToolStripMenuItem.Name = "最初のイメージを使用ToolStripMenuItem"
        Me.最初のイメージを使用ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.最初のイメージを使用ToolStripMenuItem.Text = "最初のイメージを使用"
        '
        '中間のイメージを使用ToolStripMenuItem
        '
        Me.中間のイメージを使用ToolStripMenuItem.Name = "中間のイメージを使用ToolStripMenuItem"
        Me.中間のイメージを使用ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.中間のイメージを使用ToolStripMenuItem.Text = "中間のイメージを使用"
        '
        '最後のイメージを使用ToolStripMenuItem
        '
        Me.最後のイメージを使用ToolStripMenuItem.Name = "最後のイメージを使用ToolStripMenuItem"
        Me.最後のイメージを使用ToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.最後のイメージを使用ToolStripMenuItem.Text = "最後のイメージを使用"
        '
        '最初のイメージを使用ToolStripMenuItem1
        '
        Me.最初のイメージを使用ToolStripMenuItem1.Name = "最初のイメージを使用ToolStripMenuItem1"
        Me.最初のイメージを使用ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.最初のイメージを使用ToolStripMenuItem1.Text = "最初のイメージを使用"
        '
        '中間のイメージを使用ToolStripMenuItem1
        '
        Me.中間のイメージを使用ToolStripMenuItem1.Name = "中間のイメージを使用ToolStripMenuItem1"
        Me.中間のイメージを使用ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.中間のイメージを使用ToolStripMenuItem1.Text = "中間のイメージを使用"
        '
        '最後のイメージを使用ToolStripMenuItem1
        '
        Me.最後のイメージを使用ToolStripMenuItem1.Name = "最後のイメージを使用ToolStripMenuItem1"
        Me.最後のイメージを使用ToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.最後のイメージを使用ToolStripMenuItem1.Text = "最後のイメージを使用"
        '
        'ShowView
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 207)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Name = "ShowView"
        Me.Text = "Prv3"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents フォルダへ移動ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 関連付けられたアプリケーションで開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 名前の変更ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ファイルを削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Snw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上絵ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上へToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下へToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一番下へToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全てToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択アイテムをクリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択アイテム以外をクリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 単独名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents イメージの削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents イメージの再取り込みToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択したファイルを基準にフィルタするToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フィルタ設定ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フィルタを初期値に戻すToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全てのファイルをToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents イメージの手動取り込みToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mt1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mt2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents 自動で並べ替えるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ファイルよりToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フォルダよりToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents 未対応アイテムを削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全てのアイテムを並べ替えるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択したアイテム以降のみ並べ替えるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全自動で並べ替える As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 最初のイメージを使用ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中間のイメージを使用ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最後のイメージを使用ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最初のイメージを使用ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中間のイメージを使用ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最後のイメージを使用ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
