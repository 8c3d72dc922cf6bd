''' <summary>
''' Checks DfNail.main's comparison, naming, cache and filter rules on files written into the
''' fixture's folder. Lps and the name helpers are called directly; the cache and settings tests let
''' Start run the program so it writes D3Pic records and Set.dat, then read them back. Filter flags
''' set in one step stay on, so each FilterCheck applies every rule turned on so far.
''' </summary>
Public Class RuleTests
    Inherits Fixture

    Private Function Txt(ByVal Name As String, ByVal ParamArray Rows() As String) As String
        Dim F As String = Path.Combine(Dir, Name)
        File.WriteAllText(F, String.Join(vbCr, Rows))
        Return F
    End Function

    <Fact>
    Public Sub LpsIsTheMeanPixelScoreWhereEachChannelStepCostsAFifth()
        ' Pixels: equal (1), one channel a step off (0.8), one channel two steps off (0), and
        ' (12,6,0) against (13,6,1) (0.6).
        Dim A As String = Txt("a.txt", "FFF000", "C60123")
        Dim B As String = Txt("b.txt", "FFF100", "D61143")
        ' The four pixel scores 1, 0.8, 0.6 and 0 average to 0.6, which is reported as 60.
        Assert.Equal(60, DfNail.main.Lps(A, B))
        Assert.Equal(100, DfNail.main.Lps(A, A))
        Assert.Equal(0, DfNail.main.Lps(A, Txt("c.txt", "222999", "000999")))
        ' Only the shorter file's rows and each row's shorter length count.
        Assert.Equal(100, DfNail.main.Lps(A, Txt("d.txt", "FFF000FFF")))
        ' A missing file and an empty one both give -2 instead of a score.
        Assert.Equal(-2, DfNail.main.Lps(A, Path.Combine(Dir, "none.txt")))
        Assert.Equal(-2, DfNail.main.Lps(A, Txt("e.txt", "")))
    End Sub

    <Fact>
    Public Sub GetFileNameNumbersTheFirstFreeNameAndNoKakStripsOnlyANumber()
        Dim F As String = Path.Combine(Dir, "a.txt")
        Dim Free As String = Path.Combine(Dir, "new.txt")
        ' GetFileName rewrites its argument; a name not yet taken comes back unchanged, with True.
        Assert.True(DfNail.main.GetFileName(Free))
        Assert.Equal(Path.Combine(Dir, "new.txt"), Free)
        File.WriteAllText(F, "")
        File.WriteAllText(Path.Combine(Dir, "a(1).txt"), "")
        Assert.True(DfNail.main.GetFileName(F))
        Assert.Equal(Path.Combine(Dir, "a(2).txt"), F)
        File.WriteAllText(F, "")
        ' F now names the existing a(2).txt; numbering restarts from the base name, giving
        ' a(3).txt, not a(2)(1).txt.
        Assert.True(DfNail.main.GetFileName(F))
        Assert.Equal(Path.Combine(Dir, "a(3).txt"), F)

        Assert.Equal("a.jpg", DfNail.main.NoKak("a(3).jpg"))
        ' Only the last bracketed number is removed; a(b) stays because its brackets hold no
        ' digits.
        Assert.Equal("x(1)", DfNail.main.NoKak("x(1)(2)"))
        Assert.Equal("a(b).jpg", DfNail.main.NoKak("a(b).jpg"))
    End Sub

    <Fact>
    Public Sub ARecordIsStaleWhenTheVideoOrAnImageChanged()
        Dim C1 As String = Clip(Path.Combine(Dir, "c1.mp4"))
        Start(Sub(Fms) Drop(Fms, C1))
        Dim Hash As String = DfNail.main.SyCode(C1)
        Dim Rec As String = File.ReadAllText(Pic(C1, ".dat"))
        ' The record is returned only for the hash SyCode gives; any other hash reads as stale and
        ' gives "".
        Assert.Equal(Rec, DfNail.main.Rd_PicData(C1, Hash))
        Assert.Equal("", DfNail.main.Rd_PicData(C1, "other"))

        ' An image entry of "Nothing" is not checked; any other changed image makes it stale.
        File.AppendAllText(Pic(C1, "_C.bmp"), "x")
        Assert.Equal("", DfNail.main.Rd_PicData(C1, Hash))
        Dim Fields() As String = Rec.Split(vbTab)
        ' Field 8 is the entry for the _C image changed above.
        Fields(8) = "Nothing"
        File.WriteAllText(Pic(C1, ".dat"), String.Join(vbTab, Fields), Text.Encoding.GetEncoding("Shift-Jis"))
        Assert.NotEqual("", DfNail.main.Rd_PicData(C1, Hash))

        ' Moving the video's write time back one minute makes the record stale although the
        ' video's contents are unchanged.
        File.SetLastWriteTime(C1, File.GetLastWriteTime(C1).AddMinutes(-1))
        Assert.Equal("", DfNail.main.Rd_PicData(C1, Hash))
        File.WriteAllText(Pic(C1, ".dat"), String.Join(vbTab, Fields.Take(9)))
        Assert.Equal("", DfNail.main.Rd_PicData(C1, Hash))
    End Sub

    <Fact>
    Public Sub SetDatNeedsItsEighteenFieldsAndKeepsOneImageOn()
        ' Seventeen fields is one short of the eighteen needed, so the size stays at 128 rather
        ' than 64.
        File.WriteAllText(SetDat, String.Join(vbCr, Enumerable.Repeat("64", 17)))
        Start(Sub(Fms) Assert.Equal("サムネイルのサイズ：128 Px", Fms.ToolStripStatusLabel2.Text))

        DfNail.main.SnModeA = "0" : DfNail.main.SnModeB = "0" : DfNail.main.SnModeC = "0"
        DfNail.main.Pr1 = "mp4"
        ' SaveSvData turns SnModeA back on when all three are off, yet fields 14 to 16 keep the 0s
        ' as they were set.
        DfNail.main.SaveSvData()
        Assert.Equal("1", DfNail.main.SnModeA)
        Dim Fields() As String = File.ReadAllText(SetDat).Split(vbCr)
        Assert.Equal(18, Fields.Length)
        Assert.Equal({"mp4", "0", "0", "0"}, {Fields(6), Fields(14), Fields(15), Fields(16)})
        ' Filter values read from Set.dat never survive a start.
        Start(Sub(Fms) Assert.Equal("", DfNail.main.Pr1))
    End Sub

    <Fact>
    Public Sub FilterCheckDropsRowsFailingEachEnabledRule()
        Start(Sub(Fms)
                  ' Columns: number, name, path, time, rate, width, height, size KB, status.
                  For Each Row As String In {"a.mp4|3.0|25.0|64|48|100", "b.avi|3.0|30.0|64|48|100", "c.mp4|9.0|25.0|64|48|100", _
                                             "d.mp4|3.0|25.0|32|48|100", "e.mp4|3.0|25.0|64|48|900", "f.mp4||||||NoImage"}
                      Dim V() As String = Row.Split("|"c)
                      Fms.ListView1.Items.Add(New ListViewItem({"", V(0), V(0), V(1), V(2), V(3), V(4), V(5), If(V.Length > 6, V(6), "done")}))
                  Next
                  ' A size of 50 to 100 drops e.mp4 at 900; f.mp4, with empty values and not done,
                  ' survives every rule here.
                  DfNail.main.Ck3 = True : DfNail.main.Pr3a = 50 : DfNail.main.Pr3b = 100
                  Fms.FilterCheck()
                  Assert.Equal({"a.mp4", "b.avi", "c.mp4", "d.mp4", "f.mp4"}, Column(Fms, 1))
                  ' A time of 1 to 5 drops c.mp4 at 9.0.
                  DfNail.main.Ck4 = True : DfNail.main.Pr4a = 1 : DfNail.main.Pr4b = 5
                  Fms.FilterCheck()
                  Assert.Equal({"a.mp4", "b.avi", "d.mp4", "f.mp4"}, Column(Fms, 1))
                  ' Width 64 and height 48 drop d.mp4, which is 32 wide.
                  DfNail.main.Ck5 = True : DfNail.main.Pr5a = 64 : DfNail.main.Pr5b = 48
                  Fms.FilterCheck()
                  Assert.Equal({"a.mp4", "b.avi", "f.mp4"}, Column(Fms, 1))
                  ' Rate 25 drops b.avi at 30.
                  DfNail.main.Ck2 = True : DfNail.main.Pr2 = 25
                  Fms.FilterCheck()
                  Assert.Equal({"a.mp4", "f.mp4"}, Column(Fms, 1))
                  ' Extension AVI drops a.mp4, leaving only f.mp4.
                  DfNail.main.Ck1 = True : DfNail.main.Pr1 = "AVI"
                  Fms.FilterCheck()
                  Assert.Equal({"f.mp4"}, Column(Fms, 1))
              End Sub)
    End Sub
End Class
