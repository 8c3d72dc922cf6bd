' Keeps a list of video files in ListView1 and acts on it. Rows come from drops and from the file
' and folder dialogs, and GetAllImages fills each one either from a saved record or by capturing
' up to three stills through a 再生実験 window. FilterCheck drops rows that fail the Ck/Pr settings,
' and the rename, move, delete, export and playback commands work on the rows' paths. GetSortItem
' scores every ordered pair of rows into Ps, SortItemA and SortItemB chain rows by best score, and
' ReNom realigns Ps after each reorder. EvCan quiets the list handlers during edits, and Tfg
' carries 中断.
Imports System.Drawing.Imaging
Imports System.Windows.Forms.ListViewItem
Imports System.Security.Permissions
Imports System.Text
Imports System.IO


''' <summary>
''' Every method reads rows through fixed SubItems positions: 1 file name, 2 full path, 3 time, 4
''' rate, 5 width, 6 height, 7 size and 8 status. Column 0 holds the 1-based number RdDr writes, or
''' the "Erase" mark FilterCheck uses while it works. FormReset builds the columns in this order, so
''' moving a column means changing every index below.
''' </summary>
Public Class ShowView
    ''' <summary>
    ''' Abort flag set by Button4. The import wait loop, GetSortItem and both SortItem loops poll
    ''' it. GetAllImages, GetSortItem and both SortItems clear it on entry.
    ''' </summary>
    Private Tfg As Boolean
    Private Skfg As Boolean
    Private Fm As 再生実験
    ''' <summary>
    ''' Preview window, created when TstToolStripMenuItem becomes checked and disposed when it is
    ''' unchecked or before sorting, settings or playback. ReList and ImageChangeb fill five slots
    ''' in it, slot n using Id, Lb and Ix at n and Pb at n*3 to n*3+2.
    ''' </summary>
    Public Frm As MainFrm
    ''' <summary>
    ''' Thumbnail window, created by Snw_Click and by the sort routines when ReWinS is set. It is
    ''' shown modally while this form is hidden, and SmList rebuilds its list from ListView1.
    ''' </summary>
    Private Sfm As Samnail
    ''' <summary>
    ''' Playback window made by RunW_Click. While ListView1 has no context menu,
    ''' SelectedIndexChanged calls its FirstSet whenever the selected row changes.
    ''' </summary>
    Private Fmd As RunMov
    Private Rnf As Boolean
    ''' <summary>
    ''' Each import entry point resets and restarts this stopwatch, and GetAllImages only reads it,
    ''' so the time reported at the end covers the file scan done by the caller as well.
    ''' </summary>
    Private Tme As New Stopwatch
    ''' <summary>全ファイルの平均的な比較用イメージを作成</summary>
    Private AxBm() As Bitmap
    ''' <summary>全ファイルの平均的な比較用イメージの類似度（逆）</summary>
    Private Ps(,) As Integer
    ''' <summary>Psが設定されているかどうか</summary>
    Private PsFg As Boolean

#Region "イメージファイルの取り込み"
    ''' <summary>
    ''' Two passes. The first appends a blank row per path with status "NoImage". The second takes
    ''' every row still marked "NoImage", earlier ones included, and fills it from a saved record,
    ''' or captures its stills and writes a new record. An empty FileArray therefore only retries
    ''' rows already in the list, which is how re-capture works.
    ''' </summary>
    Private Sub GetAllImages(ByVal FileArray() As String)
        Try
            ' Held up for the whole import, including both passes and every FilterCheck, and
            ' lowered in Finally whichever way the method leaves.
            main.EvCan = True
            '保存先ファイル名
            Dim SaveF As String
            'イメージの保存場所
            Dim Dlt() As String
            'イメージの削除リスト
            Dim DltKil As Integer
            ' Appending rows changes the row count and positions, so the Ps matrix no longer
            ' matches the list and the next sort has to rebuild it.
            PsFg = False

            '保管配列
            Dim RdStr(9) As String

            Dim NmStr As String
            Dim StrPic As String
            SaveF = ""
            ' Dlt holds the three still paths for the current file. GetSubFileName overwrites them
            ' for each file, and the capture loop picks one per ImCount2.
            ReDim Dlt(2)
            Dlt(0) = ""
            Dlt(1) = ""
            Dlt(2) = ""
            DltKil = 0

            ' One capture window serves the whole batch and is disposed in Finally. Capture below
            ' depends only on its flags and timer, so it runs the same whether Dbm shows the
            ' window or not.
            Fm = New 再生実験
            ' Cleared so that a 中断 left over from an earlier import or sort does not stop this run
            ' at its first wait.
            Tfg = False
            ' Button3 skips the current file and Button4 aborts everything. The list is disabled
            ' so the user cannot reorder or remove rows while the loop addresses them by index.
            Button3.Enabled = True
            Button4.Enabled = True
            ListView1.Enabled = False
            If Dbm = False Then Fm.Visible = False Else Fm.Visible = True : Fm.Show()

            ToolStripStatusLabel1.ForeColor = Color.Black
            With Fm
                ToolStripProgressBar1.Maximum = FileArray.Length
                '再生実験の実験用ウインドウを保管
                ToolStripStatusLabel1.Text = "ファイル情報の取得"
                'サブウインドウのリストの一部を更新(ファイル情報のみ）

                Dim LItem As ListViewItem
                ' Only adds rows here; nothing is opened yet. Each row gets an empty number, the
                ' name, the path, five blank info columns and "NoImage", which is the marker the
                ' second pass looks for.
                For i = 0 To FileArray.Length - 1
                    ToolStripStatusLabel2.Text = Path.GetFileName(FileArray(i)) & "を取り込んでいます"
                    ToolStripProgressBar1.Value = i
                    ' DoEvents lets the window repaint and lets queued clicks run, including
                    ' Button4, between files.
                    Application.DoEvents()
                    LItem = ListView1.Items.Add("")
                    With LItem
                        .SubItems.Add(System.IO.Path.GetFileName(FileArray(i)))
                        .SubItems.Add(FileArray(i))
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("NoImage")
                    End With
                Next
                ToolStripStatusLabel1.Text = "イメージの取得"
                ToolStripProgressBar1.Maximum = ListView1.Items.Count


                ' The bound is taken once, when the loop starts, while FilterCheck can shorten the
                ' list. The status test below makes it harmless to revisit a row, because every
                ' finished or failed row has left "NoImage".
                For i = 0 To ListView1.Items.Count - 1
                    ' FilterCheck below can remove rows, so the list may end before the loop does.
                    If i >= ListView1.Items.Count Then Exit For
                    LItem = ListView1.Items(i)
                    If LItem.SubItems(8).Text <> "NoImage" Then
                        Continue For
                    End If
                    'ファイルの存在
                    NmStr = LItem.SubItems(2).Text
                    'そこに保存されているデータをロード
                    StrPic = SyCode(NmStr)
                    ' RdStr is the record Sv_PicData writes. Slot 0 is this SyCode result, slots 1
                    ' to 5 the five info columns, slot 6 CrTime, and slots 7 to 9 one per still:
                    ' SyCode of the saved image, Chr(2) and DltKil, or "Nothing" when that still
                    ' is switched off. The array is reused across files without being cleared.
                    RdStr(0) = StrPic
                    ' An empty SyCode result is taken to mean the file cannot be opened. The row
                    ' stays in the list in red with its info columns blank.
                    If StrPic = "" Then
                        With LItem
                            .SubItems(8).Text = "ファイルを開くことが出来ませんでした。"
                            .ForeColor = Color.Red
                        End With
                        Continue For
                    Else
                        'データを読み込む
                        StrPic = Rd_PicData(NmStr, StrPic)
                    End If
                    ' A non-empty result is treated as a saved record and split on tabs. Fields 1
                    ' to 5 go to columns 3 to 7 in the same order as RdStr(1) to RdStr(5) are
                    ' written below; for example, StDm(3) becomes the width in column 5. Nothing
                    ' is captured for such a row.
                    If StrPic <> "" Then
                        Dim StDm() As String = StrPic.Split(vbTab)
                        LItem.SubItems(3).Text = (TkS(StDm(1)))
                        LItem.SubItems(4).Text = (TkS(StDm(2)))
                        LItem.SubItems(5).Text = StDm(3)
                        LItem.SubItems(6).Text = StDm(4)
                        LItem.SubItems(7).Text = StDm(5)

                        ' This row now has text in column 3, so the FilterCheck after the loop
                        ' judges it like any captured row.
                        LItem.SubItems(8).Text = "既存のファイルを使用します。"
                        LItem.ForeColor = Color.Blue
                        Continue For
                    End If

                    'タイマーのスタートプレイバックテスト
                    If .PlayStart(NmStr) = False Then
                        ' PlayStart returning False marks the format as unsupported. The info
                        ' columns stay blank, which is what 未対応アイテムを削除 keys on when it removes
                        ' such rows later.
                        LItem.SubItems(8).Text = "このフォーマットには対応していません。"
                        LItem.ForeColor = Color.Red
                        Continue For
                    End If
                    'ファイル情報の取得
                    LItem.SubItems(3).Text = (TkS(.V_Time))
                    LItem.SubItems(4).Text = (TkS(.B_Rate))
                    LItem.SubItems(5).Text = .V_Wide
                    LItem.SubItems(6).Text = .V_Height
                    LItem.SubItems(7).Text = .V_FlSize

                    ' Copies the column texts as displayed, after TkS, into the record, in the
                    ' same field order the saved-record branch above reads back.
                    RdStr(1) = LItem.SubItems(3).Text
                    RdStr(2) = LItem.SubItems(4).Text
                    RdStr(3) = LItem.SubItems(5).Text
                    RdStr(4) = LItem.SubItems(6).Text
                    RdStr(5) = LItem.SubItems(7).Text
                    RdStr(6) = .CrTime
                    ' Runs as soon as this row has its info, so a file failing the filter is
                    ' removed before any still is captured. It may also remove other rows that
                    ' already have info, which the lines below allow for.
                    FilterCheck()
                    ' FilterCheck can remove rows above i as well, so the loop goes on from where LItem
                    ' now stands. A removed LItem is not captured, and the loop starts again from the
                    ' top, where done rows are skipped by their status.
                    If LItem.ListView Is Nothing Then i = -1 : Continue For
                    ' Example: while working on row 5, FilterCheck removes row 2; LItem.Index is
                    ' now 4, so i becomes 4 and the next turn takes position 5, which holds the
                    ' row formerly at 6.
                    i = LItem.Index
                    '保存先ファイル名の取得(0が型,1-3が写真名）
                    GetSubFileName(NmStr, SaveF, Dlt(0), Dlt(1), Dlt(2))
                    '画像を取得処理を各３枚
                    For ImCount2 As Integer = 0 To 2
                        '取り込みの確認
                        Select Case ImCount2
                            ' SnModeA, SnModeB and SnModeC equal to "0" switch off the first,
                            ' middle and last still. The record then gets "Nothing" in that slot
                            ' and no capture runs for it.
                            Case 0
                                If SnModeA = "0" Then RdStr(7) = "Nothing" : Continue For
                            Case 1
                                If SnModeB = "0" Then RdStr(8) = "Nothing" : Continue For
                            Case 2
                                If SnModeC = "0" Then RdStr(9) = "Nothing" : Continue For
                        End Select

                        ToolStripStatusLabel2.Text = Path.GetFileName(NmStr) & " - " & (ImCount2 + 1) & " 枚目"
                        ' The bar tracks rows, not stills, so it stays on the same value through
                        ' all three captures of one file.
                        ToolStripProgressBar1.Value = i
                        Application.DoEvents()
                        'サブウインドウに座標情報を与える
                        .SpI = ImCount2
                        '規定のフラグをオフに
                        .RvOk = False
                        'タイマーの起動
                        .Timer1.Enabled = True
                        ' Waits for one still. The checks run in the order abort, skip file, still
                        ' ready, and DoEvents between turns lets the button clicks and Fm's timer
                        ' work reach this loop. RvOk was lowered just before, so only a capture
                        ' made for this SpI ends the wait.
                        While True
                            'スキップ処理(すべてのスキップ)
                            If Tfg = True Then
                                ' On an abort, the status is set only while waiting for the first
                                ' still. A file aborted later keeps "NoImage", and the next import
                                ' retries it from the start.
                                If ImCount2 = 0 Then
                                    With LItem
                                        .SubItems(8).Text = "処理がスキップされました"
                                        .ForeColor = Color.Orange
                                    End With
                                End If
                                ' Leaves the whole method. Finally still runs, but the closing
                                ' FilterCheck and the completion messages are skipped.
                                Exit Sub
                            End If
                            'スキップ処理（画像のスキップ）
                            If .StFg = True Then
                                ' StFg is lowered so that the next file is not skipped too. GoTo
                                ' Mtst drops the remaining stills and the record for this file,
                                ' while stills already saved stay on disk.
                                .StFg = False
                                With LItem
                                    .SubItems(8).Text = "処理がスキップされました"
                                    .ForeColor = Color.Orange
                                End With
                                GoTo Mtst
                            End If
                            'イメージを取り込んだら次へ
                            If .RvOk = True Then Exit While
                            Application.DoEvents()
                        End While
                        'データの保存場所
                        If .AxBmp IsNot Nothing Then
                            'サムネイルが保存されていた場合はなにもしない
                            If File.Exists(Dlt(ImCount2)) = False Then
                                'サブフォルダがなければ作成する
                                CrDir(Dlt(ImCount2), False)
                                'データを保存する.
                                If Svm = 0 Then .AxBmp.Save(Dlt(ImCount2), Imaging.ImageFormat.Bmp) Else .AxBmp.Save(Dlt(ImCount2), Imaging.ImageFormat.Jpeg)
                                ' Both branches fill the record slot the same way. SyCode runs on
                                ' the file just written, so it sees the saved still rather than
                                ' the bitmap in memory.
                                RdStr(7 + ImCount2) = SyCode(Dlt(ImCount2), DltKil)
                                RdStr(7 + ImCount2) = RdStr(7 + ImCount2) & Chr(2) & DltKil.ToString()
                            Else
                                'なんでも断定削除
                                If KillFile2(Dlt(ImCount2)) = False Then

                                    ' An old still that cannot be removed stops this file. The
                                    ' stills saved before it stay on disk, and no record is
                                    ' written, so the next import tries the file again only if its
                                    ' status is reset to "NoImage".
                                    With LItem
                                        .SubItems(8).Text = "既存イメージが削除できないので取り込めません。"
                                        .ForeColor = Color.Red
                                    End With
                                    GoTo Mtst
                                End If
                                CrDir(Dlt(ImCount2), False)
                                'データを保存する.
                                If Svm = 0 Then .AxBmp.Save(Dlt(ImCount2), Imaging.ImageFormat.Bmp) Else .AxBmp.Save(Dlt(ImCount2), Imaging.ImageFormat.Jpeg)
                                RdStr(7 + ImCount2) = SyCode(Dlt(ImCount2), DltKil)
                                RdStr(7 + ImCount2) = RdStr(7 + ImCount2) & Chr(2) & DltKil.ToString()
                            End If
                            ' Clearing AxBmp, together with lowering RvOk before the wait, means
                            ' the next still cannot reuse this bitmap if a capture delivers none.
                            .AxBmp = Nothing
                        Else
                            With LItem
                                ' The capture finished without a bitmap. The file is abandoned
                                ' with no record, the same as a skip.
                                .SubItems(8).Text = "画像を取り込めませんでした。"
                                .ForeColor = Color.Red
                            End With
                            GoTo Mtst
                        End If
                    Next
                    'サブウインドウのリストに情報を追加
                    With LItem
                        ' The status is set before the record is written. If an old record cannot
                        ' be removed, the lines below overwrite this green status with the red
                        ' failure.
                        .SubItems(8).Text = "取り込み完了"
                        .ForeColor = Color.Green
                    End With
                    ' The record is written only after every enabled still has been saved. CrDir
                    ' makes its folder first, and an existing record has to be removed by
                    ' KillFile2 before the new one can be written.
                    If File.Exists(SaveF) = False Then
                        'ファイル名の作成
                        CrDir(SaveF, False)
                        'シリアルコードの作出
                        Sv_PicData(SaveF, RdStr)
                    Else
                        If KillFile2(SaveF) = False Then
                            With LItem
                                .SubItems(8).Text = "既存ファイルが削除できないので取り込めません。"
                                .ForeColor = Color.Red
                            End With
                        Else
                            Sv_PicData(SaveF, RdStr)
                        End If
                    End If
