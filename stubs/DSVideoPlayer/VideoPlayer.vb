' Stand-in for the DSVideoPlayer control (a DirectShow player, Windows only). It opens a media file,
' or an .avs script through apps/avs_source.py, takes duration and frame rate from ffprobe, keeps a
' position that playing advances and seeking sets, and shows the frame at that position, extracted
' by ffmpeg, scaled to the control. Sound is not played.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.DSVideoPlayer
    Public Class VideoPlayer
        Inherits UserControl

        ''' <summary>The IMediaPosition part that the forms use: seconds.</summary>
        Public Class MediaPosition
            Friend Player As VideoPlayer
            Friend Position As Double
            Public Duration As Double
            Public Property CurrentPosition() As Double
                Get
                    Return Position
                End Get
                Set(ByVal value As Double)
                    Player.setposition(value)
                End Set
            End Property
        End Class

        Public m_objMediaPosition As MediaPosition
        Public framerate As Double
        Public status As String = "Stopped"
        Private input() As String
        Private frame As Bitmap
        Private ReadOnly lock As New Object
        Private ReadOnly clock As New Stopwatch
        Private ticker As New Threading.Timer(AddressOf Tick, Nothing, Threading.Timeout.Infinite, Threading.Timeout.Infinite)
        Private started, wanted, shown As Double
        Private busy As Boolean

        Public Sub New()
            ResizeRedraw = True
        End Sub

        Public Sub open(ByVal file As String)
            Dim args() As String = {"-i", file.Replace("\", "/")}
            If file.ToLower().EndsWith(".avs") Then
                ' Video input args, or the audio ones for a script that opens only sound, resolved
                ' where the AviSynth stand-ins resolve theirs.
                Dim r As Dictionary(Of String, String()) = XviD4PSP.BeHappy.AvsMedia.Resolve(file)
                args = If(r.ContainsKey("video"), r("video"), r("audio"))
            End If
            Dim info As String = System.Text.Encoding.UTF8.GetString(Run("ffprobe", New String() {"-v", "error", "-show_entries", _
                "format=duration:stream=codec_type,r_frame_rate,avg_frame_rate", "-of", "default=nw=1"}.Concat(args).ToArray()))
            Dim fps As Match = Regex.Match(info, "codec_type=video\s+r_frame_rate=(\d+)/(\d+)\s+avg_frame_rate=(\d+)/(\d+)")
            Dim rate As Double = 25 ' sound only: no frame time, but the windows divide by it
            If fps.Success AndAlso CDbl(fps.Groups(4).Value) > 0 AndAlso CDbl(fps.Groups(3).Value) > 0 Then
                rate = CDbl(fps.Groups(3).Value) / CDbl(fps.Groups(4).Value)
            ElseIf fps.Success AndAlso CDbl(fps.Groups(2).Value) > 0 Then
                rate = CDbl(fps.Groups(1).Value) / CDbl(fps.Groups(2).Value)
            End If
            Dim length As Double
            If Not Double.TryParse(Regex.Match(info, "duration=(\S+)").Groups(1).Value, NumberStyles.Float, CultureInfo.InvariantCulture, length) Then
                ' Generated clips (lavfi) have no container duration: count the frames.
                length = CDbl(System.Text.Encoding.UTF8.GetString(Run("ffprobe", New String() {"-v", "error", "-count_packets", "-select_streams", "v:0", _
                    "-show_entries", "stream=nb_read_packets", "-of", "default=nw=1:nk=1"}.Concat(args).ToArray())).Trim()) / rate
            End If
            SyncLock lock
                input = args
                framerate = rate
                m_objMediaPosition = New MediaPosition With {.Player = Me, .Duration = length}
                shown = Double.NaN
            End SyncLock
            [stop]()
        End Sub

        Public Sub close()
            SetFrame(Nothing)
        End Sub

        Public Sub CleanUp()
            SyncLock lock
                ticker.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
                status = "Stopped"
            End SyncLock
        End Sub

        Public Sub play()
            SyncLock lock
                If status = "Running" Then Return
                started = m_objMediaPosition.Position
                clock.Restart()
                status = "Running"
                ticker.Change(200, 200)
            End SyncLock
        End Sub

        Public Sub pause()
            Tick(Nothing)
            SyncLock lock
                ticker.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
                status = "Paused"
            End SyncLock
            ShowFrame()
        End Sub

        Public Sub [stop]()
            CleanUp()
            setposition(0)
        End Sub

        Public Sub setposition(ByVal seconds As Double)
            SyncLock lock
                m_objMediaPosition.Position = Math.Max(0, Math.Min(seconds, m_objMediaPosition.Duration))
                started = m_objMediaPosition.Position
                clock.Restart()
            End SyncLock
            ShowFrame()
        End Sub

        ''' <summary>While running, the position follows the clock and stops at the end.</summary>
        Private Sub Tick(ByVal state As Object)
            SyncLock lock
                If status <> "Running" Then Return
                m_objMediaPosition.Position = Math.Min(started + clock.Elapsed.TotalSeconds, m_objMediaPosition.Duration)
                If m_objMediaPosition.Position = m_objMediaPosition.Duration Then
                    ticker.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
                    status = "Paused"
                End If
            End SyncLock
            ShowFrame()
        End Sub

        ''' <summary>One extraction at a time; the newest position wins, so playing shows a few frames a second.</summary>
        Private Sub ShowFrame()
            SyncLock lock
                wanted = m_objMediaPosition.Position
                If busy Then Return
                busy = True
            End SyncLock
            Threading.ThreadPool.QueueUserWorkItem(AddressOf Extract)
        End Sub

        Private Sub Extract(ByVal state As Object)
            Do
                Dim t As Double, args() As String
                SyncLock lock
                    If wanted = shown Then busy = False : Return
                    t = wanted : shown = wanted : args = input
                End SyncLock
                Try
                    ' Copied off the stream: a bitmap libgdiplus reads from a stream can turn invalid and fail the paint.
                    Dim bmp As New Bitmap(Image.FromStream(New IO.MemoryStream(Run("ffmpeg", New String() {"-v", "error", "-ss", t.ToString("0.###", CultureInfo.InvariantCulture)}.Concat(args) _
                        .Concat({"-frames:v", "1", "-f", "image2pipe", "-vcodec", "bmp", "-"}).ToArray()))))
                    ' Mono makes a Bitmap of no data (no frame there) without a word; its Width then throws.
                    If bmp.Width > 0 Then SetFrame(bmp)
                Catch ex As Exception
                    ' No frame there (past the end, sound only): the last one stays.
                End Try
            Loop
        End Sub

        Private Sub SetFrame(ByVal bmp As Bitmap)
            If InvokeRequired AndAlso IsHandleCreated Then
                BeginInvoke(New Action(Of Bitmap)(AddressOf SetFrame), bmp)
                Return
            End If
            SyncLock lock ' before the handle exists this runs on the extracting thread, while a paint may run
                If frame IsNot Nothing Then frame.Dispose()
                frame = bmp
            End SyncLock
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.Black)
            SyncLock lock
                If frame IsNot Nothing Then e.Graphics.DrawImage(frame, ClientRectangle)
            End SyncLock
        End Sub

        ''' <summary>Runs a program and returns what it wrote; a failure raises its message.</summary>
        Private Shared Function Run(ByVal exe As String, ByVal ParamArray args() As String) As Byte()
            Dim p As New Process
            p.StartInfo = New ProcessStartInfo(exe, String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))) _
                With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
            p.Start()
            Dim out As New IO.MemoryStream
            p.StandardOutput.BaseStream.CopyTo(out)
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(err.Trim())
            Return out.ToArray()
        End Function
    End Class
End Namespace
