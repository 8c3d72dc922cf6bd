''' <summary>
''' Drives the import of videos into ShowView's list by file dialog, folder dialog and drop, and
''' checks what capture leaves on disk and in the list. For each captured video, AssertCaptured
''' reads the three images and the .dat record named by Pic. A wrong frame position, size, format or
''' record field therefore shows up there. Further tests cover reuse of earlier images, the skip and
''' abort buttons, and the extension and frame-rate filters set through main's Ck1, Pr1, Ck2 and
''' Pr2. They also cover deleting, recapturing and hand-capturing images with the 再生 form.
''' </summary>
Public Class ImportTests
    Inherits Fixture

    ''' <summary>The three images show the first (red), middle (green) and last (blue) seconds.</summary>
    Private Sub AssertCaptured(ByVal Video As String, ByVal Ext As String, ByVal Magic As Byte)
        ' Lime is pure green (0,255,0); Color.Green is only half as bright.
        Dim Want() As Color = {Color.Red, Color.Lime, Color.Blue}
        For i As Integer = 0 To 2
            Dim Img As String = Pic(Video, {"_F", "_C", "_E"}(i) & Ext)
            ' The first byte shows the file's format: "B" opens a BMP and 0xFF a JPEG.
            Assert.Equal(Magic, File.ReadAllBytes(Img)(0))
            Dim C As Color = Centre(Img)
            ' Compression shifts colours, so only the summed channel difference must stay under
            ' 90. A centre of (230,20,10) against red gives 25+20+10 = 55 and passes.
            Assert.True(Math.Abs(CInt(C.R) - Want(i).R) + Math.Abs(CInt(C.G) - Want(i).G) + Math.Abs(CInt(C.B) - Want(i).B) < 90, Img & " is " & C.ToString)
            Using B As New Bitmap(New MemoryStream(File.ReadAllBytes(Img)))
                ' Each test sets Sz to 32, and the 64x48 clip comes out 32x24, keeping its shape.
                Assert.Equal(New Size(32, 24), B.Size)
            End Using
        Next
        ' Ten tab-separated fields: SyCode of the video's path, then duration 3, frame rate 25,
        ' width 64 and height 48. Val reads them, so "3.0" and "3" both pass.
        Dim Rec() As String = File.ReadAllText(Pic(Video, ".dat")).Split(vbTab)
        Assert.Equal(10, Rec.Length)
        Assert.Equal(DfNail.main.SyCode(Video), Rec(0))
        Assert.Equal(New Double() {3, 25, 64, 48}, Rec.Skip(1).Take(4).Select(Function(F) Val(F)).ToArray())
    End Sub

    <Fact>
    Public Sub FilesFromTheMenuAreCapturedInBmpAndReusedNextTime()
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), C2 As String = Clip(Path.Combine(Dir, "c2.mp4"))
        File.WriteAllText(Path.Combine(Dir, "notes.txt"), "not a video")
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Fms.OpenFileDialog1.InitialDirectory = Dir
                  ' notes.txt is picked along with the clips and still gets a row, shown in red
                  ' with the unsupported-format status.
                  Steps(Choose(Fms.OpenFileDialog1, """c2.mp4"" ""notes.txt"" ""c1.mp4"""))
                  Fms.ファイルよりToolStripMenuItem.PerformClick()
                  Dim R() As String = Rows(Fms)
                  Assert.Equal(3, R.Length)
                  ' Row fields in order: number, name, full path, duration, frame rate, width,
                  ' height, size in bytes divided by 1000, status.
                  Assert.Equal("1|c1.mp4|" & C1 & "|3.0|25.0|64|48|" & (New FileInfo(C1).Length / 1000) & "|取り込み完了", R(0))
                  Assert.StartsWith("2|c2.mp4|", R(1))
                  Assert.EndsWith("|このフォーマットには対応していません。", R(2))
                  Assert.Equal(Color.Red, Fms.ListView1.Items(2).ForeColor)
                  AssertCaptured(C1, ".bmp", AscW("B"c))
                  AssertCaptured(C2, ".bmp", AscW("B"c))

                  ' Clearing the list leaves the pictures on disk, so importing c1 again reuses
                  ' them and colours the row blue.
                  Fms.全てToolStripMenuItem.PerformClick()
                  Steps(Choose(Fms.OpenFileDialog1, """c1.mp4"""))
                  Fms.ファイルよりToolStripMenuItem.PerformClick()
                  Assert.Equal("1|c1.mp4|" & C1 & "|3.0|25.0|64|48|" & (New FileInfo(C1).Length / 1000) & "|既存のファイルを使用します。", Rows(Fms).Single())
                  Assert.Equal(Color.Blue, Fms.ListView1.Items(0).ForeColor)
              End Sub)
    End Sub

    <Fact>
    Public Sub AFolderFromTheMenuIsCapturedInJpgLeavingD3PicOut()
        Directory.CreateDirectory(Path.Combine(Dir, "sub"))
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), C2 As String = Clip(Path.Combine(Dir, "sub", "c2.mp4"))
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  ' Svm = 1, the second choice in Setting, stores the images as JPEG.
                  DfNail.main.Svm = 1
                  Fms.FolderBrowserDialog1.SelectedPath = Dir
                  Steps(Choose(Fms.FolderBrowserDialog1))
                  Fms.フォルダよりToolStripMenuItem.PerformClick()
                  ' The clip in sub is found, and neither the D3Pic folder nor the images in it
                  ' become rows.
                  Assert.Equal({"c1.mp4", "c2.mp4"}, Column(Fms, 1))
                  AssertCaptured(C1, ".jpg", &HFF)
                  AssertCaptured(C2, ".jpg", &HFF)

                  Fms.全てToolStripMenuItem.PerformClick()
                  Steps(Choose(Fms.FolderBrowserDialog1))
                  Fms.フォルダよりToolStripMenuItem.PerformClick()
                  ' A second run over the same folder reuses the pictures of both clips.
                  Assert.Equal({"既存のファイルを使用します。", "既存のファイルを使用します。"}, Column(Fms, 8))
              End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFilesAndFoldersAreCaptured()
        Directory.CreateDirectory(Path.Combine(Dir, "sub"))
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), C2 As String = Clip(Path.Combine(Dir, "sub", "c2.mp4"))
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, Path.Combine(Dir, "sub"), C1)
                  ' A dropped folder brings in the clips inside it alongside the loose file, and
                  ' both get captured.
                  Assert.Equal({C1, C2}, Column(Fms, 2))
                  AssertCaptured(C1, ".bmp", AscW("B"c))
                  AssertCaptured(C2, ".bmp", AscW("B"c))
              End Sub)
    End Sub

    <Fact>
    Public Sub SkipAbandonsTheCurrentFileAndAbortStopsTheImport()
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), C2 As String = Clip(Path.Combine(Dir, "c2.mp4"))
        Start(Sub(Fms)
                  ' Button3 is pressed during the import: c1 is abandoned with no record written,
                  ' while c2 is still captured.
                  Later(Sub() Fms.Button3.PerformClick(), 1)
                  Drop(Fms, C1, C2)
                  Assert.Equal({"処理がスキップされました", "取り込み完了"}, Column(Fms, 8))
                  Assert.False(File.Exists(Pic(C1, ".dat")))

                  Fms.全てToolStripMenuItem.PerformClick()
                  ' c2's record is removed so the next run has to capture it rather than reuse it.
                  File.Delete(Pic(C2, ".dat"))
                  ' Button4 stops the whole import: c1 is marked skipped, c2 never gets its images
                  ' and shows NoImage, and the list is usable again afterwards.
                  Later(Sub() Fms.Button4.PerformClick(), 1)
                  Drop(Fms, C1, C2)
                  Assert.Equal({"処理がスキップされました", "NoImage"}, Column(Fms, 8))
                  Assert.False(File.Exists(Pic(C2, ".dat")))
                  Assert.True(Fms.ListView1.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub ARowTheRateFilterFailsLeavesWithoutCaptureAndTheOthersAreCaptured()
        ' The .avi clips get 30 as Clip's second argument, the rate the filter keeps; the .mp4
        ' clips have 25, as the records checked above show.
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), B As String = Clip(Path.Combine(Dir, "b.avi"), 30)
        Dim C2 As String = Clip(Path.Combine(Dir, "c2.mp4")), C3 As String = Clip(Path.Combine(Dir, "c3.avi"), 30)
        Start(Sub(Fms)
                  DfNail.main.Ck2 = True
                  DfNail.main.Pr2 = 30
                  Drop(Fms, C1, B, C2, C3)
                  ' The mp4 rows leave the list without capture, while the avi rows around them
                  ' are still captured.
                  Assert.Equal({"b.avi|取り込み完了", "c3.avi|取り込み完了"}, Fms.ListView1.Items.Cast(Of ListViewItem).Select(Function(R) R.SubItems(1).Text & "|" & R.SubItems(8).Text))
                  Assert.False(Directory.GetFiles(Path.Combine(Dir, "D3Pic")).Any(Function(F) Path.GetFileName(F).StartsWith("c1") OrElse Path.GetFileName(F).StartsWith("c2")))
              End Sub)
    End Sub

    <Fact>
    Public Sub FilesChosenOrDroppedPassTheExtensionFilterByTheirExtension()
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4")), C2 As String = Clip(Path.Combine(Dir, "c2.mp4"))
        Clip(Path.Combine(Dir, "b.avi"))
        Start(Sub(Fms)
                  DfNail.main.Ck1 = True
                  ' With only .mp4 allowed, b.avi picked in the dialog is left out, and c2 dropped
                  ' onto the list passes.
                  DfNail.main.Pr1 = ".mp4"
                  Fms.OpenFileDialog1.InitialDirectory = Dir
                  Steps(Choose(Fms.OpenFileDialog1, """b.avi"" ""c1.mp4"""))
                  Fms.ファイルよりToolStripMenuItem.PerformClick()
                  Drop(Fms, C2)
                  Assert.Equal({C1, C2}, Column(Fms, 2))
                  Assert.Equal({"取り込み完了", "取り込み完了"}, Column(Fms, 8))
              End Sub)
    End Sub

    <Fact>
    Public Sub AFolderImportWithAFilterOnCapturesEveryNewRowAndEndsFiltered()
        Dim Old() As String = {Clip(Path.Combine(Dir, "a1.mp4")), Clip(Path.Combine(Dir, "a2.avi"), 30), Clip(Path.Combine(Dir, "z.mp4"))}
        For Each N As String In {"n1.mp4", "n2.avi", "n3.avi"}
            Clip(Path.Combine(Dir, N), If(N.EndsWith(".avi"), 30, 25))
        Next
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  ' The first import captures all three older clips with no filter, so their
                  ' pictures already exist.
                  Drop(Fms, Old)
                  Fms.全てToolStripMenuItem.PerformClick()
                  DfNail.main.Ck2 = True
                  DfNail.main.Pr2 = 30
                  Fms.FolderBrowserDialog1.SelectedPath = Dir
                  Steps(Choose(Fms.FolderBrowserDialog1))
                  Fms.フォルダよりToolStripMenuItem.PerformClick()
                  ' The folder now holds six clips. The 30-rate filter keeps only the avi ones:
                  ' a2's pictures are reused while n2 and n3 are captured fresh.
                  Assert.Equal({"a2.avi", "n2.avi", "n3.avi"}, Column(Fms, 1))
                  Assert.Equal({"既存のファイルを使用します。", "取り込み完了", "取り込み完了"}, Column(Fms, 8))
              End Sub)
    End Sub

    <Fact>
    Public Sub ImagesAreDeletedRecapturedAndTakenByHand()
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4"))
        Start(Sub(Fms)
                  DfNail.main.Sz = 32
                  Drop(Fms, C1)
                  Fms.ListView1.Items(0).Selected = True
                  Fms.イメージの削除ToolStripMenuItem.PerformClick()
                  Assert.Equal("イメージを削除しました", Fms.ListView1.Items(0).SubItems(8).Text)
                  ' D3Pic held only this clip's files, so deleting its images empties the folder.
                  Assert.Empty(Directory.GetFiles(Path.Combine(Dir, "D3Pic")))

                  Fms.イメージの再取り込みToolStripMenuItem.PerformClick()
                  Assert.Equal("取り込み完了", Fms.ListView1.Items(0).SubItems(8).Text)
                  AssertCaptured(C1, ".bmp", AscW("B"c))

                  ' With the first image gone, the hand capture below has a file to replace.
                  File.Delete(Pic(C1, "_F.bmp"))
                  Later(Sub()
                            ' Drives the player form opened by the menu click below.
                            Dim Plg As DfNail.再生 = Open(Of DfNail.再生)()
                            ' Trackbar values 0, 50 and 90 land in the red, lime and blue seconds,
                            ' and each Button6 press takes the image there. At 90 a question is
                            ' answered No, and Button1 then ends with an OK notice.
                            For Each At As Integer In {0, 50, 90}
                                Plg.TrackBar1.Value = At
                                If At = 90 Then Steps(Answer(DialogResult.No))
                                Plg.Button6.PerformClick()
                            Next
                            Steps(Answer(DialogResult.OK))
                            Plg.Button1.PerformClick()
                            Plg.Close()
                        End Sub)
                  Fms.イメージの手動取り込みToolStripMenuItem.PerformClick()
                  AssertCaptured(C1, ".bmp", AscW("B"c))
              End Sub)
    End Sub
End Class
