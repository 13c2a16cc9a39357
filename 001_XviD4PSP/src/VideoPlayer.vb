' Loads a media file, a DVD title or a d2v index into an embedded player so the user can pick a
' title, audio track, subtitles, trim range, crop and aspect before encoding. The form's Load
' event shows a placeholder clip, then LoadActionLevel1 decides whether indexing is needed, and
' LoadActionLevel2 or LoadTitle build preview.avs and start wrkInfoScan to fill the input fields.
' Long jobs (indexing, audio or subtitle extraction, autocrop, info scan) run on background
' workers; each job disables the controls and swaps the exit button to a stop label. The exit
' button's text decides whether cancelling closes the form or stops the running job. Results are
' read by the caller from the public fields after the form closes.
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Public fields are both the form's output and the state shared by its handlers and workers, so
''' the order in which handlers set them matters.
''' </summary>
Public Class VideoPlayer
    ''' <summary>
    ''' Trim start and end in seconds of player time; EndPos is reset to the full duration each time
    ''' a file or title is loaded.
    ''' </summary>
    Public StartPos As Double
    Public EndPos As Double
    Public FrameRateD As Decimal
    ''' <summary>
    ''' Scale factors from source pixels to player pixels, recomputed when scanning finishes and on
    ''' every resize; UpdateCropBars multiplies crop values by them.
    ''' </summary>
    Private WDif As Decimal
    Private HDif As Decimal
    ''' <summary>
    ''' Set once a DVD title is picked in cbxTitles; GenD2VComplete then reloads through LoadTitle
    ''' instead of LoadActionLevel2. No shown code sets it back to False.
    ''' </summary>
    Private TitlesChange As Boolean = False
    ''' <summary>
    ''' Set in FormClosing so UpdateCrop does nothing while controls lose focus during the close.
    ''' </summary>
    Private CloseForm As Boolean = False
    ''' <summary>
    ''' True after a track switch and False after a title switch; for MPEG-family sources it stops
    ''' wrkInfoScan's completion from starting autocrop or playback again.
    ''' </summary>
    Private AudioTrackChange As Boolean = False
    Private subnum As Integer 'Номер выбранной дорожки с субтитрами

    'Public
    Public FilePath As String = ""
    ''' <summary>
    ''' Every file that makes up the source; it is rebuilt from the title's VOB list for DVDs and
    ''' its sizes are summed for InputSize.
    ''' </summary>
    Public FilesList As New ArrayList()
    Public AudioTrack As Integer = 1
    Public Seconds As Double
    Public Time As String = ""
    Public InputFrames As Integer
    Public InputSize As Integer
    Public AChannels As Integer
    Public InputFrameRate As String = ""
    ''' <summary>
    ''' Trim range in frames as "start:end", built by btnSetStart and btnSetEnd.
    ''' </summary>
    Public Trim As String = ""
    ''' <summary>
    ''' Four crop values joined with "x", in the order left, right, top, bottom as UpdateCrop writes
    ''' them from the numeric boxes.
    ''' </summary>
    Public Crop As String = "0x0x0x0"
    Public InputResolution As String = ""
    Public InputVCodec As String = ""
    Public InputACodec As String = ""
    Public VBitrate As String = ""
    Public ABitrate As String = ""
    Public Info As String = ""
    Public InputAspect As Decimal
    Public InputAspectString As String = ""
    Public DeInterlaceDetect As String = ""
    Public InputSampleRate As String = ""
    Public Delay As Integer
    'для TextBoxAvs
    Public audio As String = ""
    Public index As String = ""
    Public subtitles As String = ""
    Public ForceFilm As Boolean = False 'Force film force
    'Privates
    Private DVDName As String = ""
    Private TrackList As New ArrayList()
    Public er As String = "" 'Возвращает ошибку при использовании ф-и GetInfoFromAVS
    ''' <summary>
    ''' Also marks a running background job. It is set when a job starts and cleared by
    ''' CancelAction or when the job ends, and the completion handlers keep the job's result only
    ''' while it is True.
    ''' </summary>
    Public Accept As Boolean = False  'Возвращает True - если файлы были загружены
    Private Lang As New Language()
    Private Calc As New Calculate()
    Private DVD As New DVD()
    Private enc As New Encode()
    Private Settings As New Settings()
    ''' <summary>
    ''' Declared WithEvents so its Progress, Done and Canceled events drive the title text and the
    ''' track bar during indexing.
    ''' </summary>
    Private WithEvents dgindex As New dgindex

    ''' <summary>
    ''' First load step: picks the audio for a d2v source, and for MPEG-family sources either starts
    ''' indexing on the worker or reuses an existing index before going on to LoadActionLevel2.
    ''' </summary>
    Private Sub LoadActionLevel1()
        Try
            Dim ext As String = Calc.GetExtension(FilePath)
            If ext = "D2V" Then 'Если d2v файл, то проверяем возможность распознавания дорожек (если вообще возможно)
                audio = DVD.GetIndexAudio(FilePath, 1) 'Для двд достаем дорожку из индекса
                If audio = "" Then audio = DVD.GetRealTrack(FilePath) 'Если же не двд - смотрим в описании - если аудио не указано - аудио дорожки нет
                ' Leaving here also skips LoadActionLevel2, so the form keeps showing the
                ' placeholder clip with the controls disabled from Load.
                If Not System.IO.File.Exists(audio) Then 'Если файла дорожки нет - дальше не идем
                    Exit Sub 'Выходим чтобы не запускать LoadActionLevel2()
                End If
            End If
            ' DVDName must be set before IndexExists and GetBestIndex, which both take it.
            DVDName = DVD.GetDVDName(FilePath)
            'Проверяем возможность индексации в ходе Action 1
            If ext = "VOB" Or ext = "TS" Or ext = "MPG" Or ext = "MPE" Or ext = "MPEG" Or ext = "M2P" Or ext = "M2V" Or ext = "MOD" Then
                If Not DVD.IndexExists(FilePath, DVDName) Then
                    Dim indx As New Indexing()
                    indx.FilePath = FilePath
                    indx.ShowDialog()
                    ' On accept the form hands over to wrkGenD2V and returns; GenD2VComplete calls
                    ' LoadActionLevel2 afterwards. If the dialog is declined, loading carries on
                    ' without an index.
                    If indx.Accept Then
                        ForceFilm = indx.chbxForceFilm.Checked
                        Accept = True
                        DisableButtons()
                        enc.GenTextAVS(Lang.Indexing)
                        ReloadVideo(Settings.GetString("TempPath") & "\fake.avs")
                        wrkGenD2V.RunWorkerAsync()
                        Exit Sub
                    Else
                        indx.Dispose()
                    End If

                Else
                    index = DVD.GetBestIndex(FilePath, DVDName)
                    audio = DVD.GetIndexAudio(index, 1)
                    If audio = "" Then audio = DVD.GetRealTrack(index)
                End If
            End If

            ' Reached for non-MPEG files, for existing indexes and after a declined indexing
            ' dialog.
            LoadActionLevel2()
        Catch ex As Exception
            ' Any failure is kept in er for the caller and the load is cancelled through the same
            ' path as the exit button.
            er = ex.Message
            CancelAction()
        End Try
    End Sub
    ''' <summary>
    ''' Second load step: generates and opens preview.avs, fills the title, track and subtitle lists
    ''' and the source fields, then starts wrkInfoScan, whose completion enables the controls and
    ''' starts playback.
    ''' </summary>
    Private Sub LoadActionLevel2()
        Text = Lang.Loading

        '------------------------------------------------------------------------------
        'Подготовка нового превью.avs для загрузки в видеоплеер
        Dim name As String = FilePath
        Dim ext As String = Calc.GetExtension(FilePath)
        'Генерируем Превью.avs
        enc.GenPreviewAVS(FilePath, FilesList, index, audio, subtitles)
        name = Settings.GetString("TempPath") & "\preview.avs"
        'Загружаем превью
        ReloadVideo(name)
        ' The track bar range follows the preview clip's duration, so seeking works in player time
        ' rather than in frames.
        TrackBar1.Maximum = VideoPlayer1.m_objMediaPosition.Duration

        ' DVD sources take their facts from the IFO files, one per title; everything else is read
        ' from the player and MediaInfo below.
        If ext = "VOB" Then
            'Далее составляем список дорожек
            'Вытаскиваем из строки тайтлов номер выбранного тайтла и находим vts_nn_0.ifo
            Dim DVDID As String
            DVDID = Calc.GetPath(FilePath)
            Dim VOBcount As Integer
            ' A name that fails ValidateVOBName is treated as a single title, so only VTS_01_0.IFO
            ' is looked at.
            If Not Calc.ValidateVOBName(FilePath) Then
                VOBcount = 1
            Else
                VOBcount = DVD.CountTitles(DVDID)
            End If
            FrameRateD = VideoPlayer1.framerate
            Dim ifoname As String = Calc.GetPath(FilePath) & "\VTS_" & DVD.GetTitleNum(FilePath) & "_0.IFO"
            Dim sr As String = ""
            Dim track As String = ""
            Dim trackid As String = ""
            ' Each title adds one "NN. timeline sizeMb" entry to cbxTitles; the entry for the
            ' opened title is also selected.
            For i As Integer = 1 To VOBcount
                sr = ""
                track = ""
                trackid = ""
                ' The title number is zero-padded to two digits, so title 3 reads VTS_03_0.IFO.
                ifoname = Calc.GetPath(FilePath) & "\VTS_" & Format(i, "00") & "_0.IFO"
                If System.IO.File.Exists(ifoname) Then
                    Dim ifo As New VStrip()
                    ifo.Open(ifoname)
                    sr = Format(i, "00") + ". " & ifo.GetTimeLineString()
                    ' Only the opened title fills the source fields and the audio list; the others
                    ' only add their own entry with duration and size.
                    If i = DVD.GetTitleNum(FilePath) Then
                        Seconds = ifo.GetSeconds
                        Time = ifo.GetTimeString
                        InputFrames = ifo.GetFrames
                        FilesList = DVD.GetVOBlist(Calc.GetPath(FilePath), i)
                        InputResolution = ifo.GetResolution
                        InputAspectString = ifo.GetAspect
                        InputFrameRate = ifo.GetFrameRateString
                        'Составляем список озвучки для выделения инфы о выбранной дорожке
                        For a As Integer = 1 To ifo.GetNumAudio
                            trackid = ifo.GetAudioDesc(a - 1)
                            If Not trackid = Nothing Then
                                track = Format(ifo.GetTrackNumber(a - 1), "00") + ". " & DVD.ConvertAudioName(trackid)
                                cbxTracks.Items.Add(track)
                                TrackList.Add(track)
                                If a = 1 Then
                                    AudioTrack = ifo.GetTrackNumber(a - 1)
                                    AChannels = ifo.GetAChannels(a - 1)
                                    InputACodec = ifo.GetACodec(a - 1)
                                    cbxTracks.Text = track
                                End If
                            End If
                        Next
                    End If
                    ifo.Close()
                    ' VOBsize starts at zero for each title because it is declared inside the loop
                    ' body.
                    Dim VOBsize As Long
                    Dim FileNames As ArrayList = DVD.GetVOBlist(Calc.GetPath(FilePath), i)
                    For Each FileName As String In FileNames
                        VOBsize += My.Computer.FileSystem.GetFileInfo(FileName).Length.ToString
                    Next
                    ' Integer division by 1049109 gives the whole number shown before "Mb"; for
                    ' example 2098218 bytes gives 2.
                    VOBsize = VOBsize \ 1049109
                    sr += " " + CStr(VOBsize) + "Mb"
                    InputSize = VOBsize
                    cbxTitles.Items.Add(sr)
                    If i = DVD.GetTitleNum(FilePath) Then cbxTitles.Text = sr
                Else
                    ' Without an IFO the title's length, rate and size come from the player and
                    ' the file itself, and the track names from MediaInfo marked as Unknown.
                    Seconds = VideoPlayer1.m_objMediaPosition.Duration
                    Time = Calc.SecondsToTime(Seconds)
                    FrameRateD = VideoPlayer1.framerate
                    InputFrameRate = Format(FrameRateD, "#00.000")
                    InputFrames = (Convert.ToDouble(FrameRateD)) * Seconds
                    InputSize = CLng(My.Computer.FileSystem.GetFileInfo(FilePath).Length.ToString) \ 1049109
                    sr = sr + "01. " + Calc.SecondsToTimeLine(Seconds) + " " + CStr(InputSize) + "Mb"
                    cbxTitles.Items.Add(sr)
                    cbxTitles.Text = sr
                    cbxTracks.Items.Clear()
                    Dim info As New MediaInfo()
                    info.Open(FilePath)
                    InputResolution = info.Width & "x" & info.Height
                    InputAspectString = info.AspectString
                    Dim astreams As Integer = info.CountAudioStreams
                    For s As Integer = 0 To astreams - 1
                        track = Format(s + 1, "00") + ". Unknown " & info.AudioCodecString(s) & " " & info.AudioChannels(s) & "ch"
                        cbxTracks.Items.Add(track)
                        TrackList.Add(track)
                        If s = 0 Then
                            AudioTrack = 1
                            AChannels = info.AudioChannels(s)
                            InputACodec = info.AudioCodecString(s)
                            cbxTracks.Text = track
                        End If
                    Next
                    info.Close()
                End If
            Next
            cbxSubtitles.Items.Clear()
            cbxSubtitles.Items.Add("Disabled")
            cbxSubtitles.Text = "Disabled"
            ' The trim end starts at the full length, so an untouched trim covers the whole clip.
            EndPos = VideoPlayer1.m_objMediaPosition.Duration
            SetProgressBarMaximum(VideoPlayer1.m_objMediaPosition.Duration)
        End If


        ' Non-DVD sources always get a single "01." title entry.
        If Not ext = "VOB" Then
            Dim sr As String = "" 'Для вывода инфы о видео
            Dim track As String = "" 'Для вывода инфы о звуке
            Seconds = VideoPlayer1.m_objMediaPosition.Duration
            Time = Calc.SecondsToTime(Seconds)
            EndPos = Seconds
            SetProgressBarMaximum(Seconds)
            FrameRateD = VideoPlayer1.framerate
            InputFrameRate = Format(FrameRateD, "#00.000")
            InputFrames = (Convert.ToDouble(FrameRateD)) * Seconds
            Dim size As Long
            ' An empty FilesList leaves InputSize at 0 here; GetFileInfo later fills it from
            ' FilePath when it is still 0.
            For Each flist As String In FilesList
                size += My.Computer.FileSystem.GetFileInfo(flist).Length.ToString
            Next
            InputSize = size \ 1049109
            sr = sr + "01. " + Calc.SecondsToTimeLine(Seconds) + " " + CStr(InputSize) + "Mb"
            cbxTitles.Items.Add(sr)
            cbxTitles.Text = sr
            cbxTracks.Items.Clear()
            Dim info As New MediaInfo()
            info.Open(FilePath)
            InputResolution = info.Width & "x" & info.Height
            InputAspectString = info.AspectString
            ' Entries read "NN. language codec Nch"; cbxTracks_SelectedIndexChanged splits them on
            ' spaces, so codec and channel count must stay third and fourth.
            For i As Integer = 0 To info.CountAudioStreams - 1
                track = Format(i + 1, "00") + ". " & info.AudioLanguage(i) & " " & info.AudioCodecString(i) & " " & info.AudioChannels(i) & "ch"
                cbxTracks.Items.Add(track)
                TrackList.Add(track)
                If i = 0 Then
                    AudioTrack = 1
                    AChannels = info.AudioChannels(i)
                    InputACodec = info.AudioCodecString(i)
                    cbxTracks.Text = track
                End If
            Next

            ' "Disabled" is always the first subtitle choice; only MKV and OGM add numbered
            ' subtitle streams after it.
            cbxSubtitles.Items.Clear()
            cbxSubtitles.Items.Add("Disabled")
            'Для Матроски выводим дорожки с субтитрами
            If ext = "MKV" Or ext = "OGM" Then
                For i As Integer = 1 To info.CountSubStreams
                    cbxSubtitles.Items.Add(Format(i, "00") + ". " & info.SubLang(i))
                Next
            End If
            cbxSubtitles.Text = "Disabled"
            info.Close()
        End If
        ' Source fields still empty after this are filled in the background by wrkInfoScan.
        wrkInfoScan.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Stops every busy worker; for indexing and sound extraction it first kills processes by name,
    ''' which frees the workers blocked on them. Exceptions are only stored in er.
    ''' </summary>
    Private Sub CloseAction()
        Try
            If wrkGenD2V.IsBusy Then
                ' Killing DGIndex and then cancelling the shell ends the polling loop in
                ' GenD2VAction.
                Dim dgindexcl As Process() = Process.GetProcessesByName("DGIndex")
                For Each Process As Process In dgindexcl
                    Process.Kill()
                    Process.WaitForExit()
                Next
                dgindex.Cancel()
                wrkGenD2V.CancelAsync()
            End If

            If wrkInfoScan.IsBusy Then
                wrkInfoScan.CancelAsync()
            End If

            If wrkExtractSound.IsBusy Then
                ' Sound extraction may be using any of these three tools, so each name is checked
                ' in turn.
                Dim splprcs() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName("ffmpeg")
                For Each prcs As Process In splprcs
                    prcs.Kill()
                    prcs.WaitForExit()
                Next
                splprcs = System.Diagnostics.Process.GetProcessesByName("OGMDemuxer")
                For Each prcs As Process In splprcs
                    prcs.Kill()
                    prcs.WaitForExit()
                Next
                splprcs = System.Diagnostics.Process.GetProcessesByName("mkvextract")
                For Each prcs As Process In splprcs
                    prcs.Kill()
                    prcs.WaitForExit()
                Next
                wrkExtractSound.CancelAsync()
            End If

            If wrkExtractSubs.IsBusy Then
                wrkExtractSubs.CancelAsync()
            End If

            ' Cancelling only asks the worker to stop; the Completed handlers see Accept, which
            ' CancelAction cleared, and drop the job's result.
            If wrkAutocrop.IsBusy Then wrkAutocrop.CancelAsync()
        Catch ex As Exception
            er = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Turns the plain frame ratio in InputAspect into a display aspect from the resolution and the
    ''' flagged aspect string. It must run after InputAspect holds width divided by height, as
    ''' wrkInfoScan's completion and AutocropComplete ensure.
    ''' </summary>
    Private Sub FixInputAspect()
        Dim cw As Integer = Calc.GetW(Crop, "x")
        Dim ch As Integer = Calc.GetH(Crop, "x")
        Dim cbw As Integer = Calc.GetBW(Crop, "x")
        Dim cbh As Integer = Calc.GetBH(Crop, "x")
        Dim tmpAr As String = InputAspectString.Replace("/", ":")
        ' An unknown aspect string leaves InputAspect unchanged in every case.
        Select Case InputResolution
            Case "720x480"
                ' For 720x480 the frame ratio is 1.5, so 16:9 gives 1.5 × 1.185 = 1.7775.
                If tmpAr = "16:9" Then InputAspect *= 1.185
                If tmpAr = "4:3" Then InputAspect *= 0.889
            ' For 720x576 the frame ratio is 1.25, so 16:9 gives 1.25 × 1.422 = 1.7775.
            Case "720x576"
                If tmpAr = "16:9" Then InputAspect *= 1.422
                If tmpAr = "4:3" Then
                    ' The sum of the two crop values read by GetBW and GetBH decides the result:
                    ' for example 72 + 72 = 144 lies between 120 and 160, so 4:3 becomes 1.765; 0
                    ' keeps 1.333.
                    If ((cbw + cbh) > 120) And ((cbw + cbh) < 160) Then
                        InputAspect = 1.765
                    Else : InputAspect = 1.333
                    End If
                End If
            ' Other resolutions ignore the measured ratio and get fixed values.
            Case Else
                If tmpAr = "4:3" Then
                    If ((cbw + cbh) > 120) And ((cbw + cbh) < 160) Then
                        InputAspect = 1.765
                    Else : InputAspect = 1.333
                    End If
                End If
                If tmpAr = "16:9" Then InputAspect = 1.765
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds cbxAspect with the fixed presets and the current InputAspect, then selects the
    ''' entry that matches it.
    ''' </summary>
    Private Sub SetAspect()
        cbxAspect.Items.Clear()
        ' Three decimals with a dot whatever the culture, so "1.333" and "1.765" match the preset
        ' labels and compare as text in order.
        Dim tmpAr As String = Format(InputAspect, "0.000").Replace(",", ".")
        If tmpAr < "1.333" Then cbxAspect.Items.Add(tmpAr)
        ' This condition and the two like it below are always true, so the three preset entries
        ' are always present, with the measured value inserted among them in order. For example,
        ' 1.500 gives 1.333 (4:3), 1.500, 1.765 (16:9), 2.353.
        If Not (tmpAr = "1.333") Or (tmpAr = "1.333") Then cbxAspect.Items.Add("1.333 (4:3)")
        If (tmpAr > "1.333") And (tmpAr < "1.765") Then cbxAspect.Items.Add(tmpAr)
        If Not (tmpAr = "1.765") Or (tmpAr = "1.765") Then cbxAspect.Items.Add("1.765 (16:9)")
        If (tmpAr > "1.765") And (tmpAr < "2.353") Then cbxAspect.Items.Add(tmpAr)
        If Not (tmpAr = "2.353") Or (tmpAr = "2.353") Then cbxAspect.Items.Add("2.353")
        If tmpAr > "2.353" Then cbxAspect.Items.Add(tmpAr)

        ' An exact match selects the labelled preset; any other value selects its own entry.
        Select Case tmpAr
            Case "1.333" : cbxAspect.Text = "1.333 (4:3)"
            Case "1.765" : cbxAspect.Text = "1.765 (16:9)"
            Case Else : cbxAspect.Text = tmpAr
        End Select
    End Sub
    Private Sub OkAction()
        Accept = True
        Close()
    End Sub
    ''' <summary>
    ''' While a job runs btnExit shows the stop label, so this stops the job; otherwise the form
    ''' closes. Clearing Accept first makes every job's Completed handler discard its output.
    ''' </summary>
    Private Sub CancelAction()
        Accept = False
        If btnExit.Text = Lang.Cancel Then
            Close()
        Else
            CloseAction()
        End If
    End Sub
    ''' <summary>
    ''' Seeks the player to the track bar's value. The timer is stopped so a tick cannot move the
    ''' bar back during the seek.
    ''' </summary>
    Private Sub SetPosition()
        PlayTimer.Stop()
        VideoPlayer1.setposition(TrackBar1.Value)
        'Сразу обновляем таймлайн
        SetTimeLine(TrackBar1.Value)
        If VideoPlayer1.status = "Running" Then
            PlayTimer.Start()
        Else
            VideoPlayer1.play()
            'При расстановке якорей таймлайн и прогресс не обновляется сразу - если играть нельзя
            'Чтобы обновить таймлайн и прогресс, нужно чуть-чуть поиграть и сразу остановить
            VideoPlayer1.pause()
        End If
    End Sub
    ''' <summary>
    ''' Left and Right step one frame back or forward while no scan, indexing or autocrop runs; at
    ''' 25 fps a step is 0.04 s.
    ''' </summary>
    Private Sub VideoPlayer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If Not wrkAutocrop.IsBusy And Not wrkGenD2V.IsBusy And Not wrkInfoScan.IsBusy Then
            PauseAction()
            Dim newpos As Double
            If e.KeyValue = Keys.Left Then newpos = VideoPlayer1.m_objMediaPosition.CurrentPosition - Convert.ToDouble(1 / FrameRateD)
            If e.KeyValue = Keys.Right Then newpos = VideoPlayer1.m_objMediaPosition.CurrentPosition + Convert.ToDouble(1 / FrameRateD)
            ' Any other key leaves newpos at 0, which fails this check, so nothing moves; a step
            ' to exactly 0 or past the end is also ignored.
            If (newpos > 0) And (newpos < VideoPlayer1.m_objMediaPosition.Duration) Then
                VideoPlayer1.setposition(newpos) 'установка нового положения                
                TrackBar1.Value = newpos
                SetTimeLine(newpos)
            End If
        End If
    End Sub
    Private Sub ProgressBar1_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not wrkAutocrop.IsBusy And Not wrkGenD2V.IsBusy And Not wrkInfoScan.IsBusy Then SetPosition()
    End Sub
    ''' <summary>
    ''' Shows position, frame number and trim range in the title; frame is seconds times frame rate
    ''' rounded, so 10 s at 25 fps shows frame 250.
    ''' </summary>
    Private Sub SetTimeLine(ByVal v As Double)
        Me.SetMeText("Position: " + Calc.SecondsToTimeLine(v) + _
        "  Frame: " + CStr(CInt(v * Convert.ToDouble(FrameRateD))) + "  Trim: " + _
        Calc.SecondsToTimeLine(StartPos) + "-" + Calc.SecondsToTimeLine(EndPos) + _
       "  Total: " + Calc.SecondsToTimeLine(EndPos - StartPos) + "")
    End Sub
    ''' <summary>
    ''' Returns to the start and resets the play button, so btnPlay_Click resumes with PlayAction.
    ''' </summary>
    Private Sub StopAction()
        VideoPlayer1.stop()
        TrackBar1.Value = 0
        PlayTimer.Stop()
        btnPlay.Text = "Play"
        btnPlay.Image = My.Resources.bt_play
    End Sub
    ''' <summary>
    ''' Runs only while playing; it keeps the bar and title in step with the player.
    ''' </summary>
    Private Sub PlayTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles PlayTimer.Tick
        'Обновление бегунка и таймлайн
        TrackBar1.Value = VideoPlayer1.m_objMediaPosition.CurrentPosition
        SetTimeLine(VideoPlayer1.m_objMediaPosition.CurrentPosition)
        ' Playback stops only when the position equals the duration exactly.
        If VideoPlayer1.m_objMediaPosition.CurrentPosition = VideoPlayer1.m_objMediaPosition.Duration Then StopAction()
    End Sub
    ''' <summary>
    ''' The old graph is cleaned up before opening, and the clip is left stopped so callers choose
    ''' when to play.
    ''' </summary>
    Private Sub ReloadVideo(ByVal VideoFile As String)
        'Загрузка нового видео
        VideoPlayer1.CleanUp()
        VideoPlayer1.open(VideoFile)
        VideoPlayer1.stop()
    End Sub
    ''' <summary>
    ''' Order matters: controls are disabled, then btnExit is set to the cancel label so the exit
    ''' button closes the form during the first load, then a placeholder text clip is shown while
    ''' LoadActionLevel1 works.
    ''' </summary>
    Private Sub VideoPlayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Обнуляем размер черных полосок
        CLeft.Width = 0
        CRight.Width = 0
        CBottom.Height = 0
        CTop.Height = 0

        DisableButtons()
        btnExit.Text = Lang.Cancel
        btnOk.Text = Lang.Ok
        enc.GenTextAVS(Lang.Loading)
        ReloadVideo(Settings.GetString("TempPath") & "\fake.avs")
        'Дальнейшие выяснения
        LoadActionLevel1()
    End Sub
    ''' <summary>
    ''' Releases the player, then stops any running job.
    ''' </summary>
    Private Sub VideoPlayer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Must be set before the player is closed because closing moves focus and fires the
            ' crop boxes' LostFocus handlers.
            CloseForm = True
            PlayTimer.Stop()
            VideoPlayer1.CleanUp()
            VideoPlayer1.close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        CloseAction()
    End Sub
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        OkAction()
    End Sub
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        CancelAction()
    End Sub
    ''' <summary>
    ''' Switching DVD title rebuilds the source fields and track list from the title's IFO, indexes
    ''' the title if needed, then reloads through LoadTitle.
    ''' </summary>
    Private Sub cbxTitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxTitles.SelectedIndexChanged
        ' Only user selections act; setting cbxTitles.Text in code does not reload.
        If cbxTitles.Focused Then
            Try
                AudioTrackChange = False
                Dim ext As String = Calc.GetExtension(FilePath)
                If ext = "VOB" Then
                    ' Running jobs are stopped before FilePath and FilesList change under them.
                    CloseAction()
                    TitlesChange = True 'Устанавливаем переменную, чтобы после закрытия индексации запустилось заново LoadTitle()
                    ' The title number is the first two characters of the entry, so "03. ..."
                    ' selects title 3.
                    Dim titlenum As Integer = cbxTitles.Text.Remove(2)
                    FilesList = DVD.GetVOBlist(Calc.GetPath(FilePath), titlenum)
                    FilePath = FilesList.Item(0)
                    DVDName = DVD.GetDVDName(FilePath)
                    Me.index = DVD.GetBestIndex(FilePath, DVDName)
                    Dim ifoname As String = Calc.GetPath(FilePath) & "\VTS_" & Format(titlenum, "00") & "_0.IFO"
                    Dim track As String = "" 'Для вывода инфы о звуке
                    Dim trackid As String = "" 'Для вывода инфы о звуке
                    If System.IO.File.Exists(ifoname) Then
                        cbxTracks.Items.Clear()
                        Dim ifo As New VStrip()
                        ifo.Open(ifoname)
                        Seconds = ifo.GetSeconds
                        Time = ifo.GetTimeString
                        InputFrames = ifo.GetFrames
                        InputResolution = ifo.GetResolution
                        InputAspectString = ifo.GetAspect
                        InputFrameRate = ifo.GetFrameRateString
                        ' The size is read back from the entry that LoadActionLevel2 built, not
                        ' recomputed.
                        InputSize = Calc.GetSizeFromTitleString(cbxTitles.Text)
                        'Составляем список озвучки для выделения инфы о выбранной дорожке
                        For a As Integer = 0 To ifo.GetNumAudio - 1
                            trackid = ifo.GetAudioDesc(a)
                            If Not trackid = Nothing Then
                                track = Format(ifo.GetTrackNumber(a), "00") + ". " & DVD.ConvertAudioName(trackid)
                                cbxTracks.Items.Add(track)
                                If a = 0 Then
                                    AudioTrack = ifo.GetTrackNumber(a)
                                    AChannels = ifo.GetAChannels(a)
                                    InputACodec = ifo.GetACodec(a)
                                    cbxTracks.Text = track
                                End If
                            End If
                        Next
                        ifo.Close()
                    End If

                    ' This audio is replaced just below with track 1 whenever the index already
                    ' exists.
                    audio = DVD.GetIndexAudio(index, AudioTrack)
                    If audio = "" Then audio = DVD.GetRealTrack(index)


                    'Лезем в индексатор если нужно
                    If Not DVD.IndexExists(FilePath, DVDName) Then
                        ' Accepting starts indexing and returns; GenD2VComplete then calls
                        ' LoadTitle because TitlesChange is set.
                        Dim indx As New Indexing()
                        indx.FilePath = FilePath
                        indx.ShowDialog()
                        If indx.Accept Then
                            ForceFilm = indx.chbxForceFilm.Checked
                            Accept = True
                            DisableButtons()
                            PlayTimer.Stop()
                            btnExit.Text = Lang.StopMenu
                            enc.GenTextAVS(Lang.Indexing)
                            ReloadVideo(Settings.GetString("TempPath") & "\fake.avs")
                            wrkGenD2V.RunWorkerAsync()
                            Exit Sub
                        Else
                            indx.Dispose()
                        End If
                    Else
                        index = DVD.GetBestIndex(FilePath, DVDName)
                        audio = DVD.GetIndexAudio(index, 1)
                        If audio = "" Then audio = DVD.GetRealTrack(index)
                    End If
                    ' Reached when the index exists or indexing was declined.
                    LoadTitle()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Reloads the preview for the current title and restarts the scan; wrkInfoScan's completion
    ''' enables the controls again.
    ''' </summary>
    Private Sub LoadTitle()
        Text = Lang.Loading
        audio = DVD.GetIndexAudio(index, AudioTrack)
        If audio = "" Then audio = DVD.GetRealTrack(index)
        'Генерируем Превью.avs
        enc.GenPreviewAVS(FilePath, FilesList, index, audio, subtitles)
        'Немножко мудрим чтобы получить новую длину видео
        ReloadVideo(Settings.GetString("TempPath") & "\preview.avs")
        SetProgressBarValue(0)
        ' The new duration is only known after the new preview is opened.
        Seconds = VideoPlayer1.m_objMediaPosition.Duration
        'Загружаем новую длину в бегунок
        TrackBar1.Maximum = VideoPlayer1.m_objMediaPosition.Duration
        EndPos = Seconds
        SetProgressBarMaximum(Seconds)
        DisableButtons()
        btnExit.Text = Lang.StopMenu
        wrkInfoScan.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Switching audio track either takes the track from the index for MPEG-family sources, or uses
    ''' an extracted file in TempPath for others, extracting it first when missing.
    ''' </summary>
    Private Sub cbxTracks_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxTracks.SelectedIndexChanged
        If cbxTracks.Focused Then
            If Not cbxTracks.Text = "" Then
                Try
                    AudioTrackChange = True
                    ' Track number comes from the first two characters; "02. English AC3 6ch"
                    ' gives track 2, codec AC3 and 6 channels.
                    Dim tracknum As Integer = cbxTracks.Text.Remove(2)
                    Dim ext As String = Calc.GetExtension(FilePath)
                    AudioTrack = tracknum
                    ' An empty language still keeps the fields aligned: "01.  AC3 2ch" splits to
                    ' "01.", "", "AC3", "2ch".
                    Dim tmpAudioArray() As String = cbxTracks.Text.Split(" "c)
                    AChannels = tmpAudioArray(3).Replace("ch", "")
                    InputACodec = tmpAudioArray(2)
                    If ext = "VOB" Or ext = "MPG" Or ext = "MPE" Or ext = "MPEG" Or ext = "TS" Or _
                    ext = "M2P" Or ext = "M2V" Or ext = "MOD" Or ext = "D2V" Then
                        'Находим в индексе дорожку, заданную в cbxTracks
                        audio = DVD.GetIndexAudio(Me.index, tracknum)
                        If audio = "" Then audio = DVD.GetRealTrack(Me.index)
                    Else
                        ' The file is named Name_NN with an extension chosen by codec; a codec not
                        ' listed leaves the name ending in a dot.
                        audio = Settings.GetString("TempPath") & "\" & _
                            Calc.GetName(FilePath) & "_" & Format(tracknum, "00") & "."
                        If InputACodec = "PCM" Then audio += "wav"
                        If InputACodec = "MP3" Then audio += "mp3"
                        If InputACodec = "OGG" Then audio += "ogg"
                        If InputACodec = "DTS" Then audio += "dts"
                        If InputACodec = "AC3" Then audio += "ac3"
                        ' Track 1 needs no extracted file, so audio is cleared for it.
                        If tracknum > 1 Then
                            'Выгружаем дорожку из исходника, если ее нет
                            If Not System.IO.File.Exists(audio) Then
                                StopAction()
                                Text = Lang.ExtractSound
                                DisableButtons()
                                Accept = True
                                btnExit.Text = Lang.StopMenu
                                enc.GenTextAVS(Lang.ExtractSound)
                                ReloadVideo(Settings.GetString("TempPath") & "\fake.avs")
                                wrkExtractSound.RunWorkerAsync()
                                Exit Sub
                            End If
                        Else
                            audio = ""
                        End If
                    End If

                    enc.GenPreviewAVS(FilePath, FilesList, Me.index, audio, subtitles)
                    ReloadVideo(Settings.GetString("TempPath") & "\preview.avs")
                    PlayAction()
                    wrkInfoScan.RunWorkerAsync()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Choosing a subtitle stream extracts it once to TempPath\Name_NN.srt and rebuilds the
    ''' preview; "Disabled" clears it.
    ''' </summary>
    Private Sub cbxSubtitles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSubtitles.SelectedIndexChanged
        If cbxSubtitles.Focused Then
            If Not cbxSubtitles.Text = "" Then
                Try
                    If cbxSubtitles.Text <> "Disabled" Then
                        ' subnum is kept for wrkExtractSubs, which turns it into a container track
                        ' id.
                        Dim subindex As Integer = cbxSubtitles.Text.Remove(2)
                        subtitles = Settings.GetString("TempPath") & "\" & _
                            Calc.GetName(FilePath) & "_" & Format(subindex, "00") & ".srt"
                        subnum = cbxSubtitles.Text.Remove(2)

                        'Выгружаем дорожку, если ее нет
                        If Not System.IO.File.Exists(subtitles) Then
                            StopAction()
                            Text = Lang.ExtractSubtitles
                            DisableButtons()
                            Accept = True
                            btnExit.Text = Lang.StopMenu
                            enc.GenTextAVS(Lang.ExtractSubtitles)
                            ReloadVideo(Settings.GetString("TempPath") & "\fake.avs")
                            wrkExtractSubs.RunWorkerAsync()
                            Exit Sub
                        End If
                    Else
                        subtitles = ""
                    End If

                    enc.GenPreviewAVS(FilePath, FilesList, index, audio, subtitles)
                    ReloadVideo(Settings.GetString("TempPath") & "\preview.avs")
                    PlayAction()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the extractor for the chosen subtitle stream and waits for it, then points subtitles at
    ''' whatever extension the tool produced.
    ''' </summary>
    Private Sub wrkExtractSubs_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkExtractSubs.DoWork
        Dim infiles As String = ""

        ' Every source file is quoted and followed by a space, e.g. "a.mkv" "b.mkv" .
        For Each i As String In FilesList
            infiles += """" + i + """" + " "
        Next

        Dim prcs As New System.Diagnostics.Process()
        ' Subtitle ids follow the audio tracks: with two audio tracks, subtitle 01 gives id 3 for
        ' OGMDemuxer and 4 for mkvextract.
        Dim trackid As Integer = cbxTracks.Items.Count + subnum
        Dim ext As String = Calc.GetExtension(FilePath)

        If ext = "OGM" Then
            prcs.StartInfo.WorkingDirectory = Application.StartupPath + "\apps\OGMDemuxer"
            prcs.StartInfo.FileName = Application.StartupPath + "\apps\OGMDemuxer\OGMDemuxer.exe"
            prcs.StartInfo.Arguments = "tracks " + infiles + "-p " + CStr(trackid) + ":" + _
                """" + subtitles + """"
        ElseIf ext = "MKV" Then
            prcs.StartInfo.WorkingDirectory = Application.StartupPath + "\apps\MKVtoolnix"
            prcs.StartInfo.FileName = Application.StartupPath + "\apps\MKVtoolnix\mkvextract.exe"
            prcs.StartInfo.Arguments = "tracks " + infiles + " " + CStr(trackid + 1) + ":" + _
            """" + subtitles + """"
        Else
            prcs.StartInfo.WorkingDirectory = Application.StartupPath + "\apps\mencoder"
            prcs.StartInfo.FileName = Application.StartupPath + "\apps\mencoder\mplayer.exe"
            prcs.StartInfo.Arguments = infiles + "-aid " + CStr(AudioTrack) + " -dumpaudio -dumpfile " + _
            """" + subtitles + """"
        End If

        ' The tool runs without a window; WaitForExit blocks this worker until it ends or
        ' CloseAction kills it.
        prcs.StartInfo.CreateNoWindow = True
        prcs.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        prcs.Start()
        prcs.WaitForExit()
        prcs.Dispose()

        'Если на выходе получились субтитры не в srt, берем файл с реальным расширением
        Dim tempname As String = Calc.RemoveExtention(subtitles)
        If System.IO.File.Exists(tempname + ".srt") Then subtitles = tempname + ".srt"
        If System.IO.File.Exists(tempname + ".sub") Then subtitles = tempname + ".sub"
        If System.IO.File.Exists(tempname + ".idx") Then subtitles = tempname + ".idx"
        If System.IO.File.Exists(tempname + ".ssa") Then subtitles = tempname + ".ssa"
        If System.IO.File.Exists(tempname + ".ass") Then subtitles = tempname + ".ass"
        If System.IO.File.Exists(tempname + ".psb") Then subtitles = tempname + ".psb"
        If System.IO.File.Exists(tempname + ".smi") Then subtitles = tempname + ".smi"
    End Sub
    ''' <summary>
    ''' On cancel the partial file is deleted and subtitles cleared; otherwise the preview is
    ''' rebuilt with the new subtitles and playback restarts.
    ''' </summary>
    Private Sub wrkExtractSubs_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkExtractSubs.RunWorkerCompleted
        ResetValues()
        EnableButtons()
        btnExit.Text = Lang.Cancel
        If Not Accept Then
            enc.DeleteFile(subtitles)
            subtitles = ""
        Else
            Accept = False
            enc.GenPreviewAVS(FilePath, FilesList, index, audio, subtitles)
            ReloadVideo(Settings.GetString("TempPath") & "\preview.avs")
            PlayAction()
        End If
    End Sub
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        StopAction()
    End Sub
    ''' <summary>
    ''' The one button toggles between play and pause.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        If VideoPlayer1.status = "Running" Then
            PauseAction()
        Else
            PlayAction()
        End If
    End Sub
    ''' <summary>
    ''' Restarts from 0 when the clip sits at its end, then plays and starts the timer that drives
    ''' the bar.
    ''' </summary>
    Private Sub PlayAction()
        If VideoPlayer1.m_objMediaPosition.CurrentPosition = VideoPlayer1.m_objMediaPosition.Duration Then VideoPlayer1.m_objMediaPosition.CurrentPosition = 0
        btnPlay.Text = "Pause"
        btnPlay.Image = My.Resources.bt_pause
        VideoPlayer1.play()
        PlayTimer.Start()
    End Sub
    Private Sub PauseAction()
        btnPlay.Text = "Play"
        btnPlay.Image = My.Resources.bt_play
        VideoPlayer1.pause()
        PlayTimer.Stop()
    End Sub
    ''' <summary>
    ''' Marks the trim start at the current position and recomputes Trim, length and frame count
    ''' against EndPos.
    ''' </summary>
    Private Sub btnSetStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSetStart.Click
        StartPos = VideoPlayer1.m_objMediaPosition.CurrentPosition 'Запоминаем в переменную выделение с какой
        'секунды выделяем
        Trim = CStr(CInt(StartPos * Convert.ToDouble(FrameRateD))) + ":" + CStr(CInt(EndPos * Convert.ToDouble(FrameRateD)))
        ' With start 2 s, end 10 s and 25 fps, Trim is "50:250", Seconds 8 and InputFrames 200.
        Seconds = EndPos - StartPos
        Time = Calc.SecondsToTime(Seconds)
        InputFrames = Seconds * Convert.ToDouble(FrameRateD)
        SetTimeLine(VideoPlayer1.m_objMediaPosition.CurrentPosition)
    End Sub
    ''' <summary>
    ''' Same as btnSetStart_Click but moves the trim end.
    ''' </summary>
    Private Sub btnSetEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSetEnd.Click
        EndPos = VideoPlayer1.m_objMediaPosition.CurrentPosition 'запоминаем до какой секунды выделяем
        Trim = CStr(CInt(StartPos * Convert.ToDouble(FrameRateD))) + ":" + CStr(CInt(EndPos * Convert.ToDouble(FrameRateD)))
        Seconds = EndPos - StartPos
        Time = Calc.SecondsToTime(Seconds)
        InputFrames = Seconds * Convert.ToDouble(FrameRateD)
        SetTimeLine(VideoPlayer1.m_objMediaPosition.CurrentPosition)
    End Sub
    ''' <summary>
    ''' Disables the controls and runs autocrop on wrkAutocrop; AutocropComplete enables them again.
    ''' </summary>
    Private Sub btnAutocrop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAutocrop.Click
        btnExit.Text = Lang.StopMenu
        Text = Lang.Autocrop + " ..."
        DisableButtons()
        wrkAutocrop.RunWorkerAsync()
    End Sub
    Private Sub wrkAutocrop_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkAutocrop.DoWork
        AutocropAction(Calc.GetExtension(FilePath))
    End Sub
    Private Sub wrkAutocrop_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkAutocrop.RunWorkerCompleted
        AutocropComplete()
    End Sub
    ''' <summary>
    ''' Writes autocrop.avs, opens it through AviSynth and reads the first line of AutoCrop.log,
    ''' which is deleted before and after.
    ''' </summary>
    Private Sub AutocropAction(ByVal ext As String)
        Dim acroplog As String = Settings.GetString("TempPath")
        ' An old log is removed so a stale result cannot be read.
        If System.IO.File.Exists(acroplog + "\AutoCrop.log") Then System.IO.File.Delete(acroplog + "\AutoCrop.log")
        enc.GenAutocropAVS(FilePath, index)
        Try
            ' The script is only opened and disposed; no frames are requested here.
            Dim Env As New XviD4PSP.BeHappy.AviSynthScriptEnvironment()
            Dim Clip As XviD4PSP.BeHappy.AviSynthClip = Env.OpenScriptFile(acroplog + "\autocrop.avs", XviD4PSP.BeHappy.AviSynthColorspace.RGB24)
            Clip.Dispose()
            Env = Nothing
        Catch ex As Exception : MessageBox.Show(ex.Message) : End Try
        Dim sr As New IO.StreamReader(acroplog + "\AutoCrop.log", System.Text.Encoding.Default)
        Dim line As String = sr.ReadLine()
        sr.Close()
        If System.IO.File.Exists(acroplog + "\AutoCrop.log") Then System.IO.File.Delete(acroplog + "\AutoCrop.log")

        ' Matches the first four comma-separated integers on the log line.
        Dim Pattern As String = "(\d+),(\d+),(\d+),(\d+)"
        Dim Reg As New Regex(Pattern, RegexOptions.IgnoreCase Or _
                                            RegexOptions.Compiled Or _
                                            RegexOptions.IgnorePatternWhitespace Or _
                                            RegexOptions.CultureInvariant)
        Dim mtch As Match = Reg.Match(line)
        If mtch.Success Then
            Crop = mtch.Groups(1).Value + "x" + mtch.Groups(1).Value + "x" + mtch.Groups(2).Value + "x" + mtch.Groups(2).Value
        Else
            ' A line without four numbers means no crop.
            Crop = "0x0x0x0"
        End If
    End Sub
    ''' <summary>
    ''' Applies the crop found by AutocropAction on the UI thread, recomputes the aspect and window
    ''' width, then enables the controls and plays.
    ''' </summary>
    Private Sub AutocropComplete()
        SetTimeLine(VideoPlayer1.m_objMediaPosition.CurrentPosition)
        ' The boxes receive Crop's four fields in the same order UpdateCrop writes them. The boxes
        ' are not focused, so their ValueChanged handlers do nothing here.
        numCropL.Value = Calc.GetW(Crop, "x")
        numCropR.Value = Calc.GetH(Crop, "x")
        numCropT.Value = Calc.GetBW(Crop, "x")
        numCropB.Value = Calc.GetBH(Crop, "x")
        UpdateCropBars() 'Обновляем черноту
        UpdateInputAspectDetection() 'ОБновляем инпут аспект детекшн
        ' Aspect steps run in order: cropped frame ratio, then the resolution fix, then the list,
        ' then the window width, which reads cbxAspect.Text.
        FixInputAspect()
        SetAspect() 'Выставляем текущий аспект окна
        CorrectWindowsAspect() 'Подгоняем размер окна
        EnableButtons()
        btnExit.Text = Lang.Cancel

        PlayAction()
    End Sub
    ''' <summary>
    ''' Sizes the black bars over the player to show the crop in player pixels; a zero value hides
    ''' its bar. For a 640-pixel-wide player and 720-pixel source, a left crop of 16 gives a bar
    ''' about 14 pixels wide.
    ''' </summary>
    Private Sub UpdateCropBars()
        If Not InputResolution = "" Then
            If numCropL.Value > 0 Then
                CLeft.Width = numCropL.Value * WDif
                CLeft.Visible = True
            Else
                CLeft.Visible = False
            End If
            If numCropR.Value > 0 Then
                ' The right bar's right edge is put on the player's right edge: under Mono a hidden
                ' anchored bar is not moved when the window narrows.
                CRight.Width = numCropR.Value * WDif
                CRight.Location = New Point(VideoPlayer1.Right - CRight.Width, 0)
                CRight.Visible = True
            Else
                CRight.Visible = False
            End If

            If numCropT.Value > 0 Then
                CTop.Height = numCropT.Value * HDif
                CTop.Visible = True
            Else
                CTop.Visible = False
            End If

            If numCropB.Value > 0 Then
                ' Same as the right bar: the bottom bar lies on the player's bottom edge and takes
                ' the player's width.
                CBottom.Height = numCropB.Value * HDif
                CBottom.Bounds = New Rectangle(0, VideoPlayer1.Bottom - CBottom.Height, VideoPlayer1.Width, CBottom.Height)
                CBottom.Visible = True
            Else
                CBottom.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the source fields in the background: MediaInfo for normal files, then the info.avs
    ''' script for d2v sources or when size, frame count, frame rate or sample rate are still
    ''' missing.
    ''' </summary>
    Private Sub wrkInfoScan_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkInfoScan.DoWork
        Dim ext As String = Calc.GetExtension(FilePath)
        ' AVS and D2V inputs are skipped because MediaInfo is given the source path and they need
        ' AviSynth.
        If Not ext = "AVS" And Not ext = "D2V" Then GetFileInfo(FilePath, False)
        ' Without the audio file the d2v cannot be scanned, and the fields stay as they are.
        If ext = "D2V" Then
            If Not System.IO.File.Exists(audio) Then Exit Sub
            enc.GenInfoAVS(FilePath, FilesList, index, audio)
            GetInfoFromAVS(Settings.GetString("TempPath") & "\info.avs", ext)
        End If
        ' "x" is what an unknown width and height produce when joined.
        If InputResolution = "x" Or InputFrames = 0 Or InputFrameRate = "" Or InputSampleRate = "" Then
            If Not ext = "AVS" And Not ext = "D2V" Then
                enc.GenInfoAVS(FilePath, FilesList, index, audio)
            End If
            GetInfoFromAVS(Settings.GetString("TempPath") & "\info.avs", ext)
        End If

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the scan: sets interlacing, scale factors and aspect, then
    ''' either starts autocrop or enables the controls and plays.
    ''' </summary>
    Private Sub wrkInfoScan_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkInfoScan.RunWorkerCompleted

        ' "PPF" and other values leave the checkbox as it is.
        Select Case DeInterlaceDetect
            Case "TFF", "BFF", "Interlaced"
                If Settings.GetString("AutoInterlace") = True Then chbxInterlaced.Checked = True
        End Select


        ' Scale factors and aspect need a known resolution; otherwise the window keeps its size.
        If (Not InputResolution = "x") And (Not InputResolution = "") Then
            WDif = VideoPlayer1.Size.Width / Calc.GetW(InputResolution, "x")
            HDif = VideoPlayer1.Size.Height / Calc.GetH(InputResolution, "x")
            ' A rescan (track or title switch) starts again from the plain frame ratio.
            InputAspect = Calc.GetW(InputResolution, "x") / Calc.GetH(InputResolution, "x")
            FixInputAspect()
            SetAspect() 'Выставляем текущий аспект окна
            CorrectWindowsAspect() 'Подгоняем размер окна
        End If

        ' MPEG-family sources get automatic autocrop when the setting is on; its completion
        ' enables the controls and plays instead.
        Dim ext As String = Calc.GetExtension(FilePath)
        Select Case ext
            Case "VOB", "MPG", "MPE", "MPEG", "TS", "M2P", "M2V", "MOD", "D2V"
                ' After a track switch neither autocrop nor EnableButtons runs here.
                If Not AudioTrackChange Then
                    'Если включен автозапуск кропа - запускаем его, чтобы не нажимать кнопку вручную
                    If Settings.GetString("AutoAutocrop") = True Then
                        wrkAutocrop.RunWorkerAsync()
                    Else
                        EnableButtons()
                        PlayAction()
                    End If
                End If
            Case Else
                EnableButtons()
                PlayAction()
        End Select
    End Sub
    'Проверка возможности получения информации при помощи аввиснота
    'Без проверки на тип расширения работает только с mpeg-аффинированным э-ем
    Private Sub GetInfoFromAVS(ByVal AVSFile As String, ByVal ext As String)
        ' Opens an AviSynth script and copies into each source field only what is still empty or
        ' zero, so values from the IFO or MediaInfo win. Seconds is frames over rate, e.g. 1500
        ' frames at 25 fps gives 60; audio bitrate is bytes per second × 8 / 1000, so 48000 gives
        ' 384 Kbps.
        Dim Clip As XviD4PSP.BeHappy.AviSynthClip = Nothing
        Try
            Dim Env As New XviD4PSP.BeHappy.AviSynthScriptEnvironment()
            Clip = Env.OpenScriptFile(AVSFile, XviD4PSP.BeHappy.AviSynthColorspace.RGB24)
            ' The aspect is set from the clip only together with a resolution found here.
            If InputResolution = "" Or InputResolution = "x" Then
                InputResolution = CStr(Clip.VideoWidth) + "x" + CStr(Clip.VideoHeight)
                InputAspect = CDec(Clip.VideoWidth / Clip.VideoHeight)
            End If
            ' The checkbox is ticked here directly, and progressive clips are recorded as "PPF".
            If DeInterlaceDetect = "" Then
                If Clip.interlaced_frame = 1 Then
                    If Clip.top_field_first = 1 Then
                        DeInterlaceDetect = "TFF"
                    Else
                        DeInterlaceDetect = "BFF"
                    End If
                    chbxInterlaced.Checked = True
                Else : DeInterlaceDetect = "PPF"
                End If
            End If
            If InputFrames = 0 Then InputFrames = Clip.num_frames
            If InputFrameRate = "" Then InputFrameRate = Format(Clip.FrameRate, "#00.000").Replace(",", ".")
            If Seconds = 0 Then Seconds = Convert.ToInt32(Clip.num_frames / Clip.FrameRate)
            If Time = "" Then Time = Calc.SecondsToTime(Seconds)
            If AChannels = 0 Then AChannels = Clip.ChannelsCount
            If InputSampleRate = "" Then InputSampleRate = Clip.AudioSampleRate
            ' No real codec is known through AviSynth, so the reader's name is stored.
            If InputVCodec = "" Then
                If ext = "D2V" Then InputVCodec = "DGIndex" Else : InputVCodec = "AviSynth"
            End If
            If VBitrate = "" Then VBitrate = "0"
            ' For d2v sources the audio codec follows the extracted track's extension: ac3, dts,
            ' mpa or wav.
            If InputACodec = "" Then
                If ext = "D2V" Then
                    'Т.к в Д2В нет информации о звуке по этому
                    'вытаскиваем информацию о звуке из выгруженной дорожки
                    'например из тестовая.01.ac3 теперь кодек ац3
                    Dim ac As String = Calc.GetExtension(audio)
                    If ac = "AC3" Then InputACodec = "AC3"
                    If ac = "DTS" Then InputACodec = "DTS"
                    If ac = "MPA" Then InputACodec = "MP2"
                    If ac = "WAV" Then InputACodec = "PCM"
                Else
                    InputACodec = "AviSynth"
                End If
            End If

            'аудио битрейта нет в avs поэтому посчитаем его инахе
            If ABitrate = "" And Not CDbl(InputSampleRate) = 0 Then ABitrate = Format(Clip.AvgBytesPerSec * 8 / 1000, "#### Kbps")
            Clip.Dispose()
            Env = Nothing
        Catch ex As Exception : MessageBox.Show(ex.Message)
            If Clip IsNot Nothing Then Clip.Dispose()
        End Try
    End Sub
    'Получаем информацию с помощью библиотеки мяу-инфо
    Private Sub GetFileInfo(ByVal FileName As String, ByVal Redetect As Boolean)
        ' Reads the file with MediaInfo and fills only empty fields; audio values come from the
        ' stream AudioTrack − 1, so track 1 reads stream 0.
        Try
            Dim ext As String = Calc.GetExtension(FilePath)
            Dim minfo As New MediaInfo()
            minfo.Open(FileName)
            ' A resolution already set, such as one from a DVD IFO, is kept.
            If InputResolution = "x" Or InputResolution = "" Then InputResolution = minfo.Width & "x" & minfo.Height
            If Not InputResolution = "x" And InputAspect = 0 Then InputAspect = minfo.Width / minfo.Height
            If InputAspectString = "" Then InputAspectString = minfo.AspectString
            If DeInterlaceDetect = "" Then DeInterlaceDetect = minfo.Interlace()
            ' A VOB keeps its delay at whatever it already holds.
            If AChannels = 0 Then AChannels = minfo.AudioChannels(AudioTrack - 1)
            If InputSampleRate = "" Then InputSampleRate = minfo.SampleRateInt(AudioTrack - 1)
            If Delay = 0 And Not ext = "VOB" Then Delay = minfo.Delay(AudioTrack - 1)
            ' Only when no earlier step set the size: the whole FilesList, or the single file when
            ' the list is empty.
            If InputSize = 0 Then
                Dim size As Long
                If FilesList.Count > 0 Then
                    For Each flist As String In FilesList
                        size += My.Computer.FileSystem.GetFileInfo(flist).Length.ToString
                    Next
                Else : size = My.Computer.FileSystem.GetFileInfo(FilePath).Length.ToString
                End If
                InputSize = size \ 1049109
            End If
            If InputVCodec = "" Then InputVCodec = minfo.VideoCodecString()
            If VBitrate = "" Then VBitrate = minfo.VideoBitrateString()
            If InputACodec = "" Then InputACodec = minfo.AudioCodecString(AudioTrack - 1)
            If ABitrate = "" Then ABitrate = minfo.AudioBitrateString(AudioTrack - 1)
            ' The complete report is stored in Info for display elsewhere.
            minfo.Option_("Complete", "1")
            Info = minfo.Inform()
            minfo.Close()
        Catch ex As Exception : MessageBox.Show(ex.Message) : End Try
    End Sub
    ''' <summary>
    ''' LostFocus runs UpdateCrop without a Focused check, so a typed value is applied when focus
    ''' leaves the box. Under Mono a box takes a typed text into Value only once its text changes
    ''' again, so each LostFocus adds a blank (which the box's own parse drops) before UpdateCrop.
    ''' </summary>
    Private Sub numCropL_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numCropL.LostFocus
        numCropL.Text &= " "
        UpdateCrop()
    End Sub
    ''' <summary>
    ''' The Focused check keeps code that sets Value, such as AutocropComplete, from re-entering
    ''' UpdateCrop.
    ''' </summary>
    Private Sub numCropL_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropL.ValueChanged
        If numCropL.Focused Then UpdateCrop()
    End Sub
    Private Sub numCropR_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropR.LostFocus
        numCropR.Text &= " "
        UpdateCrop()
    End Sub
    Private Sub numCropR_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropR.ValueChanged
        If numCropR.Focused Then UpdateCrop()
    End Sub
    Private Sub numCropT_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles numCropT.LostFocus
        numCropT.Text &= " "
        UpdateCrop()
    End Sub
    Private Sub numCropT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropT.ValueChanged
        If numCropT.Focused Then UpdateCrop()
    End Sub
    Private Sub numCropB_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropB.LostFocus
        numCropB.Text &= " "
        UpdateCrop()
    End Sub
    Private Sub numCropB_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCropB.ValueChanged
        If numCropB.Focused Then UpdateCrop()
    End Sub
    ''' <summary>
    ''' Applies the four crop boxes: aspect from the visible area, the aspect list, Crop, then the
    ''' bars.
    ''' </summary>
    Private Sub UpdateCrop()
        ' Skipped while closing, when focus changes would still fire the LostFocus handlers.
        If Not CloseForm Then
            UpdateInputAspect()  'Must быть наверху
            SetAspect()
            ' Decimal values join as, for example, "8x8x72x72", in left, right, top, bottom order.
            Crop = CStr(numCropL.Value) + "x" + CStr(numCropR.Value) + "x" + CStr(numCropT.Value) + "x" + CStr(numCropB.Value)
            UpdateCropBars()
        End If
    End Sub
    ''' <summary>
    ''' Locks every input during a job; the stop label on btnExit makes CancelAction stop the job
    ''' instead of closing.
    ''' </summary>
    Private Sub DisableButtons()
        btnExit.Text = Lang.StopMenu
        btnOk.Enabled = False
        btnAutocrop.Enabled = False
        btnPlay.Enabled = False
        btnSetStart.Enabled = False
        btnStop.Enabled = False
        btnSetEnd.Enabled = False
        gbDVD.Enabled = False
        gbAspect.Enabled = False
        gbCrop.Enabled = False
        btnLeft.Enabled = False
        btnRight.Enabled = False
        TrackBar1.Enabled = False
        chbxInterlaced.Enabled = False
    End Sub
    ''' <summary>
    ''' Undoes DisableButtons, and the cancel label on btnExit makes CancelAction close the form
    ''' again.
    ''' </summary>
    Private Sub EnableButtons()
        btnExit.Text = Lang.Cancel
        btnOk.Enabled = True
        btnAutocrop.Enabled = True
        btnPlay.Enabled = True
        btnSetStart.Enabled = True
        btnStop.Enabled = True
        btnSetEnd.Enabled = True
        gbDVD.Enabled = True
        gbAspect.Enabled = True
        gbCrop.Enabled = True
        btnLeft.Enabled = True
        btnRight.Enabled = True
        TrackBar1.Enabled = True
        chbxInterlaced.Enabled = True
    End Sub
    ''' <summary>
    ''' A user choice sets InputAspect from the chosen text and resizes the window to match.
    ''' </summary>
    Private Sub cbxAspect_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxAspect.SelectedIndexChanged
        If Not InputResolution = "x" And Not InputResolution = "" Then
            If cbxAspect.Focused Then
                InputAspect = Calc.ConvertToDecimal(cbxAspect.Text)
                CorrectWindowsAspect()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Width is corrected once dragging ends, so the window keeps the chosen aspect.
    ''' </summary>
    Private Sub VideoPlayer_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        If Not InputResolution = "x" And Not InputResolution = "" Then CorrectWindowsAspect()
    End Sub
    ''' <summary>
    ''' Bars are rescaled on every resize so they keep covering the same source pixels.
    ''' </summary>
    Private Sub VideoPlayer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not InputResolution = "x" And Not InputResolution = "" Then
            WDif = VideoPlayer1.Size.Width / Calc.GetW(InputResolution, "x")
            HDif = VideoPlayer1.Size.Height / Calc.GetH(InputResolution, "x")
            UpdateCropBars()
        End If
    End Sub
    ''' <summary>
    ''' Window width is aspect times the video height left visible by the top and bottom bars, minus
    ''' side bars, plus a fixed 184. For 1.765, a 400-pixel player and no bars: 706 + 184 = 890.
    ''' </summary>
    Private Sub CorrectWindowsAspect()
        Width = (Calc.ConvertToDecimal(cbxAspect.Text) * (VideoPlayer1.Height - CTop.Height - CBottom.Height)) - CRight.Width - CLeft.Width + 184
    End Sub
    ''' <summary>
    ''' Aspect of the player area left uncovered by the bars, in player pixels.
    ''' </summary>
    Private Sub UpdateInputAspect()
        Dim cw As Integer = Calc.GetW(Crop, "x")
        Dim ch As Integer = Calc.GetH(Crop, "x")
        Dim cbw As Integer = Calc.GetBW(Crop, "x")
        Dim cbh As Integer = Calc.GetBH(Crop, "x")
        InputAspect = CDec((VideoPlayer1.Width - (CLeft.Width + CRight.Width)) / _
            (VideoPlayer1.Height - (CTop.Height + CBottom.Height)))
        SetAspect()
    End Sub
    ''' <summary>
    ''' Aspect of the source frame after cropping. For 720x576 with crop 8,8,72,72 it is 704 / 432 ≈
    ''' 1.630, which FixInputAspect then turns into 1.765 for a 4:3 source.
    ''' </summary>
    Private Sub UpdateInputAspectDetection()
        Dim cw As Integer = Calc.GetW(Crop, "x")
        Dim ch As Integer = Calc.GetH(Crop, "x")
        Dim cbw As Integer = Calc.GetBW(Crop, "x")
        Dim cbh As Integer = Calc.GetBH(Crop, "x")
        InputAspect = (Calc.GetW(InputResolution, "x") - (cw + ch)) / (Calc.GetH(InputResolution, "x") - (cbw + cbh))
        SetAspect()
    End Sub
    ''' <summary>
    ''' Indexing runs here off the UI thread; GenD2VComplete takes over when it ends.
    ''' </summary>
    Private Sub wrkGenD2V_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkGenD2V.DoWork
        GenD2VAction()
    End Sub
    Private Sub wrkGenD2V_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkGenD2V.RunWorkerCompleted
        GenD2VComplete()
    End Sub
    ''' <summary>
    ''' Builds the d2v index with DGIndex unless it already exists. Several files are first joined
    ''' by ConvertAtoS_d2v into one input for DGIndex, and the index path comes from GetBestIndex.
    ''' </summary>
    Private Sub GenD2VAction()
        If Not DVD.IndexExists(FilePath, DVDName) Then
            SetProgressBarMaximum(100)
            SetProgressBarValue(0)
            VideoPlayer1.play()
            VideoPlayer1.pause()

            Dim ftemp As String = ""
            If FilesList.Count > 1 Then
                ftemp = DVD.ConvertAtoS_d2v(FilesList, Calc.GetPath(FilePath))
            Else : ftemp = FilePath
            End If
            Dim ForceFilmValue As Integer
            ' Force film maps to 1 in the -FO option and stays 0 otherwise.
            If ForceFilm Then ForceFilmValue = 1
            index = DVD.GetBestIndex(FilePath, DVDName)

            dgindex.InFile = ftemp
            dgindex.OutFile = index
            dgindex.Options = "-IA=6 -FO=" + CStr(ForceFilmValue) + " -OM=2"
            dgindex.Start()
            ' Polling keeps this worker busy until DGIndex ends, so wrkGenD2V.IsBusy stays True
            ' and CloseAction can find and stop it.
            While dgindex.IsBusy
                Thread.Sleep(1000)
            End While
        End If
    End Sub
    ''' <summary>
    ''' After indexing: on cancel the half-built index is cleared and the controls enabled;
    ''' otherwise audio is taken from the new index and loading resumes through LoadTitle or
    ''' LoadActionLevel2.
    ''' </summary>
    Private Sub GenD2VComplete()
        ResetValues()
        If Not Accept Then
            EnableButtons()
            btnExit.Text = Lang.Cancel
            DVD.ClearIndex(DVD.GetIndex(FilePath, DVDName))
            index = ""
        Else
            Accept = False
            ' This local hides the index field, so the field is named through Me below.
            Dim index As Integer = 1
            If Not cbxTitles.Text = "" Then index = cbxTitles.Text.Remove(2)

            audio = DVD.GetIndexAudio(Me.index, AudioTrack)
            If audio = "" Then audio = DVD.GetRealTrack(Me.index)

            If TitlesChange Then
                LoadTitle()
            Else
                LoadActionLevel2()
            End If
        End If
    End Sub
    Private Sub ResetValues()
        TrackBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Drives the track bar as a percentage bar. The first event after another range only resets it
    ''' to 0..100; later ones set the percent.
    ''' </summary>
    Private Sub _dgindexShell_Progress(ByRef Progress As dgindexProgress) Handles dgindex.Progress
        If Not TrackBar1.Maximum = 100 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(100)
        Else
            ' Values over 100 would be out of the bar's range, so they are skipped.
            If dgindex._percentDone <= 100 Then SetProgressBarValue(dgindex._percentDone)
        End If
        Me.SetMeText("Indexing: (" + CStr(dgindex._percentDone) + "%)")
    End Sub
    ''' <summary>
    ''' Done and Canceled both just reset the title and the bar.
    ''' </summary>
    Private Sub _dgindexShell_Done() Handles dgindex.Done
        ResetProgress()
    End Sub
    Private Sub _dgindexShell_Canceled() Handles dgindex.Canceled
        ResetProgress()
    End Sub
    Private Sub ResetProgress()
        SetMeText("Done")
        SetProgressBarValue(0)
        SetProgressBarMaximum(100)
    End Sub
    ''' <summary>
    ''' One String delegate serves all three setters; the value is converted when assigned.
    ''' </summary>
    Public Delegate Sub SetTextCallback(ByVal [text] As String)
    ''' <summary>
    ''' Workers call these setters; Invoke reruns the same method on the UI thread, which owns the
    ''' controls.
    ''' </summary>
    Public Sub SetMeText(ByVal text As String)
        'Проверяем требуется ли вызов из другого потока
        If Me.InvokeRequired Then
            'Создаем делегат
            Dim d As New SetTextCallback(AddressOf SetMeText)
            'С помощью Invoke вызываем себя
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.Text = text
        End If
    End Sub
    Public Sub SetProgressBarValue(ByVal [text] As String)
        'Проверяем требуется ли вызов из другого потока
        If Me.InvokeRequired Then
            'Создаем делегат
            Dim d As New SetTextCallback(AddressOf SetProgressBarValue)
            'С помощью Invoke вызываем себя
            Me.Invoke(d, New Object() {[text]})
        Else
            TrackBar1.Value = [text]
        End If
    End Sub
    Public Sub SetProgressBarMaximum(ByVal [text] As String)
        'Проверяем требуется ли вызов из другого потока
        If Me.InvokeRequired Then
            'Создаем делегат
            Dim d As New SetTextCallback(AddressOf SetProgressBarMaximum)
            'С помощью Invoke вызываем себя
            Me.Invoke(d, New Object() {[text]})
        Else
            TrackBar1.Maximum = [text]
        End If
    End Sub
    ''' <summary>
    ''' Steps back one frame, as in VideoPlayer_KeyUp; it is ignored during scanning, indexing or
    ''' autocrop and when the result is not above 0.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If Not wrkAutocrop.IsBusy And Not wrkGenD2V.IsBusy And Not wrkInfoScan.IsBusy Then
            PauseAction()
            Dim newpos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition - Convert.ToDouble(1 / FrameRateD)
            If (newpos > 0) And (newpos < VideoPlayer1.m_objMediaPosition.Duration) Then
                VideoPlayer1.setposition(newpos) 'установка нового положения                
                TrackBar1.Value = newpos
                SetTimeLine(newpos)
            End If
        End If
    End Sub
    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If Not wrkAutocrop.IsBusy And Not wrkGenD2V.IsBusy And Not wrkInfoScan.IsBusy Then
            PauseAction()
            Dim newpos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition + Convert.ToDouble(1 / FrameRateD)
            If (newpos > 0) And (newpos < VideoPlayer1.m_objMediaPosition.Duration) Then
                VideoPlayer1.setposition(newpos) 'установка нового положения                
                TrackBar1.Value = newpos
                SetTimeLine(newpos)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Plays and pauses the player, then extracts the selected track to the path in audio; the
    ''' completion handler keeps or deletes it according to Accept.
    ''' </summary>
    Private Sub wrkExtractSound_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkExtractSound.DoWork
        VideoPlayer1.play()
        VideoPlayer1.pause()
        enc.ExtractSound(FilePath, FilesList, audio, AudioTrack)
    End Sub
    ''' <summary>
    ''' On cancel the partial audio file is deleted; otherwise the preview is rebuilt with the new
    ''' track and the source fields are scanned again.
    ''' </summary>
    Private Sub wrkExtractSound_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkExtractSound.RunWorkerCompleted
        ResetValues()
        EnableButtons()
        btnExit.Text = Lang.Cancel
        If Not Accept Then
            enc.DeleteFile(audio)
            audio = ""
        Else
            Accept = False
            enc.GenPreviewAVS(FilePath, FilesList, index, audio, subtitles)
            ReloadVideo(Settings.GetString("TempPath") & "\preview.avs")
            PlayAction()
            wrkInfoScan.RunWorkerAsync()
        End If
    End Sub
    ''' <summary>
    ''' Dragging the bar seeks through SetPosition.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        SetPosition()
    End Sub

End Class
