' Plays the files in main.MovList one after another inside this form, using a DirectShow filter
' graph drawn into PictureBox1. RunStart renders the file at main.NowIndex, skipping files that
' fail, and casts the graph to its control, position, video, audio, event and window interfaces
' before running it. ResetOcx tears the old graph down before each new one. Timer1 polls the
' position to drive the track bar and label, and calls NextMovie when a movie ends; NextMovie
' advances NowIndex and restarts. The button colours double as play state that the tick handler
' reads.
Imports System.IO
Public Class RunMov
    ''' <summary>
    ''' Duration in seconds from Mp.Duration; 0 means unknown, and the tick handler then shows
    ''' placeholders instead of progress.
    ''' </summary>
    Dim Tme As Double
    ''' <summary>
    ''' True while a tick is running, so TrackBar1_ValueChanged ignores the value the tick sets
    ''' instead of treating it as a user seek.
    ''' </summary>
    Dim CsF As Boolean
    ''' <summary>
    ''' Position seen at the end of the previous tick or after a user seek, compared with Tme to
    ''' detect the end.
    ''' </summary>
    Dim Mte As Double

    'DirectShow ムービー再生関連
    Public mGrp As QuartzTypeLib.FilgraphManager
    Private vw As QuartzTypeLib.IVideoWindow
    Private Mc As QuartzTypeLib.IMediaControl
    Private Mp As QuartzTypeLib.IMediaPosition
    Private bv As QuartzTypeLib.IBasicVideo
    Private Ev As QuartzTypeLib.IMediaEvent
    Private Av As QuartzTypeLib.IBasicAudio
    Public Sub FirstSet()
        ResetOcx()
        RunStart()
    End Sub
    Private Sub RunStart()
        ResetOcx()
        Mte = 0
        CsF = False
        TrackBar1.Value = 0
        CsF = False
        mGrp = New QuartzTypeLib.FilgraphManagerClass
        ' Files that RenderFile rejects are skipped by moving NowIndex on; once the index passes
        ' the list end, the buttons show stopped and no graph is played.
        While True
            If main.NowIndex > (main.MovList.Length - 1) Then
                Button3.BackColor = Color.Red
                Button2.BackColor = Color.Gray
                Button4.BackColor = Color.Gray
                Exit Sub
            End If
            Try
                mGrp.RenderFile(main.MovList(main.NowIndex))
            Catch ex As Exception
                main.NowIndex += 1
                Continue While
            End Try
            Exit While
        End While
        Try
            ' Any failure from here on moves to the next file and restarts through FirstSet, so
            ' each failing file costs one nested call.
            bv = mGrp
            Ev = mGrp
            Mc = mGrp
            Mp = mGrp
            Av = mGrp
            vw = mGrp

            With vw
                ' WS_CHILD, so the video window is embedded as a child of PictureBox1.
                .WindowStyle = &H40000000
                .Owner = PictureBox1.Handle
            End With

            Tme = Mp.Duration

            If main.Dbm Then
                ' In Dbm mode an unknown duration becomes 5 seconds, so progress is shown and
                ' playback moves on at 5 s.
                If Tme = 0 Then
                    Tme = 5
                End If
            End If

            TrackBar1.Value = 0
            ' For example, index 0 and clip.avi give "File - 1 : clip.avi".
            Me.Text = "File - " & (main.NowIndex + 1) & " : " & Path.GetFileName(main.MovList(main.NowIndex))

            'ビデオの再生
            mGrp.Run()

            'ビデオ画面設定
            MuthSecreen()
            Timer1.Enabled = True

            Button3.BackColor = Color.Gray
            Button2.BackColor = Color.Green
            Button4.BackColor = Color.Gray
            main.Fms.ListVwSelect(main.NowIndex)
        Catch exp As Exception
            main.NowIndex += 1
            FirstSet()
        End Try
    End Sub
    Private Sub ResetOcx()
        '再生オブジェクトのリセット
        On Error Resume Next
        ' The graph playing so far is stopped and its video window let go before it is dropped.
        Mc.Stop()
        vw.Owner = 0

        bv = Nothing
        vw = Nothing
        Ev = Nothing
        Mc = Nothing
        Mp = Nothing
        Av = Nothing
        mGrp = Nothing
    End Sub
    ''' <summary>
    ''' Lays out the form, then fits the video into PictureBox1 keeping its aspect ratio, e.g.
    ''' 640x480 (St 1.333) in an 800x400 box gives a height of 600, which is capped to 400 with a
    ''' width of 533.
    ''' </summary>
    Private Sub MuthSecreen()


        Dim Hi, Wi As Integer
        Dim St As Single
        Wi = bv.SourceWidth
        Hi = bv.VideoHeight
        St = Wi / Hi

        PictureBox1.Width = Me.Width - 8
        PictureBox1.Height = Me.Height - 160
        GroupBox1.Top = Me.Height - 158
        GroupBox1.Width = Me.Width - 8

        TrackBar1.Width = Me.Width - 30

        Wi = PictureBox1.Width
        Hi = CInt(Wi / St)

        If Hi > PictureBox1.Height Then
            Hi = PictureBox1.Height
            Wi = CInt(Int(Hi * St))
        End If

        vw.SetWindowPosition(0, 0, Wi, Hi)
    End Sub
    Private Sub NextMovie()
        Try
            Mc.Stop()
            main.NowIndex += 1
            RunStart()
        Catch exp As Exception

        End Try
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Mine As Double
        Mine = Mp.CurrentPosition
        CsF = True
        Try
            '処理中はタイマーを止めておく
            Timer1.Enabled = False

            ' With an unknown duration the tick waits 3 seconds while pumping messages, and
            ' returns early with the timer off once Pause or Stop turns Button2 gray.
            If Tme = 0 Then
                Dim W As New Stopwatch
                W.Reset()
                W.Start()
                TrackBar1.Value = 0
                Label1.Text = "** / ** Sec"
                Do While True
                    If W.ElapsedMilliseconds > 3000 Then Exit Do
                    Application.DoEvents()
                    If Button2.BackColor = Color.Gray Then
                        Exit Sub
                    End If
                Loop
            Else
                Dim mov As Integer
                ' Percent played, e.g. 30 s of 120 s gives 25, capped at 100.
                mov = CInt((Mine / Tme) * 100)
                mov = IIf(mov < 100, mov, 100)
                TrackBar1.Value = mov
                Label1.Text = main.TkS(Mine) & " / " & main.TkS(Tme) & " Sec"
                If main.Dbm Then
                    Label1.Text &= " - " & Mte.ToString
                End If
            End If

            If Tme <= Mine Then
                NextMovie()
                Exit Sub
            End If
            ' The position saved on the previous tick was already past the duration.
            If Tme < Mte Then
                NextMovie()
                Exit Sub
            End If
            ' Re-enabled only while the same movie goes on; for the next movie RunStart turns the
            ' timer back on.
            Timer1.Enabled = True
        Catch exp As Exception
            If main.Dbm Then
                MsgBox(exp.ToString)
            End If
        Finally
            ' Runs even on the early exits above, saving the position for the next tick's end
            ' check.
            Try
                CsF = False
                Mte = Mp.CurrentPosition
            Catch ex As Exception

            End Try
        End Try
    End Sub


    Private Sub RunMov_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ResetOcx()
        main.Fms.ListView1.ContextMenuStrip = main.Fms.ContextMenuStrip1

    End Sub

    Private Sub RunMov_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MinimumSize = New Size(280, 200)
    End Sub

    Private Sub RunMov_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            MuthSecreen()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RunMov_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            MuthSecreen()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        If Me.CsF Then Exit Sub
        Try
            ' Maps the percent back to seconds, e.g. 50 on a 120 s movie seeks to 60 s.
            Mp.CurrentPosition = (TrackBar1.Value / 100) * Tme
            Mte = Mp.CurrentPosition
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stop; the gray Button2 also ends the tick's wait loop.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            mGrp.Stop()
        Catch ex As Exception

        Finally
            Button3.BackColor = Color.Red
            Button2.BackColor = Color.Gray
            Button4.BackColor = Color.Gray

        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            mGrp.Run()
            ' A tick that saw Pause or Stop may have left the timer off.
            Timer1.Enabled = True
        Catch ex As Exception
            NextMovie()
        Finally
            Button3.BackColor = Color.Gray
            Button2.BackColor = Color.Green
            Button4.BackColor = Color.Gray
        End Try
    End Sub

    ''' <summary>
    ''' Pause; Button2 turns gray, which the tick's wait loop treats as stopped.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try
            mGrp.Pause()
        Catch ex As Exception

        Finally
            Button3.BackColor = Color.Gray
            Button2.BackColor = Color.Gray
            Button4.BackColor = Color.Yellow
        End Try
    End Sub
End Class
