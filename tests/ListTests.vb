''' <summary>
''' Covers what ShowView does to the rows themselves: ordering by hand, sorting by picture
''' similarity, clearing, filtering through J_Filter and exporting a picture with its videos.
''' Segments builds clips cut from one steadily changing video, so the right similarity chain is
''' known in advance. Statuses reduces each row to its name and status. Each test drops its clips,
''' selects rows with SelectRows, lines up dialog steps and clicks a menu item. It then compares the
''' columns, colours, answers and files.
''' </summary>
Public Class ListTests
    Inherits Fixture

    ''' <summary>
    ''' Paths c1.mp4 up to cN.mp4 in Dir, returned in that order.
    ''' </summary>
    Private Function Clips(ByVal Count As Integer) As String()
        Return Enumerable.Range(1, Count).Select(Function(N) Clip(Path.Combine(Dir, "c" & N & ".mp4"))).ToArray()
    End Function

    ''' <summary>
    ''' Clears the previous selection first, so only the given row indices are acted on.
    ''' </summary>
    Private Shared Sub SelectRows(ByVal Fms As DfNail.ShowView, ByVal ParamArray Rows() As Integer)
        Fms.ListView1.SelectedItems.Clear()
        For Each R As Integer In Rows
            Fms.ListView1.Items(R).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub OrderByHandMovesTheSelectedRows()
        Dim C() As String = Clips(4)
        Start(Sub(Fms)
                  Drop(Fms, C)
                  SelectRows(Fms, 2)
                  ' The selected row goes to the top and column 0 is renumbered from 1.
                  Fms.上絵ToolStripMenuItem.PerformClick()
                  Assert.Equal({"c3.mp4", "c1.mp4", "c2.mp4", "c4.mp4"}, Column(Fms, 1))
                  Assert.Equal("1", Fms.ListView1.Items(0).Text)
                  SelectRows(Fms, 1, 2)
                  ' Rows 1 and 2 (c1, c2) move down one step together, past c4.
                  Fms.下へToolStripMenuItem1.PerformClick()
                  Assert.Equal({"c3.mp4", "c4.mp4", "c1.mp4", "c2.mp4"}, Column(Fms, 1))
                  ' The selection stays on c1 and c2 at their new rows 2 and 3, so one step up
                  ' restores the earlier order.
                  Fms.上へToolStripMenuItem1.PerformClick()
                  Assert.Equal({"c3.mp4", "c1.mp4", "c2.mp4", "c4.mp4"}, Column(Fms, 1))
                  SelectRows(Fms, 0)
                  ' c3 goes to the bottom. The next up step, with c3 still selected at row 3,
                  ' swaps it with c4 and gives c1 to c4 again.
                  Fms.一番下へToolStripMenuItem.PerformClick()
                  Assert.Equal({"c1.mp4", "c2.mp4", "c4.mp4", "c3.mp4"}, Column(Fms, 1))
                  Fms.上へToolStripMenuItem1.PerformClick()
                  Assert.Equal({"c1.mp4", "c2.mp4", "c3.mp4", "c4.mp4"}, Column(Fms, 1))
              End Sub)
    End Sub

    ''' <summary>
    ''' Four clips cut from one video whose colour changes steadily, so each clip's last image
    ''' matches the next one's first; their names are out of time order. A fifth clip matches none.
    ''' </summary>
    Private Function Segments() As String()
        ' Eight seconds at 25 frames, with red rising 25 per second from 0, green falling from 255
        ' and blue fixed. Cuts that meet in time therefore meet in colour.
        Dim Whole As String = Path.Combine(Dir, "whole.mp4")
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i color=black:s=64x48:r=25:d=8 -vf " & _
            "geq=r='25*T':g='255-25*T':b=128 -pix_fmt yuv420p """ & Whole & """") With {.UseShellExecute = False}).WaitForExit()
        Dim Cut() As String = {"b.mp4", "d.mp4", "a.mp4", "e.mp4"}
        ' Cut K starts at 2K seconds and lasts 2: b covers 0-2, d 2-4, a 4-6 and e 6-8, so time
        ' order is b, d, a, e.
        For K As Integer = 0 To 3
            Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -ss " & 2 * K & " -i """ & Whole & """ -t 2 -pix_fmt yuv420p """ & _
                Path.Combine(Dir, Cut(K)) & """") With {.UseShellExecute = False}).WaitForExit()
        Next
        File.Delete(Whole)
        ' An ordinary Clip whose colours fit no cut.
        Clip(Path.Combine(Dir, "c.mp4"))
        ' Returned alphabetically, so the drop order is a to e, not time order.
        Return {"a", "b", "c", "d", "e"}.Select(Function(N) Path.Combine(Dir, N & ".mp4")).ToArray()
    End Function

    Private Shared Function Statuses(ByVal Fms As DfNail.ShowView) As String()
        ' A match status carries a varying percentage, so it is reduced to its label.
        Return Fms.ListView1.Items.Cast(Of ListViewItem).Select(Function(R) R.SubItems(1).Text & " " & _
            If(R.SubItems(8).Text.StartsWith("適合率 "), "適合率", R.SubItems(8).Text)).ToArray()
    End Function

    <Fact>
    Public Sub SimilaritySortsChainEachFirstImageToThePreviousLastImage()
        Dim C() As String = Segments()
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, C)
                  SelectRows(Fms, 2)
                  ' Button4, pressed during this sort, aborts it; the rows stay as dropped and the
                  ' list is enabled again.
                  Later(Sub() Fms.Button4.PerformClick(), 1)
                  Fms.全てのアイテムを並べ替えるToolStripMenuItem.PerformClick()
                  Assert.Equal({"a.mp4", "b.mp4", "c.mp4", "d.mp4", "e.mp4"}, Column(Fms, 1))
                  Assert.True(Fms.ListView1.Enabled)

                  ' Starting from b, each next row is the best match for the previous row's last
                  ' image, and c, matching none, goes last.
                  Dim Chain() As String = {"b.mp4 基点です", "d.mp4 適合率", "a.mp4 適合率", "e.mp4 適合率", "c.mp4 適合しませんでした"}
                  SelectRows(Fms, 1)
                  Steps(Answer(DialogResult.OK))
                  Fms.全てのアイテムを並べ替えるToolStripMenuItem.PerformClick()
                  Assert.Equal(Chain, Statuses(Fms))
                  ' Substring(4) skips the three-character label and its space, leaving the
                  ' percentage, which must exceed 50 for d after b.
                  Assert.True(Val(Fms.ListView1.Items(1).SubItems(8).Text.Substring(4)) > 50)
                  Assert.Equal(Color.Red, Fms.ListView1.Items(4).ForeColor)
                  ' The table kept from that sort follows the rows it moved.
                  SelectRows(Fms, 0)
                  Steps(Answer(DialogResult.OK))
                  Fms.全てのアイテムを並べ替えるToolStripMenuItem.PerformClick()
                  Assert.Equal(Chain, Statuses(Fms))

                  ' Sorting from the fourth row, e, leaves the rows before it in place; after e
                  ' only c remains, and it matches nothing.
                  SelectRows(Fms, 3)
                  Steps(Answer(DialogResult.OK))
                  Fms.選択したアイテム以降のみ並べ替えるToolStripMenuItem.PerformClick()
                  Assert.Equal({"b.mp4 移動しません", "d.mp4 移動しません", "a.mp4 移動しません", "e.mp4 基点です", "c.mp4 適合しませんでした"}, Statuses(Fms))

                  ' A filter that drops a row in the middle of the kept table makes the next sort build a new one.
                  SelectRows(Fms, 4)
                  ' c moves to the top, giving c, b, d, a, e, so row 2 below is d.
                  Fms.上絵ToolStripMenuItem.PerformClick()
                  SelectRows(Fms, 2)
                  Steps(Sub()
                            Dim Fl As DfNail.J_Filter = Open(Of DfNail.J_Filter)()
                            Fl.CheckBox4.Checked = True
                            Fl.Button1.PerformClick()
                        End Sub)
                  Fms.選択したファイルを基準にフィルタするToolStripMenuItem.PerformClick()
                  Assert.Equal({"b.mp4", "d.mp4", "a.mp4", "e.mp4"}, Column(Fms, 1))
                  SelectRows(Fms, 0)
                  Steps(Answer(DialogResult.OK))
                  Fms.全てのアイテムを並べ替えるToolStripMenuItem.PerformClick()
                  ' The new table still chains b, d, a, e.
                  Assert.Equal(Chain.Take(4), Statuses(Fms))
                  Fms.フィルタを初期値に戻すToolStripMenuItem.PerformClick()

                  ' The fully automatic sort finds the start of the chain itself.
                  Fms.全てToolStripMenuItem.PerformClick()
                  Drop(Fms, C)
                  SelectRows(Fms, 0)
                  Steps(Answer(DialogResult.OK))
                  Fms.全自動で並べ替える.PerformClick()
                  Assert.Equal(Chain, Statuses(Fms))
                  ' Five completed sorts, each ending with one notice; the aborted first sort
                  ' raised none.
                  Assert.Equal({"情報", "情報", "情報", "情報", "情報"}, Answered)
              End Sub)
    End Sub

    <Fact>
    Public Sub ClearingTheListDropsAllSelectedOthersOrUnsupportedRows()
        Dim C() As String = Clips(3)
        File.WriteAllText(Path.Combine(Dir, "notes.txt"), "not a video")
        Start(Sub(Fms)
                  ' Dropping the folder lists every file in it, notes.txt included.
                  Drop(Fms, Dir)
                  Assert.Equal({"c1.mp4", "c2.mp4", "c3.mp4", "notes.txt"}, Column(Fms, 1))
                  Fms.未対応アイテムを削除ToolStripMenuItem.PerformClick()
                  Assert.Equal({"c1.mp4", "c2.mp4", "c3.mp4"}, Column(Fms, 1))
                  SelectRows(Fms, 0)
                  Fms.選択アイテムをクリアToolStripMenuItem.PerformClick()
                  Assert.Equal({"c2.mp4", "c3.mp4"}, Column(Fms, 1))
                  Assert.Equal("1", Fms.ListView1.Items(0).Text)
                  SelectRows(Fms, 1)
                  Fms.選択アイテム以外をクリアToolStripMenuItem.PerformClick()
                  Assert.Equal({"c3.mp4"}, Column(Fms, 1))
                  Fms.全てToolStripMenuItem.PerformClick()
                  Assert.Empty(Column(Fms, 1))
                  ' Clearing all rows keeps the nine columns.
                  Assert.Equal(9, Fms.ListView1.Columns.Count)
                  ' Clearing rows leaves the files on disk.
                  Assert.True(File.Exists(C(2)))
              End Sub)
    End Sub

    <Fact>
    Public Sub FiltersDropFailingRowsAndStayForLaterImports()
        Dim C() As String = Clips(2)
        Dim B As String = Clip(Path.Combine(Dir, "b.avi"), 30)
        Start(Sub(Fms)
                  Drop(Fms, C(0), B)
                  SelectRows(Fms, 0)
                  Steps(Sub()
                            Dim Fl As DfNail.J_Filter = Open(Of DfNail.J_Filter)()
                            ' The filter form opens filled from the selected row, b.avi:
                            ' extension, rate, width and height.
                            Assert.Equal({".avi", "30.0", "64", "48"}, {Fl.T1.Text, Fl.T2.Text, Fl.T5a.Text, Fl.T5b.Text})
                            Fl.Button1.PerformClick()
                        End Sub)
                  Fms.選択したファイルを基準にフィルタするToolStripMenuItem.PerformClick()
                  Assert.Equal({"b.avi"}, Column(Fms, 1))
                  Assert.True(Fms.Enabled)

                  Steps(Sub()
                            Dim Fl As DfNail.J_Filter = Open(Of DfNail.J_Filter)()
                            ' Reopened, the form shows the stored filter, with the rate now
                            ' written as 30.
                            Assert.Equal({".avi", "30"}, {Fl.T1.Text, Fl.T2.Text})
                            Assert.True(Fl.CheckBox1.Checked)
                            Fl.CheckBox1.Checked = False
                            Fl.Button1.PerformClick()
                        End Sub)
                  Fms.フィルタ設定ToolStripMenuItem1.PerformClick()
                  Assert.True(Fms.Enabled)
                  ' With CheckBox1 cleared, c2 at 25 frames is still refused, so the remaining
                  ' conditions stay on for later imports.
                  Drop(Fms, C(1))
                  Assert.Equal({"b.avi"}, Column(Fms, 1))

                  Fms.フィルタを初期値に戻すToolStripMenuItem.PerformClick()
                  Drop(Fms, C(1))
                  ' After the filter is reset, c2 is accepted.
                  Assert.Equal({"b.avi", "c2.mp4"}, Column(Fms, 1))
              End Sub)
    End Sub

    <Fact>
    Public Sub ExportsCopyTheImageWithAPlaylistOrMoveTheVideo()
        Dim C() As String = Clips(2)
        Dim Out As String = Path.Combine(Dir, "out")
        Directory.CreateDirectory(Out)
        Start(Sub(Fms)
                  Drop(Fms, C)
                  SelectRows(Fms, 1)
                  Fms.SaveFileDialog1.InitialDirectory = Out
                  Steps(Choose(Fms.SaveFileDialog1, Path.Combine(Out, "cover.jpg")))
                  ' The selected row is c2. Its middle image is copied byte for byte under the
                  ' chosen name, and a folder with the picture's base name gets copies of every
                  ' listed video plus a playlist of them.
                  Fms.中間のイメージを使用ToolStripMenuItem.PerformClick()
                  Assert.Equal(File.ReadAllBytes(Pic(C(1), "_C.bmp")), File.ReadAllBytes(Path.Combine(Out, "cover.jpg")))
                  Assert.Equal(File.ReadAllBytes(C(0)), File.ReadAllBytes(Path.Combine(Out, "cover", "c1.mp4")))
                  Assert.True(File.Exists(Path.Combine(Out, "cover", "c2.mp4")))
                  Dim Wpl As String = File.ReadAllText(Path.Combine(Out, "cover", "cover.wpl"))
                  ' Playlist entries are relative names, one per listed video, in list order.
                  Assert.Contains("<media src=""c1.mp4""/>" & vbCrLf & "      <media src=""c2.mp4""/>", Wpl)

                  Steps(Choose(Fms.SaveFileDialog1, Path.Combine(Out, "single.jpg")))
                  ' The last image goes to single.jpg. The selected video itself is moved into
                  ' MtData under the picture's base name, and its row follows.
                  Fms.最後のイメージを使用ToolStripMenuItem1.PerformClick()
                  Assert.Equal(File.ReadAllBytes(Pic(C(1), "_E.bmp")), File.ReadAllBytes(Path.Combine(Out, "single.jpg")))
                  Assert.True(File.Exists(Path.Combine(Out, "MtData", "single.mp4")))
                  Assert.Equal(Path.Combine(Out, "MtData", "single.mp4"), Column(Fms, 2)(1))
                  Assert.False(File.Exists(C(1)))
              End Sub)
    End Sub

    <Fact>
    Public Sub APlaylistOntoAnExistingPictureOverwritesItOnceTheUserAgrees()
        Dim C() As String = Clips(1)
        Start(Sub(Fms)
                  Drop(Fms, C)
                  SelectRows(Fms, 0)
                  Fms.SaveFileDialog1.InitialDirectory = Dir
                  Steps(Choose(Fms.SaveFileDialog1, Path.Combine(Dir, "cover.jpg")))
                  ' This first export creates cover.jpg and the cover folder.
                  Fms.中間のイメージを使用ToolStripMenuItem.PerformClick()
                  Steps(Sub()
                            ' The dialog asks before overwriting, inside the click on its button.
                            Steps(Answer(DialogResult.OK))
                            ' The overwrite question is answered OK from inside this dialog step,
                            ' before the choice returns.
                            Choose(Fms.SaveFileDialog1, Path.Combine(Dir, "cover.jpg"))()
                        End Sub)
                  Fms.最後のイメージを使用ToolStripMenuItem.PerformClick()
                  ' That question is the only message raised.
                  Assert.Single(Answered)
                  Assert.Equal(File.ReadAllBytes(Pic(C(0), "_E.bmp")), File.ReadAllBytes(Path.Combine(Dir, "cover.jpg")))
                  ' The folder name cover is taken, so the playlist goes to cover(1).
                  Assert.True(File.Exists(Path.Combine(Dir, "cover(1)", "cover.wpl")))
              End Sub)
    End Sub
End Class
