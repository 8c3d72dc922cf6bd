''' <summary>
''' Starts the program and checks the title and defaults it shows without Set.dat, then checks that
''' values accepted in the Setting dialog are saved and shown again on the next start.
''' </summary>
Public Class StartTests
    Inherits Fixture

    <Fact>
    Public Sub StartShowsTitleAndDefaultsWithoutSetDat()
        Start(Sub(Fms)
                  Assert.Equal("DfNail Ver1.2.0", Fms.Text)
                  Assert.Equal("保存形式：BMP", Fms.ToolStripStatusLabel1.Text)
                  Assert.Equal("サムネイルのサイズ：128 Px", Fms.ToolStripStatusLabel2.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub SettingsOkdAreSavedAndReadAtTheNextStart()
        Start(Sub(Fms)
                  ' Queued first because the menu click shows Setting modally and returns only
                  ' when it closes.
                  Later(Sub()
                            Dim Fd As DfNail.Setting = Open(Of DfNail.Setting)()
                            Assert.Equal("128", Fd.T1.Text)
                            Assert.True(Fd.RadioButton1.Checked)
                            Fd.T1.Text = "64"
                            Fd.T2.Text = "7"
                            Fd.CheckBox2.Checked = False
                            Fd.RadioButton2.Checked = True
                            Fd.Button1.PerformClick()
                        End Sub)
                  Fms.設定ToolStripMenuItem.PerformClick()
              End Sub)
        ' Start has returned, so the program has ended and Set.dat holds what Button1 saved.
        Dim Fields() As String = File.ReadAllText(SetDat).Split(vbCr)
        Assert.Equal(18, Fields.Length)
        ' T2 was saved to field 1 and T1 to field 2.
        Assert.Equal(New String() {"7", "64"}, {Fields(1), Fields(2)})
        Assert.Equal(New String() {"1", "0", "1", "1"}, {Fields(14), Fields(15), Fields(16), Fields(17)})
        ' RadioButton2 comes back as JPG, and the cleared CheckBox2 comes back as SnModeB 0.
        Start(Sub(Fms)
                  Assert.Equal("保存形式：JPG", Fms.ToolStripStatusLabel1.Text)
                  Assert.Equal("サムネイルのサイズ：64 Px", Fms.ToolStripStatusLabel2.Text)
                  Assert.Equal(7, DfNail.main.Jyu)
                  Assert.Equal("0", DfNail.main.SnModeB)
              End Sub)
    End Sub
End Class
