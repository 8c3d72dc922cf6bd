''' <summary>
''' Checks the file commands of ShowView's list against the files on disk: renaming one row or all
''' rows, moving, opening, deleting and dragging out. Each test starts the form through Start and
''' drops clips onto it. It then lines up typed text and dialog answers with Steps and clicks a menu
''' item. Last it compares the list's columns, the titles gathered in Answered and the files. A
''' video counts as handled only when it moves, vanishes or stays together with its four companion
''' files, which AssertWithPics checks through Pic and Parts.
''' </summary>
Public Class FileTests
    Inherits Fixture
    ''' <summary>
    ''' Both clips lie directly in Dir, so renamed and numbered files land beside them and name
    ''' clashes can be set up there.
    ''' </summary>
    Private ReadOnly C1 As String = Clip(Path.Combine(Dir, "c1.mp4"))
    Private ReadOnly C2 As String = Clip(Path.Combine(Dir, "c2.mp4"))
    ''' <summary>
    ''' Suffixes handed to Pic for the record and the three thumbnails that go with each video.
    ''' </summary>
    Private ReadOnly Parts() As String = {".dat", "_F.bmp", "_C.bmp", "_E.bmp"}

    ''' <summary>
    ''' D3Make copies thumbnails into main.DmFol in the drag-out test; removing the folder here
    ''' keeps them out of the next test's listing.
    ''' </summary>
    Public Overrides Sub Dispose()
        MyBase.Dispose()
        If Directory.Exists(DfNail.main.DmFol) Then Directory.Delete(DfNail.main.DmFol, True)
    End Sub

    ''' <summary>
    ''' Present True needs the video and all four companion files; False needs every one of them
    ''' gone. A rename or delete that leaves a picture behind therefore fails here, with that path
    ''' as the message.
    ''' </summary>
    Private Sub AssertWithPics(ByVal Video As String, ByVal Present As Boolean)
        Assert.Equal(Present, File.Exists(Video))
        For Each P As String In Parts
            Assert.True(Present = File.Exists(Pic(Video, P)), Pic(Video, P))
        Next
    End Sub

    <Fact>
    Public Sub RenameOneTakesTheTypedNameAndRefusesAnExistingOne()
        Start(Sub(Fms)
                  Drop(Fms, C1, C2)
                  Fms.ListView1.Items(0).Selected = True
                  ' The other clip's name is refused with an error, answered with OK, and nothing
                  ' is renamed.
                  Steps(Typed("c2"), Answer(DialogResult.OK))
                  Fms.単独名ToolStripMenuItem.PerformClick()
                  ' No answer is queued for an empty name; it stops without a message, so Answered
                  ' still holds only the one error.
                  Steps(Typed(""))
                  Fms.単独名ToolStripMenuItem.PerformClick()
                  Assert.Equal({"エラー"}, Answered)
                  AssertWithPics(C1, True)

                  Steps(Typed("renamed"))
                  Fms.単独名ToolStripMenuItem.PerformClick()
                  Dim Renamed As String = Path.Combine(Dir, "renamed.mp4")
                  AssertWithPics(C1, False)
                  AssertWithPics(Renamed, True)
                  ' The row keeps its place; column 2 takes the new full path and column 1 the new
                  ' file name.
                  Assert.Equal({Renamed, C2}, Column(Fms, 2))
                  Assert.Equal("renamed.mp4", Fms.ListView1.Items(0).SubItems(1).Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub RenameAllNumbersEveryRowAndRefusesTheWholeBatch()
        File.WriteAllText(Path.Combine(Dir, "clip006.mp4"), "taken")
        Start(Sub(Fms)
                  Drop(Fms, C1, C2)
                  Steps(Typed("clip/1000"), Answer(DialogResult.OK))
                  Fms.全てのファイルをToolStripMenuItem.PerformClick()
                  ' clip/5 would number the rows in list order from 5 with three digits, c1 to
                  ' clip005 and c2 to clip006. clip006 is taken, so the whole batch is refused;
                  ' clip/1000 before it is refused as well.
                  Steps(Typed("clip/5"), Answer(DialogResult.OK))
                  Fms.全てのファイルをToolStripMenuItem.PerformClick()
                  Assert.Equal({"エラー", "エラー"}, Answered)
                  AssertWithPics(C1, True)
                  AssertWithPics(C2, True)

                  File.Delete(Path.Combine(Dir, "clip006.mp4"))
                  Steps(Typed("clip/5"), Answer(DialogResult.OK))
                  Fms.全てのファイルをToolStripMenuItem.PerformClick()
                  ' With the clash removed, the same pattern goes through and both rows take the
                  ' numbered paths.
                  Dim Want() As String = {Path.Combine(Dir, "clip005.mp4"), Path.Combine(Dir, "clip006.mp4")}
                  Assert.Equal(Want, Column(Fms, 2))
                  AssertWithPics(Want(0), True)
                  AssertWithPics(Want(1), True)
                  AssertWithPics(C1, False)
              End Sub)
    End Sub

    <Fact>
    Public Sub MoveTakesTheSelectedRowsAndAsksOnceAboutAClash()
        Dim Dest As String = Path.Combine(Dir, "dest")
        Directory.CreateDirectory(Dest)
        ' A file with c2's name already sits in the destination, so moving c2 raises the rename
        ' question.
        File.WriteAllText(Path.Combine(Dest, "c2.mp4"), "taken")
        Start(Sub(Fms)
                  Drop(Fms, C1, C2)
                  Fms.ListView1.Items(1).Selected = True
                  Fms.FolderBrowserDialog1.SelectedPath = Dest
                  ' The folder is chosen first, then Yes agrees to the rename and OK closes the
                  ' final notice.
                  Steps(Choose(Fms.FolderBrowserDialog1), Answer(DialogResult.Yes), Answer(DialogResult.OK))
                  Fms.ToolStripMenuItem5.PerformClick()
                  Assert.Equal({"リネームの確認", "情報"}, Answered)
                  Dim Moved As String = Path.Combine(Dest, "c2(1).mp4")
                  Assert.Equal({C1, Moved}, Column(Fms, 2))
                  AssertWithPics(Moved, True)
                  AssertWithPics(C2, False)
                  AssertWithPics(C1, True)
                  ' The pictures follow the moved video, and no folder named by joining dest and
                  ' D3Pic appears beside it.
                  Assert.False(Directory.Exists(Path.Combine(Dir, "destD3Pic")))
              End Sub)
    End Sub

    <Fact>
    Public Sub OpenHandsTheRowsFullPathToTheOpener()
        ' An executable file is started by the opener itself, so it can say what it was handed.
        Dim Script As String = Path.Combine(Dir, "open me.sh")
        ' The script writes its own path, $0, into a file; the space in its name checks that the
        ' path is handed over whole.
        File.WriteAllText(Script, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & Dir & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & Script & """").WaitForExit()
        Start(Sub(Fms)
                  Drop(Fms, Script)
                  Fms.ListView1.Items(0).Selected = True
                  Fms.関連付けられたアプリケーションで開くToolStripMenuItem.PerformClick()
                  Dim Opened As String = Path.Combine(Dir, "opened")
                  Dim Wait As Stopwatch = Stopwatch.StartNew()
                  ' The opener does not wait for the script, so the test polls up to five seconds
                  ' for its output.
                  While Not File.Exists(Opened) AndAlso Wait.ElapsedMilliseconds < 5000
                      Threading.Thread.Sleep(50)
                  End While
                  Assert.Equal(Script, File.ReadAllText(Opened).Trim())
              End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAfterYesRemovesFilesAndRowsButNotWhileAThumbnailIsReadOnly()
        Start(Sub(Fms)
                  Drop(Fms, C1, C2)
                  Fms.ListView1.Items(0).Selected = True
                  ' A read-only thumbnail makes the delete end in an error, with no confirmation
                  ' asked, and the video keeps all its files.
                  File.SetAttributes(Pic(C1, "_F.bmp"), FileAttributes.ReadOnly)
                  Steps(Answer(DialogResult.OK))
                  Fms.ファイルを削除ToolStripMenuItem.PerformClick()
                  AssertWithPics(C1, True)

                  File.SetAttributes(Pic(C1, "_F.bmp"), FileAttributes.Normal)
                  Steps(Answer(DialogResult.Yes), Answer(DialogResult.OK))
                  Fms.ファイルを削除ToolStripMenuItem.PerformClick()
                  ' The error from the first try, then the confirmation answered Yes and the
                  ' closing notice.
                  Assert.Equal({"エラー", "削除", "情報"}, Answered)
                  AssertWithPics(C1, False)
                  AssertWithPics(C2, True)
                  Assert.Equal({C2}, Column(Fms, 2))
              End Sub)
    End Sub

    <Fact>
    Public Sub DraggingOutOffersTheThumbnailsAndDropsTheRowsWhoseFilesLeft()
        Start(Sub(Fms)
                  Drop(Fms, C1, C2)
                  Fms.ListView1.Items(0).Selected = True
                  Fms.ListView1.Items(1).Selected = True
                  ' What the drag hands on, as the list's MouseMove builds it.
                  Dim Moto() As String = {DfNail.main.DmFol, C1, C2}
                  ' The first entry of Moto is the folder to copy into and the rest are the
                  ' dragged videos. D3Make copies each video's four companion files there under
                  ' the video's name plus suffix, eight files here.
                  Assert.True(DfNail.main.CheckDbName(Moto))
                  Assert.True(DfNail.main.D3Make(Moto))
                  Assert.Equal(Parts.Select(Function(P) "c1.mp4" & P).Concat(Parts.Select(Function(P) "c2.mp4" & P)).OrderBy(Function(N) N), _
                               Directory.GetFiles(DfNail.main.DmFol).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(N) N))

                  ' The drop target moved c1 and copied c2.
                  File.Move(C1, Path.Combine(Dir, "elsewhere.mp4"))
                  ' FileNoneCheck is private, so it is reached by reflection. It drops the row
                  ' whose file has left its listed path, together with that video's pictures,
                  ' while c2, still in place, keeps its row.
                  GetType(DfNail.ShowView).GetMethod("FileNoneCheck", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fms, Nothing)
                  Assert.Equal({C2}, Column(Fms, 2))
                  AssertWithPics(C1, False)
                  AssertWithPics(C2, True)
              End Sub)
    End Sub
End Class
