''' <summary>
''' Drives the windows opened from the main list: thumbnails, filter dialog, image preview, snapshot
''' and player. The modal ones, meaning the thumbnail window, the filter dialog and the message
''' boxes, are handled by Steps actions queued before the click that shows them, since that click
''' returns only once they close. The preview, snapshot and player open beside the list and are
''' checked straight after the click. The main list's selection is the shared state: the thumbnail
''' window gives it back on closing, and the preview and player follow it and move it.
''' </summary>
Public Class ViewTests
    Inherits Fixture
    ''' <summary>
    ''' Made for each test after the fixture's constructor has set Dir, so ffmpeg writes all five
    ''' red, green and blue clips before the test runs.
    ''' </summary>
    Private ReadOnly Clips() As String = Enumerable.Range(1, 5).Select(Function(N) Clip(Path.Combine(Dir, "c" & N & ".mp4"))).ToArray()


    Private Shared Function Selected(ByVal Fms As DfNail.ShowView) As Integer()
        Return Fms.ListView1.SelectedItems.Cast(Of ListViewItem).Select(Function(R) R.Index).ToArray()
    End Function

    <Fact>
    Public Sub ThumbnailViewShowsOneImagePerRowActsOnTheListAndGivesTheSelectionBack()
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Clips)
                  Fms.ListView1.Items(0).Selected = True
                  ' Runs inside the thumbnail window that Snw's click below shows; that click
                  ' returns only when the window closes.
                  Steps(Sub()
                            Dim Sfm As DfNail.Samnail = Open(Of DfNail.Samnail)()
                            Assert.False(Fms.Visible)
                            Assert.Equal(5, Sfm.ListView1.Items.Count)
                            Assert.Equal(5, Sfm.ImageList1.Images.Count)
                            ' The centre of the first 32-pixel image is red, taken from the clip's
                            ' first second.
                            Assert.Equal(Color.Red.R, CType(Sfm.ImageList1.Images(0), Bitmap).GetPixel(16, 16).R)
                            ' With nothing picked here, the row selected in the main list before is not cleared.
                            Sfm.ListView1.SelectedItems.Clear()
                            Sfm.選択アイテムToolStripMenuItem.PerformClick()
                            ' All five rows remain, since this menu removes only rows picked in
                            ' this window.
                            Assert.Equal(5, Fms.ListView1.Items.Count)
                            Sfm.小さくするToolStripMenuItem.PerformClick()
                            Assert.Equal(226, Sfm.H_Size)
                            Assert.Equal(New Size(226, 226), Sfm.ImageList1.ImageSize)
                            Sfm.中間のイメージToolStripMenuItem.PerformClick()
                            Assert.Equal("中間のイメージ", Sfm.Text)
                            Assert.Equal(Color.Lime.G, CType(Sfm.ImageList1.Images(0), Bitmap).GetPixel(16, 16).G)
                            Sfm.ListView1.SelectedItems.Clear()
                            Sfm.ListView1.Items(4).Selected = True
                            Sfm.選択アイテムToolStripMenuItem.PerformClick()
                            ' Picking item 4, c5, removes that row from both lists.
                            Assert.Equal(4, Fms.ListView1.Items.Count)
                            Assert.Equal(4, Sfm.ListView1.Items.Count)
                            Sfm.ListView1.Items(0).Selected = True
                            Sfm.ListView1.Items(2).Selected = True
                            ' Keeping only items 0 and 2 leaves c1 and c3 in the main list.
                            Sfm.選択アイテム以外をクリアToolStripMenuItem.PerformClick()
                            Assert.Equal({"c1.mp4", "c3.mp4"}, Column(Fms, 1))
                            Sfm.ListView1.SelectedItems.Clear()
                            ' Row 1 picked here becomes the main list's selection when the window
                            ' closes.
                            Sfm.ListView1.Items(1).Selected = True
                            Sfm.Close()
                        End Sub)
                  Fms.Snw.PerformClick()
                  Assert.True(Fms.Visible)
                  Assert.False(Fms.Snw.Checked)
                  Assert.Equal({1}, Selected(Fms))
              End Sub)
    End Sub

    ''' <summary>
    ''' In the newest thumbnail window: opens its menu as a right-click does, picks Item and sorts
    ''' from it through Menu; After runs in the thumbnail window the sort opens.
    ''' </summary>
    Private Shared Function SortFrom(ByVal Item As Integer, ByVal Menu As Func(Of DfNail.Samnail, ToolStripMenuItem), ByVal After As Action) As Action
        Return Sub()
                   Dim Sfm As DfNail.Samnail = Open(Of DfNail.Samnail)()
                   ' The menu is opened and closed as a right-click would, before its item is
                   ' clicked.
                   Sfm.ContextMenuStrip1.Show(Sfm.ListView1, Point.Empty)
                   Sfm.ContextMenuStrip1.Close()
                   Sfm.ListView1.Items(Item).Selected = True
                   ' Queued before the click, which waits in the sort's message box; Steps answers
                   ' it, then waits for the next modal window to run After.
                   Steps(Answer(DialogResult.OK), After)
                   Menu(Sfm).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub SortsFromTheThumbnailWindowReopenItSortedAndCloseBackToTheList()
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Clips)
                  Fms.ListView1.Items(0).Selected = True
                  ' Sorts all rows from item 2, then runs the Try sort from item 3 in the reopened
                  ' window, then checks the window that this sort opens.
                  Steps(SortFrom(2, Function(S) S.全てのアイテムを並べ替えるToolStripMenuItem, SortFrom(3, Function(S) S.TryToolStripMenuItem, _
                        Sub()
                            Dim Sfm As DfNail.Samnail = Open(Of DfNail.Samnail)()
                            Sfm.ContextMenuStrip1.Show(Sfm.ListView1, Point.Empty)
                            Sfm.ContextMenuStrip1.Close()
                            Assert.Equal(Column(Fms, 1), Sfm.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToArray())
                            Sfm.Close()
                        End Sub)))
                  Fms.Snw.PerformClick()
                  Assert.True(Fms.Visible)
                  ' c3, the item picked for the first sort, leads the list, and row 3 carries this
                  ' marker in its status column.
                  Assert.Equal("c3.mp4", Column(Fms, 1)(0))
                  Assert.Equal("基点です", Fms.ListView1.Items(3).SubItems(8).Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub ThumbnailAndPreviewFiltersStartFromTheirItemAndShowOnlyTheRowsLeft()
        ' A 30-frame .avi sits beside five .mp4 clips, so the extension filter can tell it apart.
        Dim B As String = Clip(Path.Combine(Dir, "b.avi"), 30)
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Clips)
                  Drop(Fms, B)
                  Fms.ListView1.Items(0).Selected = True
                  Steps(Sub()
                            Dim Sfm As DfNail.Samnail = Open(Of DfNail.Samnail)()
                            Sfm.ListView1.Items(5).Selected = True
                            ' Queued before ToolStripMenuItem2 shows the filter dialog modally
                            ' over the thumbnail window.
                            Steps(Sub()
                                      Dim Fl As DfNail.J_Filter = Open(Of DfNail.J_Filter)()
                                      ' The dialog starts from the picked row's extension.
                                      Assert.Equal(".avi", Fl.T1.Text)
                                      Fl.Button1.PerformClick()
                                  End Sub)
                            Sfm.ToolStripMenuItem2.PerformClick()
                            Assert.Equal({"b.avi"}, Sfm.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
                            Sfm.Close()
                        End Sub)
                  Fms.Snw.PerformClick()

                  Fms.フィルタを初期値に戻すToolStripMenuItem.PerformClick()
                  Drop(Fms, Clips)
                  Fms.ListView1.SelectedItems.Clear()
                  Fms.ListView1.Items(1).Selected = True
                  ' The preview opens beside the list, so the test goes on at once.
                  Fms.TstToolStripMenuItem.PerformClick()
                  Dim Frm As DfNail.MainFrm = Open(Of DfNail.MainFrm)()
                  Steps(Sub() Open(Of DfNail.J_Filter)().Button1.PerformClick())
                  Frm.ToolStripMenuItem2.PerformClick()
                  ' The filter, accepted as opened, leaves c1 as row 0; the slots hold row indexes
                  ' around the selection, with -1 where there is no row.
                  Assert.Equal({-1, -1, 0, 1, 2}, Frm.Ix)
                  Assert.Equal("c1.mp4", Frm.Lb(2).Text)
                  ' A filter that drops the shown rows leaves the boxes empty.
                  Steps(Sub()
                            Dim Fl As DfNail.J_Filter = Open(Of DfNail.J_Filter)()
                            Fl.T1.Text = ".avi"
                            Fl.Button1.PerformClick()
                        End Sub)
                  ' b.avi went with the previous filter, so .avi matches none of the rows left.
                  Frm.ToolStripMenuItem2.PerformClick()
                  Assert.Empty(Column(Fms, 1))
                  Assert.All(Frm.Pb, Sub(P) Assert.Null(P.Image))
                  Frm.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub ImagePreviewShowsTheRowsAroundTheSelectionAndOpensTheSnapshot()
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Clips)
                  Fms.ListView1.Items(1).Selected = True
                  Fms.TstToolStripMenuItem.PerformClick()
                  Dim Frm As DfNail.MainFrm = Open(Of DfNail.MainFrm)()
                  ' Row 1 sits in the centre slot, so the slots hold rows -1 to 3.
                  Assert.Equal({-1, 0, 1, 2, 3}, Frm.Ix)
                  Assert.Equal("c2.mp4", Frm.Lb(2).Text)
                  Assert.NotNull(Frm.Pb(8).Image)

                  ' One wheel notch down, a delta of -120, moves the selection one row to row 2
                  ' and centres c3.
                  Raise(Frm, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 10, 10, -120))
                  Assert.Equal({2}, Selected(Fms))
                  Assert.Equal("c3.mp4", Frm.Lb(2).Text)
                  Raise(Frm.PictureBox13, "OnClick", EventArgs.Empty)
                  ' Clicking PictureBox13 with row 2 centred selects row 4, so the last two slots
                  ' are empty.
                  Assert.Equal({4}, Selected(Fms))
                  Assert.Equal({2, 3, 4, -1, -1}, Frm.Ix)
                  Dim Before As Integer = Frm.PictureBox1.Width
                  Frm.拡大ToolStripMenuItem.PerformClick()
                  Assert.Equal(Before + 30, Frm.PictureBox1.Width)

                  Frm.スナップショットToolStripMenuItem.PerformClick()
                  Dim Sf As DfNail.Snap = Open(Of DfNail.Snap)()
                  ' The title gives the one-based row, 5 for row 4, and the file name.
                  Assert.Equal("5 - c5.mp4", Sf.Text)
                  ' Its image matches the preview's PictureBox9 at the same point.
                  Assert.Equal(CType(Frm.PictureBox9.Image, Bitmap).GetPixel(16, 12), CType(Sf.PictureBox3.Image, Bitmap).GetPixel(16, 12))
                  ' The snapshot keeps its images when the preview moves on.
                  Raise(Frm.PictureBox1, "OnClick", EventArgs.Empty)
                  ' PictureBox1 takes the selection back from row 4 to row 2.
                  Assert.Equal({2}, Selected(Fms))
                  Assert.Equal(32, Sf.PictureBox3.Image.Width)
                  Frm.Close()
                  Assert.False(Fms.TstToolStripMenuItem.Checked)
                  ' The preview opened again makes its own snapshot, as closing disposed the first.
                  Fms.TstToolStripMenuItem.PerformClick()
                  Frm = Open(Of DfNail.MainFrm)()
                  Frm.スナップショットToolStripMenuItem.PerformClick()
                  ' The new snapshot shows row 2, where the PictureBox1 click left the selection.
                  Assert.Equal("3 - c3.mp4", Open(Of DfNail.Snap)().Text)
                  Frm.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub APartSortFromThePreviewDoesNotBringItBackOnALaterSort()
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Clips)
                  Fms.ListView1.Items(1).Selected = True
                  Fms.TstToolStripMenuItem.PerformClick()
                  Steps(Answer(DialogResult.OK))
                  Open(Of DfNail.MainFrm)().選択したアイテム以降のみ並べ替えるToolStripMenuItem.PerformClick()
                  Open(Of DfNail.MainFrm)().Close()
                  Fms.ListView1.Items(0).Selected = True
                  Steps(Answer(DialogResult.OK))
                  Fms.全てのアイテムを並べ替えるToolStripMenuItem.PerformClick()
                  ' The later sort of all rows opens no preview.
                  Assert.Null(Open(Of DfNail.MainFrm)())
              End Sub)
    End Sub

    <Fact>
    Public Sub PlaybackPlaysFromTheSelectedRowSeeksAndFollowsTheList()
        Start(Sub(Fms)
                  Drop(Fms, Clips)
                  Fms.ListView1.Items(3).Selected = True
                  Fms.RunW.PerformClick()
                  Dim Fmd As DfNail.RunMov = Open(Of DfNail.RunMov)()
                  ' The title gives the one-based row, 4 for row 3.
                  Assert.Equal("File - 4 : c4.mp4", Fmd.Text)
                  ' The list's context menu is taken away while the player is open and given back
                  ' on closing.
                  Assert.Null(Fms.ListView1.ContextMenuStrip)
                  ' Button4 pauses, so the label stays where the seek puts it.
                  Fmd.Button4.PerformClick()
                  Fmd.TrackBar1.Value = 50
                  Pump(600)
                  ' A value of 50 on the 3.0-second clip seeks to 1.5 seconds; the 600 ms pump
                  ' lets the label update.
                  Assert.Equal("1.5 / 3.0 Sec", Fmd.Label1.Text)

                  Fms.ListView1.Items(0).Selected = True
                  ' Selecting row 0 in the main list switches the player to c1 at once.
                  Assert.Equal("File - 1 : c1.mp4", Fmd.Text)
                  Fmd.TrackBar1.Value = 99
                  ' Seeking near the end of c1 lets playback go on to the next row; the pump ends
                  ' as soon as the title changes.
                  Pump(3000, Function() Fmd.Text <> "File - 1 : c1.mp4")
                  Assert.Equal("File - 2 : c2.mp4", Fmd.Text)
                  ' The player moves the main list's selection to that row.
                  Assert.Equal({1}, Selected(Fms))
                  Dim Graph As QuartzTypeLib.FilgraphManager = Fmd.mGrp
                  Fmd.Close()
                  Assert.Same(Fms.ContextMenuStrip1, Fms.ListView1.ContextMenuStrip)
                  ' Closing stops the file that was playing.
                  Dim Stopped As Double = Graph.CurrentPosition
                  Threading.Thread.Sleep(300)
                  Assert.Equal(Stopped, Graph.CurrentPosition)
              End Sub)
    End Sub

    <Fact>
    Public Sub PlayAfterAPauseInTheWaitOfAFileWithNoLengthGoesOnToTheNextFile()
        Dim Raw As String = Path.Combine(Dir, "a.m2v")
        ' ffmpeg writes a bare MPEG-2 stream, which gives the player no length, so both times show
        ' as **.
        Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i color=red:s=64x48:r=25:d=1 -f mpeg2video """ & Raw & """") With {.UseShellExecute = False}).WaitForExit()
        Start(Sub(Fms)
                  Drop(Fms, Raw, Clips(0))
                  Fms.ListView1.Items(0).Selected = True
                  Fms.RunW.PerformClick()
                  Dim Fmd As DfNail.RunMov = Open(Of DfNail.RunMov)()
                  ' Pause while the window waits on a file with no length, then play again.
                  Later(Sub() Fmd.Button4.PerformClick(), 500)
                  Pump(1500)
                  Assert.Equal("** / ** Sec", Fmd.Label1.Text)
                  ' After Button2 plays again, the player moves on to row 2, c1, within six
                  ' seconds.
                  Fmd.Button2.PerformClick()
                  Pump(6000, Function() Not Fmd.Text.StartsWith("File - 1"))
                  Assert.Equal("File - 2 : c1.mp4", Fmd.Text)
                  Fmd.Close()
              End Sub)
    End Sub
End Class
