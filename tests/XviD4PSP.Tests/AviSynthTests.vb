Imports System.Drawing
Imports System.Text.RegularExpressions
Imports XviD4PSP.BeHappy

''' <summary>The AviSynth stand-ins on scripts that open media made by ffmpeg.</summary>
Public Class AviSynthTests
    Private Shared ReadOnly Dir As String = NewFolder()
    ' 320x240, 25 fps, 50 frames whose luma is 4 times their number; 2 s of mono 16-bit sound at 44100 Hz.
    Private Shared ReadOnly Clip As String = Make("clip.mkv", "ffmpeg -v error -f lavfi -i color=s=320x240:r=25:d=2,geq=lum=N*4:cb=128:cr=128 -f lavfi -i sine=d=2 -c:v ffv1 -c:a flac clip.mkv")

    ''' <summary>
    ''' Writes the text to a new .avs file in Dir and gives its path; the name is a fresh GUID, so
    ''' each call gets its own file and no test overwrites another's script.
    ''' </summary>
    Private Shared Function Script(ByVal text As String) As String
        Dim avs As String = Path.Combine(Dir, Guid.NewGuid().ToString("N") & ".avs")
        File.WriteAllText(avs, text)
        Return avs
    End Function

    <Fact>
    Public Sub InfoScriptGetsTheClipsValues()
        ' GenInfoAVS writes info.avs into TempPath, so the folder has to exist before the call.
        Directory.CreateDirectory(Settings.GetString("TempPath"))
        Call New Encode().GenInfoAVS(Clip, New ArrayList From {Clip}, "", "")
        Dim avs As String = Settings.GetString("TempPath") & "\info.avs"
        Dim c As AviSynthClip = New AviSynthScriptEnvironment().OpenScriptFile(avs, AviSynthColorspace.RGB24)
        ' Two seconds at 25 fps give 50 frames; the clip is progressive, so interlaced_frame is 0.
        Assert.Equal({320, 240, 50, 0}, {c.VideoWidth, c.VideoHeight, c.num_frames, c.interlaced_frame})
        Assert.Equal(25.0, c.FrameRate)
        ' The average byte rate is 44100 samples × 1 channel × 2 bytes = 88200.
        Assert.Equal({1, 44100, 16, 88200}, {c.ChannelsCount, c.AudioSampleRate, c.BitsPerSample, c.AvgBytesPerSec})
        ' Parsing the script's text must reach the same frame count as opening the file.
        Assert.Equal(50, New AviSynthScriptEnvironment().ParseScript(File.ReadAllText(avs)).num_frames)
    End Sub

    <Fact>
    Public Sub ScriptOpeningAMissingFileThrows()
        ' The path points into the empty Dir, so the source cannot be opened.
        Dim avs As String = Script("DirectShowSource(""" & Path.Combine(Dir, "missing.avi") & """)")
        Assert.ThrowsAny(Of Exception)(Function() New AviSynthScriptEnvironment().OpenScriptFile(avs, AviSynthColorspace.RGB24))
    End Sub

    <Fact>
    Public Sub SoundIsEncodedByLameOrWrittenAsWav()
        Dim avs As New AviSynthFullWrapper.AviSynth With {.inFilePath = Script("DirectShowSource(""" & Clip & """).SSRC(48000)")}
        ' A Nothing encoder path makes the wrapper write the resampled sound as a WAV file instead
        ' of running lame.
        For Each enc As String In {AppDomain.CurrentDomain.BaseDirectory & "\apps\lame\lame.exe", Nothing}
            avs.encoderPath = enc
            avs.arguments = "--abr 96 -q2"
            ' The path is wrapped in quotes; they stay in place when it is handed to ffprobe.
            avs.outFilePath = """" & Dir & "\audio." & If(enc Is Nothing, "wav", "mp3") & """"
            avs.start()
            While avs.IsBusy
                Threading.Thread.Sleep(100)
            End While
            ' Gives codec name, sample rate and duration, one value per line, in that order.
            Dim info As String() = Sh("ffprobe", "-v error -show_entries stream=codec_name,sample_rate:format=duration -of default=nw=1:nk=1 " & _
                                      avs.outFilePath.Replace("\", "/")).Trim().Split(vbLf)
            Assert.Equal(If(enc Is Nothing, "pcm_s16le", "mp3"), info(0).Trim())
            ' SSRC(48000) resamples the clip's 44100 Hz sound, so both outputs must report 48000.
            Assert.Equal("48000", info(1).Trim())
            ' The sound lasts 2 s; encoder padding can stretch it slightly, hence the range.
            Assert.InRange(Val(info(2)), 1.9, 2.1)
        Next
    End Sub

    <Fact>
    Public Sub ReaderGivesTheChosenFrameAtTheClipsSize()
        Dim r As New AviSynthFullWrapper.AvsReader
        r.OpenScript(Script("DirectShowSource(""" & Clip & """)"))
        Dim b As Bitmap = r.ReadFrameBitmap(30)
        r.Close()
        Assert.Equal(New Size(320, 240), b.Size)
        ' Frame 30 has luma 120, full-range grey (120 - 16) * 255 / 219 = 121; neighbours are about 5 away.
        Assert.InRange(CInt(b.GetPixel(160, 120).G), 119, 123)
    End Sub

    <Fact>
    Public Sub AutocropLogGivesTheBlackBorders()
        ' White 320x240 padded to 400x300 at offset 40,32 gives borders of 40 on each side, 32 at
        ' the top and 28 at the bottom.
        Dim boxed As String = Make("boxed.mkv", "ffmpeg -v error -f lavfi -i color=c=white:s=320x240:r=25:d=1,pad=400:300:40:32 -c:v ffv1 boxed.mkv")
        Dim temp As String = Settings.GetString("TempPath")
        Directory.CreateDirectory(temp)
        Call New Encode().GenAutocropAVS(boxed, "")
        ' Opening the script runs it, which writes AutoCrop.log; it is disposed at once because
        ' only the log is checked.
        Call New AviSynthScriptEnvironment().OpenScriptFile(temp & "\autocrop.avs", AviSynthColorspace.RGB24).Dispose()
        ' VideoPlayer reads the first line: left (both sides) and top (top and bottom).
        Dim m As Match = Regex.Match(File.ReadAllLines(temp & "\AutoCrop.log")(0), "(\d+),(\d+),(\d+),(\d+)")
        ' Groups 1 and 2 are left and top; they must equal the pad offsets 40 and 32.
        Assert.Equal("40 32", m.Groups(1).Value & " " & m.Groups(2).Value)
    End Sub
End Class
