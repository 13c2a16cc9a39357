' Turns finished encoded streams from the temp folder into the final output file and handles the
' work around that: logging, process priority and editing queued jobs. MakeMuxedPMP, MakeMuxedAVI
' and MakeMuxedMP4 set file paths on a muxer object, start it, and block the calling thread by
' polling IsBusy until it finishes. MakeAVIFrom264 and ChangeFOURCC instead run an external tool
' and wait for it to exit. CreateTHM and CreatePNG open an AviSynth script and save one scaled
' frame as a thumbnail. SetTimeStampInfo keeps t1 between calls so each logged stage header can
' report how long the previous stage took.
Imports System.IO
Imports System.Threading
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "vars"
    ''' <summary>
    ''' Job record that EditJob reads after GetJob("add-edit") and passes to the Preview dialog; it
    ''' is kept apart from Job, the job currently being processed.
    ''' </summary>
    Dim JobP As JobP
    Dim Gain As String
    ''' <summary>
    ''' Time string for when the current logged stage started, set at the end of every
    ''' SetTimeStampInfo call; Nothing until the first call.
    ''' </summary>
    Dim t1 As String
    ''' <summary>
    ''' Overall start time string; while it is Nothing, SetTimeStampInfo logs no overall encoding
    ''' time.
    ''' </summary>
    Dim ta1 As String
#End Region

#Region "controls"
#End Region

