' Plays one media file through a DirectShow filter graph drawn inside PictureBoxX, with a label
' and trackbar for position and up to three still frames held in slots. PlayStart expects PlayName
' to be set. It renders the file, keeps the graph's control interfaces in fields, records the
' video's properties in public strings and starts the timer. Load fills the slots from image files
' already present, each frame grab fills the selected slot (SlBmp) and moves on to the next, and
' SaveImageFile writes all slots and properties through Sv_PicData. The Cfg flag stops the timer's
' own trackbar updates from seeking the graph.
Imports QuartzTypeLib

Public Class 再生
    ''' <summary>
    ''' These fields and mGrp are the same graph object seen through different interfaces; they are
    ''' set in PlayStart and stay Nothing until it succeeds.
    ''' </summary>
    Dim vw As QuartzTypeLib.IVideoWindow
    Dim mGrp As QuartzTypeLib.FilgraphManager
    Dim Mc As QuartzTypeLib.IMediaControl     'メディア操作関連用フィルターグラフ
    Dim Mp As QuartzTypeLib.IMediaPosition
    Dim bv As QuartzTypeLib.IBasicVideo
    Dim Ev As QuartzTypeLib.IMediaEvent
    ''' <summary>
    ''' Slot i's bitmap is shown in Pc(i); a slot is Nothing when it has no image, and SaveImageFile
    ''' then writes "Nothing" for it.
    ''' </summary>
    Dim AxBmp(2) As Bitmap          'イメージの保存先
    ''' <summary>
    ''' Index 0 to 2 of the slot the next grab fills; the box painted red marks it.
    ''' </summary>
    Dim SlBmp As Integer            '選択イメージ領域
    Dim Pc(2) As PictureBox         'ピクチャーボックス
    ''' <summary>
    ''' Filled by PlayStart from the graph and the file, and written out by SaveImageFile as fields
    ''' 1 to 6.
    ''' </summary>
    Public B_Rate As String
    Public V_Wide As String
    Public V_Height As String
    Public V_Time As String
    Public V_FlSize As String
    Public CrTime As String
    ''' <summary>
    ''' Size that grabbed frames are scaled to.
    ''' </summary>
    Dim VdW, VdH As Integer
    Public PlayName As String
    ''' <summary>
    ''' Media length in seconds, used to map the trackbar's 0 to 100 to a position.
    ''' </summary>
    Dim Ml As Double
    ''' <summary>
    ''' True while the timer writes the trackbar, so ValueChanged does not seek.
    ''' </summary>
    Dim Cfg As Boolean

    Private Sub 再生_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the three boxes in Pc so a slot index can address them.
        Pc(0) = P0              'ピクチャーオブジェクトの配列化
        Pc(1) = P1
        Pc(2) = P2

        Pc(0).BackColor = Color.Red   'デフォルトのキャプチャ先を設定する

        Dim flName(2) As String
        flName(0) = ""
        flName(1) = ""
        flName(2) = ""
        ' Only those of the three paths that name existing files are loaded.
        Call GetSubFileName(PlayName, "", flName(0), flName(1), flName(2))
        For i = 0 To 2
            If System.IO.File.Exists(flName(i)) Then
                ' The image keeps reading its stream, so it gets one in memory; the file itself is
                ' closed at once.
                Pc(i).Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(flName(i))))
                ' A copy owned by the slot, apart from the box's own image.
                AxBmp(i) = New Bitmap(Pc(i).Image)
            End If
        Next i

    End Sub

    Private Sub 再生_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored, so the form still closes when PlayStart never built a graph and Mc
        ' or vw is Nothing.
        On Error Resume Next
        ' The graph is stopped and its video window let go before the owner window goes.
        Mc.Stop() : vw.Owner = 0 : vw = Nothing
        bv = Nothing : Ev = Nothing : Mc = Nothing : Mp = Nothing : mGrp = Nothing
    End Sub

    Public Sub PlayStart()

        mGrp = New QuartzTypeLib.FilgraphManager
        SlBmp = 0

        Me.Text = System.IO.Path.GetFileName(PlayName)
        Try
            ' If the file can't be rendered, only the label changes and the interface fields keep
            ' their earlier values.
            mGrp.RenderFile(PlayName)
        Catch ex As Exception
            Me.Label2.Text = "このファイルは開けません。"
            Exit Sub
        End Try
        Dim FL As New System.IO.FileInfo(PlayName)
        Try

            ' If any call in this block throws, the catch shows the stopped colours and the timer
            ' is not started.
            bv = mGrp
            Ev = mGrp
            Mc = mGrp
            Mp = mGrp
            vw = mGrp
            Dim wd, hg As Integer
            Dim Aspect As Single
            wd = bv.SourceWidth
            hg = bv.SourceHeight
            Aspect = wd / hg

            ' With Sz 0 frames keep the source size; otherwise the width is Sz and the height
            ' follows the aspect, so a 640x480 source with Sz 320 gives 320x240.
            VdW = IIf(Sz = 0, wd, Sz)
            VdH = IIf(Sz = 0, hg, (Sz / Aspect))
            Dim Cw, Ch As Integer
            Cw = PictureBoxX.Width
            Ch = PictureBoxX.Height
            With vw
                ' The video window becomes a child of PictureBoxX and is sized to fill it.
                .WindowStyle = &H40000000      'WS_CHILD
                .SetWindowPosition(0, 0, Cw, Ch)
                .Owner = PictureBoxX.Handle
            End With
            ' Cues the graph before the properties are read and Run starts it.
            Mc.StopWhenReady()
            ' AvgTimePerFrame is seconds per frame, so 0.04 gives 25 frames per second; 0 is
            ' stored as "0".
            B_Rate = IIf(bv.AvgTimePerFrame = 0, "0", CStr(1.0 / bv.AvgTimePerFrame))
            V_Wide = wd.ToString
            V_Height = hg.ToString
            V_Time = Mp.Duration.ToString
            ' Bytes divided by 1000, e.g. 2,500,000 gives "2500".
            V_FlSize = CStr(FL.Length / 1000)
            CrTime = FL.LastWriteTime.ToString
            Ml = Mp.Duration
            mGrp.Run()
            Me.Label2.Text = "再生中"
            Me.Button2.BackColor = Color.Green
            Me.Button3.BackColor = Color.Gray
            Me.Button4.BackColor = Color.Gray
            Me.Timer1.Enabled = True
        Catch ex As Exception

            Me.Button2.BackColor = Color.Gray
            Me.Button3.BackColor = Color.Red
            Me.Button4.BackColor = Color.Gray
        End Try
    End Sub

    ''' <summary>
    ''' The button colours and Label2's text both track the play state; LocationChanged reads the
    ''' label.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            mGrp.Run()
            Me.Label2.Text = "再生中"
            Me.Timer1.Enabled = True
            Me.Button2.BackColor = Color.Green
            Me.Button3.BackColor = Color.Gray
            Me.Button4.BackColor = Color.Gray
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            mGrp.Stop()
            Me.Label2.Text = "停止"
            Me.Timer1.Enabled = False
            Me.Button2.BackColor = Color.Gray
            Me.Button3.BackColor = Color.Red
            Me.Button4.BackColor = Color.Gray
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try
            mGrp.Pause()
            Me.Label2.Text = "一時停止"
            ' With the timer off, the label and trackbar stop following the position.
            Me.Timer1.Enabled = False
            Me.Button2.BackColor = Color.Gray
            Me.Button3.BackColor = Color.Gray
            Me.Button4.BackColor = Color.Yellow
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' A failed grab leaves the slot and its box with the frame they had.
        Dim pBuffer As IntPtr
        Try
            Dim Bv2 As QuartzTypeLib.IBasicVideo2 = mGrp
            Dim CaptureGraph As main.IBasicVideo2dotNET = mGrp
            Dim pBufferSize As Integer
            ' The first call, with a null buffer, only returns the size needed; the second fills
            ' the buffer.
            CaptureGraph.GetCurrentImage(pBufferSize, IntPtr.Zero)

            pBuffer = Runtime.InteropServices.Marshal.AllocHGlobal(pBufferSize)
            CaptureGraph.GetCurrentImage(pBufferSize, pBuffer)
            Dim bmp As Bitmap
            ' GetCurrentImage returns a bottom-up DIB, so the last row of the buffer is the top
            ' row. A negative stride makes GDI+ step back one row at a time. The header's bit
            ' count (offset 14) gives 24 or 32 bits per pixel, and rows are padded to 4 bytes. For
            ' example, width 320 at 32 bits gives stride -1280 and a start of pBuffer +
            ' pBufferSize - 1280.
            Dim Bits As Integer = Runtime.InteropServices.Marshal.ReadInt16(pBuffer, 14)
            Dim Stride As Integer = ((Bv2.SourceWidth * Bits + 31) \ 32) * 4
            bmp = New Bitmap(Bv2.SourceWidth, _
                Bv2.SourceHeight, _
                -Stride, _
                If(Bits = 24, Imaging.PixelFormat.Format24bppRgb, Imaging.PixelFormat.Format32bppRgb), _
                pBuffer + (pBufferSize - Stride))
            Dim Old As Bitmap = AxBmp(SlBmp)
            ' The scaled copy owns its pixels, so it must be made before pBuffer, which bmp reads
            ' from, is freed.
            AxBmp(SlBmp) = New Bitmap(bmp, New Size(VdW, VdH))
            bmp.Dispose()
            Runtime.InteropServices.Marshal.FreeHGlobal(pBuffer)
            pBuffer = IntPtr.Zero
            Pc(SlBmp).Image = AxBmp(SlBmp)
            ' The old bitmap is disposed only after the box shows the new one.
            If Old IsNot Nothing Then Old.Dispose()
            ' Moves on 0 to 1 to 2 to 0 with the red marker; filling slot 2 offers to save all
            ' three.
            Select Case SlBmp
                Case 0 : SlBmp = 1 : P0.BackColor = Color.FromName("Control") : P1.BackColor = Color.Red : P2.BackColor = Color.FromName("Control")
                Case 1 : SlBmp = 2 : P0.BackColor = Color.FromName("Control") : P1.BackColor = Color.FromName("Control") : P2.BackColor = Color.Red
                Case 2 : SlBmp = 0 : P0.BackColor = Color.Red : P1.BackColor = Color.FromName("Control") : P2.BackColor = Color.FromName("Control")
                    If MsgBox("イメージを更新しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "サムネイルの保存") = MsgBoxResult.Yes Then
                        SaveImageFile()
                    End If

            End Select
        Catch ex As Exception
            ' pBuffer is still zero if allocation never happened, and FreeHGlobal does nothing for
            ' zero.
            Runtime.InteropServices.Marshal.FreeHGlobal(pBuffer)
        End Try

    End Sub

    Private Sub TrackBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        If Cfg Then Exit Sub
        Try
            ' The value is a percent of Ml, e.g. 50 on a 120 s file seeks to 60 s.
            Mp.CurrentPosition = TrackBar1.Value / 100 * Ml
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try
            Cfg = True
            Dim Tmx As String
            ' Duration cut to one decimal, e.g. 123.456 gives 123.4.
            Tmx = Int(Ml * 10) / 10
            ' A position past the end wraps back to the start.
            If Mp.CurrentPosition > Ml Then Mp.CurrentPosition = 0
            Me.Label1.Text = CStr(Int(Mp.CurrentPosition)) & " / " & Tmx
            Me.TrackBar1.Value = CInt(Mp.CurrentPosition / Ml * 100)
        Catch ex As Exception

        Finally
            ' Cleared even when a read fails, so later user moves still seek.
            Cfg = False
        End Try
    End Sub

    Private Sub P0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P0.Click
        ' Clicking a box picks the slot the next grab fills.
        P0.BackColor = Color.Red : P1.BackColor = Color.FromName("Control") : P2.BackColor = Color.FromName("Control")
        SlBmp = 0
    End Sub

    Private Sub P1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P1.Click
        P0.BackColor = Color.FromName("Control") : P1.BackColor = Color.Red : P2.BackColor = Color.FromName("Control")
        SlBmp = 1
    End Sub

    Private Sub P2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P2.Click
        P0.BackColor = Color.FromName("Control") : P1.BackColor = Color.FromName("Control") : P2.BackColor = Color.Red
        SlBmp = 2
    End Sub

    Private Sub 再生_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' Label2's text is the play state here: a stopped graph is paused and then stopped again,
        ' a paused one is paused again, and a playing one is left alone.
        If Label2.Text = "停止" Then
            mGrp.Pause()
            mGrp.Stop()
        End If
        If Label2.Text = "一時停止" Then
            mGrp.Pause()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveImageFile()
    End Sub

    Private Sub SaveImageFile()
        Dim flNam As String
        Dim Rwsz As Integer
        Dim Flds As Long
        Dim SbCd(9) As String
        flNam = "" : Flds = 0
        ' If KillFile fails for PlayName, an error is shown and nothing is written.
        If KillFile(PlayName) = False Then
            ErrMsg("イメージファイルの削除に失敗しました")
            Exit Sub
        End If
        ' Fills flNam and puts the three image paths in SbCd(7) to SbCd(9); each is then replaced
        ' by its coded result.
        Call GetSubFileName(PlayName, flNam, SbCd(7), SbCd(8), SbCd(9))

        CrDir(flNam, False)
        ' The three blocks are the same for slots 0, 1 and 2: an empty slot writes "Nothing",
        ' otherwise the image is saved as BMP when Svm is 0 and JPEG otherwise, and its path is
        ' replaced by SyCode's result joined by Chr(2) to Flds.
        Rwsz = 0
        If AxBmp(Rwsz) Is Nothing Then
            SbCd(Rwsz + 7) = "Nothing"
        Else
            If Svm = 0 Then
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
            SbCd(Rwsz + 7) = SyCode(SbCd(Rwsz + 7), Flds)
            SbCd(Rwsz + 7) = SbCd(Rwsz + 7) & Chr(2) & Flds.ToString
        End If

        Rwsz = 1
        If AxBmp(Rwsz) Is Nothing Then
            SbCd(Rwsz + 7) = "Nothing"
        Else
            If Svm = 0 Then
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
            SbCd(Rwsz + 7) = SyCode(SbCd(Rwsz + 7), Flds)
            SbCd(Rwsz + 7) = SbCd(Rwsz + 7) & Chr(2) & Flds.ToString
        End If

        Rwsz = 2
        If AxBmp(Rwsz) Is Nothing Then
            SbCd(Rwsz + 7) = "Nothing"
        Else
            If Svm = 0 Then
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Bmp)
            Else
                AxBmp(Rwsz).Save(SbCd(Rwsz + 7), System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
            SbCd(Rwsz + 7) = SyCode(SbCd(Rwsz + 7), Flds)
            SbCd(Rwsz + 7) = SbCd(Rwsz + 7) & Chr(2) & Flds.ToString
        End If
        ' Fields 0 to 6 are the coded PlayName and the properties that PlayStart recorded.
        SbCd(0) = SyCode(PlayName, 0)
        SbCd(1) = V_Time
        SbCd(2) = B_Rate
        SbCd(3) = V_Wide
        SbCd(4) = V_Height
        SbCd(5) = V_FlSize
        SbCd(6) = CrTime
        Call Sv_PicData(flNam, SbCd)
        MsgBox("保存しました", MsgBoxStyle.Information, "保存終了")
    End Sub

    Private Sub ファイルに保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルに保存ToolStripMenuItem.Click

        Try
            Dim Rw As Integer
            ' The slot is the number after P in the name of the box the menu opened on, e.g. P2
            ' gives 2.
            Rw = Val(Replace(ContextMenuStrip1.SourceControl.Name, "P", ""))

            If AxBmp(Rw) Is Nothing = True Then Exit Sub
            With SaveFileDialog1
                .FileName = System.IO.Path.GetFileNameWithoutExtension(PlayName)
                .Title = "サムネイル画像の保存"
                .Filter = "BMPイメージ|*.bmp|JPGイメージ|*.jpg"
                If Not .ShowDialog() = DialogResult.OK Then Exit Sub

                ' Only the exact lowercase extensions .bmp and .jpg save; any other ends without
                ' writing.
                If System.IO.Path.GetExtension(.FileName) = ".bmp" Then
                    AxBmp(Rw).Save(.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                ElseIf System.IO.Path.GetExtension(.FileName) = ".jpg" Then
                    AxBmp(Rw).Save(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)

                Else
                    Exit Sub
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub イメージをクリアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles イメージをクリアToolStripMenuItem.Click
        Try
            Dim Rw As Integer
            Rw = Val(Replace(ContextMenuStrip1.SourceControl.Name, "P", ""))
            ' The box lets go of the image before it is disposed; for an empty slot Dispose throws
            ' and the catch ends the handler.
            Pc(Rw).Image = Nothing
            AxBmp(Rw).Dispose()
            AxBmp(Rw) = Nothing
        Catch ex As Exception

        End Try
    End Sub

    Private Sub 再生_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Before PlayStart sets vw there is no video window; after that it is resized to fill
        ' PictureBoxX.
        If vw Is Nothing Then Exit Sub
        vw.SetWindowPosition(0, 0, Me.PictureBoxX.Width, Me.PictureBoxX.Height)
    End Sub
End Class
