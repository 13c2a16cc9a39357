' Runs the x264 video passes and the audio encoding steps of a job, and picks the file that the
' video encoder writes to. GetSaveName maps the output audio codec, container and video codec to
' either the final output or a temporary stream in the temp folder. MakeX264 drives the x264
' wrapper through one, two or three passes, checking the Stopped flag between passes. MakeSound
' names the audio file from the output audio codec and deletes any old copy. It then encodes
' through the avs wrapper (lame or neroAacEnc) or the mencoder wrapper, or extracts the source
' track for COPY. Each step blocks its calling thread by polling the wrapper's IsBusy flag until
' the external tool finishes.
Imports System.Threading
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "variables"
    'основное
    Dim enc As Encode

#End Region

#Region "Get File names"
    'Выбор расширения и папки для сохранения
    Private Function GetSaveName()
        ' Picks where the encoded video goes. Some codec and container pairs write straight to
        ' FileOut, others to a temporary stream in TempPath.
        ' x264 in AVI always writes video.264 (MakeX264), wrapped and muxed with any audio.
        If Job.OutputVCodec = "x264" And Job.OutputFormat = "AVI" Then Return Settings.GetString("TempPath") & "\video.264"
        ' The x264/AVI check above runs first, so the audio codec only decides for the other
        ' pairs. Example: "AAC LC" with format "MKV" and video codec "XviD" returns the temporary
        ' video.avi, while FLV writes straight to FileOut.
        Select Case Job.OutputACodec
            Case "PCM"
                Return Job.FileOut
            Case "AC3", "MP2"
                Select Case Job.OutputFormat
                    Case "AVI"
                        Return Settings.GetString("TempPath") & "\video.avi"
                    Case Else
                        Return Job.FileOut
                End Select
            Case "AAC LC", "AAC HE", "AAC HEv2", "MP3 CBR", "MP3 ABR", "COPY"
                Select Case Job.OutputFormat
                    Case "FLV"
                        Return Job.FileOut
                    Case Else
                        Select Case Job.OutputVCodec
                            Case "x264"
                                Return Settings.GetString("TempPath") & "\video.264"
                            Case Else
                                Return Settings.GetString("TempPath") & "\video.avi"
                        End Select
                End Select
            ' With no audio, only the listed MP4 profiles need a temporary stream; any other
            ' container without audio is written directly to FileOut.
            Case "NO"
                Select Case Job.OutputFormat
                    Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800", "MP4", _
                         "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", _
                         "MP4 iPod", "MP4 iPod 640"
                        Select Case Job.OutputVCodec
                            Case "x264"
                                Return Settings.GetString("TempPath") & "\video.264"
                            Case Else
                                Return Settings.GetString("TempPath") & "\video.avi"
                        End Select
                    Case Else
                        Return Job.FileOut
                End Select
            ' Audio codec names not listed above fall back to writing directly to FileOut.
            Case Else
                Return Job.FileOut
        End Select
    End Function
#End Region