' All the skip and failure paths for a single file jump here, immediately before Next, so the loop
' continues with the following row.
Mtst:
                Next
            End With
            ' Rows read from saved records are judged here, as they never reach the capture.
            FilterCheck()

            ToolStripStatusLabel1.Text = "取り込みが終了しました。"
            ' Tme was started by the caller and is never reset here, so this is the time since
            ' that handler began, in seconds.
            ToolStripStatusLabel2.Text = "所要時間:" & Tme.ElapsedMilliseconds / 1000 & " 秒"
        Catch ex As Exception
            ' The exception is shown whole. Rows processed so far keep their state, and Finally
            ' still restores the controls.
            MsgBox(ex.ToString)
        Finally
            ' The capture window and its timer go on every exit, an abort or an error included.
            Fm.Dispose()
            'フラグを解消
            main.EvCan = False
            ' Button4 gets its 中断 label back because Button4_Click changed it to 中断中. RdDr then
            ' renumbers column 0 over whatever rows were added or removed.
            Button3.Enabled = False
            Button4.Enabled = False
            Button4.Text = "中断"
            ListView1.Enabled = True
            ToolStripProgressBar1.Value = 0
            RdDr()
        End Try
    End Sub
#End Region
#Region "イメージの取り込みキャンセル時の処理"
    ''' <summary>
    ''' Fm is Nothing until the first import and disposed after each one, so the assignment can
    ''' throw when no import is running; the Try absorbs that.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            Fm.StFg = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Button4 is disabled at once so the abort is requested only once. GetAllImages' Finally
    ''' restores its label.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Tfg = True
        Button4.Enabled = False
        Button4.Text = "中断中"

    End Sub
#End Region
#Region "起動時にリストを生成"
    ''' <summary>
    ''' The title comes from Ver, the status labels show the save format and thumbnail size, and
    ''' FormReset builds the nine columns that the rest of the class indexes.
    ''' </summary>
    Private Sub ShowView_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = Ver
        VwStatus()
        Me.MinimumSize = New Size(300, 300)
        FormReset()
        Button3.Enabled = False
        Button4.Text = "中断"
        Button4.Enabled = False

    End Sub
#End Region
#Region "リストをリセット"
    ''' <summary>
    ''' リストをリセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormReset()
        Try
            main.EvCan = True
            With ListView1
                ' Clear removes the columns as well as the items, so all nine columns are added
                ' again in the order the SubItems indexes rely on. SortItemA and SortItemB call
                ' this to empty the list before re-adding the ListViewItem objects they kept.
                .Clear()
                .View = View.Details
                .FullRowSelect = True
                .GridLines = True
                With .Columns
                    .Add("番号")
                    .Add("ファイル名")
                    .Add("ファイルパス")
                    .Add("再生時間:Sec")
                    .Add("再生レート：フレーム／秒")
                    .Add("画面の大きさ（幅）:Px")
                    .Add("画面の大きさ（高さ）:Px")
                    .Add("ファイルサイズ:Kbyte")
                    .Add("状態")
                End With
                RdDr()
            End With
        Catch ex As Exception
        Finally

            main.EvCan = False
        End Try
    End Sub
