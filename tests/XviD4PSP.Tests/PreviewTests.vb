Imports System.Windows.Forms

''' <summary>The Preview window as MainForm opens it for a new job; needs an X display.</summary>
Public Class PreviewTests
    ' A 320x240 4:3 clip with stereo AAC at 48 kHz, passed as MainForm passes the player's values.
    ' The format is the one kept from the last job; the other kept choices are cleared.
    Private Shared Function NewJob(ByVal format As String, ByVal seconds As Integer, Optional ByVal aspect As Decimal = 4D / 3D, Optional ByVal clip As String = Nothing) As Preview
        For Each key As String In {"Codec", "ACodec", "CodecPreset", "VBitrate", "Quantizer", "ABitrate"}
            Settings.SetString(key, "")
        Next
        Settings.SetString("Format", format)
        If clip Is Nothing Then clip = Path.Combine(Path.GetTempPath(), "x4p_" & Guid.NewGuid().ToString("N")) & "\clip.mp4"
        Dim p As New Preview
        p.ProcessOneFile(clip, New ArrayList From {clip}, "0x0x0x0", "320x240", seconds, "00:10:00", "AVC", "500 Kbps", "AAC", "128 Kbps", "48000", _
                         "25.000", seconds * 25, aspect, 2, "48000", 1, 0, "PPF", "", "", 1, False, "4:3", "", "", "")
        p.Show()
        Return p
    End Function

    Private Shared Function Items(ByVal box As Object) As String
        Return String.Join(",", CType(box.Items, ComboBox.ObjectCollection).Cast(Of Object).Select(Function(i) CStr(i)))
    End Function

    <Fact>
    Public Sub NewJobGetsDefaultsOnFirstRunAndOkAcceptsIt()
        Dim p As Preview = NewJob("", 600)
        Assert.Contains("MP4 PSP 3.03 OE", Items(M(p, "cbxFormat")))
        Assert.Equal("PMP AVC", CStr(M(p, "cbxFormat").Text))
        Assert.Equal("x264", CStr(M(p, "cbxCodec").Text))
        Assert.Equal("2-pass Ultra", CStr(M(p, "cbxCodecPreset2").Text))
        Assert.Equal("768", CStr(M(p, "cbxVBitrate").Text))
        Assert.Equal("AAC LC|128|44100", M(p, "cbxACodec").Text & "|" & M(p, "cbxABitrate").Text & "|" & M(p, "cbxSampleRate").Text)
        Assert.Equal("320x240", CStr(M(p, "cbxResolution").Text))
        Assert.Equal("DirectShowSource|DirectShowSource", M(p, "cbxVDecode").Text & "|" & M(p, "cbxADecode").Text)
        Assert.StartsWith("--pass 2 --stats .stats --bitrate 768 --sar 1:1", CStr(M(p, "tbxVideoCLI2").Text))
        Assert.EndsWith("\clip.pmp", CStr(M(p, "tbxSavePath").Text))
        M(p, "cbxCodecPreset2").Text = "1-pass Simple"
        M(p, "btnOk").PerformClick()
        Assert.True(p.Accept)
        Assert.True(p.IsDisposed)
        ' The next job starts from this one's choices.
        Assert.Equal("PMP AVC|1-pass Simple", Settings.GetString("Format") & "|" & Settings.GetString("CodecPreset"))
    End Sub

    <Fact>
    Public Sub FormatAndCodecChoicesRebuildTheirLists()
        Dim p As Preview = NewJob("MP4 iPod", 600)
        Assert.Equal("x264", Items(M(p, "cbxCodec")))
        Assert.Equal("32,800", M(p, "cbxVBitrate").Items(0) & "," & M(p, "cbxVBitrate").Items(48))
        Pick(M(p, "cbxFormat"), "AVI")
        Assert.Equal("XviD,DivX,H263,x264,FFVHuff,FFV1", Items(M(p, "cbxCodec")))
        Assert.Equal("XviD|1504|MP3 CBR|128", M(p, "cbxCodec").Text & "|" & M(p, "cbxVBitrate").Text & "|" & M(p, "cbxACodec").Text & "|" & M(p, "cbxABitrate").Text)
        Assert.EndsWith("\clip.avi", CStr(M(p, "tbxSavePath").Text))
        ' A quantizer preset turns the list into quantizers; a new codec's preset turns it back.
        Pick(M(p, "cbxCodecPreset2"), "Quantizer Simple")
        Assert.Equal("2,3,4,5,6,7,8", Items(M(p, "cbxVBitrate")))
        Pick(M(p, "cbxCodec"), "FFV1")
        Assert.Equal("1-pass Simple|24140|PCM|1536", M(p, "cbxCodecPreset2").Text & "|" & Items(M(p, "cbxVBitrate")) & "|" & M(p, "cbxACodec").Text & "|" & Items(M(p, "cbxABitrate")))
        Pick(M(p, "cbxFormat"), "AVI DV PAL")
        Assert.Equal("SonyDV|28800|PCM|48000|720x576", Items(M(p, "cbxCodec")) & "|" & Items(M(p, "cbxVBitrate")) & "|" & M(p, "cbxACodec").Text & "|" & M(p, "cbxSampleRate").Text & "|" & M(p, "cbxResolution").Text)
        p.Close()
    End Sub

    <Fact>
    Public Sub SizeAndBitrateFollowEachOther()
        Dim p As Preview = NewJob("AVI", 600)
        ' 1504 kbps video and 128 kbps audio for 600 s come to 117 MB.
        Assert.Equal(117D, CDec(M(p, "numSize").Value))
        Pick(M(p, "cbxABitrate"), "320")
        Assert.Equal(131D, CDec(M(p, "numSize").Value))
        ' 700 MB leaves 9472 kbps for the video, a listed bitrate.
        Pick(M(p, "numSize"), 700D)
        Assert.Equal("9472", CStr(M(p, "cbxVBitrate").Text))
        Assert.Equal(700D, CDec(M(p, "numSize").Value))
        p.Close()
    End Sub

    <Fact>
    Public Sub IpodSizesFitTheirBoxForAPictureNarrowerThan4To3()
        ' The sides cropped in the player: 1.285 wants 320x256, over the iPod's 240 lines.
        Dim p As Preview = NewJob("PMP AVC", 600, 1.285D)
        For Each f As String() In {New String() {"MP4 iPod", "304x240", "--level 1.3"}, New String() {"MP4 iPod 640", "320x256", "--level 3.0"}}
            Pick(M(p, "cbxFormat"), f(0))
            Assert.Equal(f(1), CStr(M(p, "cbxResolution").Text))
            Assert.Contains(f(1), Items(M(p, "cbxResolution")).Split(","c))
            Assert.Contains(f(2), CStr(M(p, "tbxVideoCLI").Text))
        Next
        p.Close()
    End Sub

    <Fact>
    Public Sub FormatGivesTheOutputANewNameBesideTheSourceAndMpeg2AWideAspect()
        ' A source in the output folder whose name differs from the output's in case only.
        Dim source As String = Settings.GetString("SavePath") & "\CLIP.MP4"
        Dim p As Preview = NewJob("MP4 iPod", 600, 16D / 9D, source)
        Assert.NotEqual(source.ToUpper, CStr(M(p, "tbxSavePath").Text).ToUpper)
        Pick(M(p, "cbxFormat"), "MPEG-2 PAL")
        Assert.Equal("1.765 (16:9)|16:9", M(p, "cbxAspect").Text & "|" & p.pv.InputAspectString)
        p.Close()
    End Sub
End Class