#Region "Make X264"

    Private Sub MakeX264()
        SetProcessText("")
        ' A job that is already an AviSynth script is fed as is; otherwise the script generated in
        ' the temp folder, named after the output file, is used.
        Dim ext As String = Calc.GetExtension(Job.FilePath)
        Dim InFile As String
        If ext = "AVS" Then
            InFile = Job.FilePath
        Else
            InFile = Settings.GetString("TempPath") & "\" & Calc.GetName(Job.FileOut) & ".avs"
        End If
        Dim OutFile As String = Settings.GetString("TempPath") & "\video.264"
        ' Only the first six characters of the preset decide the pass mode, e.g. "2-pass Fast"
        ' gives "2-pass" and a preset starting with "Quanti" runs as a single pass.
        Dim pass As String = Job.CodecPreset.Remove(6)
        'удаляем старый файл, пропускаем ошибку(если файл будет на использовании, то выводим ошибку)
        If IO.File.Exists(OutFile) Then
            ' A failed delete is only logged; the second existence check is what stops the job,
            ' marking it as Errors rather than encoding over a file that is still there.
            Try : My.Computer.FileSystem.DeleteFile(OutFile)
            Catch ex As Exception : AddIgnoredItem(ex.Message)
            End Try
            If IO.File.Exists(OutFile) Then
                SetJobStatus("Errors") : Exit Sub
            End If
        End If
        'One-pass
        If pass = "1-pass" Or pass = "Quanti" Then
            SetTimeStampInfo(Lang.OnePass & " " & Lang.VideoEncoding)
            x264.OutFile = OutFile
        End If
        'Two or Triple pass
        If pass = "2-pass" Or pass = "3-pass" Then
            SetTimeStampInfo(Lang.VideoEncoding & ", " & Lang.FirstPass)
            ' The first of several passes discards its video to NUL; only the later pass that
            ' writes OutFile keeps a stream.
            x264.OutFile = "NUL"
        End If
        x264.InFile = InFile
        ' Each pass gets its own CLI string (VideoCLI, VideoCLI2, VideoCLI3) with the same
        ' switches appended, and each string is logged before the start.
        x264.Options = Job.VideoCLI & " --no-ssim --no-psnr --progress"
        x264.Format = Job.OutputFormat
        AddIgnoredItem("CLI: " & x264.Options)
        x264.Start()
        ' Waits once a second with no timeout until the wrapper reports it is no longer busy.
        While x264.IsBusy = True
            Thread.Sleep(1000)
        End While
        SetProcessText("")
        ' A stop between passes calls ClearPassLogs and returns before the next pass starts.
        If Stopped = True Then ClearPassLogs() : Exit Sub
        'Two or Triple pass
        If pass = "2-pass" Or pass = "3-pass" Then
            ' For 2-pass, the second run is the last one and writes video.264. For 3-pass, the
            ' second run goes to NUL again and the third run writes the file.
            If pass = "2-pass" Then
                SetTimeStampInfo(Lang.VideoEncoding & ", " & Lang.LastPass)
                x264.OutFile = OutFile
            Else
                SetTimeStampInfo(Lang.VideoEncoding & ", " & Lang.SecondPass)
                x264.OutFile = "NUL"
            End If
            x264.InFile = InFile
            x264.Options = Job.VideoCLI2 & " --no-ssim --no-psnr --progress"
            x264.Format = Job.OutputFormat
            AddIgnoredItem("CLI: " & x264.Options)
            x264.Start()
            While x264.IsBusy = True
                Thread.Sleep(1000)
            End While
            SetProcessText("")
        End If
        If Stopped = True Then ClearPassLogs() : Exit Sub
        'Triple Pass
        If pass = "3-pass" Then
            SetTimeStampInfo(Lang.VideoEncoding & ", " & Lang.LastPass)
            x264.InFile = InFile
            x264.OutFile = OutFile
            x264.Options = Job.VideoCLI3 & " --no-ssim --no-psnr --progress"
            x264.Format = Job.OutputFormat
            AddIgnoredItem("CLI: " & x264.Options)
            x264.Start()
            While x264.IsBusy = True
                Thread.Sleep(1000)
            End While
            SetProcessText("")
        End If
        ' The same stop check after the last pass means a stopped final pass also calls
        ' ClearPassLogs.
        If Stopped = True Then ClearPassLogs() : Exit Sub
    End Sub
#End Region