#End Region
#Region "ドラッグ＆ドロップイベント"
    ''' <summary>ドラッグアンドドロップ</summary>
    Private Sub ShowView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        ' A dropped folder is searched recursively, for *.CExt(Pr1) when Ck1 is set and for every
        ' file otherwise. A dropped file is kept if H_Dot accepts it, with no extension filter.
        ' Every candidate must pass D_Check, which also rejects paths already in the list. The
        ' sorted result goes to GetAllImages.
        Dim Ar() As String                                      '追加データ
        Dim Ms() As String                                      '抽出データ
        Dim C_Ext As String '拡張子の格納
        Dim Ds As New ArrayList

        'ストップ
        Tme.Reset()
        ' Restarted here so that the time GetAllImages reports includes the folder scan as well.
        Tme.Start()
        'C_Extの最新化
        C_Ext = CExt(Pr1)

        '複数ファイルのドラッグ＆ドロップに対応
        For i = 0 To UBound(e.Data.GetData(DataFormats.FileDrop))
            Dim DrPath As String = e.Data.GetData(DataFormats.FileDrop)(i)
            '中にフォルダがあったときの処理
            '指定された内容をできる限り詳細にディレクトリリストに追加する
            If IO.Directory.Exists(DrPath) Then
                If Ck1 Then
                    '再帰的に呼び出し＆＆拡張子での指名対応
                    Ms = IO.Directory.GetFiles(DrPath, "*." & C_Ext, IO.SearchOption.AllDirectories)
                Else
                    Ms = IO.Directory.GetFiles(DrPath, "*.*", IO.SearchOption.AllDirectories)

                End If
                For ix As Integer = 0 To Ms.Length - 1
                    'おなじフォルダに D3Picがあれば無視
                    If D_Check(Ms(ix)) = False Then Ds.Add(Ms(ix))
                Next
            ElseIf IO.File.Exists(DrPath) Then
                'ファイルであればファイル登録
                If H_Dot(DrPath) Then
                    '指定なしまたは移動用フォルダでなければ追加
                    If D_Check(DrPath) = False Then Ds.Add(DrPath)
                End If
            End If
        Next
        'ファイルリストに配列に追加してAddList
        Ar = Ds.ToArray(GetType(String))
        ' Rows are added in sorted path order, not drop order, and that list order is what the
        ' sort routines later start from.
        Array.Sort(Ar)
        GetAllImages(Ar)
    End Sub
    ''' <summary>
    ''' Only file drops get the Copy effect. Other data keeps the default None, so DragDrop never
    ''' fires for it.
    ''' </summary>
    Private Sub ShowView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
#End Region
#Region "ShowView_SizeChanged"
    Private Sub ShowView_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' EvCan guards against re-entry while the list is being resized. It is checked before Try,
        ' so Finally does not clear the flag another handler holds.
        If EvCan Then Exit Sub
        Try
            EvCan = True

            ' The list follows the form size, less fixed margins of 120 px in height and 30 px in
            ' width.
            ListView1.Height = Me.Height - 120
            ListView1.Width = Me.Width - 30

        Catch ex As Exception
        Finally
            EvCan = False
        End Try
    End Sub
#End Region
#Region "リネーム（単独）"
    Private Sub 単独名ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 単独名ToolStripMenuItem.Click
        Try
            Dim NewN() As String
            ReDim NewN(0)
            Dim LItems As ListViewItem
            Dim MotoName As String
            Dim NewN0 As String
            Dim NewN1 As String
            Dim NewN2 As String

            ' Raised before the checks because an Exit Sub inside Try still runs Finally, which
            ' lowers it again on every path out.
            EvCan = True
            If AcOkay() = False Then
                ErrMsg("ファイルが使用中です" & vbLf & "プレビューウインドウを閉じてから再試行してください")
                Exit Sub
            End If

            With ListView1
                If .SelectedItems.Count = 0 Then Exit Sub
                LItems = .SelectedItems(0)
                With LItems
                    MotoName = .SubItems(2).Text
                    NewN1 = Path.GetDirectoryName(MotoName)
                    NewN2 = Path.GetExtension(MotoName)
                    ' InputBox returns "" on cancel, so a cancel and a blank entry both end at the
                    ' Trim test below.
                    NewN0 = InputBox("ファイル名を入力してください", "ファイル名の変更", Path.GetFileNameWithoutExtension(MotoName))
                    If Trim(NewN0) = "" Then Exit Sub
                    ' The original folder and extension are kept. Example: for C:\v\a.avi, typing
                    ' "trip.mp4" gives C:\v\trip.mp4, and ChangeExtension turns that into
                    ' C:\v\trip.avi.
                    NewN(0) = Path.Combine(NewN1, NewN0)
                    NewN(0) = Path.ChangeExtension(NewN(0), NewN2)
                    ' Renaming to the same path is a no-op and exits before any file is touched.
                    If (NewN(0) = MotoName) Then Exit Sub
                    If File.Exists(NewN(0)) Then
                        ErrMsg("このファイルは既に存在します。")
                        Exit Sub
                    End If
                    ' CheckName gets a one-element array holding the new path, and False from it
                    ' is reported as a thumbnail data clash.
                    If CheckName(NewN) = False Then
                        ErrMsg("サムネイルデータが重複しています。")
                        Exit Sub
                    End If
                    If ReNameRu(MotoName, NewN(0)) = False Then
                        ErrMsg("リネームに失敗しました。")
                        Exit Sub
                    End If
                    ' The row is updated only after ReNameRu succeeds, so a failed rename leaves
                    ' both the file name and the row unchanged.
                    .SubItems(1).Text = Path.GetFileName(NewN(0))
                    .SubItems(2).Text = NewN(0)
                End With
            End With
            RdDr()

        Catch ex As Exception
        Finally
            EvCan = False
        End Try
    End Sub
#End Region
#Region "リネーム（連番）"
    Private Sub 全てのファイルをToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 全てのファイルをToolStripMenuItem.Click
        Dim Moto() As String
        Dim NgCount As Integer

        Try

            Dim LItems As ListViewItem
            Dim MotoName As String
            Dim NewN1 As String
            Dim NewN2 As String
            Dim NewN3 As String
            Dim NewN0 As String
            Dim NewNs() As String
            Dim StartNo As Integer
            EvCan = True
            If AcOkay() = False Then
                ErrMsg("ファイルが使用中です" & vbLf & "プレビューウインドウを閉じてから再試行してください")
                Exit Sub
            End If

            With ListView1
                ' Renames every row in list order, not only the selection, to the typed base name
                ' plus a three-digit counter, keeping each file's folder and extension.
                If .Items.Count = 0 Then Exit Sub
                If .Items.Count > 1000 Then
                    ErrMsg("ファイルが多すぎます")
                    Exit Sub
                End If
                'ボックスに入力された文字列を設定（キャンセル時は中止）
                NewN1 = InputBox("ファイル名を入力してください" & vbLf & _
                                 " / (スラッシュ）指定で開始番号を指定できます。", "ファイル名の変更")
                If Trim(NewN1) = "" Then Exit Sub
                ' The text after "/" is the starting number. Example: "clip/5" gives base "clip"
                ' and StartNo 5. Without "/", numbering starts at 1, and Val of text with no
                ' leading digits gives 0.
                NewNs = NewN1.Split("/"c)
                NewN1 = NewNs(0)
                If NewNs.Length = 1 Then
                    StartNo = 1
                Else
                    StartNo = Val(NewNs(1))
                End If
                If StartNo < 0 Or StartNo > 999 Then
                    ErrMsg("開始番号は０～９９９としてください")
                    Exit Sub
                End If
                '新規ファイル名の最大数
                ReDim Moto(.Items.Count - 1)
                '最大ファイル数分ループ
                For i = 0 To .Items.Count - 1
                    MotoName = .Items(i).SubItems(2).Text
                    NewN2 = Path.GetDirectoryName(MotoName)
                    NewN3 = Path.GetExtension(MotoName)
                    ' Keeps the last three digits of the counter padded with "00". Example: 7
                    ' gives "007"; 42 gives "0042", of which Mid from position 2 takes "042"; 123
                    ' gives "00123", which becomes "123".
                    NewN0 = "00" & StartNo.ToString
                    NewN0 = NewN1 & Mid(NewN0, Len(NewN0) - 2, 3)
                    NewN0 = Path.Combine(NewN2, NewN0)
                    NewN0 = Path.ChangeExtension(NewN0, NewN3)
                    ' Every target name is checked before the first rename, so a single clash
                    ' stops the whole batch with no file moved.
                    If File.Exists(NewN0) Then
                        ErrMsg(NewN0 & "は既に存在するので使えません。")
                        Exit Sub
                    End If
                    Moto(i) = NewN0
                    StartNo += 1
                Next
                'チェック
                If CheckName(Moto) = False Then
                    ErrMsg("サムネイルデータが重複しています。")
                    Exit Sub
                End If
                'ファイル変更を処理
                For JCount = 0 To .Items.Count - 1
                    LItems = .Items(JCount)
                    With LItems
                        MotoName = .SubItems(2).Text
                        If ReNameRu(MotoName, Moto(JCount)) = False Then
                            NgCount += 1
                            .SubItems(8).Text = "リネーム失敗"
                            .ForeColor = Color.Orange
                        Else
                            .SubItems(2).Text = Moto(JCount)
                            .SubItems(1).Text = Path.GetFileName(Moto(JCount))
                            .SubItems(8).Text = "リネーム成功"
                            .ForeColor = Color.Green

                        End If
                    End With
                Next
            End With

            If NgCount <> 0 Then
                ErrMsg(NgCount.ToString & " 個のファイルがリネームできませんでした。")
            Else
                IfoMsg("リネーム成功")

            End If
            RdDr()
        Catch ex As Exception
        Finally
            EvCan = False
        End Try

    End Sub
    ''' <summary>
    ''' 関連データのリネームを行う
    ''' </summary>
    ''' <param name="Moto">移動元データ</param>
    ''' <param name="Ato">移動先データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReNameRu(Moto As String, Ato As String) As Boolean
        ' Moves the video first and then the side files. GetSubFileName gives four paths for the
        ' old name and four for the new, slot 0 being the record path, and each existing old one
        ' is moved to its new counterpart. CrDir creates the folder for the new record path. Any
        ' exception returns False, but whatever was moved before it stays moved.
        Try
            'リネーム前の配列
            Dim Rn1(3) As String
            Rn1(0) = ""
            Rn1(1) = ""
            Rn1(2) = ""
            Rn1(3) = ""
            'リネーム後の配列
            Dim Rn2(3) As String
            Rn2(0) = ""
            Rn2(1) = ""
            Rn2(2) = ""
            Rn2(3) = ""
            Dim Jc As Integer
            'データをリネーム
            File.Move(Moto, Ato)
            'サムネイルデータＮＡＭＥの取得
            '元
            GetSubFileName(Moto, Rn1(0), Rn1(1), Rn1(2), Rn1(3))
            '先
            GetSubFileName(Ato, Rn2(0), Rn2(1), Rn2(2), Rn2(3))
            'ディレクトリを作成
            CrDir(Rn2(0), False)
            'サムネイルデータが存在するならば
            'データをリネーム
            For Jc = 0 To 3
                ' A side file that does not exist is skipped, so a video without stills or a
                ' record still renames successfully.
                If File.Exists(Rn1(Jc)) Then File.Move(Rn1(Jc), Rn2(Jc))
            Next
            'おわり
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "ファイルを削除"
    Private Sub ファイルを削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ファイルを削除ToolStripMenuItem.Click
        Try
            'イベント用フラグ(無用なイベントを無視する）
            EvCan = True
            ' EvCan is up while rows are removed, so the list's selection handlers return early
            ' instead of refreshing the preview on each removal.
            ItmErase()
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    ''' <summary>
    ''' 選択アイテムの削除
    ''' </summary>
    Public Sub ItmErase()
        Dim Cc As Integer
        Dim Fc As Integer
        ' Rows are removed, so Ps, indexed by position, is stale.
        PsFg = False

        ' Like the other file commands, this refuses to run while AcOkay reports the files in use.
        If AcOkay() = False Then
            ErrMsg("ファイルが使用中なので処理できません。")
            Exit Sub
        End If
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            If MsgBox("選択されたファイルを削除します" & vbLf & _
                      "削除すると元に戻せません" & vbLf & _
                      "削除しますか？", vbYesNo + vbCritical + vbQuestion, "削除") <> vbYes Then Exit Sub
            '選択アイテムの削除
            For Fc = 0 To .SelectedItems.Count - 1
                ' For each selected row whose file exists, KillFile2 runs on the path first and
                ' KillFile runs only if KillFile2 succeeds. Either one returning False counts the
                ' row once and turns it red.
                With .SelectedItems(Fc)
                    If File.Exists(.SubItems(2).Text) Then
                        If KillFile2(.SubItems(2).Text) = False Then
                            Cc += 1
                            .ForeColor = Color.Red
                        Else
                            If KillFile(.SubItems(2).Text) = False Then
                                Cc += 1
                                .ForeColor = Color.Red
                            End If
                        End If
                    End If
                End With
            Next
            'データをリストから削除
            Fc = 0
            ' Sweeps the whole list, selected or not, and removes every row whose file no longer
            ' exists; the index advances only when a row stays. Example: with A missing and B
            ' present, A is removed, then B is kept and Fc reaches Count, 1.
            While True
                If File.Exists(.Items(Fc).SubItems(2).Text) = False Then
                    .Items(Fc).Remove()
                Else
                    Fc = Fc + 1
                End If
                If Fc = .Items.Count Then
                    Exit While
                End If
            End While
        End With

        ' Cc counts rows whose deletion failed, not files, since each row is counted at most once.
        If Cc <> 0 Then
            ErrMsg(Cc.ToString & "個のファイルの削除に失敗しました。")
        Else
            IfoMsg("選択ファイルを削除しました")
        End If
        ' Renumbers column 0 after the removals. Ps was already invalidated above.
        RdDr()

    End Sub
#End Region
#Region "並べ替え"
    Private Sub 上絵ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 上絵ToolStripMenuItem.Click
        Try
            'EvCan を使用
            EvCan = True

            ' EvCan is up while rows move, so SelectedIndexChanged returns early instead of
            ' reacting to each intermediate selection.
            HighUp()

        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    Private Sub 上へToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 上へToolStripMenuItem1.Click
        Try
            EvCan = True
            UpItem()
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    Private Sub 下へToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 下へToolStripMenuItem1.Click
        Try
            EvCan = True
            DnItem()
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    Private Sub 一番下へToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 一番下へToolStripMenuItem.Click
        Try
            EvCan = True
            HighDn()
        Catch ex As Exception

        Finally
            EvCan = False
        End Try
    End Sub
    ''' <summary>
    ''' 並べ替え
    ''' </summary>
    Public Sub HighDn()
        '並べ替える先頭の行番号
        Dim SplitFigure As Integer
        Dim SlItms As Integer
        Dim DataStr As ListViewItem
        With ListView1
            '選択アイテム数（遡及的対応）
            SlItms = .SelectedItems.Count
            ' Moves the selected rows to the bottom, keeping their relative order. Each turn takes
            ' SelectedItems(0), the topmost selected row still in place. Example: rows 0 to 4 with
            ' 1 and 3 selected give 0, 2, 4, 1, 3.
            If SlItms = 0 Then Exit Sub
            '選択アイテム数回数分ループ
            For Count As Integer = 0 To SlItms - 1
                DataStr = .SelectedItems(0)
                .SelectedItems(0).Remove()
                .Items.Add(DataStr)
            Next
            'データのランク変動
            SplitFigure = .Items.Count - SlItms - 1
            .Items(SplitFigure).Focused = True
            .Select()
            .EnsureVisible(SplitFigure)
        End With

        ' ReNom reads the old numbers still in column 0 to realign Ps, so it has to run before
        ' RdDr rewrites them. ReList then refreshes the preview for the new order.
        ReNom()
        RdDr()
        ReList()
    End Sub
    Public Sub HighUp()
        Dim DataStr() As ListViewItem
        '選択アイテム数
        Dim SlItms As Integer
        With ListView1
            '選択アイテム数（遡及的対応）
            SlItms = .SelectedItems.Count
            ' Removes the selected rows top-down, then inserts them at 0 from last to first so
            ' that the block keeps its order. Example: rows 0 to 4 with 2 and 4 selected give 2,
            ' 4, 0, 1, 3.
            If SlItms = 0 Then Exit Sub
            '選択アイテムは上詰め
            'データの配列を作成
            ReDim DataStr(SlItms - 1)
            '選択アイテム数回数分ループ
            For Count As Integer = 0 To SlItms - 1
                DataStr(Count) = .SelectedItems(0)
                .SelectedItems(0).Remove()
            Next
            'データのランク変動
            For Count As Integer = SlItms - 1 To 0 Step -1
                .Items.Insert(0, DataStr(Count))
            Next
            .Items(0).Focused = True
            .Select()
            .EnsureVisible(0)
        End With

        ReNom()
        RdDr()
        ReList()
    End Sub

    ''' <summary>
    ''' 1つもしくは複数のアイテムを1つ上に押し上げる
    ''' </summary>
    Public Sub UpItem()
        'すべてのアイテムのフラグを確認するBooleanの配列
        Dim LsItemF() As Boolean
        ' Each selected row swaps with the row above it, working downward by position. If any
        ' selected row is already at the top, nothing moves. Example: 0 to 4 with 2 and 3 selected
        ' gives 0, 2, 1, 3, 4 and then 0, 2, 3, 1, 4. LcPos keeps the new positions so they can be
        ' reselected.
        Dim Rt As Integer = 0
        Dim LcPos() As Integer

        Try
            With ListView1
                '選択アイテムの選択数
                Dim SlItms As Integer
                '選択アイテムの座標
                Dim Ls As Integer
                Dim ItmLc As ListViewItem
                '選択アイテムの数
                SlItms = .SelectedItems.Count
                '戻り値の準備
                ReDim LcPos(SlItms - 1)
                If SlItms = 0 Then Exit Sub
                '全てのアイテムのサイズの初期化
                ReDim LsItemF(.Items.Count - 1)
                '選択されたアイテムの数分ループ
                For SlCount = 0 To SlItms - 1
                    '今ループで確認しているアイテムのインデックス値を取得
                    Ls = .SelectedItems(SlCount).Index
                    'インデックスの座標が0ならば終了
                    If Ls = 0 Then .Focus() : Exit Sub
                    '選択されたアイテムに座標を登録する
                    LsItemF(Ls) = True
                Next
                ' The flags are indexed by position. Each move changes only the positions
                ' ListCount - 1 and ListCount, so the next flagged position still holds the row it
                ' flagged.
                For ListCount = 1 To .Items.Count - 1
                    If LsItemF(ListCount) = True Then
                        '該当アイテムを退避
                        ItmLc = .Items(ListCount)
                        '該当アイテムを削除
                        ItmLc.Remove()
                        '退避していたアイテムを１つ上に移動
                        SlItms = ListCount - 1
                        '追加移動先を設定
                        .Items.Insert(SlItms, ItmLc)
                        '移動した座標を記録
                        LcPos(Rt) = SlItms
                        Rt += 1
                    End If
                Next
                '選択アイテムを解除->選択

                .Focus()
                '選択アイテムの初期化
                .SelectedItems.Clear()
                'フォーカス座標に選択を追加
                For ForCount As Integer = 0 To LcPos.Length - 1
                    ' Reselecting puts the selection back on the moved rows. The first recorded
                    ' position, the topmost moved row, is scrolled into view and focused.
                    .Items(LcPos(ForCount)).Selected = True
                Next
                '1番目にフォーカスを追加
                .EnsureVisible(LcPos(0))
                .Items(LcPos(0)).Focused = True
                ReNom()
                RdDr()
                ReList()
            End With
        Catch ex As Exception
            If Dbm Then
                ErrMsg(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 1つもしくは複数のアイテムを1つ下に押し下げる
    ''' </summary>
    Public Sub DnItem()
        ' Mirrors UpItem by working upward from the second-to-last row, moving each flagged row
        ' down by one. A selected row already at the bottom cancels the move. Example: 0 to 4 with
        ' 1 and 2 selected gives 0, 1, 3, 2, 4 and then 0, 3, 1, 2, 4.
        Try
            '選択アイテムのフラグ
            Dim LsItem() As Boolean
            'アイテムの一時ストック
            Dim LsSelect As ListViewItem
            Dim FtPos As Integer = -1
            With ListView1
                'アイテムの選択数
                Dim SlCount As Integer
                '現在の選択アイテム
                Dim mItem As Integer
                SlCount = .SelectedItems.Count
                If SlCount = 0 Then Exit Sub
                'すべてのアイテムの選択フラグの初期化
                ReDim LsItem(.Items.Count - 1)
                '選択されたアイテムの数ループ
                For Forui As Integer = 0 To SlCount - 1
                    mItem = .SelectedItems(Forui).Index
                    If mItem = .Items.Count - 1 Then .Focus() : Exit Sub
                    LsItem(mItem) = True
                Next
                '選択のクリア
                .SelectedItems.Clear()
                '後ろから順に処理
                For Forui As Integer = .Items.Count - 2 To 0 Step -1
                    '選択されたデータであれば
                    If LsItem(Forui) = True Then
                        '消去 -> 1つ下のインデックスに追加
                        LsSelect = .Items(Forui)
                        LsSelect.Remove()
                        mItem = Forui + 1
                        'フォーカス座標指定を変更
                        If FtPos = -1 Then FtPos = mItem
                        ' When the removed row was second-to-last, its target position equals the
                        ' shortened count, so it is appended.
                        If mItem = .Items.Count Then
                            .Items.Add(LsSelect)
                        Else
                            .Items.Insert(mItem, LsSelect)
                        End If
                        '選択を設定
                        .Items(mItem).Selected = True

                    End If
                Next
                '終了
                .Focus()
                .EnsureVisible(FtPos)
                .Items(FtPos).Focused = True
            End With
            ReNom()
            RdDr()
            ReList()
        Catch ex As Exception
            If Dbm Then
                ErrMsg(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "イメージの編集"
    Public Sub ImageChangeb()
        ' Declared outside Try so that Finally can dispose whatever images remain in the snapshot.
        ' Fills the five preview slots for rows Ix - 2 to Ix + 2, reusing images already on screen
        ' for rows that stay in view.
        Dim Tps(14) As Image
        Try
            If ListView1.SelectedItems.Count = 0 Then Exit Sub

            Dim IcDl(4) As String
            Dim LbDl(4) As String
            Dim IxDl(4) As Integer
            Dim Ix As Integer
            Ix = ListView1.SelectedItems(0).Index

            Dim Fld(2) As String
            Fld(0) = ""
            Fld(1) = ""
            Fld(2) = ""

            Dim StPc As Integer = 0

            ' Unchecked means no preview window is open, and nothing is touched.
            If TstToolStripMenuItem.Checked = False Then Exit Sub
            With Frm
                For IcCount As Integer = 0 To 4
                    IcDl(IcCount) = .Id(IcCount).Text
                    LbDl(IcCount) = .Lb(IcCount).Text
                    IxDl(IcCount) = .Ix(IcCount)
                Next
                For IcCount = 0 To 14
                    If .Pb(IcCount).Image IsNot Nothing Then Tps(IcCount) = .Pb(IcCount).Image
                Next

                ' Slot StPc follows row i. Example: with row 0 selected, rows -2 and -1 blank
                ' slots 0 and 1, and rows 0, 1 and 2 fill slots 2, 3 and 4. A blank slot gets Ix
                ' -1, which no row index matches.
                For i = Ix - 2 To Ix + 2
                    'データの場所を取得
                    If i < 0 OrElse i > ListView1.Items.Count - 1 Then
                        'データなし
                        '空に指定
                        .Id(StPc).Text = ""
                        .Lb(StPc).Text = ""
                        .Ix(StPc) = -1
                        .Pb(StPc * 3).Image = Nothing
                        .Pb((StPc * 3) + 1).Image = Nothing
                        .Pb((StPc * 3) + 2).Image = Nothing
                    Else
                        'すでにイメージを取り込んでいるなら
                        'そのデータの位置（座標）を保存
                        For JcCount As Integer = 0 To 4
                            ' A match on the row index copies images across slots from the
                            ' snapshot taken above, an empty one included. A copied image is
                            ' taken out of the snapshot, so Finally disposes only images no
                            ' longer shown.
                            If IxDl(JcCount) = i Then
                                .Id(StPc).Text = IcDl(JcCount)
                                .Lb(StPc).Text = LbDl(JcCount)
                                .Ix(StPc) = IxDl(JcCount)
                                .Pb(StPc * 3).Image = Tps(JcCount * 3) : Tps(JcCount * 3) = Nothing
                                .Pb((StPc * 3) + 1).Image = Tps(JcCount * 3 + 1) : Tps(JcCount * 3 + 1) = Nothing
                                .Pb((StPc * 3) + 2).Image = Tps(JcCount * 3 + 2) : Tps(JcCount * 3 + 2) = Nothing
                                GoTo NextPc
                            End If
                        Next
                        Dim LItem = ListView1.Items(i)
                        Dim NmStr As String = LItem.SubItems(2).Text
                        Dim RtStr As String = ""
                        GetSubFileName(NmStr, RtStr, Fld(0), Fld(1), Fld(2))
                        ' Id shows the 1-based row number and Lb the file name. Ix stores the
                        ' 0-based index that the reuse test above compares on the next call.
                        .Id(StPc).Text = LItem.Index + 1
                        .Lb(StPc).Text = Path.GetFileName((LItem.SubItems(2).Text))
                        .Ix(StPc) = i
                        For FCount As Integer = 0 To 2
                            If File.Exists(Fld(FCount)) Then
                                ' The image is read through a stream in memory rather than
                                ' Image.FromFile, which keeps the file locked until the image is
                                ' disposed; the image keeps reading its stream while it lives.
                                .Pb((StPc * 3) + FCount).Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(Fld(FCount))))
                            Else
                                .Pb(StPc * 3 + FCount).Image = Nothing
                            End If
                        Next
                    End If
