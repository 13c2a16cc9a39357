''' <summary>Settings, Calculate and DVD, as the program's own classes use them.</summary>
Public Class DataTests
    <Fact>
    Public Sub DvdFindsVobSetAndIndexNames()
        Dim dir As String = NewFolder()
        Dim vts As String = Path.Combine(dir, "MOVIE", "VIDEO_TS")
        Directory.CreateDirectory(vts)
        ' The files are empty, as only their names matter here.
        For Each n As String In {"VTS_01_0.VOB", "VTS_01_1.VOB", "VTS_01_2.VOB", "VTS_02_1.VOB"}
            File.WriteAllText(Path.Combine(vts, n), "")
        Next
        Dim dvd As New DVD
        ' VTS_01 and VTS_02 make two titles.
        Assert.Equal(2, dvd.CountTitles(vts))
        ' Title 1 has three files, but only the parts numbered 1 and 2 are listed, so the _0 file
        ' is left out.
        Dim list As ArrayList = dvd.GetVOBlist(vts, 1)
        Assert.Equal(2, list.Count)
        ' The parts come in number order, so the second entry is VTS_01_2.
        Assert.Equal("VTS_01_2", Calculate.GetName(list(1)))
        Dim first As String = Path.Combine(vts, "VTS_01_1.VOB")
        ' The DVD name is the folder above VIDEO_TS.
        Assert.Equal("MOVIE", dvd.GetDVDName(first))
        ' The index goes under VIDEO_TS in <name>.index, with T01 taken from the title number.
        Assert.Equal(vts & "\MOVIE.index\MOVIE_T01", dvd.GetBestIndex(first, "MOVIE"))
        ' No index has been made, so none is found.
        Assert.False(dvd.IndexExists(first, "MOVIE"))
    End Sub
End Class

Public Class EncodeScriptTests
    <Fact>
    Public Sub PlainAviScriptHasSourceResizeAndAudioLines()
        Directory.CreateDirectory(Settings.GetString("TempPath"))
        ' plain.avi is never created: only the text of the generated script is checked.
        Dim clip As String = Path.Combine(Settings.GetString("TempPath"), "plain.avi")
        Dim outFile As String = Path.Combine(Path.GetTempPath(), "plain_out.mp4")
        Dim enc As New Encode
        enc.GenAVS(clip, New ArrayList From {clip}, "AVISource", False, "", "", "", "", False, "", "", "", False, "", _
                   "322x240", "480x272", "8x4x0x0", "25.000", "MP4 PSP", 50, "0:24", "25.000", "MP3", False, False, 1, _
                   "44100", "48000", outFile, "1.0", "0", "1.0", "", "LanczosResize", "", "", "3.5", 0D, False, _
                   "AVISource", "AAC", "0x0", "", "", "x264")
        ' The script takes its name from the output file and lands in TempPath.
        Dim script As String = File.ReadAllText(Path.Combine(Settings.GetString("TempPath"), "plain_out.avs"))
        Assert.Contains("video = AVISource(""" & clip & """, audio=false)", script)
        Assert.Contains("audio = AVISource(""" & clip & """)", script)
        Assert.Contains("KillVideo(audio)", script)
        ' The 322-pixel source width is first resized to 320, then cropped by 8 on the left and 4
        ' on the right, then resized to 480x272.
        Assert.Contains("video = video.BicubicResize(320, 240)", script)
        Assert.Contains("video = video.Crop(8, 0, -4, -0)", script)
        Assert.Contains("video = video.LanczosResize(480, 272)", script)
        ' Resampling happens only when the rate is not already 48000.
        Assert.Contains("audio = (Audiorate(audio)==48000) ? audio : audio.SSRC(48000)", script)
        Assert.Contains("audio = AmplifydB(audio, 3.5)", script)
        Assert.Contains("AudioDub(video, audio)", script)
        ' The range "0:24" becomes Trim(0,24), which keeps 25 frames.
        Assert.Contains("Trim(0,24)", script)
        Assert.DoesNotContain("Return video", script)
    End Sub
End Class

Public Class SettingsTests
    <Fact>
    Public Sub SettingIsKeptAndResetBringsDefaultsBack()
        ' A Boolean is stored and read back as the text "False".
        Settings.SetString("AutoSAR", False)
        Settings.SetString("Language", "German")
        ' A new Settings instance reads the same value, so the value is stored, not held per
        ' instance.
        Assert.Equal("False", New Settings().GetString("AutoSAR"))
        Assert.Equal("German", Settings.GetString("Language"))
        Settings.ResetAllSettings()
        Assert.Equal("True", Settings.GetString("AutoSAR"))
        Assert.Equal("English", Settings.GetString("Language"))
        ' The reset also recreates the temp folder.
        Assert.True(Directory.Exists(Settings.GetString("TempPath")))
    End Sub
End Class
