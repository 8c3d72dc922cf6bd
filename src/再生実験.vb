' Loads a media file into a DirectShow filter graph, shows its video inside PictureBox4, and then
' samples frames at positions given as percentages in main.Sp. PlayStart must run first: it clears
' the public result fields, renders the file, sizes the form, fills the file-info strings and
' leaves the graph paused. Timer1 then seeks to each position, waits until the playback position
' reaches it, and copies the current frame into AxBmp, scaled to VdW by VdH. Progress is reported
' through the public flags RvOk and EndFg and the message string RvStr.
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

Public Class 再生実験
    Dim vw As QuartzTypeLib.IVideoWindow
    Dim mGrp As QuartzTypeLib.FilgraphManager   'グラフマネージャ
    Dim Mc As QuartzTypeLib.IMediaControl       '制御
    Dim Mp As QuartzTypeLib.IMediaPosition      'ポジション
    Dim bv As QuartzTypeLib.IBasicVideo         '動画
    Dim Ev As QuartzTypeLib.IMediaEvent         'イベント取得・発生
    Dim EvC(99) As String        'イベントコレクション
    Dim StpW As New Stopwatch

    ''' <summary>
    ''' SpI indexes main.Sp for the next sample position; PlayStart resets it to 0 and each
    ''' successful capture advances it.
    ''' </summary>
    Public SpI As Integer
    Dim VdW As Integer
    Dim VdH As Integer
    ''' <summary>
    ''' Ia is the seek target in seconds for the current sample, and Rm stays True from issuing that
    ''' seek until the frame is captured.
    ''' </summary>
    Dim Ia As Single
    Dim Rm As Boolean
    Public AxBmp As Bitmap

    ''' <summary>
    ''' RvOk turns True once a tick has a result: a frame in AxBmp, a stall, or an error text in
    ''' RvStr. EndFg marks that no sample positions remain.
    ''' </summary>
    Public RvOk As Boolean
    Public StFg As Boolean
    Public EndFg As Boolean
    Public B_Rate As String
    Public V_Wide As String
    Public V_Height As String
    Public V_Time As String
    Public V_FlSize As String
    Public CrTime As String
    Public RvStr As String

    Private Sub 再生実験_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' ResetRes stops the graph and lets its video window go before the owner window goes.
        ResetRes() : vw = Nothing
        bv = Nothing
        Ev = Nothing
        Mc = Nothing
        Mp = Nothing
        mGrp = Nothing
    End Sub

    Private Sub 再生実験_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = 0
    End Sub

    Private Sub ResetRes()
        ' On the first call Mc and vw are still Nothing, and On Error Resume Next skips those
        ' failing calls so the rest of the reset still runs.
        On Error Resume Next
        ' Mc and vw still belong to the previous file's graph, which is stopped and let go here.
        Mc.Stop() : vw.Owner = 0
        bv = Nothing
        Ev = Nothing
        Mc = Nothing
        Mp = Nothing
    End Sub

    Public Function PlayStart(ByVal FileName As String) As Boolean
        Dim Width As Integer
        Dim Height As Integer
        Dim Aspect As Single
        Dim Fi As FileInfo

        ' The new graph is created before ResetRes runs, so ResetRes acts only on the interfaces
        ' left from the previous graph.
        mGrp = New QuartzTypeLib.FilgraphManagerClass

        SpI = 0
        Ia = 0.0
        Rm = False
        AxBmp = Nothing
        RvStr = ""
        EndFg = False
        RvOk = False
        B_Rate = ""
        V_Wide = ""
        V_Height = ""
        V_Time = ""
        CrTime = ""
        ResetRes()
        Timer1.Enabled = False

        Try
            mGrp.RenderFile(FileName)
        Catch ex As Exception
            RvStr = "このファイルは開けません。"
            Return False
        End Try

        Try
            ' Each assignment queries the same graph object for another interface; any failure
            ' here goes to the Catch, which returns False with the exception text in RvStr.
            bv = mGrp
            Ev = mGrp
            Mc = mGrp
            Mp = mGrp
            Fi = New FileInfo(FileName)
            vw = mGrp

            '動画サイズを適正化
            Width = bv.SourceWidth
            Height = bv.SourceHeight
            Aspect = Width / Height
            ' With main.Sz = 320 and a 640x480 source, Aspect is 1.333, so VdW is 320 and VdH is
            ' 240, and the form becomes 380x340.
            VdW = IIf(main.Sz = 0, Width, main.Sz)
            VdH = IIf(main.Sz = 0, Height, main.Sz / Aspect)

            '画像サイズを拡大縮小
            PictureBox4.Width = VdW
            PictureBox4.Height = VdH

            '画像サイズからフォームサイズ逆算
            Me.Width = VdW + 60
            Me.Height = VdH + 100

            '画像ばめ込み
            With vw
                ' &H40000000 is the child window style, so once owned, the video is drawn inside
                ' PictureBox4.
                .WindowStyle = &H40000000
                .SetWindowPosition(0, 0, VdW, VdH)
                .Owner = PictureBox4.Handle
                Mc.StopWhenReady()
            End With

            ' AvgTimePerFrame is in seconds per frame, so its inverse is the frame rate; 0.04
            ' gives 25.
            B_Rate = IIf(bv.AvgTimePerFrame = 0, "0", CStr(1 / bv.AvgTimePerFrame))
            V_Wide = Width.ToString()
            V_Height = Height.ToString()
            V_Time = Mp.Duration.ToString
            V_FlSize = CStr(Fi.Length / 1000)
            CrTime = Fi.LastWriteTime.ToString

            '再生開始
            mGrp.Pause()
            Timer1.Interval = 100
            Return True
        Catch ex As Exception
            RvStr = ex.ToString
            Return False
        End Try
    End Function

    Private Function CaptureBMP() As Boolean
        Dim BmpTmp As Bitmap
        Dim Hd As IntPtr
        Dim BufSize As Integer
        Dim Bv2 As QuartzTypeLib.IBasicVideo2
        Dim Bv2_x As main.IBasicVideo2dotNET

        Try
            AxBmp = Nothing
            Bv2 = mGrp
            Bv2_x = mGrp
            ' The first call, with a null pointer, only reports the needed buffer size; the second
            ' call fills the buffer.
            Bv2_x.GetCurrentImage(BufSize, IntPtr.Zero)
            Hd = Marshal.AllocHGlobal(BufSize)
            Bv2_x.GetCurrentImage(BufSize, Hd)
            ' DirectShow returns a bottom-up DIB with its header first, so the scan pointer starts
            ' at the last row and the stride is negative. The header's bit count (offset 14) gives
            ' 24 or 32 bits per pixel, and each row is padded to 4 bytes. For example, at 640
            ' pixels wide and 4 bytes per pixel the stride is -2560 and the last row starts 2560
            ' bytes before the end of the buffer.
            Dim Bits As Integer = Marshal.ReadInt16(Hd, 14)
            ' At 321 pixels wide and 24 bits, a row holds 963 bytes, padded to 964.
            Dim Stride As Integer = ((Bv2.SourceWidth * Bits + 31) \ 32) * 4
            BmpTmp = New Bitmap(Bv2.SourceWidth, Bv2.SourceHeight, -Stride, _
                                If(Bits = 24, PixelFormat.Format24bppRgb, PixelFormat.Format32bppRgb), Hd + (BufSize - Stride))
            ' The scaled copy has its own pixels, which is why BmpTmp and the buffer can be let go
            ' right after.
            AxBmp = New Bitmap(BmpTmp, New Size(VdW, VdH))
            BmpTmp.Dispose()
            Marshal.FreeHGlobal(Hd)
            Return True
        Catch ex As Exception
            ' Hd is still IntPtr.Zero when the failure came before the buffer was taken.
            Marshal.FreeHGlobal(Hd)
            Return False
        End Try
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The timer re-enables itself only while waiting for a seek or retrying a failed
            ' capture; after a successful capture it stays off.
            Timer1.Enabled = False
            PictureBox4.Refresh()
            With StpW
                Label1.Text = "渋滞タイマ" & .ElapsedMilliseconds.ToString & _
                                vbLf & "現在位置" & Mp.CurrentPosition.ToString
                ' Jyu is in seconds and the stopwatch in milliseconds; with Jyu = 5 a stall is
                ' flagged after 5000 ms since the last seek or capture, and Jyu = 0 turns this
                ' off.
                If main.Jyu <> 0 AndAlso .ElapsedMilliseconds > main.Jyu * 1000 Then
                    RvStr = "再生渋滞"
                    RvOk = True
                End If

                If Rm = False Then

                    '次のタイムを取得
                    Ia = Mp.Duration * (main.Sp(SpI) / 100)
                    If Ia >= Mp.Duration Then Ia = Mp.Duration - 0.1
                    If Ia < 0 Then Ia = 0
                    Mp.CurrentPosition = Ia
                    'シーク開始
                    Rm = True
                    .Reset()
                    .Start()
                    Timer1.Enabled = True
                ElseIf Int(Mp.CurrentPosition) - Int(Ia) = 0 Then

                    'BMP取得
                    If CaptureBMP() Then
                        SpI += 1    ' 次のサンプル位置へ
                        If Mp.Duration = 0 Then
                            EndFg = True
                        End If
                        If SpI < main.Sp.Length Then
                            Rm = False
                            .Reset()
                            .Start()
                        Else
                            EndFg = True
                        End If
                        RvOk = True
                    Else
                        Timer1.Enabled = True
                    End If
                Else
                    Timer1.Enabled = True
                End If
            End With
        Catch ex As Exception
            RvOk = True
            RvStr = ex.ToString
        End Try
    End Sub

End Class