NextPc:
                    StPc += 1
                Next
            End With
        Catch ex As Exception
            If Dbm Then
                MsgBox(ex.ToString)
            End If
        Finally
            Try
                For IcCount As Integer = 0 To 14
                    If Tps(IcCount) IsNot Nothing Then Tps(IcCount).Dispose()
                Next
            Catch ex As Exception
                If Dbm Then
                    MsgBox(ex.ToString)
                End If
            End Try
        End Try
    End Sub

    Private Sub イメージの再取り込みToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles イメージの再取り込みToolStripMenuItem.Click
        Dim ImgLs() As String
        ' A zero-length array makes the first pass of GetAllImages add nothing, so only the rows
        ' reset to "NoImage" below are processed.
        ReDim ImgLs(-1)
        Dim itmCount As Integer
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            '選択アイテムのイメージを消す
            For itmCount = 0 To .SelectedItems.Count - 1
                With .SelectedItems(itmCount)
                    ' A row whose status becomes "NoImage" is taken up again by GetAllImages. One
                    ' whose KillFile fails keeps its orange message and is left out.
                    If KillFile(.SubItems(2).Text) = True Then
                        .SubItems(8).Text = "NoImage"
                    Else
                        .SubItems(8).Text = "イメージを削除できません"
                        .ForeColor = Color.Orange
                    End If
                End With
            Next
            Tme.Reset()
            Tme.Start()
            GetAllImages(ImgLs)
        End With

    End Sub

    ''' <summary>
    ''' Opens a modal 再生 window on the first selected path. The list is not updated afterwards.
    ''' </summary>
    Private Sub イメージの手動取り込みToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles イメージの手動取り込みToolStripMenuItem.Click
        Dim Plg As 再生
        Dim FileN As String
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            Plg = New 再生
            FileN = .SelectedItems(0).SubItems(2).Text
            If File.Exists(FileN) = False Then Exit Sub
            With Plg
                .PlayName = FileN
                .PlayStart()
                .ShowDialog()
            End With
        End With
    End Sub
    ''' <summary>
    ''' Rows are kept whatever happens. Each selected row with an existing file is marked gray on
    ''' success or red on failure, depending on KillFile.
    ''' </summary>
    Private Sub イメージの削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles イメージの削除ToolStripMenuItem.Click
        If AcOkay() = False Then
            ErrMsg("ファイルが使用中なので処理できません。")
            Exit Sub
        End If
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            Dim Frc As Integer
            For Frc = 0 To .SelectedItems.Count - 1
                With .SelectedItems(Frc)
                    'ファイルの存在
                    If File.Exists(.SubItems(2).Text) Then
                        'ファイルが削除できなかったら
                        If KillFile(.SubItems(2).Text) = False Then
                            .ForeColor = Color.Red
                            .SubItems(8).Text = "イメージの削除に失敗しました。"
                        Else
                            'ファイルが削除可能だった場合の処理
                            .ForeColor = Color.Gray
                            .SubItems(8).Text = "イメージを削除しました"
                        End If
                    End If
                End With
            Next
        End With

    End Sub
#End Region
#Region "チェックマークフィルタ"
    ''' <summary>フィルタのチェックを実行</summary>
    Public Sub FilterCheck()
        ' Marks failing rows by writing "Erase" into column 0, then removes them, so RdDr has to
        ' renumber afterwards. Ck1 compares extensions after CExt, and Ck2 compares rates after
        ' Tk. Ck3 keeps sizes within Pr3a to Pr3b inclusive, Ck4 keeps times within Pr4a to Pr4b,
        ' and Ck5 requires an exact width and height. Ck3 to Ck5 are reached only when Ck1 and Ck2
        ' pass.
        ' Removing rows makes Ps, indexed by position, stale.
        PsFg = False
        ' Example of the range tests: with Pr3a 100 and Pr3b 500, sizes 100 and 500 stay and 600
        ' is marked. With Ck5 and 640 by 360, a 640 by 480 row is marked. Val reads the leading
        ' number of a column and gives 0 for a blank one.
        With ListView1
            Dim i As Integer
            Dim Flt As Single
            Try

                For i = 0 To .Items.Count - 1
                    With .Items(i)
                        ' Rows an import has not reached yet have no info to judge.
                        If .SubItems(8).Text = "NoImage" AndAlso .SubItems(3).Text = "" Then Continue For
                        '拡張子
                        If Ck1 AndAlso (CExt(Pr1) <> CExt(Path.GetExtension(.SubItems(1).Text))) Then
                            .Text = "Erase"
                            'レート
                        ElseIf Ck2 AndAlso (Tk(Pr2) <> Tk(Val(.SubItems(4).Text))) Then
                            .Text = "Erase"
                        Else
                            If Ck3 = True Then
                                Flt = Val(.SubItems(7).Text)
                                'サイズ
                                If (Pr3a > Flt) OrElse (Pr3b < Flt) Then
                                    .Text = "Erase"
                                    Continue For

                                End If
                            End If
                            '時間
                            If Ck4 Then
                                Flt = Val(.SubItems(3).Text)
                                If Pr4a > Flt OrElse Pr4b < Flt Then
                                    .Text = "Erase"
                                    Continue For
                                End If
                            End If
                            '横
                            If Ck5 AndAlso (Pr5a <> Val(.SubItems(5).Text) OrElse Pr5b <> Val(.SubItems(6).Text)) Then
                                .Text = "Erase"
                                Continue For
                            End If
                        End If
                    End With
                Next
                ' Removes the marked rows, advancing only past kept ones. An empty list makes
                ' .Items(0) throw, and the empty Catch ends the method with nothing left to
                ' remove.
                Dim Ds As Integer = 0
                While True
                    If .Items(Ds).Text = "Erase" Then
                        .Items(Ds).Remove()
                    Else
                        Ds += 1
                    End If
                    If Ds = .Items.Count Then Exit While
                End While

            Catch ex As Exception
                '削除に失敗した場合
            End Try

        End With
    End Sub
    Private Sub 選択したファイルを基準にフィルタするToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 選択したファイルを基準にフィルタするToolStripMenuItem.Click
        GoFilter()
    End Sub

    Public Sub GoFilter()
        Dim Fl As J_Filter
        Dim LsSelf As ListViewItem
        With ListView1
            ' Opens J_Filter pre-filled from the first selected row: extension, rate, size from
            ' 0.9 to 1.1 times its own, time from 0.8 to 1.2 times, and the exact width and
            ' height. Example: size 1000 gives 900 to 1100, and time 50 gives 40 to 60. Checks 1,
            ' 2 and 5 start on.
            If .SelectedItems.Count = 0 Then Exit Sub
            LsSelf = .SelectedItems(0)
            Fl = New J_Filter
            With Fl
                .Text = "フィルタ設定( " & LsSelf.Text & " )"

                .CheckBox1.Checked = True
                .CheckBox2.Checked = True
                .CheckBox3.Checked = False
                .CheckBox4.Checked = False
                .CheckBox5.Checked = True

                .T1.Text = Path.GetExtension(LsSelf.SubItems(2).Text)
                .T2.Text = (LsSelf.SubItems(4).Text)
                .T3a.Text = Val(LsSelf.SubItems(7).Text) * 0.9
                .T3b.Text = Val(LsSelf.SubItems(7).Text) * 1.1
                .T4a.Text = Val(LsSelf.SubItems(3).Text) * 0.8
                .T4b.Text = Val(LsSelf.SubItems(3).Text) * 1.2
                .T5a.Text = LsSelf.SubItems(5).Text
                .T5b.Text = LsSelf.SubItems(6).Text

                .ShowDialog()
            End With
        End With
        ' Runs with whatever Ck and Pr values are in place once the dialog closes, whether it was
        ' confirmed or cancelled.
        FilterCheck()
        RdDr()
    End Sub
    ''' <summary>
    ''' Only shows the dialog. No FilterCheck runs here, so new settings first apply at the next
    ''' import or GoFilter.
    ''' </summary>
    Private Sub フィルタ設定ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles フィルタ設定ToolStripMenuItem1.Click
        Dim Fl As J_Filter
        Fl = New J_Filter
        With Fl
            .SetDef()
            .ShowDialog()
        End With
    End Sub
    Private Sub フィルタを初期値に戻すToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles フィルタを初期値に戻すToolStripMenuItem.Click
        ' With every Ck off, FilterCheck keeps all rows and folder imports search *.* again.
        Pr1 = ""
        Pr2 = 0
        Pr3a = 0
        Pr3b = 0
        Pr4a = 0
        Pr4b = 0
        Pr5a = 0
        Pr5b = 0
        Ck1 = False
        Ck2 = False
        Ck3 = False
        Ck4 = False
        Ck5 = False
    End Sub
