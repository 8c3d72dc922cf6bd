''' <summary>
''' Shows a five-row preview of items from the list view on main.Fms, where each row is a panel
''' holding up to three picture boxes, an index label and a title label. Scg binds the designer
''' controls into arrays, sizes Panel1 to the form and derives the box size Ib from its width, then
''' ChangeSize lays out the rows. Ix maps each row to a list index, and row 2 is the centre: wheel
''' moves, clicks and menu items select an item in main.Fms.ListView1 and call back into main.Fms.
''' Most handlers set the shared flag main.EvCan for their duration, and snapshots copy the centre
''' row into the Snap window Sf.
''' </summary>
Public Class MainFrm
    ''' <summary>
    ''' Three boxes per row: row r owns Pb(r*3), Pb(r*3+1) and Pb(r*3+2), shown according to
    ''' SnModeA, SnModeB and SnModeC in that order.
    ''' </summary>
    Public Pb(14) As PictureBox
    Public Lb(4) As Label
    Public Id(4) As Label
    ''' <summary>
    ''' List index shown in each row, or -1 when the row is empty; the click handler and the wheel
    ''' handler read it as an index into main.Fms.ListView1.
    ''' </summary>
    Public Ix(4) As Integer
    Private Pn(4) As Panel
    ''' <summary>
    ''' Side length in pixels of every picture box, kept between 10 and 500; it stays 0 until Scg
    ''' runs, and ChangeSize turns 0 into 100.
    ''' </summary>
    Private Ib As Integer
    Private Mse As Boolean
    ''' <summary>
    ''' Created only while main.SnFg is False, so repeated snapshots reuse one window until it is
    ''' closed.
    ''' </summary>
    Private Sf As Snap

#Region "初期化"
    ''' <summary>
    ''' Empties every row before it is refilled; Ix = -1 makes a click on an unfilled row exit
    ''' early. Scg must have filled the arrays first, or the Nothing entries throw, and the catch
    ''' ends the loop.
    ''' </summary>
    Sub FormReset()
        Try
            For i = 0 To Pb.Length - 1
                With Pb(i)
                    ' A disposed image left in the box could not be painted, so the box is emptied too.
                    If .Image IsNot Nothing Then .Image.Dispose() : .Image = Nothing
                    .ContextMenuStrip = ContextMenuStrip1
                End With
            Next
            For i = 0 To Lb.Length - 1
                Lb(i).Text = ""
            Next
            For i = 0 To Ix.Length - 1
                Ix(i) = -1
            Next
        Catch ex As Exception
            If main.Dbm Then main.ErrMsg(ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub MainFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'イメージプレビューのチェックを外す
        main.Fms.TstToolStripMenuItem.Checked = False
        ' Disposing Sf raises no Snap_FormClosed, so the next snapshot is told here to make a new one.
        main.SnFg = False

        ' Errors are ignored here, e.g. when Sf was never created because no snapshot was taken.
        Try
            Sf.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scg must run before anything touches Pb, Lb, Pn or Id, since it is what fills those arrays.
    ''' </summary>
    Private Sub MainFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'イメージプレビューによるコントロールレイアウト設定
        Call Scg()
        'プレビュー対象へスクロール
        Panel1.ScrollControlIntoView(P3)

    End Sub

    Private Sub MainFrm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' EvCan blocks re-entry while another handler is changing the list or the layout. It is
        ' checked before Try, so Finally does not clear the flag that handler still holds.
        If main.EvCan = True Then Exit Sub
        Try
            Dim Dt As Single                '上下数量
            Dim SltIx As Integer            '選択アイテムインデックス
            Dim EndIx As Integer            '終了インデックス

            'ホイールの回転量取得
            Dt = e.Delta

            main.dbi += 1
            main.EvCan = True

            '-ctrl:拡縮
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                If Dt < 0 Then
                    Ib -= 5
                Else
                    Ib += 5
                End If
                If Ib < 10 Then
                    Ib = 10
                End If
                If Ib > 500 Then
                    Ib = 500
                End If
                '再配置
                Call ChangeSize()
                Exit Sub
            End If

            '-alt:上下移動
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                ' Alt moves the centre item itself within the list; the bounds checks stop it at
                ' the first and the last item.
                If Dt > 0 Then
                    If Ix(2) > 0 Then
                        '上
                        main.Fms.UpItem()
                    End If
                ElseIf Dt < 0 Then
                    '下
                    If Ix(2) < (main.Fms.ListView1.Items.Count - 1) Then
                        main.Fms.DnItem()
                    End If
                End If
                'フォームフォーカス
                Me.Focus()
                Exit Sub
            End If

            '+通常：上下移動
            If Dt > 0 Then
                SltIx = Ix(2) - 1
                If SltIx < 0 Then Exit Sub
            Else
                SltIx = Ix(2) + 1
                EndIx = main.Fms.ListView1.Items.Count - 1
                If SltIx > EndIx Then Exit Sub
            End If

            'リストの選択解除
            main.Fms.ListView1.SelectedItems.Clear()
            With main.Fms.ListView1.Items(SltIx)
                .Selected = True
                .Focused = True
            End With

            '再配置
            main.Fms.ReList()

        Catch ex As Exception
            If main.Dbm Then main.ErrMsg(ex.ToString)
        Finally
            main.EvCan = False
        End Try
    End Sub
    ''' <summary>
    ''' Lays out all five rows from Ib and the number of enabled modes Md; if no mode is on, mode A
    ''' is switched on so each row shows at least one box.
    ''' </summary>
    Private Sub ChangeSize()
        Try
            Dim Md As Integer
            Dim Ky As Integer

            Md = 0
            If Ib = 0 Then Ib = 100
            If Ib < 10 Then
                Ib = 10
            End If
            If Ib > 500 Then
                Ib = 500
            End If

            If main.SnModeA = "1" Then Md += 1
            If main.SnModeB = "1" Then Md += 1
            If main.SnModeC = "1" Then Md += 1
            If Md = 0 Then
                Md = 1
                main.SnModeA = "1"
            End If

            '再配置
            For i = 0 To 4
                ' Ky is the running left edge within the row; each visible box advances it by Ib +
                ' 5. With Ib 100 and only A and C on, Pb(0) sits at 5, Pb(2) at 110 and Pb(1) is
                ' hidden.
                Ky = 5 '開始位置
                With Pb(i * 3)
                    If main.SnModeA = "1" Then
                        .Width = Ib
                        .Height = Ib
                        .Visible = True
                        .Top = 5
                        .Left = Ky
                        Ky = Ky + (Ib + 5)  'ButtonSize + space
                    Else
                        .Visible = False
                    End If
                End With
                With Pb(i * 3 + 1)
                    If main.SnModeB = "1" Then
                        .Width = Ib
                        .Height = Ib
                        .Visible = True
                        .Top = 5
                        .Left = Ky
                        Ky = Ky + (Ib + 5)  'ButtonSize + space
                    Else
                        .Visible = False
                    End If
                End With
                With Pb(i * 3 + 2)
                    If main.SnModeC = "1" Then
                        .Width = Ib
                        .Height = Ib
                        .Visible = True
                        .Top = 5
                        .Left = Ky
                        Ky = Ky + (Ib + 5)  'ButtonSize + space
                    Else
                        .Visible = False
                    End If
                End With

                ' Rows are stacked at top i*(Ib+45)+30 with height Ib+40, leaving 5 px between
                ' them; with Ib 100, row 2 starts at 320. The width Ib*Md+25 fits the boxes and
                ' their spacing.
                With Pn(i)
                    .Width = Ib * Md + 25       'イメージ、スペーサー、文字列の幅
                    .Height = Ib + 40
                    .Top = i * Ib + (i * 45) + 30
                    .Left = 10
                End With
                ' The title starts right of the index label and ends at Ib*Md+17, inside the
                ' panel's width of Ib*Md+25.
                With Lb(i)
                    .Left = 40
                    .Height = 20
                    .Top = Ib + 10
                    .Width = Ib * Md - 23
                End With
                With Id(i)
                    .Left = 5
                    .Height = 20
                    .Top = Ib + 10
                    .Width = 30
                End With
            Next
        Catch ex As Exception
            If main.Dbm Then main.ErrMsg(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the layout for the new form size; Scg recomputes Ib from the width, which overrides
    ''' any size set by zooming.
    ''' </summary>
    Private Sub MainFrm_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        '再配置中は外す
        If main.EvCan = True Then Exit Sub
        Try
            main.EvCan = True
            Call Scg()
        Catch ex As Exception
            If main.Dbm Then main.ErrMsg(ex.ToString)
        Finally
            main.EvCan = False
        End Try
    End Sub

    ''' <summary>
    ''' Rebinding the arrays on every call is harmless, so this can run from both Load and
    ''' SizeChanged.
    ''' </summary>
    Sub Scg()
        Try
            'コントロール配列
            Pb(0) = PictureBox1
            Pb(1) = PictureBox2
            Pb(2) = PictureBox3
            Pb(3) = PictureBox4
            Pb(4) = PictureBox5
            Pb(5) = PictureBox6
            Pb(6) = PictureBox7
            Pb(7) = PictureBox8
            Pb(8) = PictureBox9
            Pb(9) = PictureBox10
            Pb(10) = PictureBox11
            Pb(11) = PictureBox12
            Pb(12) = PictureBox13
            Pb(13) = PictureBox14
            Pb(14) = PictureBox15

            Lb(0) = Label1
            Lb(1) = Label2
            Lb(2) = Label3
            Lb(3) = Label4
            Lb(4) = Label5

            Pn(0) = P1
            Pn(1) = P2
            Pn(2) = P3
            Pn(3) = P4
            Pn(4) = P5

            Id(0) = L1
            Id(1) = L2
            Id(2) = L3
            Id(3) = L4
            Id(4) = L5

            '最大可能サイズへ変更
            Panel1.Height = Me.Height - 35
            Panel1.Width = Me.Width - 8

            '表示ボタン数集計
            Dim Md As Integer
            If main.SnModeA = "1" Then Md += 1
            If main.SnModeB = "1" Then Md += 1
            If main.SnModeC = "1" Then Md += 1
            If Md = 0 Then
                Md = 1
                main.SnModeA = "1"
            End If

            '  ボタンサイズは、パネルの横幅から引き、操作可能数で割る
            Ib = (Panel1.Width - 55) / Md

            'ボタン再配置
            Call ChangeSize()
        Catch ex As Exception
            If main.Dbm Then main.ErrMsg(ex.ToString)
        End Try
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PictureBox1.Click, PictureBox10.Click, PictureBox11.Click, PictureBox12.Click, _
        PictureBox13.Click, PictureBox14.Click, PictureBox15.Click, PictureBox2.Click, _
        PictureBox3.Click, PictureBox4.Click, PictureBox5.Click, PictureBox6.Click, PictureBox7.Click, _
        PictureBox8.Click, PictureBox9.Click

        ' Maps a box to its row from the number in its control name: PictureBox8 gives 8-1 = 7,
        ' Int(7/3) = 2, so row 2. Renaming a box would break this.
        Try
            Dim Pbn As Integer
            Dim PbName As String
            Dim Sqn As Integer

            main.EvCan = True
            PbName = CType(sender, PictureBox).Name

            Pbn = Val(Replace(PbName, "PictureBox", "")) - 1
            Pbn = Int(Pbn / 3)
            Sqn = Ix(Pbn)
            ' Empty rows (-1) and indices past the end of the list are ignored; Finally still
            ' clears EvCan.
            If Sqn < 0 Then Exit Sub
            If Sqn > main.Fms.ListView1.Items.Count - 1 Then Exit Sub

            'リストの選択解除
            main.Fms.ListView1.SelectedItems.Clear()
            With main.Fms.ListView1.Items(Sqn)
                .Selected = True
                .Focused = True
            End With

            '再配置
            main.Fms.ReList()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub 拡大ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 拡大ToolStripMenuItem.Click
        Try
            main.EvCan = True
            ' The menu steps are 30 px, clamped to 10..500, before the rows are laid out again.
            Ib += 30
            If Ib < 10 Then
                Ib = 10
            End If
            If Ib > 500 Then
                Ib = 500
            End If
            '再配置
            Call ChangeSize()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub 縮小ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 縮小ToolStripMenuItem.Click
        Try
            main.EvCan = True
            Ib -= 30
            If Ib < 10 Then
                Ib = 10
            End If
            If Ib > 500 Then
                Ib = 500
            End If
            '再配置
            Call ChangeSize()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub 全てのアイテムを並べ替えるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全てのアイテムを並べ替えるToolStripMenuItem.Click
        Try
            ' ReWinP is set True before the whole list is sorted by main.Fms.SortAll.
            main.ReWinP = True
            main.EvCan = True
            main.Fms.SortAll()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Try
            main.EvCan = True
            ' GoFilter runs before ReList, so ReList is called after the filter is applied.
            main.Fms.GoFilter()
            main.Fms.ReList()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub 選択したアイテム以降のみ並べ替えるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択したアイテム以降のみ並べ替えるToolStripMenuItem.Click
        Try
            ' Same as sorting all, but main.Fms.SortNo is called instead.
            main.ReWinP = True
            main.EvCan = True
            main.Fms.SortNo()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub スナップショットToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles スナップショットToolStripMenuItem.Click
        Try
            main.EvCan = True
            ' The window is made only when none is open; main.SnFg then stays True until that
            ' window is closed.
            If main.SnFg = False Then Sf = New Snap
            main.SnFg = True
            Me.Snap()
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    ''' <summary>
    ''' Bound to every control on the form so F1 works wherever focus lies; EvCan is set for any
    ''' key, not just F1, and cleared in Finally.
    ''' </summary>
    Private Sub MainFrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown, P5.KeyDown, Label1.KeyDown, Label2.KeyDown, Label3.KeyDown, Label4.KeyDown, Label5.KeyDown, _
                P4.KeyDown, P3.KeyDown, P2.KeyDown, P1.KeyDown, PictureBox1.KeyDown, _
                PictureBox2.KeyDown, PictureBox3.KeyDown, PictureBox4.KeyDown, PictureBox5.KeyDown, _
                PictureBox6.KeyDown, PictureBox7.KeyDown, PictureBox8.KeyDown, PictureBox9.KeyDown, _
                PictureBox10.KeyDown, PictureBox11.KeyDown, PictureBox12.KeyDown, PictureBox13.KeyDown, _
                PictureBox14.KeyDown, PictureBox15.KeyDown, L1.KeyDown, L2.KeyDown, L3.KeyDown, L4.KeyDown, L5.KeyDown, _
                Panel1.KeyDown

        '再配置中は外す
        Try
            main.EvCan = True
            Select Case e.KeyCode
                Case Keys.F1
                    If main.SnFg = False Then Sf = New Snap
                    main.SnFg = True
                    Me.Snap()
            End Select
        Catch ex As Exception
        Finally
            main.EvCan = False
        End Try
    End Sub

    Private Sub Snap()
        Try
            ' The snapshot takes copies of the centre row's three images, as FormReset disposes the
            ' preview's own at its next move, and its index and title.
            Sf.PictureBox1.Image = If(PictureBox7.Image Is Nothing, Nothing, New Bitmap(PictureBox7.Image))
            Sf.PictureBox2.Image = If(PictureBox8.Image Is Nothing, Nothing, New Bitmap(PictureBox8.Image))
            Sf.PictureBox3.Image = If(PictureBox9.Image Is Nothing, Nothing, New Bitmap(PictureBox9.Image))
            ' The caption joins the centre row's index label and title, e.g. "3 - name".
            Sf.Text = L3.Text + " - " + Label3.Text
            Sf.Ook()
            Sf.Show()

        Catch ex As Exception
            ' Unlike the other handlers, this error is shown whatever main.Dbm is.
            main.ErrMsg(ex.Message)
        End Try
    End Sub

End Class
