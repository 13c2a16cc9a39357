Imports System.Threading

''' <summary>The tool classes, started as the job queue starts them, on clips made with ffmpeg.</summary>
Public Class ToolTests
    ''' <summary>
    ''' Shared by all tests and filled once by MakeClips before any test reads it, so every test
    ''' writes its outputs into the same folder beside the clips.
    ''' </summary>
    Private Shared ReadOnly Dir As String = MakeClips()

    ''' <summary>
    ''' A single ffmpeg run writes every input the tests need: a 2 s, 25 fps test pattern (50
    ''' frames) and a 2 s stereo sine feed a VOB with MPEG-2 and AC3, raw H.264, AAC in an M4A and a
    ''' WAV.
    ''' </summary>
    Private Shared Function MakeClips() As String
        Dim d As String = NewFolder()
        ' ffmpeg does not create folders, so VIDEO_TS must exist before the VOB is written into
        ' it.
        Directory.CreateDirectory(Path.Combine(d, "VIDEO_TS"))
        Sh("ffmpeg", "-v error -y -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -ac 2 -c:v mpeg2video -c:a ac3 -f vob VIDEO_TS/VTS_01_1.VOB " &
               "-c:v libx264 video.264 -vn -c:a aac audio.m4a Gain.wav", d)
        ' The encoders read this script, which loads the VOB through DirectShowSource, so x264 and
        ' mencoder see the same 50 frames.
        File.WriteAllText(Path.Combine(d, "clip.avs"), "DirectShowSource(""" & d & "\VIDEO_TS\VTS_01_1.VOB"")")
        Return d
    End Function

    ''' <summary>Starts the tool and polls IsBusy, as its callers do; returns the Done/Canceled events and ignored lines.</summary>
    Private Shared Function RunTool(ByVal Tool As ToolProcess, ByVal Start As Action) As List(Of String)
        Dim events As New List(Of String)
        ' Handlers are attached before Start so that no early event or line is lost.
        AddHandler Tool.Done, Sub() events.Add("Done")
        AddHandler Tool.Canceled, Sub() events.Add("Canceled")
        AddHandler Tool.IgnoredLine, Sub(Line) events.Add(Line)
        Start()
        ' The events list is returned even if the wait ends on its limit, so a hung tool shows up
        ' as a failed assertion.
        WaitFor(Function() Not Tool.IsBusy, 120)
        Return events
    End Function

    Private Shared Function Streams(ByVal File As String) As String
        ' ffprobe prints one codec name per stream, in stream order; joining them with spaces
        ' gives strings such as "h264 aac".
        Return Sh("ffprobe", "-v error -show_entries stream=codec_name -of csv=p=0 """ & File.Replace("\", "/") & """").Replace(vbLf, " ").Trim()
    End Function

    <Fact>
    Public Sub EncodersWriteTheirStreams()
        ' last keeps the most recent x264Progress, so after the second pass it holds that pass's
        ' final report.
        Dim x As New x264, last As x264Progress = Nothing
        AddHandler x.Progress, Sub(ByRef p As x264Progress) last = p
        x.InFile = Dir & "\clip.avs"
        x.Format = "MP4 PSP 3.30"
        Dim cli As String = " --bitrate 300 --sar 1:1 -A all --aud --level 3.0 --ref 2 --mixed-refs --bframes 3 --direct auto --b-rdo --bime --weightb --threads 2 --no-ssim --no-psnr --progress"
        ' Pass 1 sends its video to NUL and only fills .stats, which pass 2 reads, so the two
        ' passes must run in this order.
        x.OutFile = "NUL"
        x.Options = "--pass 1 --stats .stats" & cli
        Assert.Contains("Done", RunTool(x, AddressOf x.Start))
        x.OutFile = Dir & "\out.264"
        x.Options = "--pass 2 --stats .stats" & cli
        Assert.Contains("Done", RunTool(x, AddressOf x.Start))
        ' 2 s at 25 fps is 50 frames.
        Assert.Equal(50, last.EndFrame)
        Assert.Equal("h264", Streams(Dir & "/out.264"))

        Dim m As New mencoder, frame As Integer
        AddHandler m.Progress, Sub(ByRef p As mencoderProgress) frame = p.CurrentFrame
        m.TotalFrames = "50"
        m.InFile = Dir & "\clip.avs"
        m.OutFile = Dir & "\out.avi"
        m.Options = "-of avi -ovc xvid -xvidencopts bitrate=300:max_bframes=1:threads=2 -oac mp3lame -lameopts vbr=3:q=0:br=128"
        Assert.Contains("Done", RunTool(m, AddressOf m.Start))
        ' The bounds leave room for the last report landing one frame or a couple of percent
        ' short, for example frame 49 of 50.
        Assert.True(frame >= 49 And m._percentDone >= 98, frame & " " & m._percentDone)
        Assert.Equal("mpeg4 mp3", Streams(Dir & "/out.avi"))
    End Sub

    <Fact>
    Public Sub MuxersJoinVideoAndAudio()
        Dim b As New mp4box, pct As Integer = -1
        AddHandler b.Progress, Sub(ByRef p As mp4boxProgress) pct = p.PercentDone
        b.InFileV = Dir & "\video.264"
        b.InFileA = Dir & "\audio.m4a"
        b.OutFile = Dir & "\MAQ00001.MP4"
        b.Format = "MP4 PSP 3.30"
        b.Options = "-fps 25.000"
        Assert.Contains("Done", RunTool(b, AddressOf b.Start))
        ' 99 is the final percent expected from the mp4box run.
        Assert.Equal(99, pct)
        Assert.Equal("h264 aac", Streams(Dir & "/MAQ00001.MP4"))

        Dim pmp As New pmpmuxer, total As Integer
        AddHandler pmp.Progress, Sub(ByRef p As pmpmuxerProgress) total = p.TotalFrames
        pmp.InVideoFile = Dir & "\video.264"
        pmp.InAudioFile = Dir & "\audio.m4a"
        pmp.Options = "-w 320 -h 240 -r 25000 -s 1000"
        pmp.OutFile = Dir & "\out.pmp"
        Assert.Contains("Done", RunTool(pmp, AddressOf pmp.Start))
        Assert.Equal(50, total)
        ' PrecentDone is read after the run, unlike the frame count, which arrives through
        ' Progress.
        Assert.Equal(100, pmp.PrecentDone)
        Assert.Equal("h264 aac", Streams(Dir & "/out.pmp"))

        ' As MakeAAC and MakeAVIFrom264 run MP4Box and avc2avi before AVI-Mux GUI.
        Dim apps As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "apps")
        ' MP4Box extracts track 1 as raw AAC and avc2avi wraps the H.264 in an AVI; these are
        ' avimux's two inputs.
        Sh(apps & "/MP4Box/MP4Box.exe", "-raw 1 """ & Dir & "\audio.m4a"" -out """ & Dir & "\audio.aac""")
        Sh(apps & "/avc2avi/avc2avi.exe", "-f 25.000 -i """ & Dir & "\video.264"" -o """ & Dir & "\video.avi""")
        Dim a As New avimux, muxed As Integer
        AddHandler a.ProgressChanged, Sub(ByRef p As Integer) muxed = p
        a.InFileA = Dir & "\audio.aac"
        a.InFileV = Dir & "\video.avi"
        a.OutFile = Dir & "\muxed.avi"
        ' The mux script is built from the three paths, so it must follow them and precede Start.
        a.CreateScript()
        Assert.Contains("Done", RunTool(a, AddressOf a.Start))
        Assert.Equal(100, muxed)
        Assert.Equal("h264 aac", Streams(Dir & "/muxed.avi"))
    End Sub

    <Fact>
    Public Sub DgindexIndexesTheVobsAndNormalizeFindsTheGain()
        Dim vob As String = Dir & "\VIDEO_TS\VTS_01_1.VOB"
        Dim dvd As New DVD, g As New dgindex
        ' The assertion runs inside each Progress event, so every reported percent must lie
        ' between 0 and 100.
        AddHandler g.Progress, Sub(ByRef p As dgindexProgress) Assert.InRange(g._percentDone, 0, 100)
        ' The same VOB is listed twice, and the second line of the d2v index is expected to give a
        ' file count of 2.
        g.InFile = dvd.ConvertAtoS_d2v(New ArrayList From {vob, vob}, Dir & "\VIDEO_TS")
        g.OutFile = dvd.GetBestIndex(vob, dvd.GetDVDName(vob))
        g.Options = "-IA=6 -FO=0 -OM=2"
        Assert.Contains("Done", RunTool(g, AddressOf g.Start))
        Assert.Equal(100, g._percentDone)
        Dim d2v As String() = File.ReadAllLines(dvd.GetIndex(vob, dvd.GetDVDName(vob)))
        Assert.Equal("2", d2v(1))
        Dim audio As String = dvd.GetIndexAudio(g.OutFile, 1)
        Assert.EndsWith(".ac3", audio)
        Assert.InRange(Calculate.GetDelay(audio), -100, 100)
        Assert.Equal("ac3", Streams(audio))

        Dim n As New normalize, pct As Integer
        AddHandler n.Progress, Sub(ByRef p As normalizeProgress) pct = p.PercentDone
        n.Options = "-m 95 -p"
        n.InFile = Dir & "\Gain.wav"
        ' RunTool also collects ignored lines, so normalize's own output text can be searched
        ' below.
        Dim lines As List(Of String) = RunTool(n, AddressOf n.Start)
        Assert.Contains("Done", lines)
        Assert.Equal(100, pct)
        ' sine is at 1/8 of full scale: 18.06 dB up to 100 %, 0.45 less to 95 %.
        Assert.Contains("Performing amplification of 17.6", String.Join("|", lines))
    End Sub

    <Fact>
    Public Sub CancelEndsTheRunningProgram()
        Dim x As New x264, seen As Integer
        ' Cancel on an idle tool must not throw or stop the later run from working.
        x.Cancel()
        AddHandler x.Progress, Sub(ByRef p As x264Progress) seen += 1
        ' 60 s at 640x480 is 1500 frames; with veryslow the encode outlasts the pause and resume
        ' steps below.
        Sh("ffmpeg", "-v error -y -f lavfi -i testsrc=d=60:s=640x480:r=25 -c:v mpeg2video long.mpg", Dir)
        x.InFile = Dir & "\long.mpg"
        x.OutFile = Dir & "\long.264"
        x.Options = "--preset veryslow --crf 20"
        x.Format = "PMP AVC"
        Dim events As List(Of String) = RunTool(x, Sub()
                                                     x.Start()
                                                     WaitFor(Function() seen > 0, 120)
                                                     x.Pause()
                                                     ' The 300 ms lets progress already in flight arrive
                                                     ' before the count is taken, so the next 1.5 s must
                                                     ' add none.
                                                     Thread.Sleep(300)
                                                     Dim paused As Integer = seen
                                                     Thread.Sleep(1500)
                                                     Assert.Equal(paused, seen)
                                                     x.Resume_()
                                                     WaitFor(Function() seen > paused, 120)
                                                     ' Cancel is called while the encode is still
                                                     ' running, so RunTool's wait only ends once
                                                     ' cancelling stops it.
                                                     x.Cancel()
                                                 End Sub)
        Assert.False(x.IsBusy)
        Assert.Contains("Canceled", events)
        Assert.DoesNotContain("Done", events)
    End Sub
End Class