#End Region
#Region "リストのクリア"
    Private Sub 全てToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 全てToolStripMenuItem.Click
        ' FormReset empties the list and rebuilds its columns, so Ps no longer matches any rows.
        PsFg = False
        FormReset()
        RdDr()
    End Sub
    Private Sub 選択アイテムをクリアToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 選択アイテムをクリアToolStripMenuItem.Click
        ItmClear()
    End Sub
    Private Sub 選択アイテム以外をクリアToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 選択アイテム以外をクリアToolStripMenuItem.Click
        Dim LsCpr() As Boolean
        Dim ForCount As Integer
        Dim Slet As Integer

        ' Slet is reused as a row index inside the first loop. The For bound was taken once, so
        ' the loop still runs once per selected row.
        With ListView1
            'カウント用
            Slet = .SelectedItems.Count
            'カウントが0ならば処理なし
            If Slet = 0 Then Exit Sub
            'すべてのアイテム数の比較用データリスト
            ReDim LsCpr(.Items.Count - 1)
            '選択アイテム分のループ
            For ForCount = 0 To Slet - 1
                'ループ数の判定
                Slet = .SelectedItems(ForCount).Index
                'データ内容の判定
                LsCpr(Slet) = True
            Next
            ' The selection is inverted: everything unflagged is selected, so ItmClear removes
            ' exactly the rows that were not selected.
            .SelectedItems.Clear()
            'リストの選択分だけループを行う
            For ForCount = 0 To .Items.Count - 1
                'フラグが立っていないデータを選択
                If LsCpr(ForCount) = False Then .Items(ForCount).Selected = True
            Next
            .Focus()
        End With
        ItmClear()

    End Sub
    ''' <summary>
    ''' 選択アイテムのクリア
    ''' </summary>
    Public Sub ItmClear()
        ' Rows are removed, so Ps, indexed by position, is stale.
        PsFg = False
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            ' Removes rows from the list only and leaves the files alone. Each removed row leaves
            ' the selection, so SelectedItems(0) is the next one, and the count was taken once at
            ' the start.
            For Ct As Integer = 0 To .SelectedItems.Count - 1
                .SelectedItems(0).Remove()
            Next
        End With
        RdDr()
    End Sub
    Private Sub 未対応アイテムを削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 未対応アイテムを削除ToolStripMenuItem.Click
        ' Removes rows with an empty column 3. These are rows that could not be opened, had an
        ' unsupported format, or were never reached by an import. The index advances only past
        ' kept rows.
        Dim i As Integer = 0
        PsFg = False
        If ListView1.Items.Count = 0 Then Exit Sub
        With ListView1
Pst:        With .Items(i)
                If .SubItems(3).Text = "" Then .Remove() Else i += 1
            End With
            If .Items.Count <> i Then GoTo Pst
        End With
        RdDr()
    End Sub
    Private Sub フォルダへ移動ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles フォルダへ移動ToolStripMenuItem.Click
        Try
            Dim FlPath As String
            With ListView1
                If .SelectedItems.Count = 0 Then Exit Sub
                ' Starting a folder path through the shell opens that folder. Any failure is
                ' ignored.
                FlPath = Path.GetDirectoryName(.SelectedItems(0).SubItems(2).Text)
                Process.Start(FlPath)
            End With
        Catch ex As Exception
        End Try
    End Sub
    Private Sub 関連付けられたアプリケーションで開くToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 関連付けられたアプリケーションで開くToolStripMenuItem.Click
        Try
            Dim FlNam As String
            With ListView1
                If .SelectedItems.Count = 0 Then Exit Sub

                ' The shell opens the file with its associated application. A failure is ignored.
                FlNam = .SelectedItems(0).SubItems(2).Text
                '起動
                Process.Start(FlNam)
            End With

        Catch ex As Exception
        End Try
    End Sub
    Private Sub 設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 設定ToolStripMenuItem.Click
        Dim Fd As Setting
        Try
            ' The preview is closed first, and Frm may be Nothing, hence the Try. After the modal
            ' Setting dialog, FormReset empties the list, so rows have to be imported again.
            TstToolStripMenuItem.Checked = False
            Frm.Dispose()
        Catch ex As Exception

        End Try

        Fd = New Setting
        Fd.ShowDialog()
        FormReset()
        RdDr()
    End Sub
    Private Sub 指定フォルダへ移動(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem5.Click
        MoveFol()
    End Sub

    Public Sub MoveFol()
        Try
            '重複リネームの確認用
            Dim RnFg As Boolean
            Dim RnCo As Integer
            Dim Jcm As Integer

            Dim DstD() As String
            Dim DirName As String
            If AcOkay() = False Then
                ErrMsg("ファイルが使用中なので処理できません。")
                Exit Sub
            End If
            With ListView1
                ' Moves the selected files and their side files into a chosen folder. The first
                ' pass checks every target and asks at most once, through RnFg, whether to go on
                ' when a name exists or CheckName reports a clash.
                If .SelectedItems.Count = 0 Then Exit Sub
                'フルパス配列
                ReDim DstD(.SelectedItems.Count - 1)

                With FolderBrowserDialog1
                    .Description = "移動先の指定"
                    '先ずダイアログを表示
                    If .ShowDialog() <> DialogResult.OK Then Exit Sub
                    If Directory.Exists(.SelectedPath) Then DirName = .SelectedPath Else Exit Sub
                End With

                '取得ファイル数分データにファイル名を追加＆重複のチェック
                For Jkm As Integer = 0 To .SelectedItems.Count - 1
                    DstD(Jkm) = Path.Combine(DirName, Path.GetFileName(.SelectedItems(Jkm).SubItems(2).Text))
                    If File.Exists(DstD(Jkm)) And Not RnFg Then
                        If MsgBox("名前が重複するファイルがあります。" & vbLf & _
                                  "自動リネームを使うとファイルの順番が崩れる恐れがあります。" & vbLf & _
                                  "リネームしてもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "リネームの確認") = MsgBoxResult.Yes Then
                            RnFg = True
                        Else
                            ErrMsg("処理を中断します。")
                            Exit Sub
                        End If

                    End If
                Next
                If CheckName(DstD) = False And Not RnFg Then
                    If MsgBox("名前が重複するファイルがあります。" & vbLf & _
                              "自動リネームを使うとファイルの順番が崩れる恐れがあります。" & vbLf & _
                              "リネームしてもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "リネームの確認") = MsgBoxResult.Yes Then
                        RnFg = True
                    Else
                        ErrMsg("処理を中断します。")
                        Exit Sub
                    End If
                End If
                '第二フルパス配列
                ReDim DstD(0)

                ' The second pass moves one row at a time. A False from GetFileName skips that row
                ' without counting it as a failure, and a ReNameRu failure is counted in RnCo and
                ' marked orange.
                CrDir(DirName, True)
                For Jcm = 0 To .SelectedItems.Count - 1
                    With .SelectedItems(Jcm)
                        DstD(0) = Path.Combine(DirName, Path.GetFileName(.SubItems(2).Text))
                        If GetFileName(DstD(0)) = False Then Continue For
                        If ReNameRu(.SubItems(2).Text, DstD(0)) = False Then
                            .SubItems(8).Text = "移動に失敗しました。"
                            .ForeColor = Color.Orange
                            RnCo += 1
                        Else
                            .SubItems(8).Text = "フォルダを移動しました。"
                            .ForeColor = Color.Green
                            .SubItems(2).Text = DstD(0)
                            .SubItems(1).Text = Path.GetFileName(DstD(0))
                        End If
                    End With
                Next
                Jcm = .SelectedItems.Count
                ' Three summaries: every row failed, some failed, or none did. The moved count is
                ' the selection size minus RnCo.
                If RnCo <> 0 Then
                    If RnCo = Jcm Then
                        ErrMsg(RnCo.ToString & "個のファイルの移動に失敗しました。")
                    Else
                        ErrMsg((Jcm - RnCo) & "個のファイルを移動しましたが" & vbLf & _
                               RnCo.ToString & "個のファイルの移動に失敗しました。")
                    End If
                Else
                    IfoMsg(Jcm.ToString & "個のファイルを移動しました。")
                End If
            End With
            RdDr()
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "リスト再描画"
    ''' <summary>
    ''' リストの再描画を行う
    ''' </summary>
    Private Sub RdDr()
        ' Every change to the list ends here, with column widths refit and column 0 renumbered.
        ListWid()
    End Sub

    ''' <summary>
    ''' リストの横幅とデータ順位の調整
    ''' </summary>
    Private Sub ListWid()
        With ListView1
            'リストの横幅を変更
            For Ce As Integer = 0 To .Columns.Count - 1
                ' A width of -2 lets the ListView size each column automatically.
                .Columns(Ce).Width = -2
            Next
            ' Column 0 becomes 1 to Count on every redraw. That is why ReNom has to read the old
            ' numbers before this runs.
            For i As Integer = 1 To .Items.Count
                .Items(i - 1).Text = i.ToString
            Next
            '再描画の開始
            .Refresh()
        End With
    End Sub
#End Region
    ''' <summary>
    ''' True means "leave this file out": its parent folder's name equals D_Fol, CheckSys returns
    ''' False for it, or its exact path is already in column 2 of a row.
    ''' </summary>
    Private Function D_Check(C_Files) As Boolean
        'パスの最後尾をディレクトリ名とする
        Dim DirN() As String
        Dim DirN2 As String
        DirN2 = Path.GetDirectoryName(C_Files)
        'テンポラリフォルダで生成されるフォルダをリストから無視する

        DirN = DirN2.Split(Path.DirectorySeparatorChar)
        If DirN(DirN.Length - 1) = D_Fol Then Return True
        'フォルダの存在するファイルはシステムファイルとして捕捉
        If CheckSys(C_Files) = False Then Return True

        With ListView1
            For ForI As Integer = 0 To .Items.Count - 1
                If .Items(ForI).SubItems(2).Text = C_Files Then Return True
            Next
        End With
        Return False

    End Function
    ''' <summary>
    ''' 選択時の処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Try
            ' Ignored while EvCan is up. Otherwise a click refreshes the status labels and redraws
            ' the list.
            If EvCan Then Exit Sub
            VwStatus()

            RdDr()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' ＢＭＰなのかＪＰＧなのか？
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VwStatus()
        With ToolStripStatusLabel1
            ' Sz 0 is shown as 原寸, and any other value as a size in pixels.
            If Svm = 0 Then .Text = "保存形式：BMP" Else .Text = "保存形式：JPG"
        End With
        With ToolStripStatusLabel2
            If Sz = 0 Then .Text = "サムネイルのサイズ：原寸" Else .Text = "サムネイルのサイズ：" & Sz.ToString & " Px"
        End With
    End Sub
    ''' <summary>
    ''' すべて選択を行なうタイプのイベント
    ''' </summary>
    ''' <param name="Pos">選択座標の総合体</param>
    ''' <param name="Lrc">下部配列座標</param>
    ''' <remarks></remarks>
    Public Sub TopFocus(ByVal Pos() As Integer, Optional ByVal Lrc As Integer = 0)
        ' Works on Fms.ListView1, not this form's list. Focus ends on the last position given, and
        ' scrolling shows the rows on either side of Pos(0) before Pos(0) itself, so Pos(0) is
        ' what stays in view. An empty Pos throws at Pos(0), and the exception is swallowed.
        Try
            With Fms.ListView1
                .SelectedItems.Clear()
                Dim Lct As Integer
                For ShCount As Integer = 0 To Pos.Length - 1
                    .Items(Pos(ShCount)).Selected = True
                    .Items(Pos(ShCount)).Focused = True
                Next
                Lct = Pos(0)

                If (Lct + 1) < .Items.Count Then .EnsureVisible(Lct + 1)
                If (Lct - 1) > -1 Then .EnsureVisible(Lct - 1)
                .EnsureVisible(Lct)
            End With
            RdDr()
        Catch ex As Exception

        End Try
    End Sub
#Region "画像プレビュー"
    Private Sub イメージプレビュー(sender As System.Object, e As System.EventArgs) Handles TstToolStripMenuItem.Click
        Try
            ' Opening creates a new MainFrm and fills its slots through ReList before Show.
            ' Closing disposes it, which is why other methods dispose Frm inside Try.
            If TstToolStripMenuItem.Checked = True Then
                TstToolStripMenuItem.Checked = False
                Frm.Close()
                Frm.Dispose()
            Else
                TstToolStripMenuItem.Checked = True
                Frm = New MainFrm
                Frm.Scg()
                ReList()
                Frm.Show()
            End If
        Catch ex As Exception
            If Dbm Then
                ErrMsg(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 選択されたイメージを再表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReList()
        ' Like ImageChangeb, but all five slots are always reloaded from disk after Frm.FormReset.
        ' The selection is saved first and restored at the end.
        Try
            Dim TPath(2) As String

            Dim Slc() As Integer
            Dim InC As Integer
            Dim VwC As Integer
            Dim SlIx As Integer
            TPath(0) = ""
            TPath(1) = ""
            TPath(2) = ""
            'イベント用フラグに接続

            EvCan = True
            'ウインドウが存在しなければ中止
            If TstToolStripMenuItem.Checked = False Then Exit Sub
            With ListView1

                '選択されたアイテムの座標を得る
                ReDim Slc(.SelectedItems.Count - 1)
                For FCount As Integer = 0 To Slc.Length - 1
                    Slc(FCount) = .SelectedItems(FCount).Index
                Next
            End With
            Frm.FormReset()
            'サブウインドウのリストの一部を更新（サムネイル）
            With ListView1
                '選択アイテムの座標を取得

                If .SelectedItems.Count = 0 Then Exit Sub
                SlIx = .SelectedItems(0).Index

                '選択アイテムの前後を表示するループ
                For SrchCount As Integer = SlIx - 2 To SlIx + 2
                    ' Example: with SlIx 1, row -1 blanks slot 0 and rows 0 to 3 fill slots 1 to
                    ' 4. InC moves 3 picture boxes per slot and VwC one label set.
                    If SrchCount >= .Items.Count OrElse SrchCount < 0 Then
                        Frm.Id(VwC).Text = ""
                        Frm.Lb(VwC).Text = ""
                        Frm.Ix(VwC) = -1
                        Frm.Pb(InC).Image = Nothing
                        Frm.Pb(InC + 1).Image = Nothing
                        Frm.Pb(InC + 2).Image = Nothing
                    Else
                        Dim LItem = .Items(SrchCount)
                        'ファイルの存在
                        Dim NmStr As String = LItem.SubItems(2).Text
                        Dim RtStr As String = ""
                        GetSubFileName(NmStr, RtStr, TPath(0), TPath(1), TPath(2))
                        'データの保持
                        Frm.Id(VwC).Text = (LItem.Index + 1)
                        Frm.Lb(VwC).Text = Path.GetFileName((LItem.SubItems(2).Text))
                        Frm.Ix(VwC) = SrchCount

                        'データの場所を取得
                        For FCount As Integer = 0 To 2
                            If File.Exists(TPath(FCount)) Then
                                ' The image keeps reading its stream, so it gets one in memory.
                                Frm.Pb(InC + FCount).Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(TPath(FCount))))
                            Else
                                Frm.Pb(InC + FCount).Image = Nothing
                            End If
                        Next
                    End If
                    InC += 3
                    VwC += 1
                Next

                'バックアップから再描画
                For ActC As Integer = 0 To Slc.Length - 1
                    ' The indexes saved before Frm.FormReset are reselected, so a selection of
                    ' several rows survives the refresh.
                    .Items(Slc(ActC)).Selected = True
                Next
            End With

        Catch ex As Exception
            If Dbm Then
                ErrMsg(ex.ToString)
            End If
        Finally
            ' Frm is Nothing or disposed while the preview is closed.
            If TstToolStripMenuItem.Checked Then
                With Frm.Panel1
                    .ScrollControlIntoView(Frm.P4)
                    .ScrollControlIntoView(Frm.P2)
                    .ScrollControlIntoView(Frm.P3)
                End With
            End If
            ' Set on every exit, so the status label ends up showing dbi after each preview
            ' refresh.
            ToolStripStatusLabel1.Text = dbi.ToString

            'イベント用フラグの解除
            EvCan = False
        End Try
    End Sub
    Public Sub ReTopFocus()
        Try
            ' Copies this list's selection, by index, onto Sfm's list, which SmList builds in the
            ' same row order. If Sfm is Nothing, the exception is swallowed.
            Sfm.ListView1.SelectedItems.Clear()

            With ListView1
                If .SelectedItems.Count = 0 Then Exit Sub
                Dim SlC As Integer
                For SCount As Integer = 0 To .SelectedItems.Count - 1
                    SlC = .SelectedItems(SCount).Index
                    Sfm.ListView1.Items(SlC).Selected = True
                Next
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds Sfm's list with one item per ShowView row. Its subitems are the three still paths,
    ''' the row index and, at 5, the full path. ImIndex chooses the still shown, with -1 meaning
    ''' Sfm.NowPos. Example: ImIndex 0 reads subitem 1, the first still.
    ''' </summary>
    Public Sub SmList(ImIndex As Integer)
        Try
            Dim STr() As String
            Dim SAs As String
            ReDim STr(3)
            Dim ImSCount As Integer
            'ウインドウが存在しなければ中止
            If Snw.Checked = False Then Exit Sub

            With Sfm
                If ImIndex = -1 Then ImIndex = .NowPos

                With .ImageList1
                    .Images.Clear()
                    .ImageSize = New Size(Sfm.H_Size, Sfm.H_Size)

                End With
                Dim SlctC() As String

                With .ListView1
                    ' The selected full paths are saved before Clear, so the selection can be
                    ' restored by path afterwards.
                    ReDim SlctC(.SelectedItems.Count - 1)
                    For SrcCount As Integer = 0 To SlctC.Length - 1
                        SlctC(SrcCount) = .SelectedItems(SrcCount).SubItems(5).Text
                    Next

                    .Clear()
                    .View = View.LargeIcon
                    .LargeImageList = Sfm.ImageList1

                    .ShowItemToolTips = True

                    For i As Integer = 0 To ListView1.Items.Count - 1
                        SAs = ListView1.Items(i).SubItems(2).Text
                        GetSubFileName(SAs, STr(0), STr(1), STr(2), STr(3))
                        With .Items.Add(Path.GetFileName(SAs), -1)
                            .SubItems.Add(STr(1))
                            .SubItems.Add(STr(2))
                            .SubItems.Add(STr(3))
                            .SubItems.Add(i.ToString)
                            .SubItems.Add(SAs)
                            .ToolTipText = SAs
                        End With
                    Next
                End With

                For iMCount As Integer = 0 To ListView1.Items.Count - 1
                    SAs = .ListView1.Items(iMCount).SubItems(ImIndex + 1).Text
                    'ファイルの存在
                    If File.Exists(SAs) Then
                        ' A missing image leaves the row at ImageIndex -1 with no picture, so
                        ' image indexes do not line up with row indexes.
                        ' The image keeps reading its stream, so it gets one in memory.
                        .ImageList1.Images.Add(Image.FromStream(New MemoryStream(File.ReadAllBytes(SAs))))
                        .ListView1.Items(iMCount).ImageIndex = .ImageList1.Images.Count - 1
                    End If
                Next

                ImSCount = -1
                With .ListView1
                    ' The first match found becomes the focused item, and every item whose path
                    ' matches a saved one is reselected.
                    For LsPos As Integer = 0 To SlctC.Length - 1
                        For IRCount As Integer = 0 To .Items.Count - 1

                            With .Items(IRCount)
                                If SlctC(LsPos) = .SubItems(5).Text Then
                                    If ImSCount = -1 Then ImSCount = IRCount
                                    .Selected = True
                                End If
                            End With
                        Next
                    Next
                    .Items(ImSCount).Focused = True
                End With


                .Show()
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Snw_Click(sender As System.Object, e As System.EventArgs) Handles Snw.Click
        Try
            ' Opening hides this form and shows Sfm modally, so the code after ShowDialog runs
            ' only once the thumbnail window has closed. Finally disposes Sfm on both paths.
            If Snw.Checked = True Then
                Snw.Checked = False
                Sfm.Close()
                Sfm.Dispose()
            Else
                Snw.Checked = True
                Sfm = New Samnail
                SmList(0)
                Me.Visible = False
                Sfm.ShowDialog()
                Sfm.Dispose()
            End If
        Catch ex As Exception
            If Dbm Then
                ErrMsg(ex.ToString)
            End If
        Finally
            Sfm.Dispose()
        End Try
    End Sub
