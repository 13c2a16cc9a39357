Imports System.Windows.Forms

''' <summary>
''' The job queue from Start to a finished file for the AVI, DV, MPEG and FLV formats: a clip is added
''' as a dropped file is, the player and the Preview are accepted with a user's picks, Start runs the
''' job, and ffprobe tells the output's streams. Needs an X display.
''' </summary>
Public Class QueueFormatTests
    ''' <summary>
    ''' Runs a 2 s 320x240 clip with stereo MP3 through the queue with the Preview picks (box, value,
    ''' ...); returns the output's extension and its streams as "codec,height" / "codec,rate", or the log when there
    ''' is no output.
    ''' </summary>
    Private Shared Function RunJob(ByVal ParamArray picks() As String) As String
        Dim clip As String = Make("in/clip.avi", "mkdir in && ffmpeg -v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -ac 2 -c:v mpeg4 -c:a libmp3lame in/clip.avi")
        Dim dir As String = Path.GetDirectoryName(Path.GetDirectoryName(clip))
        Dim old() As String = {Settings.GetString("TempPath"), Settings.GetString("SavePath")}
        ' Its own job list and temp folder (under the user's data folder), and no popup.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Settings.SetString("TempPath", Path.Combine(dir, "temp"))
        Settings.SetString("SavePath", dir)
        Settings.SetString("EnablePopup", "False")
        ' The dialogs are modal: a timer accepts the player, then makes the picks and accepts the Preview.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If TypeOf f Is VideoPlayer AndAlso M(f, "btnOk").Enabled Then M(f, "btnOk").PerformClick()
                                   If TypeOf f Is Preview AndAlso f.Visible Then
                                       For i As Integer = 0 To picks.Length - 1 Step 2
                                           Pick(M(f, picks(i)), picks(i + 1))
                                       Next
                                       M(f, "btnOk").PerformClick()
                                   End If
                               Next
                               t.Start()
                           End Sub
        t.Start()
        ' The runner's own arguments are not files to add.
        Dim main As MainForm = StartWith()
        main.Show()
        ' The log's window is made on this thread before a worker writes to it.
        M(main, "tabWindow").SelectTab(0)
        Application.DoEvents()
        SetM(main, "FilesGroup", New ArrayList({clip}))
        Invoke(main, "AddActionLevel1")
        WaitFor(Function() M(main, "btnStart").Enabled, 60)
        t.Dispose()
        main.StartJobs("first")
        WaitFor(Function() Not M(main, "wrkJobs").IsBusy, 240)
        Application.DoEvents()
        Dim log As String = M(main, "rtbxLog").Text
        main.Close()
        Application.DoEvents()
        Settings.SetString("TempPath", old(0))
        Settings.SetString("SavePath", old(1))
        Dim out As String = Directory.GetFiles(dir, "clip.*").FirstOrDefault()
        If out Is Nothing Then Return log
        Return Path.GetExtension(out) & " " & String.Join(" ", Sh("ffprobe", "-v error -show_entries stream=codec_name,height,sample_rate -of csv=p=0 """ & out & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    Private Shared Sub Expect(ByVal Streams As String, ByVal ParamArray picks() As String)
        Dim got As String = RunJob(picks)
        If got <> Streams Then Throw New Exception(String.Join("|", picks) & ": expected " & Streams & ", got " & got)
    End Sub

    ' XviD video from mencoder, MP3 from lame through the script, muxed by AVI-Mux into the AVI.
    Public Shared Sub AviXvidMp3Job()
        Expect(".avi mpeg4,240 mp3,44100", "cbxFormat", "AVI", "cbxCodec", "XviD", "cbxCodecPreset2", "2-pass Simple", "cbxACodec", "MP3 CBR")
    End Sub

    ' x264 in AVI writes video.264 whatever the audio, wrapped by avc2avi; AC3 and MP2 beside it and
    ' beside XviD are encoded apart and muxed, PCM comes from the script as a WAV.
    Public Shared Sub AviAudioBesideTheVideo()
        Expect(".avi h264,240 ac3,44100", "cbxFormat", "AVI", "cbxCodec", "x264", "cbxCodecPreset2", "1-pass Simple", "cbxACodec", "AC3")
        Expect(".avi h264,240 pcm_s16le,44100", "cbxFormat", "AVI", "cbxCodec", "x264", "cbxCodecPreset2", "Quantizer Simple", "cbxACodec", "PCM")
        Expect(".avi mpeg4,240 mp2,44100", "cbxFormat", "AVI", "cbxCodec", "XviD", "cbxCodecPreset2", "3-pass Ultra", "cbxACodec", "MP2")
    End Sub

    ' MPEG-2 for DVD with its AC3 in one mencoder run; DV at its own frame size with PCM; FLV copies MP3.
    Public Shared Sub MpegDvAndFlvJobs()
        Expect(".mpg dvd_nav_packet mpeg2video,576, ac3,48000", "cbxFormat", "MPEG-2 PAL", "cbxCodecPreset2", "2-pass Ultra", "cbxACodec", "AC3")
        Expect(".avi dvvideo,480 pcm_s16le,48000", "cbxFormat", "AVI DV NTSC", "cbxACodec", "PCM")
        Expect(".flv flv1,240 mp3,44100", "cbxFormat", "FLV", "cbxCodecPreset2", "1-pass Extreme", "cbxACodec", "COPY")
    End Sub

    <Fact>
    Public Sub AviXvidMp3()
        InApp.Run(GetType(QueueFormatTests), "AviXvidMp3Job")
    End Sub

    <Fact>
    Public Sub AviAudio()
        InApp.Run(GetType(QueueFormatTests), "AviAudioBesideTheVideo")
    End Sub

    <Fact>
    Public Sub MpegDvFlv()
        InApp.Run(GetType(QueueFormatTests), "MpegDvAndFlvJobs")
    End Sub
End Class