#Region "Make Sound"
    'Извлечение звука из аудио AVS
    Private Sub ExtractSoundFromAVS(ByVal InputFile As String, ByVal OutputFile As String)
        SetProcessText("")
        SetTimeStampInfo(Lang.ExtractSound)
        ' No encoder path is set, unlike MakeSound; callers use this to write a WAV file from the
        ' script.
        avs.encoderPath = Nothing
        avs.outFilePath = OutputFile
        avs.mainAppPath = My.Application.Info.DirectoryPath
        avs.inFilePath = InputFile
        Dim pos As Double
        Try
            avs.progress = 0
            avs.start()
            Do While avs.IsBusy
                pos = avs.progress
                SetProgressBarValue(pos)
                ' Progress is shown with one decimal, e.g. 42.456 becomes "42.5%". This loop does
                ' not check Stopped, so it runs until the wrapper finishes.
                SetMeText("Progress: " + Format(pos, "##0.0") + "%")
                SetProcessText("Progress: " + Format(pos, "##0.0") + "%")
                Thread.Sleep(100)
            Loop
        Catch ex As Exception : AddIgnoredItem(ex.Message)
        End Try
        SetProcessText("")
    End Sub


    'Make AAC
    Private Sub MakeAAC()
        SetProcessText("")
        SetTimeStampInfo(Lang.CreateATDS_AAC)
        If File.Exists(Settings.GetString("TempPath") & "\audio.aac") = True Then
            ' A delete failure is shown in a message box, and MP4Box is still started afterwards.
            Try : File.Delete(Settings.GetString("TempPath") & "\audio.aac")
            Catch ex As Exception : MessageBox.Show(ex.Message)
            End Try
        End If
        Dim proc As New Process()
        proc.StartInfo.WorkingDirectory = Application.StartupPath & "\apps\MP4Box"
        proc.StartInfo.FileName = Application.StartupPath & "\apps\MP4Box\MP4Box.exe"
        ' MP4Box with "-raw 1" pulls track 1 out of the temporary audio.m4a into a raw audio.aac
        ' stream.
        proc.StartInfo.Arguments = "-raw 1 " & """" & Settings.GetString("TempPath") & "\audio.m4a" & """" & " -out " & """" & Settings.GetString("TempPath") & "\audio.aac" & """"
        proc.StartInfo.CreateNoWindow = True
        proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        proc.Start()
        proc.WaitForExit()
        proc.Dispose()
        SetProcessText("")
    End Sub

    'Creating audio
    Private Sub MakeSound(ByVal InputAudio As String, ByVal AVSfile As String)
        ' PCM is written by mencoder with the video; beside x264 it is taken from the script as a WAV.
        If Job.OutputACodec = "PCM" Then
            If Job.OutputVCodec = "x264" Then ExtractSoundFromAVS(AVSfile, Settings.GetString("TempPath") & "\audio.wav")
            Exit Sub
        End If
        ' COPY with an audio file already set on the job means the track exists, so nothing is
        ' done.
        If Job.OutputACodec = "COPY" And Job.audio <> "" Then Exit Sub
        'Обработка звука с помощью AviSynth
        Dim InFile As String = AVSfile
        ' Without audio, only PMP AVC gets a track: a silent script is generated at the output
        ' sample rate as fake.avs, and every other container returns here.
        If Job.OutputACodec = "NO" Then
            Select Case Job.OutputFormat
                Case "PMP AVC"
                    enc.GenFakeSoundAVS(Job.FilePath, Job.OutputSRate)
                    InFile = Settings.GetString("TempPath") & "\fake.avs"
                Case Else
                    Exit Sub
            End Select
        End If
        ' OutFile stays empty for codecs that match none of the checks below (such as COPY), so
        ' the delete step finds no file and is skipped.
        Dim OutFile As String = ""
        If Job.OutputACodec.Contains("MP3") = True Then OutFile = Settings.GetString("TempPath") & "\audio.mp3"
        If Job.OutputACodec = "PCM" Then OutFile = Settings.GetString("TempPath") & "\audio.wav"
        If Job.OutputACodec = "MP2" Then OutFile = Settings.GetString("TempPath") & "\audio.mp2"
        If Job.OutputACodec = "AC3" Then OutFile = Settings.GetString("TempPath") & "\audio.ac3"
        If Job.OutputACodec.Contains("AAC") = True Then
            ' "AAC VBR" and "AAC ABR" map to audio.aac, while the Nero profiles map to audio.m4a,
            ' the same path neroAacEnc is given below.
            If Job.OutputACodec = "AAC VBR" Or Job.OutputACodec = "AAC ABR" Then
                OutFile = Settings.GetString("TempPath") & "\audio.aac"
            Else : OutFile = Settings.GetString("TempPath") & "\audio.m4a"
            End If
        End If
        'Удаляем старый файл
        If IO.File.Exists(OutFile) Then
            Try : My.Computer.FileSystem.DeleteFile(OutFile)
            Catch ex As Exception : AddIgnoredItem(ex.Message)
            End Try
            If IO.File.Exists(OutFile) Then
                SetJobStatus("Errors") : Exit Sub
            End If
        End If
        Select Case Job.OutputACodec
            Case "COPY"
                If Job.OutputACodec = "COPY" And Job.audio = "" Then
                    ' After the source track is extracted to the temp folder, Job.audio is set by
                    ' input codec so later steps find it; any other input codec leaves Job.audio
                    ' empty.
                    ExtractSound()
                    If Job.InputACodec = "AC3" Then Job.audio = Settings.GetString("TempPath") & "\audio.ac3"
                    If Job.InputACodec = "PCM" Then Job.audio = Settings.GetString("TempPath") & "\audio.wav"
                    If Job.InputACodec = "MP3" Then Job.audio = Settings.GetString("TempPath") & "\audio.mp3"
                    If Job.InputACodec = "AAC" Then Job.audio = Settings.GetString("TempPath") & "\audio.m4a"
                End If
            Case "MP3 ABR", "MP3 CBR", "AAC LC", "AAC HE", "AAC HEv2"
                SetProcessText("") : SetTimeStampInfo(Lang.AudioEncoding)
                Select Case Job.OutputACodec
                    Case "MP3 ABR", "MP3 CBR"
                        Dim resample As String = ""
                        ' Low-bitrate MP3 for PMP AVC is resampled, e.g. 96 kbps with an output
                        ' rate of 44100 adds " --resample 44100"; at 112 kbps and above nothing is
                        ' added.
                        If Job.ABitrate < 112 And Job.OutputFormat = "PMP AVC" Then resample = " --resample " & Job.OutputSRate
                        Dim LameQuality As Integer = 2
                        ' The lame -q level is 0 for presets whose name contains Ultra or Extreme,
                        ' and 2 otherwise.
                        If Job.CodecPreset.Contains("Ultra") Or Job.CodecPreset.Contains("Extreme") Then LameQuality = 0
                        'Name
                        avs.encoderPath = Application.StartupPath & "\apps\lame\lame.exe"
                        avs.outFilePath = """" & Settings.GetString("TempPath") & "\audio.mp3" & """"
                        'Arg
                        If Job.OutputACodec = "MP3 ABR" Then avs.arguments = "--abr " & Job.ABitrate & " -q" & LameQuality & resample
                        If Job.OutputACodec = "MP3 CBR" Then avs.arguments = "-b " & Job.ABitrate & " -q" & LameQuality & resample
                    Case "AAC LC", "AAC HE", "AAC HEv2"
                        avs.encoderPath = Application.StartupPath & "\apps\neroAacEnc\neroAacEnc.exe"
                        avs.outFilePath = """" & Settings.GetString("TempPath") & "\audio.m4a" & """"
                        Select Case Job.OutputACodec
                            ' The bitrate in kbps becomes bits per second by appending "000", e.g.
                            ' 128 becomes "-br 128000".
                            Case "AAC LC" : avs.arguments = "-br " & Job.ABitrate & "000 -lc"
                            Case "AAC HE" : avs.arguments = "-br " & Job.ABitrate & "000 -he"
                            Case "AAC HEv2" : avs.arguments = "-br " & Job.ABitrate & "000 -hev2"
                        End Select
                End Select
                avs.mainAppPath = Application.StartupPath
                ' The encoders read the AVSfile argument directly, not the InFile variable chosen
                ' above.
                avs.inFilePath = AVSfile
                AddIgnoredItem("CLI: " & avs.arguments)
                Try
                    avs.progress = 0
                    Dim pos As Double
                    avs.start()
                    While avs.IsBusy = True
                        ' A stop ends the wait early; the loop otherwise updates progress every
                        ' 100 ms like ExtractSoundFromAVS.
                        If Stopped = True Then Exit While
                        pos = avs.progress
                        SetProgressBarValue(pos)
                        SetMeText("Progress: " + Format(pos, "##0.0") + "%")
                        SetProcessText("Progress: " + Format(pos, "##0.0") + "%")
                        Thread.Sleep(100)
                    End While
                Catch ex As Exception : AddIgnoredItem(ex.Message)
                End Try
                ' PCM has already returned at the top of the method, so in practice this branch
                ' runs for AC3 and MP2.
                Case "PCM", "AC3", "MP2"
                    SetProcessText("") : SetTimeStampInfo(Lang.AudioEncoding)
                    AddIgnoredItem(Job.OutputACodec.ToUpper & " " & Job.ABitrate & " kbps   " & Lang.Normalize.ToLower & " " & Job.Volume)
                    'Name
                    Dim ArgsEncoder As String = ""
                    If Job.OutputACodec = "PCM" Then
                        ArgsEncoder = "-oac pcm"
                        mencoder.OutFile = Settings.GetString("TempPath") & "\audio.wav"
                    End If
                    If Job.OutputACodec = "MP2" Then
                        ArgsEncoder = "-oac lavc -lavcopts acodec=mp2:abitrate=" & Job.ABitrate
                        mencoder.OutFile = Settings.GetString("TempPath") & "\audio.mp2"
                    End If
                    If Job.OutputACodec = "AC3" Then
                        ArgsEncoder = "-oac lavc -lavcopts acodec=ac3:abitrate=" & Job.ABitrate
                        mencoder.OutFile = Settings.GetString("TempPath") & "\audio.ac3"
                    End If
                    mencoder.TotalFrames = Job.NewFrames
                    mencoder.InFile = InFile
                    mencoder.InFiles = Nothing
                    ' "-ovc frameno" avoids real video encoding and "-of rawaudio" writes a bare
                    ' audio stream to the file set above; the source is the script held in InFile.
                    mencoder.Options = ArgsEncoder & " -ovc frameno -of rawaudio"
                    AddIgnoredItem("CLI: " & mencoder.Options)
                    mencoder.Start()
                    ' Unlike the lame/Nero loop, this wait does not check Stopped and polls only
                    ' once a second.
                    While mencoder.IsBusy = True
                        Thread.Sleep(1000)
                    End While
                    SetProcessText("")
        End Select
        SetProcessText("")
    End Sub
#End Region

End Class