#End Region
#Region "リストのソートのシンボルとしてドラッグ対応"
    ''' <summary>
    ''' The static locals keep the press position and the two flags between MouseMove events.
    ''' </summary>
    Private Sub ShowView_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, ListView1.MouseMove
        'ダグ＆ドロップの平面座標
        Static Mse_X As Integer
        'マウスのドラッグ状況
        Static Mfg As Boolean
        Static Mse_Y As Integer
        'ドラッグを行わないフラグ
        Static Ssfg As Boolean
        Try
            With ListView1
                'マウスが左クリックにあるとき
                If (MouseButtons And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then
                    '選択が存在しないなら
                    If .SelectedItems.Count = 0 Then
                        'ドラグ＆ドロップを防ぐ
                        Ssfg = True
                        Exit Sub
                    End If
                    '座標の一次指定
                    If Mfg = False Then
                        '選択されたアイテムでマウスダウンしたら、平面座標で返す
                        Mse_X = Cursor.Position.X
                        Mse_Y = Cursor.Position.Y
                        Mfg = True
                    End If
                Else
                    'クリックせずにマウスが移動した時
                    'クリックフラグのクリア
                    Mfg = False
                    Ssfg = False
                    Exit Sub
                End If
                '選択と再生時間中
                If Mfg = True And Ssfg = False Then
                    '初期座標から5以上ズレていたら
                    If Math.Abs(Cursor.Position.X - Mse_X) <= 5 AndAlso _
                        Math.Abs(Cursor.Position.Y - Mse_Y) <= 5 Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                'ファイルの場所＋選択されたファイル場所を保持するファイル数（ファイルパス分フォルダ１つ追加）
                Dim Moto(.SelectedItems.Count) As String
                'トップには指定したフォルダを入れる
                Moto(0) = DmFol
                For i As Integer = 1 To .SelectedItems.Count
                    Moto(i) = .SelectedItems(i - 1).SubItems(2).Text
                Next
                '重複ファイルの確認及び名前の取り込み
                If CheckDbName(Moto) = False Then
                    ErrMsg("重複ファイル名があるので移動できません。")
                    Exit Sub
                End If
                If D3Make(Moto) = False Then
                    ErrMsg("サムネイル画像を移動できません。")
                    Exit Sub
                End If
                'ファイルデータにD3のファイルを追加した状態でデータを生成
                Dim Dobj As New DataObject(DataFormats.FileDrop, Moto)
                '(エフェクトの確認)
                If (ModifierKeys And Keys.Control) = Keys.Control Then
                    ListView1.DoDragDrop(Dobj, DragDropEffects.Copy)
                Else
                    ListView1.DoDragDrop(Dobj, DragDropEffects.Move)
                End If

                'ダグ＆ドロップの実現のためループ
                While True
                    ' Waits for the left button to be released, so the next MouseMove sees it up
                    ' and clears Mfg. Then FileNoneCheck removes rows whose files left with the
                    ' drop.
                    If (Windows.Forms.Control.MouseButtons And Windows.Forms.MouseButtons.Left) = Nothing Then Exit While
                    Application.DoEvents()
                End While

                'リストから削除されたファイルを削除
                FileNoneCheck()
            End With
        Catch ex As Exception
            If Dbm Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' リストにあるファイルの存在確認
    ''' </summary>
    Private Sub FileNoneCheck()
        'ファイル名を代入
        Dim i As Integer
        ' Only selected rows are checked. A missing file gets KillFile, and its result decides
        ' between the "Delete" mark and a message. The sweep below then removes every marked row
        ' anywhere in the list.
        Dim FileS As String

        With ListView1
            For ForCount As Integer = 0 To .SelectedItems.Count - 1
                FileS = .SelectedItems(ForCount).SubItems(2).Text
                If File.Exists(FileS) = False Then
                    If KillFile(FileS) = False Then
                        .SelectedItems(ForCount).SubItems(8).Text = "削除できないイメージがありました。"
                    Else
                        .SelectedItems(ForCount).SubItems(8).Text = "Delete"
                    End If
                End If
            Next
            ' Rows marked "Delete" are removed, which makes Ps stale. The index advances only when
            ' a row stays.
            PsFg = False
            i = 0
            While True
                If .Items(i).SubItems(8).Text = "Delete" Then
                    .Items(i).Remove()
                Else
                    i += 1
                End If
                If .Items.Count = i Then
                    Exit While
                End If
            End While
        End With
    End Sub
#End Region
#Region "ファイルコピー"
    Private Sub 最初のイメージを使用ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 最初のイメージを使用ToolStripMenuItem1.Click
        FiCopy(0)
    End Sub
    Private Sub 中間のイメージを使用ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 中間のイメージを使用ToolStripMenuItem1.Click
        FiCopy(1)

    End Sub
    Private Sub 最後のイメージを使用ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles 最後のイメージを使用ToolStripMenuItem1.Click
        FiCopy(2)
    End Sub
    ''' <summary>
    ''' 画像の複写とファイル移動
    ''' </summary>
    ''' <param name="IndexX"></param>
    ''' <remarks></remarks>
    Private Sub FiCopy(IndexX As Integer)
        ' Copies the still chosen by IndexX, where 0 to 2 select GetSubFileName outputs 1 to 3, to
        ' a chosen .jpg. The video then moves into an MtData folder beside it under the jpg's
        ' name. Example: D:\v\clip.avi saved as E:\o\cover.jpg gives E:\o\MtData\cover.avi.
        Try
            Dim Lps As String
            Dim Flps() As String
            ReDim Flps(3)
            Flps(0) = ""
            Flps(1) = ""
            Flps(2) = ""
            Flps(3) = ""
            With ListView1
                If .SelectedItems.Count = 0 Then Exit Sub
                Lps = .SelectedItems(0).SubItems(2).Text
                If File.Exists(Lps) = False Then Exit Sub
                GetSubFileName(Lps, Flps(0), Flps(1), Flps(2), Flps(3))
                If File.Exists(Flps(IndexX + 1)) = False Then
                    ErrMsg("画像がありません")
                    Exit Sub
                End If
            End With


            Dim FName As String

            FName = Path.GetFileNameWithoutExtension(Lps)
            Dim LpsDir As String

            LpsDir = Path.GetDirectoryName(Lps)

            Dim FjPath As String = Path.Combine(LpsDir, FName & ".jpg")

            With SaveFileDialog1
                .Title = "ファイルの保存"
                .FileName = FjPath
                .Filter = "JPGイメージ|*.jpg"
                If .ShowDialog() <> DialogResult.OK Then Exit Sub
                FjPath = .FileName
            End With
            FName = Path.GetDirectoryName(FjPath)
            Dim MtData As String = Path.Combine(FName, "MtData")
            If Directory.Exists(MtData) = False Then
                Directory.CreateDirectory(MtData)
            End If
            ' File.Copy does not overwrite, so an existing target throws and the empty Catch ends
            ' the method before the video moves. Only the video is moved; its side files stay
            ' where they were.
            File.Copy(Flps(IndexX + 1), FjPath)
            ' The video takes the picture's name with its own extension.
            FjPath = Path.ChangeExtension(Path.GetFileName(FjPath), Path.GetExtension(Lps))
            FjPath = Path.Combine(MtData, FjPath)
            '元のファイルを移動
            File.Move(Lps, FjPath)
            ' The row follows the video to its new place.
            With ListView1.SelectedItems(0)
                .SubItems(1).Text = Path.GetFileName(FjPath)
                .SubItems(2).Text = FjPath
            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "デコレーション表示"
    Private Sub 全てのアイテムを並べ替えるToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 全てのアイテムを並べ替えるToolStripMenuItem.Click
        SortAll()
    End Sub
    Private Sub 選択したアイテム以降のみ並べ替えるToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 選択したアイテム以降のみ並べ替えるToolStripMenuItem.Click
        SortNo()
    End Sub
#End Region

    Private Sub 全自動で並べ替える_Click(sender As System.Object, e As System.EventArgs) Handles 全自動で並べ替える.Click
        AllAuto()
    End Sub
    ''' <summary>
    ''' 全自動で並べ替える
    ''' </summary>
    Public Sub AllAuto()
        ' Like SortAll, but the start row is chosen automatically instead of taken from the
        ' selection.
        Dim KpX As Integer
        Dim KpY As Integer
        Dim MaX As Integer
        Dim i As Integer
        'ビューウインドウを閉じて再生ウインドウも閉じて表示
        '閉じる
        Try
            ' Frm and Sfm may be Nothing or already disposed, hence the separate Try blocks.
            ' Whether they reopen afterwards depends on ReWinP and ReWinS.
            Frm.Dispose()
            TstToolStripMenuItem.Checked = False
        Catch ex As Exception

        End Try
        Try
            Sfm.Dispose()
            Snw.Checked = False
        Catch ex As Exception

        End Try

        Me.Visible = True


        ' Ps is rebuilt only when PsFg is down. A False from GetSortItem, for an empty list, no
        ' selection, 中断 or an error, ends the command.
        If PsFg = False Then
            If GetSortItem() = False Then Exit Sub
        End If
        MaX = 0
        ' i holds the lowest positive score found so far, so it starts above any score.
        i = Integer.MaxValue
        ' The start is the row KpX that owns the lowest positive entry anywhere in Ps. Example: if
        ' Ps(2,0) = 5 is the smallest positive value, row 2 starts. With no positive entry, MaX
        ' stays 0.
        For KpX = 0 To ListView1.Items.Count - 1
            For KpY = 0 To ListView1.Items.Count - 1
                If Ps(KpX, KpY) < i AndAlso Ps(KpX, KpY) > 0 Then
                    i = Ps(KpX, KpY)
                    MaX = KpX
                End If
            Next
        Next
        With ListView1
            .SelectedItems.Clear()
            With .Items(MaX)
                .Selected = True
                .Focused = True
            End With
        End With

        SortItemA()
        ' ReWinS and ReWinP reopen the thumbnail and preview windows after the sort and are then
        ' cleared, so they apply to this one sort only.
        If ReWinS = True Then
            Snw.Checked = True
            Sfm = New Samnail
            SmList(0)
            Me.Visible = False
            Sfm.ShowDialog()
            Sfm.Dispose()
        End If

        If ReWinP = True Then
            TstToolStripMenuItem.Checked = True
            Frm = New MainFrm
            Frm.Scg()
            ReList()
            Frm.Show()
        End If
        ReWinP = False
        ReWinS = False
    End Sub