#Region "Functions"
    ''' <summary>
    ''' Muxes temp\video.264 with the encoded audio into the output file, then writes a 144x80 PNG
    ''' preview next to it. If the audio codec contains neither "AAC" nor "MP3", InAudioFile keeps
    ''' whatever value it already had.
    ''' </summary>
    Private Sub MakeMuxedPMP(ByVal AVSFile As String)
        pmpmuxer.InVideoFile = Settings.GetString("TempPath") & "\video.264"
        If Job.OutputACodec.Contains("AAC") Then pmpmuxer.InAudioFile = Settings.GetString("TempPath") & "\audio.m4a"
        If Job.OutputACodec.Contains("MP3") Then pmpmuxer.InAudioFile = Settings.GetString("TempPath") & "\audio.mp3"
        ' Only "." is removed from the frame rate, so "29.970" becomes "-r 29970" and "25.000"
        ' becomes "-r 25000". The width and height come from the "x"-separated OutputResolution.
        pmpmuxer.Options = "-w " & Calc.GetW(Job.OutputResolution, "x") & " -h " & Calc.GetH(Job.OutputResolution, "x") & " -r " & Job.OutputFrameRate.Replace(".", "") & " -s 1000"
        AddIgnoredItem("CLI: " & pmpmuxer.Options)
        pmpmuxer.OutFile = Job.FileOut
        pmpmuxer.Start()
        ' Blocks this thread with one-second polls; the muxer runs on its own, and the preview
        ' must wait until the output file is complete.
        While pmpmuxer.IsBusy
            Thread.Sleep(1000)
        End While
        SetProcessText("")
        ' The middle frame is taken as a Double and rounded by CInt to the nearest even number on
        ' a tie: 1001 frames gives 500.5, which becomes 500; 1003 gives 501.5, which becomes 502.
        CreatePNG(AVSFile, Calc.RemoveExtention(Job.FileOut) & ".png", CInt(Job.NewFrames / 2))
    End Sub
    ''' <summary>
    ''' Wraps the raw temp\video.264 stream into temp\video.avi with avc2avi. It blocks until the
    ''' tool exits and does not check the exit code.
    ''' </summary>
    Private Sub MakeAVIFrom264()
        SetTimeStampInfo(Lang.Mux264toAVI)
        Dim AVCProcess As New Process
        AVCProcess.StartInfo.WorkingDirectory = Application.StartupPath & "\apps\avc2avi"
        AVCProcess.StartInfo.FileName = Application.StartupPath & "\apps\avc2avi\avc2avi.exe"
        ' A decimal comma is changed to a point for the tool, so "23,976" is passed as "-f
        ' 23.976". Both paths are quoted so that spaces in TempPath survive.
        AVCProcess.StartInfo.Arguments = "-f " & Job.OutputFrameRate.Replace(",", ".") & " -i " & Chr(34) & Settings.GetString("TempPath") & "\video.264" & Chr(34) & " -o " & Chr(34) & Settings.GetString("TempPath") & "\video.avi" & Chr(34)
        AVCProcess.StartInfo.CreateNoWindow = True
        AVCProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        AVCProcess.Start()
        AVCProcess.WaitForExit()
        AVCProcess.Dispose()
    End Sub
    ''' <summary>
    ''' Puts temp\video.avi and the chosen audio into temp\muxed.avi, then moves that file to
    ''' Job.FileOut.
    ''' </summary>
    Private Sub MakeMuxedAVI()
        ' For PCM beside a mencoder codec, this method neither muxes nor moves a file.
        If Job.OutputACodec = "PCM" And Job.OutputVCodec <> "x264" Then
        Else
            ' MP3 and AAC are matched with Contains, so every MP3 or AAC variant maps to a single
            ' file. The remaining codecs need an exact match. An unmatched codec leaves InFileA
            ' unchanged.
            If Job.OutputACodec.Contains("MP3") Then avimux.InFileA = Settings.GetString("TempPath") & "\audio.mp3"
            If Job.OutputACodec.Contains("AAC") Then avimux.InFileA = Settings.GetString("TempPath") & "\audio.aac"
            If Job.OutputACodec = "MP2" Then avimux.InFileA = Settings.GetString("TempPath") & "\audio.mp2"
            If Job.OutputACodec = "PCM" Then avimux.InFileA = Settings.GetString("TempPath") & "\audio.wav"
            If Job.OutputACodec = "AC3" Then avimux.InFileA = Settings.GetString("TempPath") & "\audio.ac3"
            If Job.OutputACodec = "COPY" Then avimux.InFileA = Job.audio
            If Job.OutputACodec = "NO" Then avimux.InFileA = ""
            avimux.InFileV = Settings.GetString("TempPath") & "\video.avi"
            avimux.OutFile = Settings.GetString("TempPath") & "\muxed.avi"
            ' The script is built from the file paths set above, so it must be created after they
            ' are assigned and before Start.
            avimux.CreateScript()
            avimux.Start()
            ResetProgress()
            SetProcessText("...")
            While avimux.IsBusy
                Thread.Sleep(500)
            End While
            ResetProgress()
            ' Muxing goes to a temp name first, so Job.FileOut only appears once it is complete.
            ' AllDialogs lets the move show its progress and any overwrite or error dialogs to the
            ' user.
            My.Computer.FileSystem.MoveFile(Settings.GetString("TempPath") & "\muxed.avi", Job.FileOut, FileIO.UIOption.AllDialogs)
        End If
    End Sub
    ''' <summary>
    ''' Runs cfourcc on FilePath, passing the same code after both -u and -d, and waits for it to
    ''' exit. The path is quoted; the code is passed unquoted.
    ''' </summary>
    Private Sub ChangeFOURCC(ByVal FilePath As String, ByVal NewFOURCC As String)
        Dim AVCProcess As New Process
        AVCProcess.StartInfo.WorkingDirectory = Application.StartupPath & "\apps\cfourcc"
        AVCProcess.StartInfo.FileName = Application.StartupPath & "\apps\cfourcc\cfourcc.exe"
        AVCProcess.StartInfo.Arguments = "-u " & NewFOURCC & " -d " & NewFOURCC & " " & Chr(34) & FilePath & Chr(34)
        AVCProcess.StartInfo.CreateNoWindow = True
        AVCProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        AVCProcess.Start()
        AVCProcess.WaitForExit()
        AVCProcess.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the MP4 (or the format named by Job.OutputFormat) with mp4box straight into
    ''' Job.FileOut. Any exception is logged, not rethrown, so the caller continues afterwards.
    ''' </summary>
    Private Sub MakeMuxedMP4(ByVal AVSFile As String)
        ' An existing output is removed first; if the delete fails, the message is only logged and
        ' muxing still goes ahead.
        If File.Exists(Job.FileOut) Then
            Try
                File.Delete(Job.FileOut)
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
            End Try
        End If
        Try
            ' For a codec not listed here, this method does not set InFileV. The same holds for
            ' InFileA and an unlisted audio codec; with no sound ("NO") it is cleared, so no earlier job's is added.
            Select Case Job.OutputVCodec
                Case "x264", "H264"
                    mp4box.InFileV = Settings.GetString("TempPath") & "\video.264"
                Case "DivX", "XviD", "H263"
                    mp4box.InFileV = Settings.GetString("TempPath") & "\video.avi"
            End Select
            Select Case Job.OutputACodec
                Case "AAC LC", "AAC HE", "AAC HEv2"
                    mp4box.InFileA = Settings.GetString("TempPath") & "\audio.m4a"
                Case "MP3 CBR", "MP3 ABR"
                    mp4box.InFileA = Settings.GetString("TempPath") & "\audio.mp3"
                Case "COPY"
                    mp4box.InFileA = Job.audio
                Case "NO"
                    mp4box.InFileA = ""
            End Select
            mp4box.OutFile = Job.FileOut
            mp4box.Format = Job.OutputFormat
            ' The frame rate is passed exactly as stored, so "25.000" stays "-fps 25.000"; unlike
            ' the PMP and AVI paths, no separator is changed.
            mp4box.Options = "-fps " & Job.OutputFrameRate
            AddIgnoredItem("CLI: " & mp4box.Options)
            mp4box.Start()
            ' Same one-second polling wait as in the PMP path; SetProcessText("") runs only after
            ' mp4box reports it is no longer busy.
            While mp4box.IsBusy
                Thread.Sleep(1000)
            End While
            SetProcessText("")
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a still image only when Calc.GetExtension returns exactly "MP4". A name from
    ''' Calc.GetName that starts with "MAQ" and is 8 characters long, for example "MAQ00012", gets a
    ''' .THM file; any other name, for example "clip", gets a .JPG with the same base name.
    ''' </summary>
    Private Sub MakeTHM(ByVal AVSFile As String)
        If Calc.GetExtension(Job.FileOut) = "MP4" Then
            Dim Text As String = Microsoft.VisualBasic.Left(Calc.GetName(Job.FileOut), 3)
            Dim Num As Integer = Calc.GetName(Job.FileOut).Length
            If Text = "MAQ" And Num = 8 Then
                CreateTHM(AVSFile, Calc.RemoveExtention(Job.FileOut) & ".THM", CInt(Job.NewFrames / 2))
            Else
                CreateTHM(AVSFile, Calc.RemoveExtention(Job.FileOut) & ".JPG", CInt(Job.NewFrames / 2))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads frame Frame from the script and stretches it to 160x120 whatever the source aspect,
    ''' then saves it as JPEG data at THMPath even when the extension is .THM. Any exception is only
    ''' logged.
    ''' </summary>
    Private Sub CreateTHM(ByVal AVSFile As String, ByVal THMPath As String, ByVal Frame As Integer)
        Try
            SetProcessText("")
            SetTimeStampInfo(Lang.THMFileCreating)
            Dim avsr As New AviSynthFullWrapper.AvsReader
            avsr.OpenScript(AVSFile)
            Dim MyBitmap As New Bitmap(160, 120)
            Dim Graf As Graphics = Graphics.FromImage(MyBitmap)
            Graf.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            ' HighQualityBilinear, set just above, controls how the full frame is scaled down into
            ' the fixed 160x120 bitmap.
            Graf.DrawImage(avsr.ReadFrameBitmap(Frame), 0, 0, 160, 120)
            ' Through a managed stream: libgdiplus would take the "\" of the path as part of the name.
            Using fs As Stream = File.Create(THMPath) : MyBitmap.Save(fs, Imaging.ImageFormat.Jpeg) : End Using
            Graf.Dispose()
            MyBitmap.Dispose()
            avsr.Close()
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Works like CreateTHM, but at 144x80 and saved as PNG; any exception is likewise only logged.
    ''' </summary>
    Private Sub CreatePNG(ByVal AVSFile As String, ByVal PNGPath As String, ByVal Frame As Integer)
        Try
            SetProcessText("")
            SetTimeStampInfo(Lang.THMFileCreating)
            Dim avsr As New AviSynthFullWrapper.AvsReader
            avsr.OpenScript(AVSFile)
            Dim MyBitmap As New Bitmap(144, 80)
            Dim Graf As Graphics = Graphics.FromImage(MyBitmap)
            Graf.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
            Graf.DrawImage(avsr.ReadFrameBitmap(Frame), 0, 0, 144, 80)
            Using fs As Stream = File.Create(PNGPath) : MyBitmap.Save(fs, Imaging.ImageFormat.Png) : End Using
            Graf.Dispose()
            MyBitmap.Dispose()
            avsr.Close()
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected job list row in the Preview dialog and, if the user accepts, copies every
    ''' setting from the dialog's controls back into that row.
    ''' </summary>
    Private Sub EditJob()
        Dim Row As JobListDataSet.JobListRow
        Dim drv As DataRowView = DirectCast(Me.JobListBindingSource.Current, DataRowView)
        Row = DirectCast(drv.Row, JobListDataSet.JobListRow)
        If Me.Job IsNot Nothing Then
            ' A row whose Код equals the Key of the job now being processed is never opened for
            ' editing; the method returns with its status unchanged.
            If Me.Job.Key = Row.Код Then
                Exit Sub
            End If
        End If
        ' The row is marked "Editing" while the modal dialog is open; both outcomes of the dialog
        ' below set it back to "Waiting".
        Row.Status = "Editing"
        GetJob("add-edit")
        Try
            Dim newPreview As New Preview
            Dim FName As String

            ' Keeps only the output file's name and places it in the SavePath folder, so
            ' "D:\old\movie.mp4" with SavePath "E:\out" becomes "E:\out\movie.mp4".
            Me.JobP.FileOut = Me.Settings.GetString("SavePath") & "\" & Me.Calc.GetFullName(Me.JobP.FileOut)

            newPreview.EditJob(Me.JobP.Crop, Me.JobP.InputResolution, Me.JobP.Seconds, Me.JobP.InputFrameRate, Me.JobP.InputFrames, Me.JobP.FilesList, _
            Me.JobP.FilePath, Me.JobP.FileOut, Me.JobP.InputACodec, Me.JobP.AChannels, Me.JobP.InputSampleRate, Me.JobP.Decode, Me.JobP.OutputFormat, Me.JobP.OutputFrameRate, Me.JobP.OutputSRate, Me.JobP.OutputACodec, Me.JobP.VBitrate, Me.JobP.OutputVCodec, _
            Me.JobP.Trim, Me.JobP.EnhancePAL, Me.JobP.ColorMatrix, Me.JobP.DeInterlaceChecked, Me.JobP.DeInterlaceType, Me.JobP.DeNoiseChecked, Me.JobP.DeNoiseType, Me.JobP.DeNoiseString, Me.JobP.DeNoiseNumT, Me.JobP.DeNoiseNumS, _
            Me.JobP.SharpenChecked, Me.JobP.SharpenType, Me.JobP.SharpenNumT, Me.JobP.SharpenNumS, Me.JobP.Saturation, Me.JobP.Brightness, Me.JobP.Contrast, Me.JobP.Volume, Me.JobP.ABitrate, Me.JobP.InputAspect, Me.JobP.OutputResolution, Me.JobP.ResizeFilter, Me.JobP.Time, _
            Me.JobP.CodecPreset, Me.JobP.Info, Me.JobP.OutputAspect, Me.JobP.AspectFix, Me.JobP.SharpenString, Me.JobP.Delay, Me.JobP.ForceFilm, Me.JobP.ADecoder, Me.JobP.audio, Me.JobP.VideoCLI, Me.JobP.AudioTrack, Me.JobP.InputAspectString, Me.JobP.VideoCLI2, Me.JobP.VideoCLI3, Me.JobP.Black, Me.JobP.CropOld, Me.JobP.index, Me.JobP.Matrix, Me.JobP.Interlace, Me.JobP.SubTitles)
            ' ShowDialog is modal, so this method waits here; Accept records whether the user
            ' confirmed the changes.
            newPreview.ShowDialog()
            If newPreview.Accept Then
                FName = Me.Calc.GetFullName(newPreview.inFile)
                ' A VOB source gets a display name in the form "DVD <disc name> T<title number>"
                ' instead of its file name.
                If Me.Calc.GetExtension(newPreview.inFile).ToUpper = "VOB" Then
                    Dim TitleName As String = dvd.GetTitleNum(newPreview.inFile)
                    TitleName = " T" & TitleName
                    FName = "DVD " & dvd.GetDVDName(newPreview.inFile) & TitleName
                End If
                ' With more than one source file, the joined file list replaces any name chosen
                ' above.
                If Me.JobP.FilesList.Count > 1 Then FName = Calc.ArrayToList(Me.JobP.FilesList, "")
                Row.FileName = FName
                Row.FilePath = newPreview.inFile
                Row.SubTitles = newPreview.tbxSubtitles.Text
                Row.Codec = newPreview.cbxCodec.Text
                Row.FileOut = newPreview.tbxSavePath.Text
                Row.VBitrate = newPreview.cbxVBitrate.Text
                Row.ABitrate = newPreview.cbxABitrate.Text
                Row.Volume = newPreview.cbxNormalize.Text
                Row.DenoiseChecked = CStr(newPreview.chbxDeNoise.Checked)
                Row.DenoiseType = newPreview.cbxDenoiseType.Text
                Row.DenoiseNumT = newPreview.cbxDeNoiseT.Text
                Row.DenoiseNumS = newPreview.cbxDeNoiseS.Text
                Row.DenoiseString = newPreview.cbxDeNoiseString.Text
                Row.SharpenChecked = CStr(newPreview.chbxSharpen.Checked)
                Row.SharpenType = newPreview.cbxSharpenType.Text
                Row.SharpenNumT = newPreview.cbxSharpenT.Text
                Row.SharpenNumS = newPreview.cbxSharpenS.Text
                Row.SharpenString = newPreview.cbxSharpenString.Text
                Row.DeInterlaceChecked = CStr(newPreview.chbxDeInterlace.Checked)
                Row.DeInterlaceType = newPreview.cbxDeInterlaceType.Text
                Row.OutputFormat = newPreview.cbxFormat.Text
                Row.InputAspect = CStr(newPreview.pv.InputAspect)
                Row.OutputAspect = newPreview.cbxAspect.Text
                Row.Resolution = newPreview.cbxResolution.Text
                Row.Decode = newPreview.cbxVDecode.Text
                Row.Crop = newPreview.pv.Crop
                Row.CropOld = newPreview.pv.CropOld
                Row.Black = CStr(newPreview.numBlackW.Value) & "x" & CStr(newPreview.numBlackH.Value)
                Row.FrameRate = newPreview.pv.InputFrameRate
                Row.Frames = CStr(newPreview.pv.Frames)
                ' FilesList is stored with the "end" argument, while the display name on the line
                ' above the Row assignments uses "" when joining.
                Row.FilesList = Calc.ArrayToList(newPreview.inFilesList, "end")
                Row.AudioTrack = CStr(newPreview.pv.AudioTrack)
                Row.InputResolution = newPreview.pv.InputResolution
                Row.OutFps = newPreview.cbxFps.Text
                Row.Trim = newPreview.pv.Trim
                Row.InputACodec = newPreview.pv.InputACodec
                Row.ColorMatrix = CStr(newPreview.chbxColorMatrix.Checked)
                Row.EnhancePAL = CStr(newPreview.chbxEnhancePAL.Checked)
                Row.Seconds = CStr(newPreview.pv.Seconds)
                Row.AChannels = CStr(newPreview.pv.InputAChannels)
                Row.InputSRate = newPreview.pv.InputSampleRate
                Row.OutputSRate = newPreview.cbxSampleRate.Text
                Row.ACodec = newPreview.cbxACodec.Text
                Row.Brightness = newPreview.cbxBrightness.Text
                Row.Contrast = newPreview.cbxContrast.Text
                Row.Saturation = newPreview.cbxSaturation.Text
                Row.FilterResize = newPreview.cbxFilterResize.Text
                Row.CodecPreset = newPreview.cbxCodecPreset2.Text
                Row.Info = newPreview.rtbxGeneral.Text
                Row.ForceAspect = newPreview.cbxAspectFix.Text
                Row.Gain = newPreview.Gain
                Row.Delay = CStr(newPreview.pv.Delay)
                Row.ForceFilm = CStr(newPreview.pv.ForceFilm)
                Row.ADecoder = newPreview.cbxADecode.Text
                Row.audio = newPreview.tbxAudioPath.Text
                Row.VideoCLI = newPreview.tbxVideoCLI.Text
                Row.VideoCLI2 = newPreview.tbxVideoCLI2.Text
                Row.VideoCLI3 = newPreview.tbxVideoCLI3.Text
                Row.InputAspectString = newPreview.pv.InputAspectString
                Row.index = newPreview.pv.index
                Row.Matrix = newPreview.cbxMatrix.Text
                Row.Interlace = newPreview.pv.Interlace
                Row.Status = "Waiting"
            Else
                Row.Status = "Waiting"
            End If

        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
    Private Sub SetPriority()
        ' Each supported setting string maps to one priority class for avs; any other string
        ' leaves its priority as it was.
        If Settings.GetString("ProcessPriority") = "Realtime" Then avs.changePriority(ProcessPriorityClass.RealTime)
        If Settings.GetString("ProcessPriority") = "High" Then avs.changePriority(ProcessPriorityClass.High)
        If Settings.GetString("ProcessPriority") = "Above Normal" Then avs.changePriority(ProcessPriorityClass.AboveNormal)
        If Settings.GetString("ProcessPriority") = "Normal" Then avs.changePriority(ProcessPriorityClass.Normal)
        If Settings.GetString("ProcessPriority") = "Below Normal" Then avs.changePriority(ProcessPriorityClass.BelowNormal)
        If Settings.GetString("ProcessPriority") = "Idle" Then avs.changePriority(ProcessPriorityClass.Idle)
        ' Only tools that are running at this moment re-apply their own priority; one started
        ' later gets its priority elsewhere.
        If x264.IsBusy Then x264.SetPriority()
        If dgindex.IsBusy Then dgindex.SetPriority()
        If pmpmuxer.IsBusy Then pmpmuxer.SetPriority()
        If normalize.IsBusy Then normalize.SetPriority()
        If mp4box.IsBusy Then mp4box.SetPriority()
        If atom.IsBusy Then atom.SetPriority()
        If avimux.IsBusy Then avimux.SetPriority()
    End Sub
    ''' <summary>
    ''' Logs a header for a new processing stage. Before that, it logs the time since t1 (the
    ''' previous stage) and, when ta1 is set, the time since ta1.
    ''' </summary>
    Private Sub SetTimeStampInfo(ByVal InputText As String)
        ' On the first call t1 is Nothing, so no stage duration is logged; from the second call
        ' on, each call reports the previous stage's length.
        If t1 IsNot Nothing Then
            AddIgnoredItem("------------------------------------------------------------------------------------------------------------------------------")
            Dim ProcessEndedTime As String = Calc.GetTimeString
            AddIgnoredItem(Lang.ProcessTakeTime & " " & Calc.CalcTime(t1, ProcessEndedTime))
        End If
        If ta1 IsNot Nothing Then
            Dim OverallEndedTime As String = Calc.GetTimeString
            AddIgnoredItem(Lang.OverallEncodingTime & " " & Calc.CalcTime(ta1, OverallEndedTime))
        End If
        AddIgnoredItem("------------------------------------------------------------------------------------------------------------------------------")
        AddIgnoredItem(TimeOfDay & " : " & InputText)
        AddIgnoredItem("------------------------------------------------------------------------------------------------------------------------------")
        ' Stamped after the header lines so that the next call measures from the start of this
        ' stage.
        t1 = Calc.GetTimeString
    End Sub
#End Region

End Class
