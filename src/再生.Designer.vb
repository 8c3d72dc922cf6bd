<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 再生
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
        Me.components = New System.ComponentModel.Container
        Me.PictureBoxX = New System.Windows.Forms.PictureBox
        Me.P0 = New System.Windows.Forms.PictureBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ファイルに保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.イメージをクリアToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.P1 = New System.Windows.Forms.PictureBox
        Me.P2 = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.PictureBoxX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.P1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBoxX
        '
        Me.PictureBoxX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxX.Location = New System.Drawing.Point(15, 12)
        Me.PictureBoxX.Name = "PictureBoxX"
        Me.PictureBoxX.Size = New System.Drawing.Size(308, 206)
        Me.PictureBoxX.TabIndex = 0
        Me.PictureBoxX.TabStop = False
        '
        'P0
        '
        Me.P0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.P0.ContextMenuStrip = Me.ContextMenuStrip1
        Me.P0.Location = New System.Drawing.Point(338, 12)
        Me.P0.Name = "P0"
        Me.P0.Padding = New System.Windows.Forms.Padding(3)
        Me.P0.Size = New System.Drawing.Size(101, 87)
        Me.P0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.P0.TabIndex = 1
        Me.P0.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルに保存ToolStripMenuItem, Me.イメージをクリアToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(141, 48)
        '
        'ファイルに保存ToolStripMenuItem
        '
        Me.ファイルに保存ToolStripMenuItem.Name = "ファイルに保存ToolStripMenuItem"
        Me.ファイルに保存ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.ファイルに保存ToolStripMenuItem.Text = "ファイルに保存"
        '
        'イメージをクリアToolStripMenuItem
        '
        Me.イメージをクリアToolStripMenuItem.Name = "イメージをクリアToolStripMenuItem"
        Me.イメージをクリアToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.イメージをクリアToolStripMenuItem.Text = "イメージをクリア"
        '
        'P1
        '
        Me.P1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.P1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.P1.Location = New System.Drawing.Point(338, 105)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(101, 87)
        Me.P1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.P1.TabIndex = 1
        Me.P1.TabStop = False
        '
        'P2
        '
        Me.P2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.P2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.P2.Location = New System.Drawing.Point(338, 201)
        Me.P2.Name = "P2"
        Me.P2.Size = New System.Drawing.Size(101, 87)
        Me.P2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.P2.TabIndex = 1
        Me.P2.TabStop = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(67, 294)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 35)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "＞"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Red
        Me.Button3.Location = New System.Drawing.Point(15, 294)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(46, 35)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "■"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Yellow
        Me.Button4.Location = New System.Drawing.Point(119, 294)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(46, 35)
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "∥"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(15, 236)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(308, 34)
        Me.TrackBar1.TabIndex = 3
        Me.TrackBar1.TickFrequency = 2
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(171, 294)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 35)
        Me.Label1.TabIndex = 4
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(338, 294)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(101, 36)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "取り込み"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(15, 348)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(308, 24)
        Me.Label2.TabIndex = 4
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(338, 336)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 36)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "保存"
        Me.Button1.UseVisualStyleBackColor = True
        '
        '再生
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(459, 402)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.P2)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me.P0)
        Me.Controls.Add(Me.PictureBoxX)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "再生"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "再生"
        CType(Me.PictureBoxX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.P1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxX As System.Windows.Forms.PictureBox
    Friend WithEvents P0 As System.Windows.Forms.PictureBox
    Friend WithEvents P1 As System.Windows.Forms.PictureBox
    Friend WithEvents P2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ファイルに保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents イメージをクリアToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
