Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' MainForm's job queue: jobs added as the Preview's Ok adds them, run by Start to finished files.
''' The tools start from Application.StartupPath, so the bodies run through InApp.
''' </summary>
Public Class QueueTests
    ' A 640x480 clip with sound (1 s unless said) in a new folder, which is also where the jobs save.
    Private Shared Function NewClip(ByVal name As String, Optional ByVal seconds As Integer = 1) As String
        Dim clip As String = Make(name & ".avi", "ffmpeg -v error -f lavfi -i testsrc=d=" & seconds & ":s=640x480:r=25 -f lavfi -i sine=d=" & seconds & " -c:v mpeg4 -c:a mp3 " & name & ".avi")
        Settings.SetString("SavePath", Path.GetDirectoryName(clip))
        Return clip
    End Function

    ' The main window as the program opens it (no files on its command line), its list emptied.
    Private Shared Function NewMainForm() As MainForm
        Dim f As MainForm = StartWith()
        f.Show()
        CType(M(f, "JobListDataSet"), JobListDataSet).JobList.Clear()
        Return f
    End Function

    ' A job as the user adds one: the Preview opened on the clip with the format and preset kept
    ' from the last job, accepted with Ok; EndFileSettingsAction then queues it, as after the Preview's
    ' ShowDialog in AddActionLevel2Complete.
    Private Shared Sub AddJob(ByVal f As MainForm, ByVal clip As String, ByVal format As String, ByVal preset As String)
        For Each key As String In {"Codec", "ACodec", "VBitrate", "Quantizer", "ABitrate"}
            Settings.SetString(key, "")
        Next
        Settings.SetString("Format", format)
        Settings.SetString("CodecPreset", preset)
        Dim p As New Preview
        p.ProcessOneFile(clip, New ArrayList From {clip}, "0x0x0x0", "640x480", 1, "00:00:01", "MPEG4", "", "MP3", "", "44100", _
                         "25.000", 25, 4D / 3D, 1, "44100", 1, 0, "", "", "", 1, False, "4:3", "", "", "")
        SetM(f, "JobP", New JobP)
        SetM(f, "FilesGroup", New ArrayList)
        SetM(f, "p", p)
        AddHandler p.Shown, Sub() M(p, "btnOk").PerformClick()
        p.ShowDialog()
        Invoke(f, "EndFileSettingsAction")
    End Sub

    ' Start, as the Start button does, then wait until the queue has ended (Stop is disabled again).
    Private Shared Sub RunQueue(ByVal f As MainForm)
        f.StartJobs("first")
        WaitFor(Function() Not M(f, "btnStop").Enabled, 120)
    End Sub

    Private Shared Function Probe(ByVal file As String) As String
        Return Sh("ffprobe", "-v error -show_entries stream=codec_name,width,height -of csv=p=0 """ & file & """").Trim().Replace(vbLf, ",")
    End Function

    ' The loudest sample in dB, as ffmpeg's volumedetect finds it.
    Private Shared Function MaxVolume(ByVal file As String) As Double
        Return Val(Regex.Match(Sh("sh", "-c ""ffmpeg -nostdin -i '" & file & "' -af volumedetect -f null - 2>&1"""), "max_volume: (\S+)").Groups(1).Value)
    End Function

    Private Shared Function Grid(ByVal f As MainForm) As DataGridView
        Return M(f, "DataGridView1")
    End Function

    Private Shared Function Log(ByVal f As MainForm) As String
        Return CType(M(f, "rtbxLog"), RichTextBox).Text
    End Function

    <Fact>
    Public Sub PspAndPmpJobsReachTheirFiles()
        InApp.Run(GetType(QueueTests), "PspAndPmp")
    End Sub

    Public Shared Sub PspAndPmp()
        Dim clip As String = NewClip("clip")
        Dim f As MainForm = NewMainForm()
        Settings.SetString("Normalize", "95%")
        AddJob(f, clip, "MP4 PSP 3.30", "1-pass Simple")
        AddJob(f, clip, "PMP AVC", "2-pass Simple")
        Assert.Equal(2, Grid(f).RowCount)
        RunQueue(f)
        Dim dir As String = Path.GetDirectoryName(clip)
        Assert.True(File.Exists(dir & "/clip.pmp"), Log(f))
        ' Both at the largest 4:3 size that the PSP shows, their sound normalized to 95% (the -18 dB sine about 17.6 dB louder).
        Assert.Equal("h264,368,272,aac", Probe(dir & "/clip.mp4"))
        Assert.Equal("h264,368,272,aac", Probe(dir & "/clip.pmp"))
        Assert.InRange(MaxVolume(dir & "/clip.mp4") - MaxVolume(clip), 16.5, 18.5)
        Assert.InRange(MaxVolume(dir & "/clip.pmp") - MaxVolume(clip), 16.5, 18.5)
        ' The PSP's thumbnail beside the file, and the PMP's picture.
        Assert.True(File.Exists(dir & "/clip.JPG") And File.Exists(dir & "/clip.png"), Log(f))
        Assert.Equal(0, Grid(f).RowCount)
        ' A finished job leaves no stream or script in the temp folder for the next one to reuse.
        Dim temp As String = Settings.GetString("TempPath") & "/"
        Assert.False(File.Exists(temp & "video.264") Or File.Exists(temp & "clip.avs") Or File.Exists(temp & "audio.m4a"))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub FailedJobIsMarkedErrorsAndTheQueueGoesOnToTheShutdownChoice()
        InApp.Run(GetType(QueueTests), "FailedJob")
    End Sub

    Public Shared Sub FailedJob()
        Dim gone As String = NewClip("gone"), clip As String = NewClip("clip")
        Dim f As MainForm = NewMainForm()
        AddJob(f, gone, "MP4 iPod", "1-pass Turbo")
        AddJob(f, clip, "MP4", "Quantizer Simple")
        File.Delete(gone)
        M(f, "cbxShutdown").Text = "Standby"
        Dim power As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "/XviD4PSP/power.log"
        File.Delete(power)
        RunQueue(f)
        Assert.Equal(1, Grid(f).RowCount)
        Assert.Equal("Errors", CStr(Grid(f).Rows(0).Cells("Status").Value))
        Assert.Equal("h264,640,480,aac", Probe(Path.GetDirectoryName(clip) & "/clip.mp4"))
        WaitFor(Function() File.Exists(power), 120)
        Assert.EndsWith(" Standby", File.ReadAllText(power).Trim())
        f.Dispose()
    End Sub

    <Fact>
    Public Sub PauseAndStopActOnTheRunningJob()
        InApp.Run(GetType(QueueTests), "PauseAndStop")
    End Sub

    Public Shared Sub PauseAndStop()
        Dim clip As String = NewClip("long", 30)
        Dim f As MainForm = NewMainForm()
        AddJob(f, clip, "PMP AVC", "1-pass Simple")
        f.StartJobs("first")
        WaitFor(Function() M(f, "x264").IsBusy, 120)
        ' Start again, while the queue runs, pauses the running encoder.
        f.StartJobs("first")
        Assert.True(f.Paused)
        M(f, "btnStop").PerformClick()
        WaitFor(Function() Not M(f, "btnStop").Enabled, 120)
        Assert.False(f.Paused Or M(f, "x264").IsBusy)
        Assert.Equal("Waiting", CStr(Grid(f).Rows(0).Cells("Status").Value))
        Assert.False(File.Exists(Path.ChangeExtension(clip, ".pmp")), Log(f))
        f.Dispose()
    End Sub
End Class
