''' <summary>
''' Shows thumbnails for rows of the list on Fms and sends the user's choices back to that list. The
''' thumbnail size H_Size and the image position NowPos are held here, and each change to either
''' ends with Fms.SmList(NowPos) to rebuild ListView1 from them. File actions first copy the
''' thumbnail selection to the main list through LvSelect, then call the matching Fms method, then
''' rebuild. Most handlers set EvCan to True while they run and reset it in Finally, and any
''' exception they raise is caught and dropped.
''' </summary>
Public Class Samnail
    ''' <summary>
    ''' Thumbnail size. The menu and wheel handlers keep it between 30 and 256, while SizeCheck
    ''' keeps only 64 or 128 as they are.
    ''' </summary>
    Public H_Size As Integer
    ''' <summary>
    ''' Which image is shown: 0 first, 1 middle, 2 last, each paired with the matching window title.
    ''' </summary>
    Public NowPos As Integer
    ''' <summary>
    ''' Copies the row numbers kept in column 4 of the selected thumbnails to the main list through
    ''' TopFocus. When nothing is selected, the main list's selection is cleared, and Val turns
    ''' text that is not a number into 0.
    ''' </summary>
    Private Sub LvSelect()
        With ListView1
            If .SelectedItems.Count = 0 Then
                Fms.ListView1.SelectedItems.Clear()
                Return
            End If
            ' One slot per selected thumbnail, filled in SelectedItems order.
            Dim al(.SelectedItems.Count - 1) As Integer

            For i As Integer = 0 To .SelectedItems.Count - 1
                al(i) = Val(.SelectedItems(i).SubItems(4).Text)
            Next
            Fms.TopFocus(al, 2)
        End With
    End Sub
    Private Sub Samnail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The selection is copied to the main list before Fms is shown again, so the main list
        ' reflects what was picked here.
        LvSelect()
        Fms.Snw.Checked = False
        Fms.Visible = True

    End Sub

    Private Sub Samnail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SizeCheck()
        Me.Text = "最初のイメージ"
    End Sub

    ''' <summary>
    ''' Any H_Size other than 64 or 128 is replaced. When it is 0 it takes Sz if that is 64 or 128
    ''' and 256 otherwise. Any other value becomes 256, so a size of 94 left by the menu turns into
    ''' 256 here.
    ''' </summary>
    Public Sub SizeCheck()
        Select Case H_Size
            Case 64, 128
            Case Else
                If H_Size = 0 Then
                    If Sz = 0 Then
                        H_Size = 256
                    Else
                        Select Case Sz
                            Case 64
                                H_Size = 64
                            Case 128
                                H_Size = 128
                            Case Else
                                H_Size = 256
                        End Select
                    End If
                Else
                    H_Size = 256
                End If
        End Select
        ' The list is rebuilt even when H_Size kept its value.
        Fms.SmList(NowPos)
    End Sub

    Private Sub Samnail_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            EvCan = True
            With ListView1
                ' ListView1 follows the form's size with a fixed margin of 10 in width and 40 in
                ' height.
                .Width = Me.Width - 10
                .Height = Me.Height - 40
            End With

        Catch ex As Exception

        Finally
            EvCan = False
        End Try

    End Sub

    Private Sub 大きくToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 大きくToolStripMenuItem.Click
        Try
            EvCan = True
            ' Grows by 30 per click, and the clamp stops at 256: for example, 250 becomes 280,
            ' then 256.
            H_Size += 30
            If H_Size > 256 Then
                H_Size = 256
            End If
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 小さくするToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 小さくするToolStripMenuItem.Click
        Try
            EvCan = True
            ' Shrinks by 30 per click down to a floor of 30: for example, 45 becomes 15, then 30.
            H_Size -= 30
            If H_Size < 30 Then
                H_Size = 30
            End If
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 最初のイメージToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最初のイメージToolStripMenuItem.Click
        Try
            EvCan = True
            ' The position and title are set before the rebuild, so SmList reads the new NowPos.
            NowPos = 0
            Me.Text = "最初のイメージ"
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 中間のイメージToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中間のイメージToolStripMenuItem.Click
        Try
            EvCan = True
            NowPos = 1
            Me.Text = "中間のイメージ"
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 最後のイメージToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最後のイメージToolStripMenuItem.Click
        Try
            EvCan = True
            NowPos = 2
            Me.Text = "最後のイメージ"
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub ListView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
        Try
            EvCan = True
            ' F1, F2 and F3 do the same as the three position menu items. Other keys return at
            ' once, and Finally still resets EvCan.
            If e.KeyCode = Keys.F1 Then
                NowPos = 0
                Me.Text = "最初のイメージ"
                Fms.SmList(NowPos)
            ElseIf e.KeyCode = Keys.F2 Then
                EvCan = True
                NowPos = 1
                Me.Text = "中間のイメージ"
                Fms.SmList(NowPos)
            ElseIf e.KeyCode = Keys.F3 Then
                EvCan = True
                NowPos = 2
                Me.Text = "最後のイメージ"
                Fms.SmList(NowPos)
            Else
                Return
            End If
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    ''' <summary>
    ''' Ctrl plus the wheel resizes by the absolute Delta divided by 4, so one notch of 120 gives a
    ''' step of 30, the same as the menu. A size outside 30 to 256 is clamped, and then SmList
    ''' rebuilds the thumbnails at the new size, as the menu's items do.
    ''' </summary>
    Private Sub ListView1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseWheel
        Try
            EvCan = True
            Dim mdt As Single = e.Delta
            ' The step is half a notch's 60 for a Delta of 240 or -240, and 30 for 120, found as
            ' the absolute value divided by 4.
            Dim sp As Integer = CInt(Math.Abs(mdt) / 4)

            ' Without Ctrl held, the wheel changes nothing and no rebuild happens.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                If mdt < 0 Then

                    H_Size = H_Size - sp
                Else
                    H_Size = H_Size + sp

                End If
                If H_Size > 256 Then
                    H_Size = 256
                Else
                    If H_Size < 30 Then
                        H_Size = 30
                    End If
                End If
                Fms.SmList(NowPos)
            End If
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub ファイルを削除するToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルを削除するToolStripMenuItem.Click
        Try
            EvCan = True
            LvSelect()
            ' LvSelect runs first so ItmErase acts on the rows picked here. With no thumbnail
            ' selected, the main list's selection is cleared instead.
            Fms.ItmErase()
            Fms.SmList(NowPos)

        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub ファイルを別のフォルダに移動するToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルを別のフォルダに移動するToolStripMenuItem.Click
        Try
            EvCan = True
            LvSelect()
            ' Same order as the delete action, with MoveFol acting on the copied selection.
            Fms.MoveFol()
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    Private Sub 選択アイテムToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択アイテムToolStripMenuItem.Click
        Try
            EvCan = True
            LvSelect()
            ' Same order, with ItmClear acting on the copied selection.
            Fms.ItmClear()
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 選択アイテム以外をクリアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 選択アイテム以外をクリアToolStripMenuItem.Click
        Try
            EvCan = True

            With ListView1
                ' Nothing selected means nothing to keep apart, so the handler returns and leaves
                ' both lists as they are.
                Dim cnt As Integer = .SelectedItems.Count
                If cnt = 0 Then
                    Return
                End If
                ' One flag per thumbnail, marking the selected ones by their index.
                Dim bl(.Items.Count - 1) As Boolean
                For i As Integer = 0 To cnt - 1
                    Dim j As Integer = .SelectedItems(i).Index
                    bl(j) = True
                Next
                ' Sized to hold only the unselected items, so it is empty when every thumbnail is
                ' selected. With 5 items and indexes 2 and 4 selected, al ends as 0, 1, 3.
                Dim al(.Items.Count - cnt - 1) As Integer
                cnt = 0
                For i As Integer = 0 To .Items.Count - 1
                    If bl(i) = False Then
                        ' These are positions in ListView1 itself, not the column 4 numbers that
                        ' LvSelect reads.
                        al(cnt) = i
                        cnt += 1
                    End If
                Next
                ' The unselected rows are passed as the main list's selection, so ItmClear then
                ' acts on everything except the picked thumbnails.
                Fms.TopFocus(al, 2)
                Fms.ItmClear()

                Fms.SmList(NowPos)
            End With

        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub 保存されたフォルダを開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存されたフォルダを開くToolStripMenuItem.Click
        Try
            With ListView1

                If .SelectedItems.Count = 0 Then
                    Return
                End If
                Dim fln As String
                ' Column 5 of a thumbnail holds a file path. Only the first selected item is used.
                fln = .SelectedItems(0).SubItems(5).Text

                ' A missing file or folder ends the handler without a message.
                If System.IO.File.Exists(fln) = False Then
                    Return
                End If
                fln = System.IO.Path.GetDirectoryName(fln)

                If System.IO.Directory.Exists(fln) = False Then
                    Return
                End If
                ' Starting a folder path opens it in the system's file browser.
                System.Diagnostics.Process.Start(fln)

            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub 関連付けられたアプリケーションで開くToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 関連付けられたアプリケーションで開くToolStripMenuItem.Click
        Try
            With ListView1

                If .SelectedItems.Count = 0 Then
                    Return
                End If
                Dim fln As String
                fln = .SelectedItems(0).SubItems(5).Text

                If System.IO.File.Exists(fln) = False Then
                    Return
                End If
                ' Starting the file's own path opens it with the application the system associates
                ' with it.
                System.Diagnostics.Process.Start(fln)

            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Try
            EvCan = True
            LvSelect()
            ' LvSelect runs before GoFilter, so the filter sees the rows picked here.
            Fms.GoFilter()
            Fms.SmList(NowPos)
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub

    Private Sub プロパティToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロパティToolStripMenuItem.Click
        Dim pp As New Ppt
        If ListView1.SelectedItems.Count = 0 Then
            Return
        End If
        ' Column 4 of the thumbnail is used as the row index in Fms.ListView1. The dialog is
        ' filled from subitems 1 to 7 of that main-list row, and subitems 5 and 6 are joined with
        ' " x ".
        Dim j As Integer = Val(ListView1.SelectedItems(0).SubItems(4).Text)

        Dim lvi As ListViewItem = Fms.ListView1.Items(j)
        With pp
            .Text = lvi.SubItems(1).Text & "のプロパティ"
            .Ta.Text = lvi.SubItems(2).Text
            .Tb.Text = lvi.SubItems(3).Text
            .Tc.Text = lvi.SubItems(4).Text
            .Td.Text = lvi.SubItems(5).Text & " x " & lvi.SubItems(6).Text
            .Te.Text = lvi.SubItems(7).Text
        End With
        pp.ShowDialog()
        ' The dialog is modal, so Dispose runs only after it is closed.
        pp.Dispose()
    End Sub

    Private Sub 全てのアイテムを並べ替えるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全てのアイテムを並べ替えるToolStripMenuItem.Click
        Try
            ' The first selected thumbnail's index in ListView1 is used as the main list's row
            ' index. With nothing selected, SelectedItems(0) throws, the sort is skipped, and
            ' Finally still resets EvCan.
            Fms.ListView1.SelectedItems.Clear()
            Fms.ListView1.Items(ListView1.SelectedItems(0).Index).Selected = True

            ' ReWinS is set before SortAll runs.
            ReWinS = True
            EvCan = True
            Fms.SortAll()

        Catch ex As Exception

        Finally
            EvCan = False
        End Try

    End Sub

    Private Sub TryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TryToolStripMenuItem.Click
        Try
            Fms.ListView1.SelectedItems.Clear()
            ' Same steps as the sort-all handler, except that SortNo is called.
            Fms.ListView1.Items(ListView1.SelectedItems(0).Index).Selected = True

            ReWinS = True
            EvCan = True
            Fms.SortNo()
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub


End Class
