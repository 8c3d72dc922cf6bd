Public Class Setting
    ''' <summary>
    ''' Opens with the values main holds, as read from Set.dat at the start.
    ''' </summary>
    Private Sub Setting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        T1.Text = main.Sz.ToString
        T2.Text = main.Jyu.ToString
        CheckBox1.Checked = (main.SnModeA = "1")
        CheckBox2.Checked = (main.SnModeB = "1")
        CheckBox3.Checked = (main.SnModeC = "1")
        RadioButton1.Checked = (main.Svm = 0)
        RadioButton2.Checked = (main.Svm <> 0)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val never throws; empty or non-numeric text gives 0, which is original size or no stall check.
        main.Sz = CInt(Val(T1.Text))
        main.Jyu = CInt(Val(T2.Text))
        main.SnModeA = IIf(CheckBox1.Checked, "1", "0")
        main.SnModeB = IIf(CheckBox2.Checked, "1", "0")
        main.SnModeC = IIf(CheckBox3.Checked, "1", "0")
        main.Svm = IIf(RadioButton2.Checked, 1, 0)
        main.SaveSvData()
        ' This closes the form, so all values must be stored before it.
        Me.Close()
    End Sub
End Class
