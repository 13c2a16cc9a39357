''' <summary>MediaInfo, VStrip and the track extraction of Encode, on media made by ffmpeg and dvdauthor.</summary>
Public Class MediaInfoTests
    ''' <summary>An MKV with stereo AC3 English, mono Vorbis Russian and a French subtitle.</summary>
    Private Shared Function MakeMkv() As String
        Dim dir As String = NewFolder()
        File.WriteAllText(Path.Combine(dir, "s.srt"), "1" & vbLf & "00:00:00,000 --> 00:00:01,000" & vbLf & "hi" & vbLf)
        Dim mkv As String = Path.Combine(dir, "two.mkv")
        ' Input 1 is mapped twice, making two audio streams from the one sine. The first becomes
        ' stereo AC3 tagged eng, the second mono Vorbis tagged rus, and the subtitle is tagged
        ' fre.
        Sh("ffmpeg", "-v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -i """ & dir & "/s.srt"" " & _
            "-map 0 -map 1 -map 1 -map 2 -c:v mpeg4 -c:a:0 ac3 -ac:a:0 2 -c:a:1 libvorbis -ac:a:1 1 " & _
            "-metadata:s:a:0 language=eng -metadata:s:a:1 language=rus -metadata:s:s:0 language=fre """ & mkv & """")
        Return mkv
    End Function

    <Fact>
    Public Sub MediaInfoListsBothAudioTracksAndTheSubtitle()
        Dim info As New MediaInfo()
        info.Open(MakeMkv())
        Assert.Equal("320x240", info.Width & "x" & info.Height)
        Assert.Equal(2, info.CountAudioStreams)
        ' The three-letter tags are expected back as two-letter codes, eng as "en" and rus as
        ' "ru", and Vorbis is reported as "OGG".
        Assert.Equal({"en AC3 2", "ru OGG 1"}, {0, 1}.Select(Function(i) info.AudioLanguage(i) & " " & info.AudioCodecString(i) & " " & info.AudioChannels(i)))
        Assert.Equal(1, info.CountSubStreams)
        ' The one subtitle is asked for with index 1, while the audio getters above take 0 and 1.
        Assert.Equal("fr", info.SubLang(1))
        info.Close()
    End Sub

    <Fact>
    Public Sub EncodeExtractsTheChosenMkvTrack()
        ' InApp.Run finds the body by type and name, so ExtractTheSecondTrack must stay Public
        ' Shared under that exact name.
        InApp.Run(GetType(MediaInfoTests), "ExtractTheSecondTrack")
    End Sub

    Public Shared Sub ExtractTheSecondTrack()
        Dim mkv As String = MakeMkv()
        ' The output path is joined with "\" onto the folder from Calculate.GetPath, not with
        ' Path.Combine.
        Dim out As String = Calculate.GetPath(mkv) & "\two_02.ogg"
        ' Track 2 is expected to be the mono Vorbis stream, which the check below confirms as "OGG
        ' 1".
        Call New Encode().ExtractSound(mkv, New ArrayList From {mkv}, out, 2)
        Dim info As New MediaInfo()
        info.Open(out)
        Assert.Equal("OGG 1", info.AudioCodecString(0) & " " & info.AudioChannels(0))
        info.Close()
    End Sub

    <Fact>
    Public Sub VStripReadsTheTitleOfAnAuthoredDvd()
        Dim dir As String = NewFolder()
        ' -target pal-dvd gives 720x576 at 25 fps. The first audio stream is made 6-channel, and
        ' the second is stereo MP2 at 192k.
        Sh("ffmpeg", "-v error -f lavfi -i testsrc=d=3:s=320x240:r=25 -f lavfi -i sine=d=3 -map 0 -map 1 -map 1 " & _
            "-target pal-dvd -aspect 16:9 -ac:a:0 6 -c:a:1 mp2 -b:a:1 192k -ac:a:1 2 t.mpg", dir)
        ' -t adds a title whose two audio streams are labelled ac3+en and mp2+ru. The next run,
        ' with -T and VIDEO_FORMAT=PAL, writes the table of contents.
        Sh("dvdauthor", "-o dvd -t -a ac3+en,mp2+ru t.mpg", dir)
        Sh("env", "VIDEO_FORMAT=PAL dvdauthor -o dvd -T", dir)
        Dim ifo As New VStrip()
        ifo.Open(Path.Combine(dir, "dvd", "VIDEO_TS", "VTS_01_0.IFO"))
        Assert.InRange(ifo.GetSeconds, 2.5, 3.5)
        ' The frame count must equal the seconds times 25 rounded, so 3.0 s gives 75 frames.
        Assert.Equal(CInt(ifo.GetSeconds * 25), ifo.GetFrames)
        Assert.Equal("720x576 16:9 25.000", ifo.GetResolution & " " & ifo.GetAspect & " " & ifo.GetFrameRateString)
        Assert.Equal(2, ifo.GetNumAudio)
        Assert.Equal("en AC3 6ch", ifo.GetAudioDesc(0))
        ' Index 2 is past the two audio streams and yields Nothing.
        Assert.Null(ifo.GetAudioDesc(2))
        ' The second stream's track number is formatted as "02", and ConvertAudioName is expected
        ' to give "ru MP2 2ch".
        Assert.Equal("02. ru MP2 2ch", Format(ifo.GetTrackNumber(1), "00") & ". " & New DVD().ConvertAudioName(ifo.GetAudioDesc(1)))
        ifo.Close()
    End Sub
End Class