#Region "デコレーション実行"
    ''' <summary>
    ''' The chain starts at the first selected row and reorders every row in the list.
    ''' </summary>
    Public Sub SortAll()
        Try
            Frm.Dispose()
            TstToolStripMenuItem.Checked = False
        Catch ex As Exception

        End Try
        Try
            Sfm.Close()
            Snw.Checked = False
        Catch ex As Exception

        End Try
        Me.Visible = True
        If PsFg = False Then
            If GetSortItem() = False Then Exit Sub
        End If

        SortItemA()
        If ReWinS = True Then
            Snw.Checked = True
            Sfm = New Samnail
            SmList(0)
            Me.Visible = False
            Sfm.ShowDialog()
            Sfm.Dispose()
        End If

        If ReWinP = True Then
            TstToolStripMenuItem.Checked = True
            Frm = New MainFrm
            Frm.Scg()
            ReList()
            Frm.Show()
        End If
        ReWinP = False
        ReWinS = False
    End Sub

    ''' <summary>
    ''' 選択したアイテム以降のみ並べ替える
    ''' </summary>
    Public Sub SortNo()
        Try
            Frm.Dispose()
            TstToolStripMenuItem.Checked = False
        Catch ex As Exception

        End Try
        Try
            Sfm.Close()
            Snw.Checked = False
        Catch ex As Exception

        End Try
        Me.Visible = True
        If PsFg = False Then
            If GetSortItem() = False Then Exit Sub
        End If
        SortItemB()
        If ReWinS = True Then
            Snw.Checked = True
            Sfm = New Samnail
            SmList(0)
            Me.Visible = False
            Sfm.ShowDialog()
            Sfm.Dispose()
        End If

        If ReWinP = True Then
            TstToolStripMenuItem.Checked = True
            Frm = New MainFrm
            Frm.Scg()
            ReList()
            Frm.Show()
        End If
        ReWinP = False
        ReWinS = False
    End Sub
    ''' <summary>
    ''' Builds Ps for the current rows and returns True only when the whole matrix is done. On
    ''' success Button4 stays enabled and the list disabled, for the SortItem routine that follows
    ''' to restore.
    ''' </summary>
    Public Function GetSortItem() As Boolean
        Try
            Dim St1() As String
            Dim St2() As String
            Dim LtList(1) As String
            Dim SSt As String
            Dim SEn As String
            Dim CounI As Integer
            Dim CounJ As Integer
            Dim T As Integer
            LtList(0) = ""
            LtList(1) = ""
            Tfg = False
            Button3.Enabled = False
            Button4.Enabled = True
            ListView1.Enabled = False
            ToolStripStatusLabel1.Text = "ソート中"
            Try
                ' Whatever is in KrF is deleted before MakeImage runs, and a failure to delete is
                ' ignored.
                If Directory.Exists(KrF) = True Then Directory.Delete(KrF, True)
            Catch ex As Exception

            End Try

            With ListView1
                T = .Items.Count - 1
                ' An empty list or no selection returns False. Finally then re-enables the list,
                ' since PsFg is still down.
                If T = -1 Then Return False
                If .SelectedItems.Count = 0 Then Return False
                ReDim St1(T)
                ReDim St2(T)
                ToolStripProgressBar1.Maximum = T
                For Cunt As Integer = 0 To T
                    ToolStripStatusLabel2.Text = "画像の処理" & (Cunt + 1) & " / " & (T + 1)
                    ToolStripProgressBar1.Value = Cunt
                    Application.DoEvents()
                    '中断処理
                    If Tfg = True Then Return False

                    'ファイルの場所
                    With .Items(Cunt).SubItems(2)
                        '保存先ファイル名の取得(0が型,1-3が写真名）
                        GetSubFileName(.Text, "", LtList(0), "", LtList(1))
                        If File.Exists(LtList(0)) AndAlso File.Exists(LtList(1)) Then
                            SSt = MakeImage(LtList(0))
                            SEn = MakeImage(LtList(1))
                            If SSt <> "-Err" AndAlso SEn <> "-Err" Then
                                St1(Cunt) = SSt
                                St2(Cunt) = SEn
                            Else
                                St1(Cunt) = ""
                                St2(Cunt) = ""
                            End If
                        End If
                    End With
                Next
                ' The progress value CounI * T + CounJ peaks at T * T. Example: with T 4, the last
                ' pair (3,4) gives 12 + 4 = 16.
                ToolStripProgressBar1.Maximum = T * T
                ReDim Ps(T, T)

                ' Each pair is compared both ways, once for each order. The diagonal stays 0.
                For CounI = 0 To T
                    For CounJ = CounI + 1 To T
                        '画像照合
                        ToolStripStatusLabel2.Text = "画像照合" & (CounI + 1) & " - " & (CounJ + 1) & " / " & (T + 1)
                        ToolStripProgressBar1.Value = CounI * T + CounJ
                        Application.DoEvents()
                        If Tfg = True Then Return False

                        ' File.Exists is False for Nothing and for "", so a row without usable
                        ' stills gets -2 in both directions. The sorts follow only values above 0,
                        ' so such a row can never be linked.
                        If File.Exists(St1(CounJ)) AndAlso File.Exists(St2(CounI)) Then
                            ' Ps(I, J) compares the first image of J with the last image of I,
                            ' that is how well J follows I, and Ps(J, I) how well I follows J.
                            Ps(CounI, CounJ) = Lps(St1(CounJ), St2(CounI))
                            Ps(CounJ, CounI) = Lps(St1(CounI), St2(CounJ))
                        Else
                            Ps(CounI, CounJ) = -2
                            Ps(CounJ, CounI) = -2

                        End If
                    Next
                Next
            End With
            ' Set only once every pair is filled. Until then a partial Ps is never used, because
            ' PsFg stays False.
            PsFg = True
            Return True

        Catch ex As Exception
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripProgressBar1.Value = 0
            Button3.Enabled = False
            Button4.Enabled = False
            ListView1.Enabled = True
            PsFg = False
            Return False
        Finally
            If PsFg = False Then
                ToolStripStatusLabel1.Text = ""
                Button4.Enabled = False
                ListView1.Enabled = True
            End If
        End Try
    End Function
    ''' <summary>
    ''' Greedy chaining from the selected row: each step appends the unplaced row with the highest
    ''' positive Ps(current, k) and makes it current. Ties keep the lower index because the test is
    ''' strict. Example: Ps(0,1) 40 and Ps(0,2) 75 place row 2 next, in blue.
    ''' </summary>
    Public Sub SortItemA()
        Dim el() As ListViewItem

        Dim MaxY As Integer
        Dim MaxP As Integer
        Dim MaxK As Integer

        Dim Maxfg As Integer
        ' A 中断 of an earlier sort does not stop this one.
        Tfg = False
        Try
            With ListView1
                MaxY = .Items.Count - 1
                Dba("並べ替え用リストの生成")
                ReDim el(MaxY)
                For ForCount As Integer = 0 To MaxY
                    el(ForCount) = .Items(ForCount)
                Next

                ' The first selected row must exist. Without one, the exception goes to Catch and
                ' the list is left unchanged.
                MaxP = .SelectedItems(0).Index


                ' el keeps every ListViewItem by its old position, which is also its Ps index,
                ' while FormReset empties the list so the same objects can be added back.
                FormReset()
                Dim Dtf As ListViewItem = .Items.Add(el(MaxP))

                Dtf.ForeColor = Color.Blue
                Dtf.SubItems(8).Text = "基点です"

                ' Nothing in el marks a row as placed. The search skips such rows, and the
                ' leftover loop adds only the rows that are not.
                el(MaxP) = Nothing

                While True
                    Maxfg = 0
                    MaxK = -1
                    For ForCount As Integer = 0 To MaxY
                        If Ps(MaxP, ForCount) > Maxfg AndAlso el(ForCount) IsNot Nothing AndAlso MaxP <> ForCount Then
                            Maxfg = Ps(MaxP, ForCount)
                            MaxK = ForCount
                        End If
                        Application.DoEvents()
                        ' A 中断 ends the chain; the rows not placed yet still go back, in red.
                        If Tfg Then Exit While
                    Next
                    If MaxK = -1 Then Exit While
                    Dtf = .Items.Add(el(MaxK))
                    ' Only positive scores reach here, so orange covers 1 to 30. A score above 100
                    ' keeps the row's earlier colour.
                    Select Case Maxfg
                        Case 0 To 30
                            Dtf.ForeColor = Color.Orange
                        Case 31 To 60
                            Dtf.ForeColor = Color.Green
                        Case 61 To 100
                            Dtf.ForeColor = Color.Blue
                    End Select
                    Dtf.SubItems(8).Text = "適合率 " & Maxfg.ToString & " %"
                    el(MaxK) = Nothing
                    MaxP = MaxK
                    Dba("適合..." & MaxP.ToString & " : " & MaxK.ToString & " / " & Maxfg.ToString & "%")
                End While
                ' Rows that no chain reached, including rows with no positive score and rows left
                ' when 中断 stopped the chain, go to the end in their old order.
                For i As Integer = 0 To MaxY
                    If el(i) IsNot Nothing Then
                        With .Items.Add(el(i))
                            .ForeColor = Color.Red
                            .SubItems(8).Text = "適合しませんでした"
                        End With
                    End If
                Next
                ReList()
                ' ReNom reads the old numbers in column 0, so it runs before ListWid renumbers.
                ReNom()
                ListWid()
            End With
        Catch ex As Exception
            Dba(ex.ToString)
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripProgressBar1.Value = 0
            Button3.Enabled = False
            Button4.Enabled = False
            ListView1.Enabled = True
        Finally
            If Tfg = True Then
                ErrMsg("ソートを中止しました")
            Else
                IfoMsg("ソート完了")
            End If
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripProgressBar1.Value = 0
            Button3.Enabled = False
            Button4.Enabled = False
            ListView1.Enabled = True
            If Dbm Then
                If File.Exists(DbFile) Then
                    ' In debug mode the Dba log file is opened through the shell once the sort
                    ' ends.
                    Process.Start(DbFile)
                End If
            End If
            ' By now ListWid has renumbered column 0 to match the positions, so this second ReNom
            ' maps every row onto itself and leaves Ps unchanged.
            ReNom()
            RdDr()

        End Try
    End Sub
    Public Sub SortItemB()
        Dim MaxP As Integer
        Dim el() As ListViewItem
        Dim MaxY As Integer
        Dim MaxK As Integer
        Dim Maxfg As Integer
        ' A 中断 of an earlier sort does not stop this one.
        Tfg = False
        Try
            With ListView1
                MaxY = .Items.Count - 1
                ReDim el(MaxY)
                Dba("並べ替え用リストの生成")
                For ForCount As Integer = 0 To MaxY
                    el(ForCount) = .Items(ForCount)
                Next

                MaxP = .SelectedItems(0).Index
                FormReset()
                Dim Dtf As ListViewItem
                ' Rows 0 to MaxP are re-added in place, in blue, and marked as placed. Example:
                ' with row 3 selected out of 0 to 7, rows 0 to 3 stay and the chain from 3 draws
                ' only from 4 to 7.
                For ForCount As Integer = 0 To MaxP
                    Dtf = .Items.Add(el(ForCount))
                    Dtf.ForeColor = Color.Blue
                    If ForCount = MaxP Then
                        Dtf.SubItems(8).Text = "基点です"
                    Else
                        Dtf.SubItems(8).Text = "移動しません"
                    End If
                    el(ForCount) = Nothing
                Next
                While True
                    Maxfg = 0
                    MaxK = -1
                    For ForCount As Integer = 0 To MaxY
                        If Ps(MaxP, ForCount) > Maxfg AndAlso el(ForCount) IsNot Nothing AndAlso MaxP <> ForCount Then
                            Maxfg = Ps(MaxP, ForCount)
                            MaxK = ForCount
                        End If
                        Application.DoEvents()
                        ' A 中断 ends the chain; the rows not placed yet still go back, in red.
                        If Tfg Then Exit While
                    Next
                    If MaxK = -1 Then Exit While
                    Dtf = .Items.Add(el(MaxK))
                    Select Case Maxfg
                        Case 0 To 30
                            Dtf.ForeColor = Color.Orange
                        Case 31 To 60
                            Dtf.ForeColor = Color.Green
                        Case 61 To 100
                            Dtf.ForeColor = Color.Blue
                    End Select
                    Dtf.SubItems(8).Text = "適合率 " & Maxfg.ToString & " %"
                    el(MaxK) = Nothing
                    ' Logged before MaxP moves on, so the line shows the link from the previous
                    ' row to the new one.
                    Dba("適合..." & MaxP.ToString & " : " & MaxK.ToString & " / " & Maxfg.ToString & "%")
                    MaxP = MaxK

                End While

                For i As Integer = 0 To MaxY
                    If el(i) IsNot Nothing Then
                        With .Items.Add(el(i))
                            .ForeColor = Color.Red
                            .SubItems(8).Text = "適合しませんでした"
                        End With
                    End If
                Next
                ReList()
                ' ReNom reads the old numbers in column 0, so it runs before ListWid renumbers.
                ReNom()
                ListWid()
            End With
        Catch ex As Exception
            Dba(ex.ToString)
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripProgressBar1.Value = 0
            Button3.Enabled = False
            Button4.Enabled = False
            ListView1.Enabled = True

        Finally

            If Tfg = True Then
                ErrMsg("ソートを中止しました")
            Else
                IfoMsg("ソート完了")
            End If
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripProgressBar1.Value = 0
            Button3.Enabled = False
            Button4.Enabled = False
            ListView1.Enabled = True
            ReNom()
            RdDr()
            If Dbm Then
                If File.Exists(DbFile) Then
                    Process.Start(DbFile)
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Ps is indexed by list position. After a reorder, column 0 still shows each row's old 1-based
    ''' number, so Ps2(i) is the old index of the row now at i, and the new Ps(i,k) is old
    ''' Ps(Ps2(i), Ps2(k)). Example: two rows swapped show "2","1", which gives Ps2 {1,0}, so the
    ''' new Ps(0,1) is the old Ps(1,0).
    ''' </summary>
    Private Sub ReNom()
        Dim CrPs(,) As Integer
        Dim MaxY As Integer
        Dim Ps2() As Integer
        Dim jis(-1) As String
        Try
            If PsFg = False Then Exit Sub
            Dba("並べ替え検証")

            With ListView1
                MaxY = .Items.Count - 1
                ReDim CrPs(MaxY, MaxY)
                ReDim Ps2(MaxY)
                ReDim jis(MaxY)
                ' Logs the old matrix row by row, then the new one with each row's source index,
                ' so a reorder can be checked in the Dba log.
                For i As Integer = 0 To MaxY
                    For k As Integer = 0 To MaxY
                        CrPs(i, k) = Ps(i, k)
                        jis(k) = CStr(Ps(i, k))
                    Next
                    Dba(i.ToString & " / " & vbTab & Join(jis, "." & vbTab))
                Next
                For I = 0 To MaxY
                    Ps2(I) = Val(.Items(I).Text) - 1
                Next
                For i As Integer = 0 To MaxY
                    For k As Integer = 0 To MaxY
                        Ps(i, k) = CrPs(Ps2(i), Ps2(k))
                        jis(k) = CStr(Ps(i, k))
                    Next
                    Dba(i.ToString & " → " & Ps2(i).ToString & " / " & vbTab & Join(jis, "." & vbTab))
                Next
                Dba("-----------------")
            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "ファイルの追加(単独ファイル　複数ファイル　フォルダからフォルダ"
    ''' <summary>
    ''' Picked files must exist and pass H_Dot and D_Check. No extension filter applies here, and
    ''' Ck1 is enforced later by FilterCheck.
    ''' </summary>
    Private Sub ファイルよりToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ファイルよりToolStripMenuItem.Click
        '選択されたファイル
        Dim C_Path() As String
        Dim EmNme() As String
        Dim ListF As New ArrayList
        With OpenFileDialog1
            .Multiselect = True
            .Title = "アイテムの追加"
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            C_Path = .FileNames
        End With
        '速度計測ストップ開始
        Tme.Reset()
        Tme.Start()
        For i As Integer = 0 To C_Path.Length - 1
            'ファイルであればファイル登録
            If File.Exists(C_Path(i)) AndAlso H_Dot(C_Path(i)) AndAlso D_Check(C_Path(i)) = False Then ListF.Add(C_Path(i))
        Next

        'ファイルリストにpath配列に追加
        EmNme = ListF.ToArray(GetType(String))
        Array.Sort(EmNme)
        GetAllImages(EmNme)
    End Sub

    Private Sub フォルダよりToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles フォルダよりToolStripMenuItem.Click
        'リスト用パス配列
        Dim AllName() As String
        'リスト用パス文字
        Dim StartW As String
        'リスト用ArrayList(仮。後ほどファイル形成)
        Dim MyL As New ArrayList
        Dim C_Dir As String
        '選択先のディレクトリの命令
        With FolderBrowserDialog1
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            C_Dir = .SelectedPath
        End With

        'ファイルの登録開始
        '速度計測ストップ開始
        Tme.Reset()
        Tme.Start()
        '存在確認
        '再帰的に呼び出し＆＆拡張子での指名対応
        If System.IO.Directory.Exists(C_Dir) Then
            'フィルタ
            If Ck1 = True Then
                StartW = CExt(Pr1)
                AllName = IO.Directory.GetFiles(C_Dir, "*." & StartW, IO.SearchOption.AllDirectories)
            Else
                AllName = IO.Directory.GetFiles(C_Dir, "*.*", IO.SearchOption.AllDirectories)
            End If
            For Py As Integer = 0 To AllName.Length - 1
                'おなじフォルダに D3Picがあれば無視
                If D_Check(AllName(Py)) = False Then MyL.Add(AllName(Py))
            Next

        End If
        'ファイルリストに配列に追加
        AllName = MyL.ToArray(GetType(String))
        Array.Sort(AllName)

        GetAllImages(AllName)
    End Sub

