' Stand-in for DirectShow's filter graph (QuartzTypeLib), which is Windows' media renderer and
' does not exist here. It renders nothing: ffprobe reads a file's width, height, frame rate and
' duration, ffmpeg decodes the frame at the current position, and the play position runs on a
' clock while playing. Only the members the program calls are here.
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Global.QuartzTypeLib

    Public Interface IMediaControl
        Sub Run()
        Sub Pause()
        Sub [Stop]()
        Sub StopWhenReady()
    End Interface

    Public Interface IMediaPosition
        ReadOnly Property Duration() As Double
        Property CurrentPosition() As Double
    End Interface

    Public Interface IBasicVideo
        ReadOnly Property AvgTimePerFrame() As Double
        ReadOnly Property SourceWidth() As Integer
        ReadOnly Property SourceHeight() As Integer
        ReadOnly Property VideoHeight() As Integer
    End Interface

    Public Interface IBasicVideo2
        Inherits IBasicVideo
    End Interface

    Public Interface IVideoWindow
        Property WindowStyle() As Integer
        Property Owner() As Object
        Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
    End Interface

    Public Interface IMediaEvent
    End Interface

    Public Interface IBasicAudio
    End Interface

    Public Class FilgraphManager
        Implements IMediaControl, IMediaPosition, IBasicVideo2, IVideoWindow, IMediaEvent, IBasicAudio, _
            Global.DfNail.main.IBasicVideo2dotNET

        Private FileName As String
        Private Wd, Hg As Integer
        Private Rate, Dur, Pos As Double
        Private Clock As New Stopwatch
        Private Style As Integer
        Private Own As Object

        Private Shared Function Tool(ByVal Exe As String, ByVal Args As String) As Byte()
            Dim Ps As New ProcessStartInfo(Exe, Args)
            Ps.UseShellExecute = False
            Ps.RedirectStandardOutput = True
            Ps.RedirectStandardError = True
            Ps.CreateNoWindow = True
            Using P As Process = Process.Start(Ps)
                P.BeginErrorReadLine()
                Dim Ms As New IO.MemoryStream
                P.StandardOutput.BaseStream.CopyTo(Ms)
                P.WaitForExit()
                Return Ms.ToArray()
            End Using
        End Function

        Private Shared Function Num(ByVal S As String) As Double
            Dim D As Double
            If Double.TryParse(S, NumberStyles.Float, CultureInfo.InvariantCulture, D) Then Return D
            Return 0
        End Function

        Public Sub RenderFile(ByVal strFilename As String)
            Dim Info As String = Text.Encoding.UTF8.GetString(Tool("ffprobe", _
                "-v error -select_streams v:0 -show_entries stream=width,height,avg_frame_rate,duration:format=duration " & _
                "-of default=noprint_wrappers=1 """ & strFilename & """"))
            Dim Vals As New Dictionary(Of String, String)
            For Each Line As String In Info.Split(New Char() {ChrW(10), ChrW(13)}, StringSplitOptions.RemoveEmptyEntries)
                Dim Kv() As String = Line.Split("="c)
                ' The stream's duration comes first; the container's fills in where the stream has none.
                If Kv.Length = 2 AndAlso Not (Vals.ContainsKey(Kv(0)) AndAlso Num(Vals(Kv(0))) > 0) Then Vals(Kv(0)) = Kv(1)
            Next
            If Not Vals.ContainsKey("width") Then Throw New COMException("No video stream: " & strFilename)
            Dim Fr() As String = (Vals("avg_frame_rate") & "/1").Split("/"c)
            FileName = strFilename
            Wd = CInt(Num(Vals("width")))
            Hg = CInt(Num(Vals("height")))
            Rate = If(Num(Fr(1)) = 0, 0, Num(Fr(0)) / Num(Fr(1)))
            Dur = If(Vals.ContainsKey("duration"), Num(Vals("duration")), 0)
            Pos = 0
            Clock.Reset()
        End Sub

        Public Sub Run() Implements IMediaControl.Run
            Clock.Start()
        End Sub

        Public Sub Pause() Implements IMediaControl.Pause
            CurrentPosition = CurrentPosition
            Clock.Reset()
        End Sub

        Public Sub [Stop]() Implements IMediaControl.Stop, IMediaControl.StopWhenReady
            Pause()
        End Sub

        Public ReadOnly Property Duration() As Double Implements IMediaPosition.Duration
            Get
                Return Dur
            End Get
        End Property

        Public Property CurrentPosition() As Double Implements IMediaPosition.CurrentPosition
            Get
                Return Math.Min(Pos + Clock.Elapsed.TotalSeconds, Dur)
            End Get
            Set(ByVal value As Double)
                Pos = Math.Max(0, Math.Min(value, Dur))
                If Clock.IsRunning Then Clock.Restart() Else Clock.Reset()
            End Set
        End Property

        Public ReadOnly Property AvgTimePerFrame() As Double Implements IBasicVideo.AvgTimePerFrame
            Get
                Return If(Rate = 0, 0, 1 / Rate)
            End Get
        End Property

        Public ReadOnly Property SourceWidth() As Integer Implements IBasicVideo.SourceWidth
            Get
                Return Wd
            End Get
        End Property

        Public ReadOnly Property SourceHeight() As Integer Implements IBasicVideo.SourceHeight, IBasicVideo.VideoHeight
            Get
                Return Hg
            End Get
        End Property

        ''' <summary>
        ''' Only stored and returned in this stub, where DirectShow applies the style to the video
        ''' window; no window exists here.
        ''' </summary>
        Public Property WindowStyle() As Integer Implements IVideoWindow.WindowStyle
            Get
                Return Style
            End Get
            Set(ByVal value As Integer)
                Style = value
            End Set
        End Property

        ''' <summary>
        ''' Kept but never used, while DirectShow makes the video window a child of this owner.
        ''' </summary>
        Public Property Owner() As Object Implements IVideoWindow.Owner
            Get
                Return Own
            End Get
            Set(ByVal value As Object)
                Own = value
            End Set
        End Property

        ''' <summary>
        ''' An empty body: DirectShow moves and sizes the video window, but here nothing happens.
        ''' </summary>
        Public Sub SetWindowPosition(ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer) _
            Implements IVideoWindow.SetWindowPosition
        End Sub

        ''' <summary>
        ''' The frame at CurrentPosition as a 40-byte header followed by 32-bit rows, bottom row first.
        ''' With no buffer it only gives the size.
        ''' </summary>
        Public Function GetCurrentImage(ByRef pBufferSize As Integer, ByVal pDIBImage As IntPtr) As Integer _
            Implements Global.DfNail.main.IBasicVideo2dotNET.GetCurrentImage
            pBufferSize = 40 + 4 * Wd * Hg
            If pDIBImage = IntPtr.Zero Then Return 0
            ' The last frame starts one frame before the end, so a seek to the end still finds it.
            Dim At As Double = Math.Max(0, Math.Min(CurrentPosition, Dur - AvgTimePerFrame))
            Dim Rows() As Byte = Tool("ffmpeg", "-v error -ss " & At.ToString("0.###", CultureInfo.InvariantCulture) & _
                " -i """ & FileName & """ -frames:v 1 -vf vflip -f rawvideo -pix_fmt bgra -")
            If Rows.Length < 4 * Wd * Hg Then Return &H80004005
            Dim Header() As Integer = {40, Wd, Hg, &H200001, 0, 4 * Wd * Hg, 0, 0, 0, 0}
            Marshal.Copy(Header, 0, pDIBImage, Header.Length)
            Marshal.Copy(Rows, 0, pDIBImage + 40, 4 * Wd * Hg)
            Return 0
        End Function

        ' The other members of IBasicVideo2dotNET are not called; each group of one signature shares a body.
        Private Function NotCalledOut(ByRef Value As Double) As Integer Implements Global.DfNail.main.IBasicVideo2dotNET.AvgTimePerFrame
            ' This and every member below give a fixed failure code and ignore their arguments,
            ' where DirectShow fills in the value or applies the setting.
            Return &H80004001
        End Function

        Private Function NotCalledOut(ByRef Value As Integer) As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.BitRate, Global.DfNail.main.IBasicVideo2dotNET.BitErrorRate, _
            Global.DfNail.main.IBasicVideo2dotNET.VideoWidth, Global.DfNail.main.IBasicVideo2dotNET.VideoHeight, _
            Global.DfNail.main.IBasicVideo2dotNET.get_SourceLeft, Global.DfNail.main.IBasicVideo2dotNET.get_SourceWidth, _
            Global.DfNail.main.IBasicVideo2dotNET.get_SourceTop, Global.DfNail.main.IBasicVideo2dotNET.get_SourceHeight, _
            Global.DfNail.main.IBasicVideo2dotNET.get_DestinationLeft, Global.DfNail.main.IBasicVideo2dotNET.get_DestinationWidth, _
            Global.DfNail.main.IBasicVideo2dotNET.get_DestinationTop, Global.DfNail.main.IBasicVideo2dotNET.get_DestinationHeight
            Return &H80004001
        End Function

        Private Function NotCalled(ByVal Value As Integer) As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.put_SourceLeft, Global.DfNail.main.IBasicVideo2dotNET.put_SourceWidth, _
            Global.DfNail.main.IBasicVideo2dotNET.put_SourceTop, Global.DfNail.main.IBasicVideo2dotNET.put_SourceHeight, _
            Global.DfNail.main.IBasicVideo2dotNET.put_DestinationLeft, Global.DfNail.main.IBasicVideo2dotNET.put_DestinationWidth, _
            Global.DfNail.main.IBasicVideo2dotNET.put_DestinationTop, Global.DfNail.main.IBasicVideo2dotNET.put_DestinationHeight
            Return &H80004001
        End Function

        Private Function NotCalled(ByVal A As Integer, ByVal B As Integer, ByVal C As Integer, ByVal D As Integer) As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.SetSourcePosition, Global.DfNail.main.IBasicVideo2dotNET.SetDestinationPosition
            Return &H80004001
        End Function

        Private Function NotCalledOut(ByRef A As Integer, ByRef B As Integer, ByRef C As Integer, ByRef D As Integer) As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.GetSourcePosition, Global.DfNail.main.IBasicVideo2dotNET.GetDestinationPosition
            Return &H80004001
        End Function

        Private Function NotCalled() As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.SetDefaultSourcePosition, Global.DfNail.main.IBasicVideo2dotNET.SetDefaultDestinationPosition, _
            Global.DfNail.main.IBasicVideo2dotNET.IsUsingDefaultSource, Global.DfNail.main.IBasicVideo2dotNET.IsUsingDefaultDestination
            Return &H80004001
        End Function

        Private Function NotCalledOut(ByRef A As Integer, ByRef B As Integer) As Integer Implements _
            Global.DfNail.main.IBasicVideo2dotNET.GetVideoSize, Global.DfNail.main.IBasicVideo2dotNET.GetPreferredAspectRatio
            Return &H80004001
        End Function

        Private Function NotCalled(ByVal A As Integer, ByVal B As Integer, ByRef C As Integer, ByVal D As IntPtr) As Integer _
            Implements Global.DfNail.main.IBasicVideo2dotNET.GetVideoPaletteEntries
            Return &H80004001
        End Function
    End Class

    Public Class FilgraphManagerClass
        Inherits FilgraphManager
    End Class

End Namespace
