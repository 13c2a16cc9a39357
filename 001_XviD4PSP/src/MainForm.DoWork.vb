' Runs one encoding job from start to end on the calling thread. It indexes MPEG-2 sources with
' DGIndex when needed and pulls out AVI AC3 audio. It then builds or checks an AviSynth script,
' test-opens it, measures and applies audio gain, and logs job and script details. Next it encodes
' video by codec, encodes audio, muxes and checks the output. The shared Stopped flag is checked
' after each long external step, so a stop ends the run quietly. Failed checks set the job status
' to "Errors" and leave at once. Steps also update Job fields (index, audio, NewFrames, Seconds,
' OutputFrameRate) that later steps read.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Text
Imports System.Threading
Imports XviD4PSP.BeHappy
Imports System.Windows.Forms


Partial Public Class MainForm
    Inherits Form


#Region "DoWork"
    Private Sub DoWorkAction()
        'Засекаем время начала работы, запускаем задание, выставляем начальный статус
        ta1 = Calc.GetTimeString()
        ' Stopped is cleared before any work, so every later "If Stopped Then Exit Sub" reacts
        ' only to a stop raised during this run.
        Stopped = False
        GetJob("start")
        SetJobStatus("Encoding")
        Dim AVS As String
        ' JobEXT is compared below against upper-case names such as D2V, AVI and AVS to choose
        ' which preparation steps run.
        Dim JobEXT As String = Calc.GetExtension(Job.FilePath)

        'Записываем ключевую информацию в лог
        SetTimeStampInfo(Lang.EncodingStarted)
        AddIgnoredItem("App: " & My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString)
        AddIgnoredItem("OS: " & My.Computer.Info.OSFullName & " (" & My.Computer.Info.OSPlatform & " " & My.Computer.Info.OSVersion & ")")
        ' A job built from several files logs each part; a single-file job logs only FilePath.
        If Job.FilesList.Count > 1 Then
            Dim i As String
            For Each i In Job.FilesList
                AddIgnoredItem("File: " & i)
            Next
        Else
            AddIgnoredItem("File: " & Job.FilePath)
        End If
        AddIgnoredItem("Save Path: " & Settings.GetString("SavePath"))
        AddIgnoredItem("Temp Path: " & Settings.GetString("TempPath"))

        'Запускаем DGIndex (или что там у нас), если нужно
        If Job.Decode = "MPEG2Source" And JobEXT <> "D2V" Then
            Dim index As String = dvd.GetDVDName(Job.FilePath)
            Dim IndexExists As Boolean
            ' Indexing runs only when no usable index is found, so a rerun of the same source
            ' reuses the existing index instead of calling DGIndex again.
            If dvd.IndexExists(Job.FilePath, index) = False Then
                SetTimeStampInfo(Lang.GenerateD2V)
                SetProcessText("")
                Dim inFile As String = ""
                ' With several input files, the list is first converted into one input for DGIndex
                ' in the folder of Job.FilePath.
                If Job.FilesList.Count > 1 Then 'для видео с множества файлов его надо сконвертить в j.d2v, j.mpg и подать в DGIndex
                    inFile = dvd.ConvertAtoS_d2v(Job.FilesList, Calc.GetPath(Job.FilePath))
                Else
                    inFile = Job.FilePath
                End If
                IndexExists = False
                Dim ForceInt As Integer
                ' ForceInt stays 0 unless ForceFilm is set, so the options become "-IA=6 -FO=0
                ' -OM=2" normally and "-IA=6 -FO=1 -OM=2" when forcing film.
                If Job.ForceFilm = True Then 'Принудительно заставляем DGIndex делать прогрессив (FO=1)
                    ForceInt = 1
                End If
                ' Job.index is only filled here on the indexing path; GenAVS and GenGainAVS later
                ' receive it, so it must be set before the script is built.
                Job.index = dvd.GetBestIndex(Job.FilePath, index)
                dgindex.InFile = inFile
                dgindex.OutFile = Job.index
                dgindex.Options = "-IA=6 -FO=" & ForceInt & " -OM=2"
                AddIgnoredItem("CLI: " + dgindex.Options)
                dgindex.Start()
                ' The worker thread blocks here, polling once per second until DGIndex reports it
                ' is no longer busy.
                While dgindex.IsBusy
                    Thread.Sleep(1000)
                End While
                SetProcessText("")
            Else
                IndexExists = True
            End If
            If Stopped = True Then Exit Sub
            'Еще раз проверяем наличие звука для DVD (на случай преждевременного выхода)
            If Job.audio = "" Then
                ' When the index already existed, the branch above was skipped and Job.index may
                ' still be empty, so it is worked out here before the audio track is looked up
                ' from it.
                If Job.index = "" Then Job.index = dvd.GetBestIndex(Job.FilePath, index)
                Job.audio = dvd.GetIndexAudio(Job.index, Job.AudioTrack)
            End If
            ' A missing audio file is only logged, not treated as an error; the job carries on
            ' unless a stop was requested.
            If Not File.Exists(Job.audio) Then
                AddIgnoredItem(Lang.CantFindAudioFile)
                If Stopped Then Exit Sub
            End If
            AddIgnoredItem("audio = " & Job.audio)
        End If

        'Извлечение AC3-аудио, если пользователь его не вырезал
        If JobEXT = "AVI" And Job.ADecoder = "NicAC3Source" Then
            ' An audio.ac3 already in the temp folder is reused, so extraction happens once per
            ' temp folder rather than once per run.
            If File.Exists(Settings.GetString("TempPath") & "\audio.ac3") = False Then
                ExtractSound()
            End If
            If Stopped Then Exit Sub
            ' A user-chosen audio file takes priority; the extracted temp file is used only when
            ' Job.audio is empty.
            If Job.audio = "" Then Job.audio = Settings.GetString("TempPath") & "\audio.ac3"
            If Not File.Exists(Job.audio) Then
                AddIgnoredItem(Lang.CantFindAudioFile)
                If Stopped Then Exit Sub
            End If
            AddIgnoredItem("audio = " & Job.audio)
        End If

        'Генерация скрипта, если был загружен не-AVS файл
        If Stopped Then Exit Sub
        If Not JobEXT = "AVS" Then
            ' The generated script sits in the temp folder under the output file's name, and an
            ' existing script is reused rather than rebuilt.
            AVS = Settings.GetString("TempPath") & "\" & Calc.GetName(Job.FileOut) & ".avs"
            If Not File.Exists(AVS) Then
                enc.GenAVS(Job.FilePath, Job.FilesList, Job.Decode, Job.DeNoiseChecked, Job.DeNoiseType, Job.DeNoiseString, _
                        Job.DeNoiseNumT, Job.DeNoiseNumS, Job.SharpenChecked, Job.SharpenType, Job.SharpenNumT, Job.SharpenNumS, _
                        Job.DeInterlaceChecked, Job.DeInterlaceType, Job.InputResolution, Job.OutputResolution, Job.Crop, Job.InputFrameRate, _
                        Job.OutputFormat, Job.Frames, Job.Trim, Job.OutputFrameRate, Job.InputACodec, Job.ColorMatrix, _
                        Job.EnhancePAL, Job.AChannels, Job.InputSRate, Job.OutputSRate, Job.FileOut, Job.Saturation, _
                        Job.Brightness, Job.Contrast, Job.SubTitles, Job.FilterResize, Job.audio, Job.SharpenString, _
                        Job.Gain, Job.Delay, Job.ForceFilm, Job.ADecoder, Job.OutputACodec, Job.Black, Job.index, Job.Interlace, Job.OutputVCodec)
            End If
        Else
            ' An AVS input is used as the script itself, so none of the job's filter settings are
            ' applied to it.
            AVS = Job.FilePath
            enc.CheckAVS(Job.FilePath, Job.AChannels)
        End If

        'Проверяем наличие ошибок в скрипте
        If mnDisableAVSCheck.Checked = False Then
            SetTimeStampInfo(Lang.CheckScript)
            ' Opening the script through AviSynth shows errors before any encoder starts; an
            ' exception stops the job with "Errors".
            Try
                Dim AVSEnv As New AviSynthScriptEnvironment
                Dim AVSClip As AviSynthClip = AVSEnv.OpenScriptFile(AVS, AviSynthColorspace.RGB24)
                Job.NewFrames = AVSClip.num_frames  'обновляем количество фреймов
                ' Seconds is rounded from frames over frame rate, e.g. 1500 frames at 25 fps give
                ' 60.
                Job.Seconds = Convert.ToInt32(AVSClip.num_frames / AVSClip.FrameRate)
                'Обновляем количество фпс, чтобы ручной (или сторонний) ввод скриптов не влиял плохо на расчет битрейта
                Job.OutputFrameRate = Format(AVSClip.FrameRate, "#00.000").Replace(",", ".")
                AVSClip.Dispose()
                AVSEnv = Nothing
                AddIgnoredItem(Lang.CheckScriptComplete)
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
                SetTimeStampInfo(Lang.ScriptErrorsFound)
                SetJobStatus("Errors")
                Exit Sub 'Не идем дальше
            End Try
        End If

        'Нормализуем звук!
        If Job.OutputACodec <> "NO" And Job.Volume <> "Disabled" And Job.OutputACodec <> "COPY" Then
            'Если кодек не "No Audio", не выключено в настройках нормализации и
            'не копирование звука - то проверяем звук на отсутствие коррекции
            If Job.Gain = "0.0" Then 'Запускаем проверку уровня звука только в том случае, если не было
                'Обнуляем Гейн перед проверкой звука. Иначе одинаковые задания отличатся друг от друга.
                Gain = "0.0"
                ' Gain measurement runs only when the job has no gain of its own and audio is
                ' actually re-encoded.
                SetProgressBarValue("0")
                SetProgressBarMaximum("100")
                ' For non-AVS inputs Gain.avs is built from the job settings; for AVS inputs it is
                ' only regenerated from the given script.
                If JobEXT <> "AVS" Then 'Пересоздаём Gain.avs, потому что Job.FilePath может быть временым файлом
                    enc.GenGainAVS(Job.FilePath, _
                        Job.Decode, Job.InputFrameRate, Job.OutputFormat, Job.Frames, _
                        Job.AChannels, Job.audio, Job.FileOut, Job.ADecoder, Job.index)
                Else
                    enc.RegenGainAVS(Job.FilePath, Job.Frames) ' только перегенерируем Gain.avs
                End If
                ' The audio of Gain.avs is rendered to Gain.wav in the temp folder, which is what
                ' the level check reads.
                ExtractSoundFromAVS(Settings.GetString("TempPath") & "\Gain.avs", Settings.GetString("TempPath") & "\Gain.wav") 'Выдираем звук
                If Stopped = True Then Exit Sub
                SetTimeStampInfo(Lang.CalcVolLevel)
                ' The "%" is stripped from the volume setting, e.g. "95%" gives the options "-m 95
                ' -p".
                normalize.Options = "-m " & Job.Volume.Replace("%", "") & " -p"
                normalize.InFile = Settings.GetString("TempPath") & "\Gain.wav"
                normalize.Start()
                While normalize.IsBusy
                    Thread.Sleep(1000)
                End While
                SetProcessText("")
                If Stopped = True Then Exit Sub
                ' Gain was reset to "0.0" before measuring, so only a changed value is written
                ' into the script; an unchanged value leaves the script untouched.
                If Gain <> "0.0" Then
                    enc.SetGainInAVS(AVS, Gain)
                End If
            End If
        End If

        'Добавляем информацию о работе
        If Settings.GetString("AddJobInfo") = True Then
            ' The full job settings are logged, one tab-separated line per field, only when the
            ' AddJobInfo setting is on.
            SetTimeStampInfo(Lang.FullJobInfo)
            AddIgnoredItem("Key:" & vbTab & vbTab & vbTab & Job.Key)
            AddIgnoredItem("FilePath:" & vbTab & vbTab & vbTab & Job.FilePath)
            Dim i As String
            For Each i In Job.FilesList
                AddIgnoredItem("File: " & vbTab & vbTab & vbTab & i)
            Next
            AddIgnoredItem("FileName:" & vbTab & vbTab & Job.FileName)
            AddIgnoredItem("ExternalAudio:" & vbTab & vbTab & Job.audio)
            AddIgnoredItem("FileOut:" & vbTab & vbTab & vbTab & Job.FileOut)
            AddIgnoredItem("VDecoder:" & vbTab & vbTab & Job.Decode)
            AddIgnoredItem("ADecoder:" & vbTab & vbTab & Job.ADecoder)
            AddIgnoredItem("OutputFormat:" & vbTab & vbTab & Job.OutputFormat)
            AddIgnoredItem("Codec:" & vbTab & vbTab & vbTab & Job.OutputVCodec)
            AddIgnoredItem("VBitrate:" & vbTab & vbTab & Job.VBitrate)
            AddIgnoredItem("CodecPreset:" & vbTab & vbTab & vbTab & Job.CodecPreset)
            AddIgnoredItem("ABitrate:" & vbTab & vbTab & Job.ABitrate)
            AddIgnoredItem("InputAcodec:" & vbTab & vbTab & Job.InputACodec)
            AddIgnoredItem("OutputACodec:" & vbTab & vbTab & Job.OutputACodec)
            AddIgnoredItem("AspectFix:" & vbTab & vbTab & Job.AspectFix)
            AddIgnoredItem("AChannels:" & vbTab & vbTab & Job.AChannels)
            AddIgnoredItem("InputSamplerate:" & vbTab & vbTab & Job.InputSRate)
            AddIgnoredItem("OutputSamplerate:" & vbTab & Job.OutputSRate)
            AddIgnoredItem("Volume:" & vbTab & vbTab & vbTab & Job.Volume)
            AddIgnoredItem("Gain:" & vbTab & vbTab & vbTab & Job.Gain)
            AddIgnoredItem("Delay:" & vbTab & vbTab & vbTab & Job.Delay)
            AddIgnoredItem("InputResolution:" & vbTab & vbTab & Job.InputResolution)
            AddIgnoredItem("OutputResolution:" & vbTab & Job.OutputResolution)
            AddIgnoredItem("InputAspect:" & vbTab & vbTab & Job.InputAspect)
            AddIgnoredItem("OutputAspect:" & vbTab & vbTab & Job.OutputAspect)
            AddIgnoredItem("Crop:" & vbTab & vbTab & vbTab & Job.Crop)
            AddIgnoredItem("Black:" & vbTab & vbTab & vbTab & Job.Black)
            AddIgnoredItem("ResizeFilter:" & vbTab & vbTab & Job.FilterResize)
            AddIgnoredItem("InputFrameRate:" & vbTab & vbTab & Job.InputFrameRate)
            AddIgnoredItem("OutputFrameRate:" & vbTab & Job.OutputFrameRate)
            AddIgnoredItem("Seconds:" & vbTab & vbTab & Job.Seconds)
            AddIgnoredItem("Frames:" & vbTab & vbTab & vbTab & Job.Frames)
            AddIgnoredItem("NewFrames:" & vbTab & vbTab & Job.NewFrames)
            AddIgnoredItem("Trim:" & vbTab & vbTab & vbTab & Job.Trim)
            AddIgnoredItem("DeNoiseChecked:" & vbTab & vbTab & Job.DeNoiseChecked)
            AddIgnoredItem("DeNoiseType:" & vbTab & vbTab & Job.DeNoiseType)
            AddIgnoredItem("DeNoiseNumT:" & vbTab & vbTab & Job.DeNoiseNumT)
            AddIgnoredItem("DeNoiseNumS:" & vbTab & vbTab & Job.DeNoiseNumS)
            AddIgnoredItem("DeNoiseString:" & vbTab & vbTab & Job.DeNoiseString)
            AddIgnoredItem("SharpenChecked:" & vbTab & Job.SharpenChecked)
            AddIgnoredItem("SharpenType:" & vbTab & vbTab & Job.SharpenType)
            AddIgnoredItem("SharpenNumT:" & vbTab & vbTab & Job.SharpenNumT)
            AddIgnoredItem("SharpenNumS:" & vbTab & vbTab & Job.SharpenNumS)
            AddIgnoredItem("SharpenString:" & vbTab & vbTab & Job.SharpenString)
            AddIgnoredItem("DeInterlaceChecked:" & vbTab & Job.DeInterlaceChecked)
            AddIgnoredItem("DeInterlaceType:" & vbTab & vbTab & Job.DeInterlaceType)
            AddIgnoredItem("Saturation:" & vbTab & vbTab & Job.Saturation)
            AddIgnoredItem("Brightness:" & vbTab & vbTab & Job.Brightness)
            AddIgnoredItem("Contrast:" & vbTab & vbTab & Job.Contrast)
            AddIgnoredItem("AudioTrack:" & vbTab & vbTab & Job.AudioTrack)
            AddIgnoredItem("EnhancePAL:" & vbTab & vbTab & Job.EnhancePAL)
            AddIgnoredItem("ColorMatrix:" & vbTab & vbTab & Job.ColorMatrix)
            AddIgnoredItem("SubTitles:" & vbTab & vbTab & vbTab & Job.SubTitles)
        End If

        If Settings.GetString("AddFullAVS") = True Then
            SetTimeStampInfo(Lang.FullAVScontent & " " & AVS)
            ' Each line of the final script is copied into the log, so it can be compared with
            ' what the encoders actually received.
            Dim sR As New StreamReader(AVS, System.Text.Encoding.Default)
            Do While sR.EndOfStream = False
                AddIgnoredItem(sR.ReadLine)
            Loop
            sR.Close()
        End If

        If Settings.GetString("AddAVSInfo") = True Then
            ' The script is parsed again to log the properties of the clip the encoders will see,
            ' e.g. an audio rate of 48000 is shown as "48 KHz".
            Dim sR As New StreamReader(AVS, System.Text.Encoding.Default)
            Dim script As String = sR.ReadToEnd
            sR.Close() : sR.Dispose()
            Dim AVSEnv As New AviSynthScriptEnvironment
            Dim AVSClip = AVSEnv.ParseScript(script)
            SetTimeStampInfo(Lang.OutputAVSFileInfo)
            AddIgnoredItem("Resolution:" & vbTab & vbTab & AVSClip.VideoWidth & "x" & AVSClip.VideoHeight)
            AddIgnoredItem("FrameRate:" & vbTab & vbTab & Format(AVSClip.FrameRate, "#00.000"))
            AddIgnoredItem("FrameRateString:" & vbTab & vbTab & Format(AVSClip.FrameRate, "#00.000 fps"))
            AddIgnoredItem("AChannels:" & vbTab & vbTab & CInt(AVSClip.ChannelsCount))
            AddIgnoredItem("Samplerate:" & vbTab & vbTab & AVSClip.AudioSampleRate)
            AddIgnoredItem("SamplerateString:" & vbTab & (AVSClip.AudioSampleRate / 1000) & " KHz")
            AddIgnoredItem("AudioBits:" & vbTab & vbTab & CInt(AVSClip.BitsPerSample) & "-bit")
            AddIgnoredItem("Frames:" & vbTab & vbTab & vbTab & AVSClip.num_frames)
            AddIgnoredItem("Seconds:" & vbTab & vbTab & Convert.ToInt32(AVSClip.num_frames / AVSClip.FrameRate))
            AddIgnoredItem("Time:" & vbTab & vbTab & vbTab & Calc.SecondsToTime(Convert.ToInt32(AVSClip.num_frames / AVSClip.FrameRate)))
            AVSClip.Dispose()
        End If

        ' Pass logs are cleared before encoding so the encoders start without leftovers from an
        ' earlier job.
        ClearPassLogs()

        '------------------------------------------------
        Dim SaveName As String = GetSaveName() 'Узнаём имя файла при сохранении
        '------------------------------------------------

        'Кодируем видео в зависимости от выбранного кодека
        Select Case Job.OutputVCodec
            ' These codecs all go through MakeMENC; the job fails if nothing was written to
            ' SaveName.
            Case "XviD", "DivX", "H263", "FFVHuff", "FFV1", "SonyDV", "MPEG2"
                MakeMENC()
                If Stopped Then Exit Sub
                If Not File.Exists(SaveName) Then
                    SetJobStatus("Errors")
                    Exit Sub
                End If
            Case "x264"
                ' For x264 an empty output file also counts as a failure, not only a missing one.
                MakeX264()
                If Stopped Then Exit Sub
                If Not File.Exists(SaveName) Then
                    SetJobStatus("Errors")
                    Exit Sub
                End If
                'проверяем видео на правильность создания:
                Dim SaveSize As Long = My.Computer.FileSystem.GetFileInfo(SaveName).Length
                If SaveSize = 0 Then
                    SetJobStatus("Errors")
                    Exit Sub
                End If
                'Упаковываем в AVI если нужно
                If Job.OutputFormat = "AVI" Then
                    ' For AVI output the raw x264 stream is wrapped into an AVI before the audio
                    ' step.
                    MakeAVIFrom264()
                End If
        End Select

        'Обрабатываем звук
        If Not SaveName = Job.FileOut Then
            'Кодируем звук
            MakeSound(Job.audio, AVS)
            If Stopped Then Exit Sub
            ' Audio encoding and muxing run only when the video went to a name other than
            ' Job.FileOut. Each output codec must leave its own fixed file in the temp folder, and
            ' COPY checks Job.audio itself. Codec names not listed here skip the check.
            Select Case Job.OutputACodec
                Case "AAC LC", "AAC HE", "AAC HEv2"
                    If Not File.Exists(Settings.GetString("TempPath") + "\audio.m4a") Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
                Case "MP3 ABR", "MP3 CBR"
                    If Not File.Exists(Settings.GetString("TempPath") + "\audio.mp3") Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
                Case "MP2"
                    If Not File.Exists(Settings.GetString("TempPath") + "\audio.mp2") Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
                Case "PCM"
                    If Not File.Exists(Settings.GetString("TempPath") + "\audio.wav") Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
                Case "AC3"
                    If Not File.Exists(Settings.GetString("TempPath") + "\audio.ac3") Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
                Case "COPY"
                    If Not File.Exists(Job.audio) Then
                        SetJobStatus("Errors")
                        Exit Sub
                    End If
            End Select

            'В случае с AAC готовим его звук
            If Job.OutputFormat = "AVI" And Job.OutputACodec.Contains("AAC") Then
                ' AVI output with any AAC variant needs an extra step that must leave audio.aac in
                ' the temp folder before muxing.
                MakeAAC()
                ' A stop is looked at first, so it is not reported as an error.
                If Stopped Then Exit Sub
                If Not File.Exists(Settings.GetString("TempPath") + "\audio.aac") Then
                    SetJobStatus("Errors")
                    Exit Sub
                End If
            End If

            'Упаковываем результат
            SetTimeStampInfo(Lang.MuxAV)
            SetProcessText("")
            '============================================================
            Select Case Job.OutputFormat                'Форматы вывода:
                ' The output format chooses the muxer. A format not listed here is not muxed, and
                ' the final check on Job.FileOut decides the result.
                Case "AVI" : MakeMuxedAVI()             'AVI
                Case "PMP AVC" : MakeMuxedPMP(AVS)      'PMP (.mp4)
                Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800", _
                     "MP4", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", _
                     "MP4 iPod", "MP4 iPod 640" : MakeMuxedMP4(AVS)
            End Select
            '============================================================
        End If

        'В случае остановки нечего проверять
        If Stopped Then Exit Sub

        'Приклеиваем миниатюру к выходному файлу если это надо
        If Job.OutputFormat = "MP4 PSP 3.30" Then
            ' Only "MP4 PSP 3.30" output gets a thumbnail made from the script.
            MakeTHM(AVS)
        End If

        'И окончательно проверяем наличие выходного файла
        If Not File.Exists(Job.FileOut) Then
            ' A missing output file gets one more chance after one second before the job is marked
            ' as failed.
            System.Threading.Thread.Sleep(1000)
            If Not File.Exists(Job.FileOut) Then
                SetJobStatus("Errors")
            Else
                '  И если всë-таки есть, то ничего не делаем
            End If
        Else
            SetTimeStampInfo(Job.FileOut & " " & Lang.Done)
            ' Temp files are removed only after the output file is confirmed, so a failed job
            ' leaves them in place.
            ClearTempFiles(Job.FilePath, Job.FileOut)
        End If
    End Sub
#End Region
End Class