#End Region
#Region "アイテム再生"
    Private Sub RunW_Click(sender As System.Object, e As System.EventArgs) Handles RunW.Click
        Dim LpCount As Integer

        With ListView1
            If .Items.Count = 0 Then Exit Sub
            ' With nothing selected, row 0 is selected so that playback has a start index.
            If .SelectedItems.Count = 0 Then
                With .Items(0)
                    .Selected = True
                    .Focused = True
                End With
            End If
            ' Removing the context menu is the signal SelectedIndexChanged uses to hand selection
            ' changes to Fmd.
            .ContextMenuStrip = Nothing
            Try
                TstToolStripMenuItem.Checked = False
                Frm.Close()
                Frm.Dispose()
            Catch ex As Exception

            End Try

            ' MovList gets every path in list order, and NowIndex the selected position, before
            ' FirstSet runs.
            ReDim MovList(.Items.Count - 1)
            For LpCount = 0 To .Items.Count - 1
                MovList(LpCount) = .Items(LpCount).SubItems(2).Text
            Next
            NowIndex = .SelectedItems(0).Index

            Fmd = New RunMov
            With Fmd
                .FirstSet()
                .Show()
            End With


        End With
    End Sub

    Public Sub ListVwSelect(SelectIndex As Integer)
        Try
            '選択をクリアし、そのイベントからやりなおし
            With ListView1
                ' Clearing first means setting Selected raises SelectedIndexChanged for the new
                ' row. An index out of range is swallowed.
                .SelectedItems.Clear()
                With .Items(SelectIndex)
                    .Selected = True
                    .Focused = True
                End With
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If EvCan = True Then Exit Sub
            With ListView1
                If .Items.Count = 0 Then Exit Sub
                If .SelectedItems.Count = 0 Then Exit Sub
                'コンテキストメニューが外されている間は再生ウインドウを更新
                If .ContextMenuStrip Is Nothing AndAlso NowIndex <> .SelectedItems(0).Index Then
                    NowIndex = .SelectedItems(0).Index
                    'コンポーネントの内容を再生
                    Fmd.FirstSet()
                End If
                'イメージがオープン中なら再描画
                If TstToolStripMenuItem.Checked = True Then
                    ReList()
                End If

            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "保存先ファイルの変更"
    Private Sub 最初のイメージを使用ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 最初のイメージを使用ToolStripMenuItem.Click
        SaveWML(0)
    End Sub

    Private Sub 中間のイメージを使用ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 中間のイメージを使用ToolStripMenuItem.Click
        SaveWML(1)
    End Sub

    Private Sub 最後のイメージを使用ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 最後のイメージを使用ToolStripMenuItem.Click
        SaveWML(2)
    End Sub
    ''' <summary>
    ''' ファイル集合データを保存する
    ''' </summary>
    ''' <param name="IndexX">使用するイメージの番号</param>
    Public Sub SaveWML(IndexX As Integer)

        ' Exports the whole list, not just the selection. Every row's video is copied into a new
        ' folder named after the chosen jpg, a .wpl playlist lists them in list order, and the
        ' selected row's chosen still is copied to the jpg path.
        Dim WPath() As Byte
        Dim EPath(3) As String

        Dim Scn As Integer
        Dim FCnt As Integer
        Dim FName As String
        Dim LpsName As String
        Dim LpsDir As String
        Dim FjPath As String
        Dim FjPath2 As String
        Dim FjPath3 As String
        EPath(0) = ""
        EPath(1) = ""
        EPath(2) = ""
        EPath(3) = ""

        With ListView1.Items
            Scn = .Count
            If Scn = 0 Then Exit Sub
        End With
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        LpsName = ListView1.SelectedItems(0).SubItems(2).Text
        If File.Exists(LpsName) = False Then Exit Sub
        GetSubFileName(LpsName, EPath(0), EPath(1), EPath(2), EPath(3))
        If File.Exists(EPath(IndexX + 1)) = False Then
            ErrMsg("画像がありません")
            Exit Sub
        End If
        FName = Path.GetFileNameWithoutExtension(LpsName)

        LpsDir = Path.GetDirectoryName(LpsName)

        FjPath = Path.Combine(LpsDir, FName & ".jpg")

        With SaveFileDialog1
            .Title = "ファイルの保存"
            .FileName = FjPath
            .Filter = "JPGイメージ|*.jpg"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            FjPath2 = .FileName
            LpsName = Path.GetFileNameWithoutExtension(FjPath2)
        End With

        FName = Path.GetDirectoryName(FjPath2)
        FjPath3 = Path.Combine(FName, LpsName)
        FCnt = 0
        ' Finds an unused folder name. Example: for E:\o\trip.jpg it tries E:\o\trip, then
        ' trip(1), trip(2) and so on. When FCnt reaches 999, that is, after trip(998), it gives
        ' up.
        While True
            If Directory.Exists(FjPath3) = False Then
                Directory.CreateDirectory(FjPath3)
                Exit While

            End If
            FCnt += 1
            If FCnt = 999 Then

                ErrMsg("フォルダが作れません")
                Exit Sub
            End If
            FjPath3 = Path.Combine(FName, LpsName & "(" & FCnt.ToString & ")")
        End While

        ' Four header lines, one media line per row, and three closing lines. Example: two rows
        ' use kps(0) to kps(8), with the media lines at 4 and 5.
        Dim kps(Scn + 6) As String
        kps(0) = "<?wpl version=""1.0""?>"
        kps(1) = "<smil>"
        kps(2) = "  <body>"
        kps(3) = "    <seq>"
        For i2 = 4 To Scn + 3
            FName = ListView1.Items(i2 - 4).SubItems(2).Text
            LpsName = Path.Combine(FjPath3, Path.GetFileName(FName))
            ' A False stops the export midway, and the videos already copied stay in the new
            ' folder.
            If GetFileName(LpsName) = False Then
                ErrMsg("ファイル名取得失敗")
                Exit Sub
            End If

            File.Copy(FName, LpsName)
            ' The media entries hold bare file names, so the playlist refers to the copies beside
            ' it in the same folder.
            kps(i2) = "      <media src=""" & Path.GetFileName(LpsName) & """/>"
        Next
        kps(Scn + 4) = "    </seq>"
        kps(Scn + 5) = "  </body>"
        kps(Scn + 6) = "</smil>"

        FName = Join(kps, vbCrLf)
        LpsName = Path.GetFileNameWithoutExtension(FjPath2)
        LpsName = Path.Combine(FjPath3, LpsName & ".wpl")
        WPath = Encoding.UTF8.GetBytes(FName)
        ' UTF8.GetBytes adds no byte order mark, so the file holds exactly the joined text.
        File.WriteAllBytes(LpsName, WPath)

        ' The cover image goes to the path chosen in the dialog, beside the new folder rather than
        ' inside it. The dialog has already asked before overwriting.
        File.Copy(EPath(IndexX + 1), FjPath2, True)

    End Sub

#End Region

End Class
