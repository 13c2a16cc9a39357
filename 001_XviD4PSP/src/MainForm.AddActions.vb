' Adds media files to the job list one file at a time, by a chain of steps that share the
' FilesGroup queue, the JobP analysis record and the Preview field p. AddActionLevel1 takes the
' first file of the sorted group and collects its segment list, either a DVD title's VOB parts or
' joined files. It then shows a VideoPlayer dialog, copies the accepted analysis into JobP and
' starts wrkAdd. AddActionLevel2 trims FilesGroup and reads AVS scripts. AddActionLevel2Complete
' fills a missing frame rate, logs the input details and shows the Preview dialog, then
' EndFileSettingsAction turns the choices into a job row. EndFileSettingsAction calls
' AddActionLevel1 again while FilesGroup still has entries, and re-enables the add and queue
' controls once it is empty.
Imports System.Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables for adding files"
    ''' <summary>
    ''' Job record built from the last accepted Preview; a fresh instance is created for every
    ''' committed file, so values never carry over between files.
    ''' </summary>
    Private PtoJ As PtoJ
#End Region

#Region "Controls"
#End Region

#Region "Adding files: FirstLevel"
    ''' <summary>
    ''' First step for the next file in FilesGroup: it picks the file, builds JobP.FilesList, runs
    ''' the modal VideoPlayer and, on acceptance, copies its analysis into JobP before the second
    ''' level starts; cancel, player error or exception stop the chain here with the buttons
    ''' re-enabled.
    ''' </summary>
    Private Sub AddActionLevel1()
        Try
            Stopped = False
            ' Each pass starts from a new JobP, so fields the player does not set keep the
            ' defaults of a new instance rather than the previous file's values.
            JobP = New JobP

            ' Sorting puts the lowest path first, so for a VOB set such as VTS_01_2.VOB and
            ' VTS_01_1.VOB the _1 part is the one taken as the start file.
            FilesGroup.Sort() 'Сортируем список файлов в группе
            ' The loop exits after one pass: it only reads the first entry, and nothing is removed
            ' from the group here.
            For Each File As String In FilesGroup
                JobP.FilePath = File
                Exit For
            Next
            Dim Extension As String = Calc.GetExtension(JobP.FilePath).ToUpper
            If Extension = "VOB" Or Extension = "MPG" Or Extension = "MPE" Or Extension = "MPEG" Or _
            Extension = "TS" Or Extension = "M2P" Or Extension = "M2V" Or Extension = "MOD" Or Extension = "D2V" _
            Then
                ' For MPEG-family and D2V inputs a path containing a square bracket is rejected
                ' before any dialog opens.
                If JobP.FilePath.Contains("[") Or JobP.FilePath.Contains("]") Then 'В имени файла содержатся недопустимые символы
                    MessageBox.Show(Lang.InvalidSymbols, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EnableButtons()
                    ' The whole group is dropped only when the path passes ValidateVOBName;
                    ' otherwise the remaining files stay queued but the chain stops.
                    If Calc.ValidateVOBName(JobP.FilePath) Then FilesGroup.Clear()
                    Exit Sub
                End If
            End If
            'Перед тем как открыть плеер, проверим соответствует ли файл правилам
            If Extension = "VOB" Then 'Коррекция номера вобов
                SetTimeStampInfo("start file adding") 'Начало обработки файла
                ' A name that passes ValidateVOBName takes every group file as segments; any other
                ' VOB contributes only itself.
                If Calc.ValidateVOBName(JobP.FilePath) Then
                    For Each File As String In FilesGroup
                        JobP.FilesList.Add(File)
                    Next
                Else
                    For Each File As String In FilesGroup
                        JobP.FilesList.Add(File)
                        Exit For
                    Next
                End If
                'VIDEO_TS root folder passed to script
                If Calc.GetName(JobP.FilePath) = "VIDEO_TS" Then
                    ' A path whose name is VIDEO_TS is redirected to the first part of title 1 in
                    ' the same folder, and the segment list is rebuilt for that title.
                    JobP.FilePath = Calc.GetPath(JobP.FilePath) & "\VTS_01_1.VOB"
                    JobP.FilesList = dvd.GetVOBlist(Calc.GetPath(JobP.FilePath), 1)
                End If
                If Calc.ValidateVOBName(JobP.FilePath) Then 'Не удален ли дубль?
                    ' The start file is reset to part 1 of its title, e.g. a title number of 03
                    ' gives ...\VTS_03_1.VOB, and the list is rebuilt from the folder, so picking
                    ' any part of a title yields the same job.
                    Dim title As String = dvd.GetTitleNum(JobP.FilePath)
                    JobP.FilePath = Calc.GetPath(JobP.FilePath) & "\VTS_" & title & "_1.VOB"
                    JobP.FilesList = dvd.GetVOBlist(Calc.GetPath(JobP.FilePath), title)
                    ' The rebuilt list already covers the title's parts, so the rest of the group
                    ' would only repeat them.
                    FilesGroup.Clear() 'Только в том случае, если это оригинал
                End If
                ' Segments are logged before the player opens, so they appear even when the user
                ' cancels.
                For Each File As String In JobP.FilesList 'Вызывается, перед тем как будет вызван плеер
                    AddIgnoredItem(File)
                Next
                SetTimeStampInfo(Lang.TitlesAndTrackDetection) 'обнаружение титловного видео
                'Вызываем проигрыватель
                Dim play As New VideoPlayer
                play.FilePath = JobP.FilePath
                play.FilesList = JobP.FilesList
                play.ShowDialog()
                ' Only an accepted dialog updates JobP; the player may have changed the path and
                ' list, so both are read back.
                If play.Accept = True Then
                    JobP.FilePath = play.FilePath
                    JobP.FilesList = play.FilesList
                    JobP.Seconds = play.Seconds
                    JobP.Time = play.Time
                    JobP.InputFrames = play.InputFrames
                    JobP.InputSize = play.InputSize
                    JobP.InputResolution = play.InputResolution
                    JobP.AChannels = play.AChannels
                    JobP.InputACodec = play.InputACodec
                    JobP.InputFrameRate = play.InputFrameRate
                    JobP.Trim = play.Trim
                    ' Crop is stored as left x right x top x bottom, e.g. L=8, R=8, T=0, B=0 gives
                    ' 8x8x0x0.
                    JobP.Crop = play.numCropL.Value.ToString + "x" + play.numCropR.Value.ToString + "x" + play.numCropT.Value.ToString + "x" + play.numCropB.Value.ToString
                    ' Aspect is taken only when a resolution was found, that is neither empty nor
                    ' the bare separator x.
                    If JobP.InputResolution <> "x" And JobP.InputResolution <> "" Then
                        JobP.InputAspect = Calc.ConvertToDecimal(play.cbxAspect.Text)
                        JobP.InputAspectString = play.InputAspectString
                    End If
                    JobP.AudioTrack = play.AudioTrack
                    JobP.ForceFilm = play.ForceFilm
                    JobP.InputVCodec = play.InputVCodec
                    JobP.VBitrate = play.VBitrate
                    JobP.ABitrate = play.ABitrate
                    JobP.Info = play.Info
                    ' With the interlaced box cleared JobP keeps the DeInterlaceDetect of a new
                    ' JobP instance.
                    If play.chbxInterlaced.Checked Then
                        JobP.DeInterlaceDetect = play.DeInterlaceDetect
                    End If
                    JobP.InputSampleRate = play.InputSampleRate
                    JobP.Delay = play.Delay
                    JobP.audio = play.audio
                    JobP.index = play.index
                    JobP.SubTitles = play.subtitles
                Else
                    ' Cancel ends the pass without starting wrkAdd; the group is cleared only for
                    ' a name that passes ValidateVOBName.
                    EnableButtons()
                    If Calc.ValidateVOBName(JobP.FilePath) Then FilesGroup.Clear()
                    play.Dispose()
                    Exit Sub
                End If
                play.Dispose()
            End If

            ' AVS scripts skip the player and FilesList stays empty here; their details come from
            ' GetInfoFromAVS at the second level.
            If Extension <> "VOB" And Extension <> "AVS" Then
                ' With Join set every group file becomes one job and the group is emptied;
                ' otherwise only the first file is used and it stays in the group until the second
                ' level removes it.
                If Join = True Then
                    For Each File As String In FilesGroup
                        JobP.FilesList.Add(File)
                    Next
                    FilesGroup.Clear()
                Else
                    For Each File As String In FilesGroup
                        JobP.FilesList.Add(File)
                        Exit For
                    Next
                End If

                Dim play As New VideoPlayer
                play.FilePath = JobP.FilePath
                play.FilesList = JobP.FilesList
                play.ShowDialog()
                ' A non-empty player error logs the message, the file path and the
                ' unsupported-format note, re-enables the job controls that apply, and stops the
                ' chain without removing the file.
                If play.er <> "" Then
                    EnableButtons()
                    AddIgnoredItem(play.er)
                    AddIgnoredItem(play.FilePath)
                    AddIgnoredItem(Lang.FormatIsNotSupported)
                    ' Job-row actions come back only when the grid has rows; Clear and Start also
                    ' wait for wrkJobs to be idle.
                    If Me.DataGridView1.RowCount > 0 Then
                        cmnDelete.Enabled = True
                        cmnMediaInfo.Enabled = True
                        cmnEdit.Enabled = True
                        mbtnEdit.Enabled = True
                        mbtnDelete.Enabled = True
                        mnStart.Enabled = True
                        mnDelete.Enabled = True
                        If Not Me.wrkJobs.IsBusy Then
                            btnClear.Enabled = True
                            btnStart.Enabled = True
                            cmnStart.Enabled = True
                        End If
                    End If
                    Me.lblProcess.Text = "..."
                    If Not Me.wrkJobs.IsBusy Then
                        btnClear.Enabled = True
                    End If
                    play.Dispose()
                    Exit Sub
                End If

                ' Same copying as the VOB branch, so both paths leave JobP in the same shape for
                ' the later steps.
                If play.Accept = True Then
                    JobP.FilePath = play.FilePath
                    JobP.FilesList = play.FilesList
                    JobP.Seconds = play.Seconds
                    JobP.Time = play.Time
                    JobP.InputFrames = play.InputFrames
                    JobP.InputSize = play.InputSize
                    JobP.InputResolution = play.InputResolution
                    JobP.AChannels = play.AChannels
                    JobP.InputACodec = play.InputACodec
                    JobP.InputFrameRate = play.InputFrameRate
                    JobP.Trim = play.Trim
                    JobP.Crop = play.numCropL.Value.ToString + "x" + play.numCropR.Value.ToString + "x" + play.numCropT.Value.ToString + "x" + play.numCropB.Value.ToString
                    If JobP.InputResolution <> "x" And JobP.InputResolution <> "" Then
                        JobP.InputAspect = Calc.ConvertToDecimal(play.cbxAspect.Text)
                        JobP.InputAspectString = play.InputAspectString
                    End If
                    JobP.AudioTrack = play.AudioTrack
                    JobP.ForceFilm = play.ForceFilm
                    JobP.InputVCodec = play.InputVCodec
                    JobP.VBitrate = play.VBitrate
                    JobP.ABitrate = play.ABitrate
                    JobP.Info = play.Info
                    If play.chbxInterlaced.Checked Then
                        JobP.DeInterlaceDetect = play.DeInterlaceDetect
                    End If
                    JobP.InputSampleRate = play.InputSampleRate
                    JobP.Delay = play.Delay
                    JobP.audio = play.audio
                    JobP.index = play.index
                    JobP.SubTitles = play.subtitles
                Else
                    ' Unlike the VOB branch, cancelling here leaves FilesGroup untouched.
                    EnableButtons()
                    play.Dispose()
                    Exit Sub
                End If

                play.Dispose()

            End If
            'Переходим к второму уровню добавления
            wrkAdd.RunWorkerAsync()

        Catch ex As Exception
            ' Any exception re-enables the buttons and logs the message; wrkAdd is not started, so
            ' the chain ends.
            EnableButtons()
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
#End Region

#Region "Adding files. Second level. No modal windows set"
    ''' <summary>
    ''' Second step: it brings FilesGroup in line with the file just analysed and reads AVS script
    ''' details; it opens no dialogs and errors are only logged.
    ''' </summary>
    Private Sub AddActionLevel2()
        ' The extension is taken again from JobP.FilePath, which the player may have changed.
        Dim Extension As String = Calc.GetExtension(JobP.FilePath).ToUpper
        Try
            Dim pathIfo As String = ""
            If Extension = "VOB" Then
                pathIfo = Calc.GetIfoPathFromVobPath(JobP.FilePath)
            End If
            'Список файлов, содержит пути к отдельным звеньям
            'Если файлы не собираются объединять или не стыкуются (он вообще один), то у нас есть только
            'путь к первому файлу из коллекции, который был стартовым, поэтому его можно удалять
            If Join = False And Extension <> "VOB" Then
                ' The removed entry is the one that was first after sorting, the file just
                ' analysed; with Join the group was already emptied, and the VOB cases are handled
                ' below.
                FilesGroup.RemoveAt(0)
                SetTimeStampInfo("start file adding")
                For Each File As String In JobP.FilesList
                    AddIgnoredItem("File: " + File)
                Next
            End If
            'Если это вобные звенья, то сначала проверяется, стоит первым зачинщик или нет
            'Если да, то в любом случае его удаляем, потому что он в списке раз, и больше он нам не понадобится
            'В противном случае в списке останется только второе звено, которое тоже сгодится на удаление
            If Extension = "VOB" And Not Calc.ValidateVOBName(JobP.FilePath) Then FilesGroup.RemoveAt(0)
            ' AVS inputs get their JobP details from the script itself.
            If Extension = "AVS" Then GetInfoFromAVS(JobP.FilePath, Extension)
        Catch ex As Exception
            ' Errors are logged only; the buttons stay as they were.
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
#End Region

#Region "Adding files. Second level. Complete"
    ''' <summary>
    ''' Third step: it completes JobP, optionally logs it, and runs the modal Preview whose result
    ''' EndFileSettingsAction commits.
    ''' </summary>
    Private Sub AddActionLevel2Complete()
        Try
            ' An empty frame rate opens the Corrector dialog and takes whatever text its combo
            ' holds when it closes.
            If JobP.InputFrameRate = "" Then
                SetTimeStampInfo("fps correction")
                Dim fpsCorrector As New Corrector
                fpsCorrector.ShowDialog()
                JobP.InputFrameRate = fpsCorrector.cbxFPS.Text
            End If
            'printMediaInfoToLOG
            If Settings.GetString("AddInputFileInfo") = True Then
                ' Dumps the JobP values to the log, one File line per segment.
                SetTimeStampInfo(Lang.InputFileInfo)
                For Each File As String In JobP.FilesList
                    AddIgnoredItem("File: " & vbTab & vbTab & vbTab & File)
                Next
                AddIgnoredItem("ExternalAudio:" & vbTab & vbTab & JobP.audio)
                AddIgnoredItem("InputACodec:" & vbTab & vbTab & JobP.InputACodec)
                AddIgnoredItem("InputVCodec:" & vbTab & vbTab & JobP.InputVCodec)
                AddIgnoredItem("AChannels:" & vbTab & vbTab & JobP.AChannels)
                AddIgnoredItem("InputSamplerate:" & vbTab & vbTab & JobP.InputSampleRate)
                AddIgnoredItem("Delay:" & vbTab & vbTab & vbTab & JobP.Delay)
                AddIgnoredItem("InputResolution:" & vbTab & vbTab & JobP.InputResolution)
                ' Three decimals with a dot whatever the locale, e.g. 1.7777 logs as 1.778.
                AddIgnoredItem("InputAspect:" & vbTab & vbTab & Format(JobP.InputAspect, "0.000").Replace(",", "."))
                AddIgnoredItem("InputAspectString:" & vbTab & vbTab & JobP.InputAspectString)
                AddIgnoredItem("Crop:" & vbTab & vbTab & vbTab & JobP.Crop)
                AddIgnoredItem("InputFrameRate:" & vbTab & vbTab & JobP.InputFrameRate)
                AddIgnoredItem("Time:" & vbTab & vbTab & vbTab & JobP.Time)
                AddIgnoredItem("Seconds:" & vbTab & vbTab & JobP.Seconds)
                AddIgnoredItem("Frames:" & vbTab & vbTab & vbTab & JobP.InputFrames)
                AddIgnoredItem("InputFileSize:" & vbTab & vbTab & JobP.InputSize)
                AddIgnoredItem("Interlacement:" & vbTab & vbTab & JobP.DeInterlaceDetect)
            End If

            ' Progress and window title are reset before the next preview.
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = 100
            Me.Text = "XviD4PSP"

            ' Stored in the field p because EndFileSettingsAction reads the closed dialog's
            ' controls and its pv values.
            p = New Preview
            p.ProcessOneFile(JobP.FilePath, JobP.FilesList, JobP.Crop, JobP.InputResolution, JobP.Seconds, JobP.Time, _
                             JobP.InputVCodec, JobP.VBitrate, JobP.InputACodec, JobP.ABitrate, JobP.InputSampleRate, _
                             JobP.InputFrameRate, JobP.InputFrames, JobP.InputAspect, JobP.AChannels, JobP.InputSampleRate, _
                             JobP.InputSize, JobP.Delay, JobP.DeInterlaceDetect, JobP.audio, JobP.Info, JobP.AudioTrack, _
                             JobP.ForceFilm, JobP.InputAspectString, JobP.Trim, JobP.index, JobP.SubTitles)

            ' Blocks until the Preview closes; p.Accept then tells the commit step whether to add
            ' a job.
            p.ShowDialog()
            ' After ShowDialog has returned: the next file's dialogs must not open inside the closed Preview's own loop.
            EndFileSettingsAction()
        Catch ex As Exception
            ' An exception here skips EndFileSettingsAction, so the remaining files in the group
            ' are not processed.
            AddIgnoredItem(ex.Message)
        End Try
    End Sub
#End Region

#Region "Commit file settings (common)"
    ''' <summary>
    ''' Final step: turns an accepted Preview into a PtoJ job row, disposes the dialog, then either
    ''' restarts the chain for the next queued file or re-enables the controls.
    ''' </summary>
    Private Sub EndFileSettingsAction()
        Try
            If p.Accept = True Then
                ' The display name defaults to the input file's full name.
                Dim FName As String = Calc.GetFullName(p.inFile)
                Dim TitleName As String
                If Calc.GetExtension(p.inFile) = "VOB" Then
                    ' A VOB that passes ValidateVOBName is shown as DVD, the disc name and T with
                    ' its title number.
                    Dim vob As Boolean = Calc.ValidateVOBName(p.inFile)
                    If vob = True Then
                        TitleName = dvd.GetTitleNum(p.inFile)
                        TitleName = " T" + TitleName
                        FName = "DVD " & dvd.GetDVDName(p.inFile) & TitleName
                    End If
                End If
                ' A multi-file job is named from its whole file list instead, overriding the DVD
                ' name.
                If JobP.FilesList.Count > 1 Then
                    FName = Calc.ArrayToList(JobP.FilesList, "")
                End If
                ' Fields from p's controls hold the user's output choices; fields from p.pv hold
                ' the analysed input values.
                PtoJ = New PtoJ 'Отправляем всю эту телегу в очередь
                PtoJ.FileName = FName 'Имя файла
                PtoJ.FilePath = p.inFile 'Путь к файлу
                PtoJ.SubTitles = p.tbxSubtitles.Text
                PtoJ.OutputVCodec = p.cbxCodec.Text 'Выходной видеокодек, если NoVideo - в cbxCodec.Text => "" 
                PtoJ.SavePath = p.tbxSavePath.Text 'Путь для сохранения
                PtoJ.VBitrate = p.cbxVBitrate.Text 'Битрейт видео
                PtoJ.ABitrate = p.cbxABitrate.Text 'Битрейт аудио
                PtoJ.Volume = p.cbxNormalize.Text 'Громкость
                PtoJ.DeNoiseChecked = p.chbxDeNoise.Checked 'Шумоподавление
                PtoJ.DeNoiseType = p.cbxDenoiseType.Text 'Тип шумоподавления
                PtoJ.DeNoiseNumT = p.cbxDeNoiseT.Text
                PtoJ.DeNoiseNumS = p.cbxDeNoiseS.Text
                PtoJ.DeNoiseString = p.cbxDeNoiseString.Text
                PtoJ.SharpenChecked = p.chbxSharpen.Checked 'Резкость
                PtoJ.SharpenType = p.cbxSharpenType.Text
                PtoJ.SharpenNumT = p.cbxSharpenT.Text
                PtoJ.SharpenNumS = p.cbxSharpenS.Text
                PtoJ.SharpenString = p.cbxSharpenString.Text
                PtoJ.DeInterlaceChecked = p.chbxDeInterlace.Checked 'Деинтерлейс
                PtoJ.DeInterlaceType = p.cbxDeInterlaceType.Text
                PtoJ.OutputFormat = p.cbxFormat.Text
                PtoJ.InputAspect = p.pv.InputAspect
                PtoJ.OutputAspect = p.cbxAspect.Text 'Aspect
                PtoJ.OutputResolution = p.cbxResolution.Text 'Resolution
                PtoJ.DecodeEngine = p.cbxVDecode.Text ' AVISynth или AVCodec
                ' Crop and CropOld are kept apart: the trim in force and what automatic cropping
                ' removed.
                PtoJ.Crop = p.pv.Crop 'Обрезка
                PtoJ.CropOld = p.pv.CropOld 'То что отрезало автокадрирование
                ' Stored as width x height, e.g. 16 and 8 give 16x8.
                PtoJ.Black = p.numBlackW.Value & "x" & p.numBlackH.Value 'Автокадрирование
                PtoJ.InputFrameRate = p.pv.InputFrameRate 'InputFrameRate (Для всяких аккуратных фреймрейтов)
                PtoJ.Frames = p.pv.Frames 'Фреймов. КОЛИЧЕСТВО!
                PtoJ.FilesList = p.inFilesList
                PtoJ.AudioTrack = p.pv.AudioTrack 'Входящий аудиотрек 
                PtoJ.InputResolution = p.pv.InputResolution 'Входящее разрешение
                PtoJ.OutputFrameRate = p.cbxFps.Text 'Выходящий фрейм
                PtoJ.Trim = p.pv.Trim 'Trim
                PtoJ.InputACodec = p.pv.InputACodec 'Входящий Аудиокодек
                PtoJ.ColorMatrix = p.chbxColorMatrix.Checked
                PtoJ.EnhancePAL = p.chbxEnhancePAL.Checked
                PtoJ.Seconds = p.pv.Seconds 'Секунды
                PtoJ.AChannels = p.pv.InputAChannels 'Аудиоканалы Input
                PtoJ.InputSRate = p.pv.InputSampleRate
                PtoJ.OutputSRate = p.cbxSampleRate.Text
                PtoJ.OutputACodec = p.cbxACodec.Text 'Выходящий Аудиокодек
                PtoJ.Brightness = p.cbxBrightness.Text 'Brightness
                PtoJ.Contrast = p.cbxContrast.Text 'Contrast
                PtoJ.Saturation = p.cbxSaturation.Text 'Saturation
                PtoJ.ResizeFilter = p.cbxFilterResize.Text
                PtoJ.CodecPreset = p.cbxCodecPreset2.Text
                PtoJ.Info = p.rtbxGeneral.Text ' Info
                PtoJ.AspectFix = p.cbxAspectFix.Text
                PtoJ.Gain = p.Gain
                PtoJ.Delay = p.pv.Delay 'Задержка аудио
                PtoJ.ForceFilm = p.pv.ForceFilm 'ForceFilm
                PtoJ.ADecoder = p.cbxADecode.Text
                PtoJ.audio = p.tbxAudioPath.Text 'Отдельная аудиодорожка
                'Новая ветка
                PtoJ.VideoCLI = p.tbxVideoCLI.Text 'Command line video
                PtoJ.VideoCLI2 = p.tbxVideoCLI2.Text 'Command line video 2 pass
                PtoJ.VideoCLI3 = p.tbxVideoCLI3.Text
                PtoJ.InputAspectString = p.pv.InputAspectString
                PtoJ.index = p.pv.index 'Путь к индекс-файлу при DGbased source
                PtoJ.Matrix = p.cbxMatrix.Text 'Цветовая матрица
                PtoJ.Interlace = p.pv.Interlace 'Строчность


                ' Fill every PtoJ field above before this call.
                ' Committed at once and the grid rebuilt: Mono drops a pending new row and lists a committed one twice.
                CType(JobListBindingSource.AddNew(), DataRowView).EndEdit()
                ' False refreshes item values only and keeps the grid's column schema.
                JobListBindingSource.ResetBindings(False)
            End If
        Catch ex As Exception
            ' After an exception the dialog is still disposed and the chain goes on.
            AddIgnoredItem(ex.Message)
        End Try
        ' Accepted or not, the closed dialog is done with.
        p.Dispose()
        ' The chain continues while the group has entries; each second-level step removes or
        ' clears entries, so the queue shrinks in most cases.
        If FilesGroup.Count > 0 Then
            AddActionLevel1()
        Else
            ' End of the chain: job actions return only when the grid has rows, and Clear and
            ' Start only while wrkJobs is idle.
            If Me.DataGridView1.RowCount > 0 Then
                cmnDelete.Enabled = True
                cmnMediaInfo.Enabled = True
                cmnEdit.Enabled = True
                mbtnEdit.Enabled = True
                mbtnDelete.Enabled = True
                mnStart.Enabled = True
                mnDelete.Enabled = True
                If Not Me.wrkJobs.IsBusy Then
                    btnClear.Enabled = True
                    btnStart.Enabled = True
                    cmnStart.Enabled = True
                End If
            End If
            Me.lblProcess.Text = "..."
            ' The add, DVD and join buttons come back only here, once the group is empty.
            btnAddFile.Enabled = True
            mnAddFile.Enabled = True
            btnDVD.Enabled = True
            mnDVD.Enabled = True
            btnJoin.Enabled = True
            mnJoin.Enabled = True
            If Not Me.wrkJobs.IsBusy Then
                btnClear.Enabled = True
            End If
        End If
    End Sub
#End Region

End Class
