' Holds the program's shared settings and helpers, and its entry point loads saved settings (or
' defaults) and then shows the ShowView dialog until it closes. Each media file gets four side
' files in a D3Pic folder beside it: a tab-separated .dat record and three images suffixed _F, _C
' and _E, whose extension depends on Svm. GetSubFileName builds those paths, and the delete,
' access-check, copy and record read/write helpers all go through it. MakeImage turns a picture
' into text with one three-hex-digit cell per pixel, and Lps scores two such texts against each
' other as a percentage. Settings are a CR-separated 18-value file, and SaveSvData and LoadSvData
' must keep the same value order.
Option Explicit On

Imports System.IO
Imports System.Collections.Specialized
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Module main
    Public Ver As String = "DfNail Ver1.2.0"
    ''' <summary>
    ''' Debug log path in the startup folder. Main deletes it at start-up, and Dba and DbS append to
    ''' it only while Dbm is True.
    ''' </summary>
    Public DbFile As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "dbg.txt")
    Public Fms As ShowView


    ''' <summary>
    ''' Work folder that D3Make deletes and rebuilds on every call. D_Fol is a constant, so it is
    ''' already set when this field initialiser runs.
    ''' </summary>
    Public DmFol As String = _
System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, D_Fol)
    '画面の固定要素
    Private FlsN As String = _
    System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Set.dat")
    ''' <summary>
    ''' Shift-JIS is used for the settings file, the .dat records and the debug log. A file must be
    ''' read with the encoding it was written with.
    ''' </summary>
    Private Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-Jis")

    Public SnFg As Boolean                       'シャッター発動判定
    Public Dbm As Boolean
    Public dbi As Integer
    Public W_Cnt As Single                       '↓
    Public Jyu As Integer                        '本アプリ設定
    Public Sz As Integer                         '↑
    Public Sp(2) As Single                       '画像の幅色(0,50,100固定)
    Public SnModeA As String                     'A,B,C面シャッター切る判定
    Public SnModeB As String
    Public SnModeC As String
    ''' <summary>
    ''' Holds a single double-quote character.
    ''' </summary>
    Public Const rn As String = """"
    Public Const D_Fol As String = "D3Pic"
    ''' <summary>
    ''' Folder where MakeImage writes its pixel text files. It is created on demand.
    ''' </summary>
    Public KrF As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "KrF")
    ''' <summary>
    ''' Read by GetSubFileName: 0 gives .bmp side images, and any other value gives .jpg. Main sets
    ''' no default, so it stays 0 unless LoadSvData reads one.
    ''' </summary>
    Public Svm As Integer                        '0=bmp 1=jpg

    Public Ck1 As Boolean
    Public Ck2 As Boolean
    Public Ck3 As Boolean
    Public Ck4 As Boolean
    Public Ck5 As Boolean
    ''' <summary>
    ''' The Pr values are saved and loaded with the other settings, but Main sets them all back to
    ''' empty or zero afterwards. H_Dot compares file extensions against Pr1 only while Ck1 is True.
    ''' </summary>
    Public Pr1 As String
    Public Pr2 As Single
    Public Pr3a As Single
    Public Pr3b As Single
    Public Pr4a As Single
    Public Pr4b As Single
    Public Pr5a As Single
    Public Pr5b As Single

    Public EvCan As Boolean                       '取消

    Public MovList As String()
    Public NowIndex As Integer
    Public ReWinS As Boolean
    Public ReWinP As Boolean

    <STAThread()> _
    Sub Main(ByVal cmd As String())  '画面起動
        ' Deleting the log here means it only ever holds lines from the current run.
        Dbm = False
        If System.IO.File.Exists(DbFile) = True Then
            Kill(DbFile)
        End If

        ' Defaults apply only when the settings file is missing, cannot be read, or does not split
        ' into exactly 18 values.
        If LoadSvData() = False Then
            W_Cnt = 1
            Jyu = 0
            Sz = 128
            Sp(0) = 0
            Sp(1) = 50
            Sp(2) = 100
            SnModeA = "1"
            SnModeB = "1"
            SnModeC = "1"
        End If

        ' These run after LoadSvData, so they replace whatever it read into the Pr fields.
        Pr1 = ""
        Pr2 = 0
        Pr3a = 0
        Pr3b = 0
        Pr4a = 0
        Pr4b = 0
        Pr5a = 0
        Pr5b = 0

        ' ShowDialog blocks, so Main and the program end when this window closes.
        Fms = New ShowView()
        Fms.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rounds half up to one decimal by scaling by 10, adding 0.5 and flooring. For example, 2.34
    ''' becomes 23.9, then 23, then 2.3. Because Int floors, -2.35 becomes -23.5 + 0.5 = -23, giving
    ''' -2.3.
    ''' </summary>
    Public Function Tk(ByVal Data_V As Double) As Double
        Tk = (Int(Data_V * 10 + 0.5) / 10)
    End Function

    Public Function TkS(ByVal Data_V As Double) As String
        ' The format keeps at least one integer digit and exactly one decimal, so 0.04 rounds to 0
        ' and shows as "0.0".
        TkS = Format(Tk(Data_V), "##0.0")
    End Function


    Public Sub ErrMsg(ByVal MsgStr As String)
        MsgBox(MsgStr, MsgBoxStyle.Exclamation, "エラー")
    End Sub

    Public Sub IfoMsg(ByVal MsgStr As String)
        MsgBox(MsgStr, MsgBoxStyle.Information, "情報")
    End Sub


    ''' <summary>
    ''' Filters files by extension. When Ck1 is off every file passes; otherwise only files whose
    ''' normalised extension equals the normalised Pr1 pass. An empty Pr1 matches only files with no
    ''' extension.
    ''' </summary>
    Public Function H_Dot(ByVal Std As String) As Boolean
        If Ck1 = False Then
            H_Dot = True
            Exit Function
        End If

        ' Std is a full path, so its extension is compared. Both sides are normalised first, so
        ' ".MP4" matches "mp4".
        Dim AC As String = CExt(Path.GetExtension(Std))
        Dim MC As String = CExt(Pr1)
        If AC = MC Then
            H_Dot = True
        Else
            H_Dot = False
        End If
    End Function

    ''' <summary>
    ''' True means the file does not carry the System attribute. Any exception while reading the
    ''' attributes, such as a missing file, gives False.
    ''' </summary>
    Public Function CheckSys(ByVal FileN As String) As Boolean
        Try
            Dim info As New System.IO.FileInfo(FileN)
            If (info.Attributes And FileAttributes.System) = 0 Then
                CheckSys = True
            Else
                CheckSys = False
            End If
        Catch ex As Exception
            CheckSys = False
        End Try
    End Function

    '★選択されたファイルをクリップボードへコピー
    Public Sub SelectionCopy(ByVal CpData As ArrayList)
        ' The clipboard calls need an STA thread, which Main provides. Clearing first means a
        ' failure part way through leaves the clipboard empty rather than holding old data. Errors
        ' are swallowed.
        Try
            Clipboard.Clear()
            Dim dropFiles As New StringCollection
            Dim i As Integer
            For i = 0 To CpData.Count - 1
                ' Each item is turned into a path with ToString, so the list may hold strings or
                ' any object whose text form is a path.
                dropFiles.Add(CpData.Item(i).ToString())
            Next

            Clipboard.SetFileDropList(dropFiles)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the four side files of Fn (.dat, _F, _C, _E), not Fn itself. Missing side files are
    ''' skipped. If a delete throws, the result is False and files already deleted stay deleted.
    ''' </summary>
    Public Function KillFile(ByVal Fn As String) As Boolean
        Try
            Dim Fna(0 To 3) As String
            Dim i As Integer
            Fna(0) = "" : Fna(1) = "" : Fna(2) = "" : Fna(3) = ""
            Call GetSubFileName(Fn, Fna(0), Fna(1), Fna(2), Fna(3))
            For i = 0 To 3
                If System.IO.File.Exists(Fna(i)) = True Then
                    Kill(Fna(i))
                End If
            Next
            KillFile = True

        Catch ex As Exception
            KillFile = False
        End Try
    End Function

    ''' <summary>
    ''' Deletes Fn itself. A file that is already absent counts as success.
    ''' </summary>
    Public Function KillFile2(ByVal Fn As String) As Boolean
        Try
            If System.IO.File.Exists(Fn) = True Then
                Kill(Fn)
            End If
            KillFile2 = True

        Catch ex As Exception
            KillFile2 = False
        End Try
    End Function

    '★拡張子標準化
    Public Function CExt(ByVal ExtS As String) As String
        If Trim(ExtS) = "" Then
            CExt = ""
            Exit Function
        End If

        Dim Jk As String = Replace(ExtS, ".", "")
        CExt = StrConv(Jk, VbStrConv.Lowercase)
    End Function

    '★アクセス権チェック
    Public Function AcsessCheck(ByVal FileNs As String) As Boolean
        Try
            Dim Finfo As FileInfo
            Dim Fna(0 To 3) As String
            Dim i As Integer
            Fna(0) = "" : Fna(1) = "" : Fna(2) = "" : Fna(3) = ""
            Call GetSubFileName(FileNs, Fna(0), Fna(1), Fna(2), Fna(3))

            ' One stopwatch is started before the loop, so the 5000 ms limit covers all four side
            ' files together, not each one.
            Dim ABC As New Stopwatch()
            Call ABC.Reset()
            Call ABC.Start() '計測スタート

            For i = 0 To 3
                If System.IO.File.Exists(Fna(i)) = True Then
                    Finfo = New FileInfo(Fna(i))
                    If Finfo.IsReadOnly = True Then
                        AcsessCheck = False
                        Exit Function
                    End If

loopA:
                    ' Retries straight away on each failure, so a locked file is polled
                    ' continuously until it frees up or the limit passes.
                    If OPenOkay(Fna(i)) = False Then
                        If ABC.ElapsedMilliseconds > 5000 Then
                            AcsessCheck = False
                            Exit Function
                        Else
                            GoTo loopA
                        End If
                    End If
                End If
            Next
            ' Reached only when every existing side file is writable and could be opened. An
            ' exception leaves the result at its default False.
            AcsessCheck = True

        Catch ex As Exception
        End Try
    End Function

    '★アクセス権チェック
    Public Function AcOkay() As Boolean
        Try
            Dim i As Integer
            With Fms.ListView1
                For i = 0 To .SelectedItems.Count - 1
                    ' Column 2 of the list holds the full path.
                    If AcsessCheck(.SelectedItems(i).SubItems(2).Text) = False Then
                        AcOkay = False
                        Exit Function
                    End If
                Next
            End With
            AcOkay = True

        Catch ex As Exception
            AcOkay = False
        End Try
    End Function

    Private Function OPenOkay(ByVal FileN As String) As Boolean
        Try
            ' Opening with only a mode asks for read/write access and allows others only to read,
            ' so the open fails if the file is read-only or another process has it open for
            ' writing.
            Dim IO_F As New FileStream(FileN, FileMode.Open)
            IO_F.Close()
            OPenOkay = True

        Catch ex As Exception
            OPenOkay = False
        End Try
    End Function

    '★同姓拡張子の存在チェック
    Public Function CheckName(ByVal Filen() As String) As Boolean
        Dim Ln As Integer
        Dim Fna(0 To 3) As String
        Dim i As Integer
        Try
            Fna(0) = "" : Fna(1) = "" : Fna(2) = "" : Fna(3) = ""
            For Ln = 0 To Filen.Length - 1
                Call GetSubFileName(Filen(Ln), Fna(0), Fna(1), Fna(2), Fna(3))
                For i = 0 To 3
                    If System.IO.File.Exists(Fna(i)) = True Then
                        CheckName = False
                        Exit Function
                    End If
                Next
            Next
            CheckName = True

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    '★ファイル名を取得
    Public Function GetFileName(ByRef FullPass As String) As Boolean
        Dim Fmd As Integer
        Dim Path As String
        Dim FnNa As String
        Dim FnEx As String
        Try
            Fmd = 1
            If System.IO.File.Exists(FullPass) = False Then
                GetFileName = True
                Exit Function
            End If

            Path = System.IO.Path.GetDirectoryName(FullPass)
            FnNa = System.IO.Path.GetFileNameWithoutExtension(FullPass)
            FnNa = NoKak(FnNa)
            FnEx = System.IO.Path.GetExtension(FullPass)

            'ファイル名などを整形
            Do Until System.IO.File.Exists(FullPass) = False
                FullPass = System.IO.Path.Combine(Path, _
                    FnNa & "(" & Fmd.ToString & ")" & FnEx)
                If System.IO.File.Exists(FullPass) = False Then
                    GetFileName = True
                    Exit Function
                End If

                Fmd = Fmd + 1
                ' Gives up with False after counter values 1 to 29999 are all taken.
                If Fmd = 30000 Then
                    GetFileName = False
                    Exit Function
                End If
            Loop
        Catch ex As Exception
            GetFileName = False
        End Try
    End Function

    ''' <summary>
    ''' Strips a trailing numeric "(n)" from the name. For example, "photo(3).jpg" becomes
    ''' "photo.jpg" and "a(b)(2).png" becomes "a(b).png". "x(abc).png" and "x().png" are returned
    ''' unchanged because the last piece is not numeric.
    ''' </summary>
    Public Function NoKak(ByVal Data As String) As String
        Dim Jkb As String()
        Dim ExtName As String = System.IO.Path.GetExtension(Data)
        Dim NsB As String = System.IO.Path.GetFileNameWithoutExtension(Data)

        Jkb = NsB.Split("("c)
        If Jkb.Length <> 1 Then
            Dim jkA As String = Replace(Jkb(Jkb.Length - 1), ")", "")
            If IsNumeric(jkA) = True Then
                ' Drops only the last "(" piece, so earlier brackets survive when the pieces are
                ' joined back with "(".
                ReDim Preserve Jkb(Jkb.Length - 2)

                '再構築
                jkA = Join(Jkb, "(")

                NoKak = jkA & ExtName
            Else
                NoKak = Data
            End If
        Else
            NoKak = Data
        End If
    End Function


    ''' <summary>
    ''' Fingerprints a file as the Base64 MD5 of its first bytes, without hashing the whole file.
    ''' F_Len receives the full file length. A missing file returns "" and leaves F_Len untouched,
    ''' and any exception also returns "".
    ''' </summary>
    Public Function SyCode(ByVal FileA As String, _
                            Optional ByRef F_Len As Long = 0) As String

        Try
            If System.IO.File.Exists(FileA) = False Then
                SyCode = ""
                Exit Function
            End If

            Dim hash As New MD5CryptoServiceProvider()
            Dim fs As New FileStream(FileA, FileMode.Open, FileAccess.Read)

            With fs
                Dim bs As Byte()
                ' The upper bound is Length-1 for files under 10000 bytes, so the whole file is
                ' read, and 10000 otherwise. An empty file gives bound -1, which is a zero-length
                ' buffer.
                ReDim bs(IIf(.Length < 10000, .Length - 1, 10000))
                .Read(bs, 0, bs.Length)
                .Close()
                bs = hash.ComputeHash(bs)

                SyCode = Convert.ToBase64String(bs)
            End With

            'ファイルサイズ
            Dim InfoF As New System.IO.FileInfo(FileA)
            F_Len = InfoF.Length

        Catch ex As Exception
            SyCode = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored .dat record for FileN only while it still matches the file and its three
    ''' images. Any mismatch, a missing record or an exception gives "", which tells the caller the
    ''' record is stale.
    ''' </summary>
    Public Function Rd_PicData(ByVal FileN As String, ByVal Hash As String) As String
        Dim Data_A As String
        Dim Biku As String()
        Dim Finfo As System.IO.FileInfo
        Dim Fna(0 To 3) As String
        Dim i As Integer
        Dim ME_L As Long

        Try
            Finfo = New System.IO.FileInfo(FileN)
            Fna(0) = "" : Fna(1) = "" : Fna(2) = "" : Fna(3) = ""
            Call GetSubFileName(FileN, Fna(0), Fna(1), Fna(2), Fna(3))
            If System.IO.File.Exists(Fna(0)) = False Then
                Rd_PicData = ""
                Exit Function
            End If

            '記録されていたデータ
            Data_A = File.ReadAllText(Fna(0), Enc)
            Biku = Data_A.Split(vbTab)
            ' A valid record has exactly 10 tab-separated fields. Fields 1 to 4 are returned but
            ' not checked here.
            If Biku.Length <> 10 Then
                Rd_PicData = ""
                Exit Function
            End If
            If Biku(0) <> Hash Then
                Rd_PicData = ""
                Exit Function
            End If

            ' Field 5 must equal the size divided by 1000 as a fraction. For example, a 2500-byte
            ' file needs "2.5".
            If Val(Biku(5)) <> Finfo.Length / 1000 Then
                Rd_PicData = ""
                Exit Function
            End If

            ' The time is compared as text in the current culture's format, so the record must
            ' have been written with LastWriteTime.ToString on a machine with the same culture.
            If Biku(6) <> Finfo.LastWriteTime.ToString Then
                Rd_PicData = ""
                Exit Function
            End If

            '現在のデータ
            Dim Data_B As String
            ' Fields 7, 8 and 9 belong to the _F, _C and _E images. Each must be SyCode's hash,
            ' then Chr(2), then the byte length, or the literal "Nothing" to skip that image.
            For i = 1 To 3
                Data_B = SyCode(Fna(i), ME_L)
                Data_B = Data_B + Chr(2) + ME_L.ToString
                If Biku(i + 6) <> Data_B And Biku(i + 6) <> "Nothing" Then
                    Rd_PicData = ""
                    Exit Function
                End If
            Next

            Rd_PicData = Data_A
        Catch ex As Exception
            Rd_PicData = ""
        End Try
    End Function

    ''' <summary>
    ''' Never overwrites an existing record, so a stale .dat must be deleted before a new one can be
    ''' saved. The D3Pic folder must already exist, or the write throws and is silently dropped.
    ''' </summary>
    Public Sub Sv_PicData(ByVal FileN As String, ByVal DataA As String())
        Try
            If System.IO.File.Exists(FileN) = True Then Exit Sub
            Dim Bk As String = Join(DataA, vbTab)
            File.WriteAllText(FileN, Bk, Enc)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The full file name, extension included, is kept. For example, "C:\v\a.mp4" gives
    ''' "C:\v\D3Pic\a.mp4.dat" and "C:\v\D3Pic\a.mp4_F.bmp" (or .jpg when Svm is not 0).
    ''' </summary>
    Public Sub GetSubFileName(ByVal BaseFileName As String, _
                              Optional ByRef DatFile As String = "", _
                              Optional ByRef F_File As String = "", _
                              Optional ByRef C_File As String = "", _
                              Optional ByRef E_File As String = "")
        Dim Base As String = System.IO.Path.GetDirectoryName(BaseFileName)
        Base = Base & System.IO.Path.DirectorySeparatorChar & D_Fol
        Dim Namae As String = System.IO.Path.GetFileName(BaseFileName)
        Base = System.IO.Path.Combine(Base, Namae)
        DatFile = Base & ".dat"
        If Svm = 0 Then
            F_File = Base & "_F.bmp"
            C_File = Base & "_C.bmp"
            E_File = Base & "_E.bmp"
        Else
            F_File = Base & "_F.jpg"
            C_File = Base & "_C.jpg"
            E_File = Base & "_E.jpg"
        End If

    End Sub

    Public Sub CrDir(ByVal DirNme As String, ByVal PlusFg As Boolean)
        ' Only the directory part of DirNme is used, so pass a file path. With PlusFg, DirNme is
        ' the folder itself and its D3Pic folder is made.
        Dim Fma As String = System.IO.Path.GetDirectoryName(DirNme)
        If PlusFg = True Then
            Fma = System.IO.Path.Combine(DirNme, D_Fol)
        End If
        If System.IO.Directory.Exists(Fma) = False Then
            ' CreateDirectory also makes any missing parent folders.
            System.IO.Directory.CreateDirectory(Fma)
        End If
    End Sub


    '設定ファイル書き込み
    Public Sub SaveSvData()
        Try
            Dim Mz As String = W_Cnt & vbCr
            Mz = Mz & Jyu & vbCr
            Mz = Mz & Sz & vbCr
            Mz = Mz & Sp(0) & vbCr
            Mz = Mz & Sp(1) & vbCr
            Mz = Mz & Sp(2) & vbCr
            Mz = Mz & Pr1 & vbCr
            Mz = Mz & Pr2 & vbCr
            Mz = Mz & Pr3a & vbCr
            Mz = Mz & Pr3b & vbCr
            Mz = Mz & Pr4a & vbCr
            Mz = Mz & Pr4b & vbCr
            Mz = Mz & Pr5a & vbCr
            Mz = Mz & Pr5b & vbCr
            Mz = Mz & SnModeA & vbCr
            Mz = Mz & SnModeB & vbCr
            Mz = Mz & SnModeC & vbCr
            Mz = Mz & Svm
            If System.IO.File.Exists(FlsN) = True Then
                Kill(FlsN)
            End If
            System.IO.File.WriteAllText(FlsN, Mz, Enc)
            ' This runs after the write, so the file can still hold all three modes as "0" while
            ' the in-memory SnModeA becomes "1".
            If SnModeA = "0" AndAlso SnModeB = "0" AndAlso SnModeC = "0" Then
                SnModeA = "1"
            End If
        Catch ex As Exception
            Return
        End Try
    End Sub

    '設定ファイル読み込み
    Public Function LoadSvData() As Boolean
        Try
            Dim Mz As String = System.IO.File.ReadAllText(FlsN, Enc)
            ' A CR inside Pr1 would add a piece, change the count and make the whole load fail.
            Dim Mza As String() = Mz.Split(vbCr)
            If Mza.Length <> 18 Then
                LoadSvData = False
                Exit Function
            End If

            W_Cnt = Val(Mza(0))
            Jyu = Val(Mza(1))
            Sz = Val(Mza(2))
            Sp(0) = Val(Mza(3))
            Sp(1) = Val(Mza(4))
            Sp(2) = Val(Mza(5))
            Pr1 = Mza(6)
            Pr2 = Val(Mza(7))
            Pr3a = Val(Mza(8))
            Pr3b = Val(Mza(9))
            Pr4a = Val(Mza(10))
            Pr4b = Val(Mza(11))
            Pr5a = Val(Mza(12))
            Pr5b = Val(Mza(13))
            SnModeA = Mza(14)
            SnModeB = Mza(15)
            SnModeC = Mza(16)
            Svm = Val(Mza(17))
            LoadSvData = True
        Catch ex As Exception
            LoadSvData = False
        End Try
    End Function

    ''' <summary>
    ''' Empties DmFol and copies every existing side file of each listed file into it flat, by file
    ''' name only. Two sources with the same file name in different folders clash: File.Copy throws
    ''' and the result is False.
    ''' </summary>
    Public Function D3Make(ByVal MkFileS() As String) As Boolean
        Try
            If IO.Directory.Exists(DmFol) = True Then
                IO.Directory.Delete(DmFol, True)
            End If
            IO.Directory.CreateDirectory(DmFol)

            '4点パスに直す
            Dim Fna(0 To 3) As String
            Fna(0) = "" : Fna(1) = "" : Fna(2) = "" : Fna(3) = ""
            Dim i, N As Integer
            For i = 0 To MkFileS.Length - 1
                Call GetSubFileName(MkFileS(i), _
                    Fna(0), Fna(1), Fna(2), Fna(3))
                For N = 0 To 3
                    If System.IO.File.Exists(Fna(N)) = True Then
                        System.IO.File.Copy(Fna(N), _
                           System.IO.Path.Combine(DmFol, _
                           System.IO.Path.GetFileName(Fna(N))))
                    End If
                Next
            Next
            D3Make = True

        Catch ex As Exception
            If Dbm = True Then
                MsgBox(ex.ToString)
            End If
            D3Make = False
        End Try
    End Function

    ''' <summary>
    ''' Compares names without extension and case-sensitively, so "a.mp4" and "a.avi" clash but
    ''' "A.mp4" and "a.mp4" do not. An empty array gives True.
    ''' </summary>
    Public Function CheckDbName(ByVal FileNs() As String) As Boolean
        Dim FnsS(0 To FileNs.Length - 1) As String
        Dim A, B As Integer
        For A = 0 To FnsS.Length - 1
            FnsS(A) = System.IO.Path.GetFileNameWithoutExtension(FileNs(A))
        Next
        For A = 0 To FnsS.Length - 1
            For B = 0 To FnsS.Length - 1
                If FnsS(A) = FnsS(B) And A <> B Then
                    CheckDbName = False
                    Exit Function
                End If
            Next
        Next
        CheckDbName = True
    End Function

    '画像をテキストに変換
    Public Function MakeImage(ByVal FileN As String) As String
        Try
            Dim Kasobnm As String = System.IO.Path.GetFileName(FileN)
            Dim Kout As String = System.IO.Path.Combine(KrF, Kasobnm & ".txt")
            If IO.Directory.Exists(KrF) = False Then
                IO.Directory.CreateDirectory(KrF)
            End If

            If System.IO.File.Exists(FileN) = False Then
                MakeImage = "-Err"
                Exit Function
            End If

            '出力ファイル生成
            If GetFileName(Kout) = False Then
                '失敗
                MakeImage = "-Err"
                Exit Function
            End If

            'ビットマップファイルを開く
            Dim bmp1 As System.Drawing.Bitmap
            ' Using closes the stream and frees the decoded image even when decoding fails.
            Using Up As New System.IO.FileStream(FileN, System.IO.FileMode.Open, System.IO.FileAccess.Read), _
                  Im As System.Drawing.Image = System.Drawing.Image.FromStream(Up)
                'RGB変換ファイルを読み込み
                bmp1 = New System.Drawing.Bitmap(Im)
            End Using

            'サイズ取得
            Dim i As Integer
            Dim j As Integer
            ' The bitmap copy outlives the Using block, so it must be disposed separately after
            ' the loop.
            Dim width As Integer = bmp1.Width
            Dim height As Integer = bmp1.Height

            Dim Dom() As String    '配列用
            ReDim Dom(0 To height - 1)

            For i = 0 To height - 1
                'ぶっこ抜き１ドット単位　X軸　Ｙ軸
                Dim dx1 As New System.Text.StringBuilder

                For j = 0 To width - 1
                    Dim c As Color = bmp1.GetPixel(j, i)
                    '伸長前での実数
                    dx1.Append(Hex(Int(c.R / 16)) & Hex(Int(c.G / 16)) & Hex(Int(c.B / 16)))
                Next

                Dom(i) = dx1.ToString
            Next

            '開放
            bmp1.Dispose()

            'textファイルにして保存
            File.WriteAllText(Kout, Join(Dom, vbCr), System.Text.Encoding.ASCII)
            ' Rows are joined with CR in ASCII, and this is the layout Lps reads back.
            MakeImage = Kout
        Catch ex As Exception
            If Dbm = True Then
                ErrMsg(ex.ToString)
            End If
            MakeImage = "-Err"
        End Try
    End Function

    ''' <summary>
    ''' Scores two MakeImage texts from 0 to 100, or returns -2 when a file is missing, nothing was
    ''' compared, or anything throws. Only rows and pixel cells present in both texts are compared.
    ''' </summary>
    Public Function Lps(ByVal FileA As String, ByVal FileB As String) As Integer

        Try
            Dim Bkk() As String
            Dim Bkb() As String
            Dim i, N As Integer
            Dim MciMax As Long
            Dim Osn As Long
            Dim Chiwd As Double
            Dim Nanka As Long
            Dim DiB, DiC As String
            Dim DiBa(), DiCa() As Integer
            MciMax = 0
            DiBa = New Integer() {}
            DiCa = New Integer() {}

            'パスファイルの存在チェック
            If System.IO.File.Exists(FileA) = False OrElse _
               System.IO.File.Exists(FileB) = False Then
                Lps = -2
                Exit Function
            End If

            'ファイル読み込み
            DiB = File.ReadAllText(FileA, System.Text.Encoding.ASCII)
            DiC = File.ReadAllText(FileB, System.Text.Encoding.ASCII)

            '行単位のデータに分割＊一時データに記録
            Bkk = DiB.Split(vbCr)
            Bkb = DiC.Split(vbCr)
            DiB = "" : DiC = ""

            '短い方のカウント分だけ処理（長い方が比較される）
            Osn = IIf(Bkk.Length < Bkb.Length, Bkk.Length, Bkb.Length)
            For i = 0 To Osn - 1
                '短い行の方のカウント分だけ処理（長い方が比較される）
                Nanka = IIf(Bkk(i).Length < Bkb(i).Length, Bkk(i).Length, Bkb(i).Length)

                ' Counts whole three-character cells only. An 8-character row gives 8/3 = 2.67, so
                ' cells 1 and 2 are compared.
                For N = 1 To Nanka / 3

                    'ここから
                    If Dc2(Bkk(i), N, DiBa) = True Then
                        If Dc2(Bkb(i), N, DiCa) = True Then
                            ' A cell adds its CkP2 score only when both texts decode. A cell that
                            ' fails to decode adds nothing but still counts in MciMax below.
                            Chiwd += CkP2(DiBa, DiCa)
                        End If
                    End If

                    MciMax += 1

                Next
            Next

            If MciMax = 0 Then
                Lps = -2
            Else
                ' The average cell score as a percentage, rounded half up. For example, one exact
                ' cell (1) and one cell with a single channel off by one (0.8) give 1.8 / 2 * 100
                ' = 90.
                Lps = Int(Chiwd / MciMax * 100 + 0.5)
            End If

        Catch ex As Exception
            If Dbm = True Then
                ErrMsg(ex.ToString)
            End If

            Lps = -2
        End Try
    End Function

    ''' <summary>
    ''' True when every channel differs by at most 1. Arrays that are not three long return the
    ''' default False.
    ''' </summary>
    Private Function CkP(ByVal DataA As Integer(), ByVal DataB As Integer()) As Boolean
        If DataA.Length <> 3 Then
            Exit Function
        End If
        If DataB.Length <> 3 Then
            Exit Function
        End If

        Dim i As Integer
        For i = 0 To 2
            If DataA(i) <> DataB(i) Then
                If DataA(i) + 1 <> DataB(i) Then
                    If DataA(i) - 1 <> DataB(i) Then
                        CkP = False
                        Exit Function
                    End If
                End If
            End If
        Next
        CkP = True
    End Function

    ''' <summary>
    ''' Starts at 1 and subtracts 0.2 for each channel off by exactly one, so it gives 1, 0.8, 0.6
    ''' or 0.4. Any channel off by more gives 0, as do arrays that are not three long.
    ''' </summary>
    Private Function CkP2(ByVal DataA As Integer(), ByVal DataB As Integer()) As Single
        Dim IKkp As Single = 1
        If DataA.Length <> 3 Then
            Exit Function
        End If
        If DataB.Length <> 3 Then
            Exit Function
        End If

        Dim i As Integer
        For i = 0 To 2
            If DataA(i) <> DataB(i) Then
                If DataA(i) + 1 = DataB(i) Then
                    IKkp -= 0.2
                ElseIf DataA(i) - 1 = DataB(i) Then
                    IKkp -= 0.2
                Else
                    CkP2 = 0
                    Exit Function
                End If
            End If
        Next
        CkP2 = IKkp
    End Function

    '16進文字列を配列に格納
    Private Function Dc2(ByVal Ds As String, _
                         ByVal X As Integer, _
                         ByRef Cr As Integer()) As Boolean
        Try
            ' Cr is replaced with a fresh zeroed array on every call, so a failed decode never
            ' leaves the previous cell's values behind.
            ReDim Cr(2)

            ' Cell X is 1-based and covers characters (X-1)*3+1 to (X-1)*3+3. For example, X=2
            ' reads characters 4 to 6, and a shorter string returns False.
            If Len(Ds) < ((X - 1) * 3 + 3) Then
                Exit Function
            End If

            ' Each character is read as one hex digit, 0 to 15. A character that is not hex
            ' throws, which gives False.
            Cr(0) = Convert.ToInt32(CDec("&h" & Mid(Ds, (X - 1) * 3 + 1, 1)))
            Cr(1) = Convert.ToInt32(CDec("&h" & Mid(Ds, (X - 1) * 3 + 2, 1)))
            Cr(2) = Convert.ToInt32(CDec("&h" & Mid(Ds, (X - 1) * 3 + 3, 1)))
            Dc2 = True

        Catch ex As Exception
            If Dbm = True Then
                MsgBox(ex.ToString)
            End If
            Dc2 = False
        End Try
    End Function


    Public Sub Dba(ByVal DaStr As String)
        If Dbm = False Then
            Exit Sub
        End If

        ' CRLF is replaced before a lone CR so a pair becomes one marker. Each call then stays on
        ' one log line.
        Dim DStr As String = Replace(DaStr, vbCrLf, "  <vbCrLf>  ")
        DStr = Replace(DStr, vbCr, "  <vbCr>  ")

        System.IO.File.AppendAllText(DbFile, DStr & vbCrLf, Enc)
    End Sub

    ''' <summary>
    ''' Writes one log line per array element, with tabs and line breaks shown as markers.
    ''' </summary>
    Public Sub DbS(ByVal DaStr As String())
        If Dbm = False Then
            Exit Sub
        End If

        Dim i As Integer
        Dim DStr As String

        For i = 0 To DaStr.Length - 1
            DStr = Replace(DaStr(i), vbCrLf, "  <vbCrLf>  ")
            DStr = Replace(DStr, vbTab, "  <vbTab>  ")
            DStr = Replace(DStr, vbCr, "  <vbCr>  ")

            System.IO.File.AppendAllText(DbFile, DStr & vbCrLf, Enc)
        Next
    End Sub

    ''' <summary>
    ''' Members must stay in the interface's vtable order. PreserveSig returns each HRESULT as the
    ''' Integer result instead of raising an exception, and each value read comes back through a ByRef
    ''' Out parameter.
    ''' </summary>
    <ComImport(), ComVisible(True), Guid("329bb360-f6ea-11d1-9038-00a0c9697298"), _
     InterfaceType(ComInterfaceType.InterfaceIsDual)> _
    Public Interface IBasicVideo2dotNET
        <PreserveSig()> Function AvgTimePerFrame(<Out()> ByRef pAvgTimePerFrame As Double) As Integer
        <PreserveSig()> Function BitRate(<Out()> ByRef pBitRate As Integer) As Integer
        <PreserveSig()> Function BitErrorRate(<Out()> ByRef pBitRate As Integer) As Integer
        <PreserveSig()> Function VideoWidth(<Out()> ByRef pVideoWidth As Integer) As Integer
        <PreserveSig()> Function VideoHeight(<Out()> ByRef pVideoHeight As Integer) As Integer
        <PreserveSig()> Function put_SourceLeft(ByVal SourceLeft As Integer) As Integer
        <PreserveSig()> Function get_SourceLeft(<Out()> ByRef pSourceLeft As Integer) As Integer
        <PreserveSig()> Function put_SourceWidth(ByVal SourceWidth As Integer) As Integer
        <PreserveSig()> Function get_SourceWidth(<Out()> ByRef pSourceWidth As Integer) As Integer
        <PreserveSig()> Function put_SourceTop(ByVal SourceTop As Integer) As Integer
        <PreserveSig()> Function get_SourceTop(<Out()> ByRef pSourceTop As Integer) As Integer
        <PreserveSig()> Function put_SourceHeight(ByVal SourceHeight As Integer) As Integer
        <PreserveSig()> Function get_SourceHeight(<Out()> ByRef pSourceHeight As Integer) As Integer
        <PreserveSig()> Function put_DestinationLeft(ByVal DestinationLeft As Integer) As Integer
        <PreserveSig()> Function get_DestinationLeft(<Out()> ByRef pDestinationLeft As Integer) As Integer
        <PreserveSig()> Function put_DestinationWidth(ByVal DestinationWidth As Integer) As Integer
        <PreserveSig()> Function get_DestinationWidth(<Out()> ByRef pDestinationWidth As Integer) As Integer
        <PreserveSig()> Function put_DestinationTop(ByVal DestinationTop As Integer) As Integer
        <PreserveSig()> Function get_DestinationTop(<Out()> ByRef pDestinationTop As Integer) As Integer
        <PreserveSig()> Function put_DestinationHeight(ByVal DestinationHeight As Integer) As Integer
        <PreserveSig()> Function get_DestinationHeight(<Out()> ByRef pDestinationHeight As Integer) As Integer
        <PreserveSig()> Function SetSourcePosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
        <PreserveSig()> Function GetSourcePosition(<Out()> ByRef left As Integer, <Out()> ByRef top As Integer, <Out()> ByRef width As Integer, <Out()> ByRef height As Integer) As Integer
        <PreserveSig()> Function SetDefaultSourcePosition() As Integer
        <PreserveSig()> Function SetDestinationPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
        <PreserveSig()> Function GetDestinationPosition(<Out()> ByRef left As Integer, <Out()> ByRef top As Integer, <Out()> ByRef width As Integer, <Out()> ByRef height As Integer) As Integer
        <PreserveSig()> Function SetDefaultDestinationPosition() As Integer
        <PreserveSig()> Function GetVideoSize(<Out()> ByRef pWidth As Integer, <Out()> ByRef pHeight As Integer) As Integer
        <PreserveSig()> Function GetVideoPaletteEntries(ByVal StartIndex As Integer, ByVal Entries As Integer, <Out()> ByRef pRetrieved As Integer, ByVal pPalette As IntPtr) As Integer
        ''' <summary>
        ''' pBufferSize is ByRef without Out because it carries the buffer size both in and out.
        ''' pDIBImage is a raw pointer to memory the caller supplies.
        ''' </summary>
        <PreserveSig()> Function GetCurrentImage(ByRef pBufferSize As Integer, ByVal pDIBImage As IntPtr) As Integer
        ''' <summary>
        ''' The HRESULT is the answer here: S_OK (0) for true and S_FALSE (1) for false.
        ''' </summary>
        <PreserveSig()> Function IsUsingDefaultSource() As Integer
        <PreserveSig()> Function IsUsingDefaultDestination() As Integer
        <PreserveSig()> Function GetPreferredAspectRatio(<Out()> ByRef plAspectX As Integer, <Out()> ByRef plAspectY As Integer) As Integer
    End Interface

End Module
