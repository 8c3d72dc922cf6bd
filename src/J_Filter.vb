''' <summary>
''' Edits five checkbox flags and their parameters held on main. SetDef copies main's values into
''' the controls, and Button1 writes the edited values back and closes the form.
''' </summary>
Public Class J_Filter
    Sub SetDef()
        CheckBox1.Checked = main.Ck1
        CheckBox2.Checked = main.Ck2
        CheckBox3.Checked = main.Ck3
        CheckBox4.Checked = main.Ck4
        CheckBox5.Checked = main.Ck5
        T1.Text = main.Pr1.ToString
        T2.Text = main.Pr2.ToString
        T3a.Text = main.Pr3a.ToString
        T3b.Text = main.Pr3b.ToString
        T4a.Text = main.Pr4a.ToString
        T4b.Text = main.Pr4b.ToString
        T5a.Text = main.Pr5a.ToString
        T5b.Text = main.Pr5b.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        main.Ck1 = CheckBox1.Checked
        main.Ck2 = CheckBox2.Checked
        main.Ck3 = CheckBox3.Checked
        main.Ck4 = CheckBox4.Checked
        main.Ck5 = CheckBox5.Checked
        ' Pr1 takes the text as typed, with no Val parsing, unlike the fields below.
        main.Pr1 = T1.Text
        ' Val reads only the leading number, so "12abc" gives 12 and blank text gives 0.
        main.Pr2 = CSng(Val(T2.Text))
        main.Pr3a = CSng(Val(T3a.Text))
        main.Pr3b = CSng(Val(T3b.Text))
        main.Pr4a = CSng(Val(T4a.Text))
        main.Pr4b = CSng(Val(T4b.Text))
        main.Pr5a = CSng(Val(T5a.Text))
        main.Pr5b = CSng(Val(T5b.Text))
        ' Only this button writes back to main, so closing the form any other way leaves main's
        ' values unchanged.
        Me.Close()
    End Sub
End Class
