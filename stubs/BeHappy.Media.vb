' Stand-in for AviSynth's decoding (AviSynth is a Windows frame server and is not rebuilt here), shared by
' the BeHappy and AviSynthFullWrapper stand-ins: a script is resolved by apps/avs_source.py to the media it
' opens, which ffprobe measures and ffmpeg decodes. Of the script's filters only its sample rate and gain are
' applied, to the sound it renders.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace BeHappy
    Friend Module AvsMedia
        ' The program's folder, which holds apps/. Under "dotnet test" on Mono Application.StartupPath is the
        ' test host's folder in the SDK, while the app domain's base folder is the program's folder in both cases.
        Private ReadOnly Apps As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "apps")

        ''' <summary>ffmpeg input args of the script's "video" and "audio" (absent where it has none), and "af": its sample rate and gain as ffmpeg's -af (empty where it has none).</summary>
        Function Resolve(ByVal script As String) As Dictionary(Of String, String())
            Dim p As Process = Start("python3", {Path.Combine(Apps, "avs_source.py"), script}, True)
            Dim json As String = p.StandardOutput.ReadToEnd()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(err.Trim())
            Dim r As New Dictionary(Of String, String())
            For Each m As Match In Regex.Matches(json, """(video|audio)"": \[((?:""(?:[^""\\]|\\.)*""(?:, )?)*)\]")
                r(m.Groups(1).Value) = (From a As Match In Regex.Matches(m.Groups(2).Value, """((?:[^""\\]|\\.)*)""") Select Regex.Unescape(a.Groups(1).Value)).ToArray()
            Next
            Dim af As Match = Regex.Match(json, """af"": ""([^""]*)""")
            r("af") = If(af.Success, {"-af", af.Groups(1).Value}, {})
            Return r
        End Function

        ''' <summary>ffprobe's values for the first video ("v:0") or audio ("a:0") stream; empty when there is none.</summary>
        Function Probe(ByVal input As String(), ByVal stream As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)
            If input Is Nothing Then Return d
            Dim p As Process = Start("ffprobe", {"-v", "error"}.Concat(input).Concat({"-select_streams", stream, "-show_entries", _
                "stream=width,height,avg_frame_rate,r_frame_rate,field_order,channels,sample_rate,sample_fmt,duration:format=duration", "-of", "default=nw=1"}), True)
            For Each line As String In p.StandardOutput.ReadToEnd().Split(ControlChars.Lf)
                Dim kv As String() = line.Trim().Split("="c)
                If kv.Length = 2 AndAlso (Not d.ContainsKey(kv(0)) OrElse d(kv(0)) = "N/A") Then d(kv(0)) = kv(1)
            Next
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(err.Trim())
            Return d
        End Function

        ''' <summary>A value of Probe as a number: 0 when missing, and a ratio such as "25/1" divided out.</summary>
        Function Num(ByVal d As Dictionary(Of String, String), ByVal key As String) As Double
            Dim s As String = Nothing
            If Not d.TryGetValue(key, s) Then Return 0
            Dim q As String() = s.Split("/"c)
            If q.Length = 1 Then Return Val(s)
            Return If(Val(q(1)) = 0, 0, Val(q(0)) / Val(q(1)))
        End Function

        ''' <summary>The video's frame rate: the average one, else the stream's base rate.</summary>
        Function FrameRate(ByVal v As Dictionary(Of String, String)) As Double
            Return If(Num(v, "avg_frame_rate") = 0, Num(v, "r_frame_rate"), Num(v, "avg_frame_rate"))
        End Function

        ''' <summary>The video's frame count, as the demuxer reads it.</summary>
        Function CountFrames(ByVal input As String()) As Integer
            Dim p As Process = Start("ffprobe", {"-v", "error", "-count_packets"}.Concat(input).Concat({"-select_streams", "v:0", _
                "-show_entries", "stream=nb_read_packets", "-of", "default=nw=1:nk=1"}), True)
            Dim n As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return Val(n)
        End Function

        ''' <summary>What AviSynth's AutoCrop plugin (mode=2) logs: "Crop(left,top,width,height)", here found by ffmpeg's cropdetect on the key frames.</summary>
        Sub WriteAutoCropLog(ByVal input As String(), ByVal log As String)
            Dim p As Process = Start("ffmpeg", {"-skip_frame", "nokey"}.Concat(input).Concat({"-an", "-vf", "cropdetect=24:4:0", "-f", "null", "-"}), False)
            Dim crops As MatchCollection = Regex.Matches(p.StandardError.ReadToEnd(), "crop=(\d+):(\d+):(\d+):(\d+)")
            p.WaitForExit()
            Dim c As GroupCollection = crops(crops.Count - 1).Groups
            File.WriteAllText(log, "Crop(" & c(3).Value & "," & c(4).Value & "," & c(1).Value & "," & c(2).Value & ")" & vbCrLf)
        End Sub

        ''' <summary>The video's frame shown at the given time, decoded by ffmpeg.</summary>
        Function ReadFrame(ByVal input As String(), ByVal seconds As Double) As Bitmap
            Dim p As Process = Start("ffmpeg", {"-v", "error", "-ss", seconds.ToString(CultureInfo.InvariantCulture)}.Concat(input).Concat( _
                {"-frames:v", "1", "-f", "image2pipe", "-vcodec", "bmp", "-"}), True)
            Dim ms As New MemoryStream
            p.StandardOutput.BaseStream.CopyTo(ms)
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If ms.Length = 0 Then Throw New Exception("No frame at " & seconds & " s. " & err.Trim())
            Return New Bitmap(ms)
        End Function

        ''' <summary>ffmpeg decoding the audio to 16-bit WAV in outFile ("-" for its standard output) through the filter args af, its progress on standard error.</summary>
        Function StartAudio(ByVal input As String(), ByVal af As String(), ByVal outFile As String) As Process
            Return Start("ffmpeg", {"-v", "error", "-nostats", "-progress", "pipe:2", "-y"}.Concat(input).Concat(af).Concat( _
                {"-vn", "-acodec", "pcm_s16le", "-f", "wav", outFile.Trim(""""c).Replace("\", "/")}), True)
        End Function

        ' Mono splits the argument line as a shell does: each argument goes in double quotes.
        Private Function Start(ByVal exe As String, ByVal args As IEnumerable(Of String), ByVal output As Boolean) As Process
            Dim si As New ProcessStartInfo(exe, String.Join(" ", args.Select(Function(a) """" & a.Replace("\", "\\").Replace("""", "\""") & """")))
            si.UseShellExecute = False : si.CreateNoWindow = True
            si.RedirectStandardOutput = output : si.RedirectStandardError = True
            Return Process.Start(si)
        End Function
    End Module
End Namespace
