<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Samnail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.全てのアイテムを並べ替えるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.大きくToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.小さくするToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.画像表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.最初のイメージToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.中間のイメージToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.最後のイメージToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.リストから削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.選択アイテムToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.選択アイテム以外をクリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ファイルを削除するToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ファイルを別のフォルダに移動するToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.保存されたフォルダを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.関連付けられたアプリケーションで開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.プロパティToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(290, 260)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.大きくToolStripMenuItem, Me.小さくするToolStripMenuItem, Me.画像表示ToolStripMenuItem, Me.ToolStripSeparator1, Me.リストから削除ToolStripMenuItem, Me.ファイルを削除するToolStripMenuItem, Me.ファイルを別のフォルダに移動するToolStripMenuItem, Me.保存されたフォルダを開くToolStripMenuItem, Me.関連付けられたアプリケーションで開くToolStripMenuItem, Me.ToolStripSeparator3, Me.プロパティToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(242, 286)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.全てのアイテムを並べ替えるToolStripMenuItem, Me.TryToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(241, 22)
        Me.ToolStripMenuItem1.Text = "このアイテムを基準に並べ替える"
        '
        '全てのアイテムを並べ替えるToolStripMenuItem
        '
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Name = "全てのアイテムを並べ替えるToolStripMenuItem"
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.全てのアイテムを並べ替えるToolStripMenuItem.Text = "全てのアイテムを並べ替える"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(241, 22)
        Me.ToolStripMenuItem2.Text = "このアイテムを基準にフィルタする"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(238, 6)
        '
        '大きくToolStripMenuItem
        '
        Me.大きくToolStripMenuItem.Name = "大きくToolStripMenuItem"
        Me.大きくToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.大きくToolStripMenuItem.Text = "表示を大きくする"
        '
        '小さくするToolStripMenuItem
        '
        Me.小さくするToolStripMenuItem.Name = "小さくするToolStripMenuItem"
        Me.小さくするToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.小さくするToolStripMenuItem.Text = "表示を小さくする"
        '
        '画像表示ToolStripMenuItem
        '
        Me.画像表示ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最初のイメージToolStripMenuItem, Me.中間のイメージToolStripMenuItem, Me.最後のイメージToolStripMenuItem})
        Me.画像表示ToolStripMenuItem.Name = "画像表示ToolStripMenuItem"
        Me.画像表示ToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.画像表示ToolStripMenuItem.Text = "画像表示"
        '
        '最初のイメージToolStripMenuItem
        '
        Me.最初のイメージToolStripMenuItem.Name = "最初のイメージToolStripMenuItem"
        Me.最初のイメージToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.最初のイメージToolStripMenuItem.Text = "最初のイメージ"
        '
        '中間のイメージToolStripMenuItem
        '
        Me.中間のイメージToolStripMenuItem.Name = "中間のイメージToolStripMenuItem"
        Me.中間のイメージToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.中間のイメージToolStripMenuItem.Text = "中間のイメージ"
        '
        '最後のイメージToolStripMenuItem
        '
        Me.最後のイメージToolStripMenuItem.Name = "最後のイメージToolStripMenuItem"
        Me.最後のイメージToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.最後のイメージToolStripMenuItem.Text = "最後のイメージ"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(238, 6)
        '
        'リストから削除ToolStripMenuItem
        '
        Me.リストから削除ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.選択アイテムToolStripMenuItem, Me.選択アイテム以外をクリアToolStripMenuItem})
        Me.リストから削除ToolStripMenuItem.Name = "リストから削除ToolStripMenuItem"
        Me.リストから削除ToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.リストから削除ToolStripMenuItem.Text = "リストのクリア"
        '
        '選択アイテムToolStripMenuItem
        '
        Me.選択アイテムToolStripMenuItem.Name = "選択アイテムToolStripMenuItem"
        Me.選択アイテムToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.選択アイテムToolStripMenuItem.Text = "選択アイテムをクリア"
        '
        '選択アイテム以外をクリアToolStripMenuItem
        '
        Me.選択アイテム以外をクリアToolStripMenuItem.Name = "選択アイテム以外をクリアToolStripMenuItem"
        Me.選択アイテム以外をクリアToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.選択アイテム以外をクリアToolStripMenuItem.Text = "選択アイテム以外をクリア"
        '
        'ファイルを削除するToolStripMenuItem
        '
        Me.ファイルを削除するToolStripMenuItem.Name = "ファイルを削除するToolStripMenuItem"
        Me.ファイルを削除するToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ファイルを削除するToolStripMenuItem.Text = "アイテムを削除する。"
        '
        'ファイルを別のフォルダに移動するToolStripMenuItem
        '
        Me.ファイルを別のフォルダに移動するToolStripMenuItem.Name = "ファイルを別のフォルダに移動するToolStripMenuItem"
        Me.ファイルを別のフォルダに移動するToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.ファイルを別のフォルダに移動するToolStripMenuItem.Text = "ファイルを別のフォルダに移動する。"
        '
        '保存されたフォルダを開くToolStripMenuItem
        '
        Me.保存されたフォルダを開くToolStripMenuItem.Name = "保存されたフォルダを開くToolStripMenuItem"
        Me.保存されたフォルダを開くToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.保存されたフォルダを開くToolStripMenuItem.Text = "保存されたフォルダを開く"
        '
        '関連付けられたアプリケーションで開くToolStripMenuItem
        '
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Name = "関連付けられたアプリケーションで開くToolStripMenuItem"
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.関連付けられたアプリケーションで開くToolStripMenuItem.Text = "関連付けられたアプリケーションで開く"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(238, 6)
        '
        'プロパティToolStripMenuItem
        '
        Me.プロパティToolStripMenuItem.Name = "プロパティToolStripMenuItem"
        Me.プロパティToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.プロパティToolStripMenuItem.Text = "プロパティ"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TryToolStripMenuItem
        '
        Me.TryToolStripMenuItem.Name = "TryToolStripMenuItem"
        Me.TryToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.TryToolStripMenuItem.Text = "選択したアイテム以降のみ並べ替える"
        '
        'Samnail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 276)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Samnail"
        Me.ShowInTaskbar = False
        Me.Text = "Samnail"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents リストから削除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 大きくToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 小さくするToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 画像表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最初のイメージToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中間のイメージToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最後のイメージToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルを削除するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルを別のフォルダに移動するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択アイテムToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 選択アイテム以外をクリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存されたフォルダを開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 関連付けられたアプリケーションで開くToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents プロパティToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全てのアイテムを並べ替えるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
