''' <summary>
''' Shows up to three picture boxes, each only when its flag on main is "1", as equal squares in one
''' row; Ook redoes the layout on each resize, and closing the form clears main.SnFg.
''' </summary>
Public Class Snap

    Private Sub Snap_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        main.SnFg = False
    End Sub

    Private Sub Snap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MinimumSize = New Size(200, 100)
    End Sub

    Private Sub Snap_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Every resize re-reads the flags, so flag changes appear on the next resize or direct Ook
        ' call.
        Call Ook()

    End Sub


    Public Sub Ook()
        Dim cnt As Integer = 0

        If main.SnModeA = "1" Then
            Me.PictureBox1.Visible = True
            cnt = cnt + 1
        Else
            Me.PictureBox1.Visible = False
        End If

        If main.SnModeB = "1" Then
            Me.PictureBox2.Visible = True
            cnt = cnt + 1
        Else
            Me.PictureBox2.Visible = False
        End If

        If main.SnModeC = "1" Then
            Me.PictureBox3.Visible = True
            cnt = cnt + 1
        Else
            Me.PictureBox3.Visible = False
        End If

        ' With no box shown there is nothing to lay out, so the form disposes itself.
        If cnt = 0 Then
            Me.Dispose()
            Exit Sub
        End If

        Me.P1.Width = Me.Width - 10
        Me.P1.Height = Me.Height - 30

        ' Room left after cnt+1 gaps of 10 is split evenly: form width 320 gives P1 310, so two
        ' boxes get (310-30)/2 = 140 each, at Left 10 and 160.
        Dim bw As Integer = CInt((Me.P1.Width - (cnt + 1) * 10) / cnt)
        Me.PictureBox1.Width = bw
        Me.PictureBox2.Width = bw
        Me.PictureBox3.Width = bw

        Me.PictureBox1.Height = bw
        Me.PictureBox2.Height = bw
        Me.PictureBox3.Height = bw

        Me.PictureBox1.Top = 10
        Me.PictureBox2.Top = 10
        Me.PictureBox3.Top = 10

        Dim idxA As Integer = 10

        If main.SnModeA = "1" Then
            Me.PictureBox1.Left = idxA
            idxA = idxA + (10 + bw)
        End If

        If main.SnModeB = "1" Then
            Me.PictureBox2.Left = idxA
            idxA = idxA + (10 + bw)
        End If
        If main.SnModeC = "1" Then
            Me.PictureBox3.Left = idxA
            idxA = idxA + (10 + bw)
        End If

    End Sub
End Class
