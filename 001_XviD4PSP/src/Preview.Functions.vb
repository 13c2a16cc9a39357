' Helper routines of the Preview form. They fill and pick audio-codec choices for the chosen
' container, derive the output extension, find subtitles beside the input, and convert between
' target size and bitrate. They also fill the colour-adjust lists and run the background jobs for
' DGIndex indexing, sound extraction and gain measurement. Each job's Complete handler re-enables
' the buttons, checks Stopped, and on success updates pv or the form and rebuilds the script
' through AVS_action. pv holds the input properties, index path, delay and gain state shared by
' these steps. ClearAVS deletes the temporary script so the next AVS_action regenerates it from
' the current settings.
#Region "Include"
Imports System.IO
#End Region

Partial Public Class Preview
    Inherits System.Windows.Forms.Form

#Region "Functions"
    'Автоматический выбор аудиокодека:
    Private Sub SetACodecs()
        'нет аудио дорожки, выбираем NO
        If pv.InputSampleRate = "" Or pv.InputSampleRate = "0" Then
            ' The audio codec becomes NO only when the sample rate is empty or "0" and the channel
            ' count is also 0; otherwise cbxACodec keeps its current text.
            If pv.InputAChannels = 0 Then
                cbxACodec.Text = "NO"
            End If
        Else
            Select Case cbxFormat.Text
                'PMP
                Case "PMP AVC" : cbxACodec.Text = "AAC LC"
                'FLV
                Case "FLV" : cbxACodec.Text = "MP3 CBR"
                'MP4
                Case "PMP AVC", "MP4", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", "MP4 iPod", "MP4 iPod 640" : cbxACodec.Text = "AAC LC"
                'MP4 Phone
                Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800" : cbxACodec.Text = "AAC LC"
                'AVI
                Case "AVI"
                    ' For AVI the audio codec follows the video codec; a video codec not listed
                    ' here leaves the audio codec unchanged.
                    Select Case cbxCodec.Text
                        Case "DivX", "XviD", "H263", "COPY"
                            cbxACodec.Text = "MP3 CBR"
                        Case "FFVHuff", "FFV1"
                            cbxACodec.Text = "PCM"
                        Case "x264"
                            cbxACodec.Text = "AAC LC"
                    End Select
                'AVI DV
                Case "AVI DV PAL", "AVI DV NTSC"
                    cbxACodec.Text = "PCM"
                'MPEG-2
                Case "MPEG-2 PAL", "MPEG-2 NTSC", "MPG"
                    cbxACodec.Text = "AC3"
            End Select
        End If
    End Sub

    'Список аудиокодеков:
    Private Sub SetACodecList()
        ' The list is rebuilt from scratch on every call. COPY is offered only when pv.InputACodec
        ' is a codec the chosen container can carry unchanged.
        cbxACodec.Items.Clear()
        Select Case cbxFormat.Text
            'PMP
            Case "PMP AVC"
                cbxACodec.Items.Add("MP3 CBR")
                cbxACodec.Items.Add("MP3 ABR")
                cbxACodec.Items.Add("AAC LC")

            'FLV
            Case "FLV"
                cbxACodec.Items.Add("MP3 CBR")
                cbxACodec.Items.Add("MP3 ABR")
                ' FLV gets COPY only for MP3 input audio.
                If pv.InputACodec = "MP3" Then cbxACodec.Items.Add("COPY")

            'MP4 BlackBerry
            Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800"
                cbxACodec.Items.Add("AAC LC")
                cbxACodec.Items.Add("MP3 CBR")
                cbxACodec.Items.Add("MP3 ABR")
                If pv.InputACodec = "MP3" Or pv.InputACodec = "AAC" Then cbxACodec.Items.Add("COPY")

            'MP4 iPod
            Case "MP4 iPod", "MP4 iPod 640"
                cbxACodec.Items.Add("AAC LC")
                If pv.InputACodec = "MP3" Or pv.InputACodec = "AAC" Then cbxACodec.Items.Add("COPY")

            'MP4 PSP PS3
            Case "MP4 PS3", "MP4 PSP 3.03 OE", "MP4 PSP 3.30"
                cbxACodec.Items.Add("AAC LC")
                cbxACodec.Items.Add("AAC HE")
                cbxACodec.Items.Add("AAC HEv2")

            'MP4
            Case "MP4"
                cbxACodec.Items.Add("MP3 CBR")
                cbxACodec.Items.Add("MP3 ABR")
                cbxACodec.Items.Add("AAC LC")
                cbxACodec.Items.Add("AAC HE")
                cbxACodec.Items.Add("AAC HEv2")
                Select Case pv.InputACodec
                    Case "AC3", "MP3", "PCM", "DTS", "AAC"
                        cbxACodec.Items.Add("COPY")
                End Select

            'MPEG-2
            Case "MPEG-2 PAL", "MPEG-2 NTSC"
                cbxACodec.Items.Add("AC3")
                cbxACodec.Items.Add("MP2")

            'MPG
            Case "MPG"
                cbxACodec.Items.Add("AC3")
                cbxACodec.Items.Add("MP2")

            'AVI DV
            Case "AVI DV PAL", "AVI DV NTSC"
                cbxACodec.Items.Add("PCM")

            'AVI
            Case "AVI"
                cbxACodec.Items.Add("MP3 CBR")
                cbxACodec.Items.Add("MP3 ABR")
                cbxACodec.Items.Add("AAC LC")
                cbxACodec.Items.Add("AAC HE")
                cbxACodec.Items.Add("AAC HEv2")
                cbxACodec.Items.Add("AC3")
                cbxACodec.Items.Add("MP2")
                cbxACodec.Items.Add("PCM")
                Select Case pv.InputACodec
                    Case "AC3", "MP3", "PCM", "DTS", "AAC"
                        cbxACodec.Items.Add("COPY")
                End Select

        End Select
        ' NO is appended for every format. For a format matched by no Case above, NO is the only
        ' entry.
        cbxACodec.Items.Add("NO")
    End Sub

    Public Overloads Sub SetLang()
        btnCancel.Text = Lang.Cancel
        btnPreview.Text = Lang.Preview
        btnOk.Text = Lang.Ok
        btnSaveAVS.Text = Lang.SaveAVS
        btnEditAVS.Text = Lang.EditAVS
    End Sub

    'Расширение выходного файла:
    Private Function GetOutExtension() As String
        ' The checks run in order and a later match overrides an earlier one, so "AVI DV PAL"
        ' gives "avi" and "MP4 iPod" gives "mp4". A format matched by none keeps the default
        ' "pmp".
        Dim ext As String = "pmp"
        If cbxFormat.Text = "PMP AVC" Then ext = "pmp"
        If cbxFormat.Text = "FLV" Then ext = "flv"
        If cbxFormat.Text.Contains("AVI") Then ext = "avi"
        If cbxFormat.Text.Contains("MP4") Then ext = "mp4"
        If cbxFormat.Text = "MPEG-2 PAL" Or cbxFormat.Text = "MPEG-2 NTSC" Or cbxFormat.Text = "MPG" Then ext = "mpg"
        Return ext
    End Function

    'Автоматическое определение файла субтитров:
    Private Sub SetSubtitles()
        ' Each extension is tested in turn and the last one found wins: if both name.srt and
        ' name.ass exist, the .ass file is chosen. When none exists, tbxSubtitles is left as it
        ' was.
        Dim subname As String = Calc.RemoveExtention(inFile)
        If File.Exists(subname + ".srt") Then tbxSubtitles.Text = subname + ".srt" 'SubRip
        If File.Exists(subname + ".sub") Then tbxSubtitles.Text = subname + ".sub" 'MicroDVD
        If File.Exists(subname + ".idx") Then tbxSubtitles.Text = subname + ".idx" 'VobSub
        If File.Exists(subname + ".ssa") Then tbxSubtitles.Text = subname + ".ssa" 'SSA
        If File.Exists(subname + ".ass") Then tbxSubtitles.Text = subname + ".ass" 'ASS
        If File.Exists(subname + ".psb") Then tbxSubtitles.Text = subname + ".psb" 'PowerDivX
        If File.Exists(subname + ".smi") Then tbxSubtitles.Text = subname + ".smi" 'SAMI
    End Sub

    'Рассчитать битрейт:
    Private Function BitrateCalculate()
        Dim video As Integer
        ' numSize × 1052 gives the target size, audio takes 0.1258 × kbps × seconds, and the rest
        ' is divided by 0.125261 and by the seconds to give kbps. Example: 700, 128 kbps, 5400 s
        ' gives 736400 − 86953 = 649447, then about 960 kbps before Calc.GetValid16. An empty
        ' cbxABitrate makes CDbl throw, and pv.Seconds = 0 makes CInt overflow on the infinite
        ' quotient.
        Dim onesize As Integer = CInt(numSize.Value * 1052)
        Dim audiosize As Integer = CInt(0.1258 * CDbl(cbxABitrate.Text) * pv.Seconds)
        onesize = onesize - audiosize
        video = CInt(onesize / 0.125261 / pv.Seconds)
        video = Calc.GetValid16(video)
        Return video 'в kbps
    End Function

    'Рассчитатать размер:
    Private Function SizeCalculate()
        Dim size As Integer
        If cbxVBitrate.Text <> "" And cbxABitrate.Text <> "" Then
            ' The video part is rounded to a whole number before the audio part is added. Example:
            ' 960 and 128 kbps over 5400 s gives 620 + 82.3, so 702. If either bitrate box is
            ' empty, the result is 0.
            size = CInt(0.1258 * CDbl(cbxVBitrate.Text) * pv.Seconds / 1052)
            size = CInt(size + 0.125261 * CDbl(cbxABitrate.Text) * pv.Seconds / 1052)
        End If
        Return size 'в Mb
    End Function

    Private Sub SetBrightnessList()
        Dim ii As Integer
        cbxBrightness.Items.Clear()
        ' Adds 511 integer items, from −255 to 255.
        For ii = -255 To 255
            cbxBrightness.Items.Add(ii)
        Next
    End Sub
    Private Sub SetContrastList()
        cbxContrast.Items.Clear()
        Dim iii As Integer = 0
        Dim ii As Integer = 0
        ' The loop yields the strings "0.0" to "10.0" in steps of 0.1, 101 entries. It stops only
        ' after "10.0" has been added and iii has moved on to 1.
        Do While Not (ii = 10 And iii = 1)
            cbxContrast.Items.Add(CStr(ii) + "." + CStr(iii))
            iii += 1
            If iii = 10 Then
                ii += 1
                iii = 0
            End If
        Loop
    End Sub
    Private Sub SetSaturationList()
        cbxSaturation.Items.Clear()
        Dim iii As Integer = 0
        Dim ii As Integer = 0
        ' The same 101 strings, "0.0" to "10.0", are built for saturation.
        Do While Not (ii = 10 And iii = 1)
            cbxSaturation.Items.Add(CStr(ii) + "." + CStr(iii))
            iii += 1
            If iii = 10 Then
                ii += 1
                iii = 0
            End If
        Loop
    End Sub

    'Генерация AviSynth скрипта:
    Private Sub GenAVS(ByVal audio As String)
        ' Passes the form's current choices and pv's input data to Enc.GenAVS. The audio argument
        ' comes from the caller. The two numeric boxes are joined as width "x" height, for example
        ' 0 and 16 give "0x16".
        Enc.GenAVS(inFile, inFilesList, cbxVDecode.Text, chbxDeNoise.Checked, cbxDenoiseType.Text, cbxDeNoiseString.Text, _
            cbxDeNoiseT.Text, cbxDeNoiseS.Text, chbxSharpen.Checked, cbxSharpenType.Text, cbxSharpenT.Text, cbxSharpenS.Text, _
            chbxDeInterlace.Checked, cbxDeInterlaceType.Text, pv.InputResolution, cbxResolution.Text, pv.Crop, pv.InputFrameRate, _
            cbxFormat.Text, pv.Frames, pv.Trim, cbxFps.Text, pv.InputACodec, chbxColorMatrix.Checked, _
            chbxEnhancePAL.Checked, pv.InputAChannels, pv.InputSampleRate, cbxSampleRate.Text, tbxSavePath.Text, _
            cbxSaturation.Text, cbxBrightness.Text, cbxContrast.Text, tbxSubtitles.Text, cbxFilterResize.Text, _
            audio, cbxSharpenString.Text, Gain, pv.Delay, pv.ForceFilm, cbxADecode.Text, cbxACodec.Text, _
            CStr(numBlackW.Value) + "x" + CStr(numBlackH.Value), pv.index, pv.Interlace, cbxCodec.Text)
    End Sub
    Public Sub SetMeText(ByVal [text] As String)
        ' When called from a worker thread, the method re-posts itself through a synchronous
        ' Invoke with the same text, which then reaches the Else branch on the UI thread.
        If Me.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetMeText)
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.Text = [text]
        End If
    End Sub
    Public Sub SetProgressBarValue(ByVal [text] As String)
        If ProgressBar1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetProgressBarValue)
            Me.Invoke(d, New Object() {[text]})
        Else
            ' The text must be numeric for CInt. A value outside the bar's Minimum..Maximum makes
            ' ProgressBar raise ArgumentOutOfRangeException, so SetProgressBarMaximum has to be
            ' called first when the value exceeds the old maximum.
            ProgressBar1.Value = CInt([text])
        End If
    End Sub
    Public Sub SetProgressBarMaximum(ByVal [text] As String)
        If ProgressBar1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetProgressBarMaximum)
            Me.Invoke(d, New Object() {[text]})
        Else
            ProgressBar1.Maximum = CInt([text])
        End If
    End Sub

    'Сгенерировать d2v:
    Private Sub GenD2V()
        ' force_i stays 0 unless pv.ForceFilm is set, and it is passed to DGIndex as the -FO
        ' value.
        Dim force_i As Integer
        Dim in_f As String = ""
        If inFilesList.Count > 1 Then
            in_f = dvd.ConvertAtoS_d2v(inFilesList, Calc.GetPath(inFile)) 'Making a string in format file1+file2 for DGIndex
        Else
            in_f = inFile
        End If
        If pv.ForceFilm Then
            force_i = 1
        End If
        ' pv.index receives the index path that GenD2VComplete and the script generation read
        ' afterwards.
        pv.index = dvd.GetBestIndex(inFile, pv.DVDName)
        dgindex.InFile = in_f
        dgindex.OutFile = pv.index
        dgindex.Options = "-IA=6 -FO=" + CStr(force_i) + " -OM=2"
        dgindex.Start()
        ' Polls every second until DGIndex finishes. This runs inside GenD2VAction's background
        ' job, so the job blocks, not the window.
        While dgindex.IsBusy
            System.Threading.Thread.Sleep(1000)
        End While
        ' Restores the window caption to pv.Import through the thread-safe setter.
        SetMeText(pv.Import)
    End Sub

    ''' <summary>
    ''' True when the background job ended without its result: Stop was pressed (CancelAction sets
    ''' ButtonClick to "Stop") or the window was closed meanwhile.
    ''' </summary>
    Private Function Stopped() As Boolean
        ' Both operands are always evaluated because Or does not short-circuit. Visible turns
        ' False once the form is closed.
        Return ButtonClick = "Stop" Or Not Visible
    End Function

    ' AVS_action's background jobs. Each one that ends with its result runs AVS_action again.
    Private Sub GenD2VAction()
        GenD2V()
    End Sub
    Private Sub GenD2VComplete()
        ' The buttons are re-enabled whether the job finished or was stopped.
        EnableButtons()
        If Stopped() Then
            ' A stopped index is incomplete, so it is removed and made again next time.
            dvd.ClearIndex(dvd.GetIndex(inFile, pv.DVDName))
            pv.index = ""
        Else
            ' The audio path is read from the new index. When GetIndexAudio returns an empty
            ' string, GetRealTrack of the index is used instead.
            tbxAudioPath.Text = dvd.GetIndexAudio(pv.index, pv.AudioTrack)
            If tbxAudioPath.Text = "" Then tbxAudioPath.Text = dvd.GetRealTrack(pv.index)
            AVS_action()
        End If
    End Sub

    Private Sub ExtractSoundAction()
        ' The extracted sound is always written to TempPath\audio.ac3, and ExtractSoundComplete
        ' relies on that same path.
        Enc.ExtractSound(inFile, inFilesList, Settings.GetString("TempPath") & "\audio.ac3", pv.AudioTrack)
    End Sub
    Private Sub ExtractSoundComplete()
        Dim audio As String = Settings.GetString("TempPath") & "\audio.ac3"
        EnableButtons()
        If Stopped() Then
            ' A stopped extraction leaves a partial file, which is deleted here.
            Enc.DeleteFile(audio)
        Else
            ' SoundExtracted marks the extraction as done, and ClearAVS removes the old script so
            ' AVS_action builds a new one around audio.ac3.
            SoundExtracted = True
            tbxAudioPath.Text = audio
            ClearAVS(tbxSavePath.Text)
            AVS_action()
        End If
    End Sub

    ''' <summary>
    ''' Measures the gain as the queue does: the audio of Gain.avs is rendered to Gain.wav, and
    ''' normalize reports the amplification, which _normalizeShell_IgnoredLine puts in Gain.
    ''' Gain.wav is made only once for the current audio.
    ''' </summary>
    Private Sub GetGainAction()
        Dim TempPath As String = Settings.GetString("TempPath")
        ' Gain.wav is rendered only when GainSoundExtracted is False. DetectNewAudioInfo clears
        ' that flag whenever a new audio file is chosen.
        If Not GainSoundExtracted Then
            ' An input whose extension is "AVS" has its gain script regenerated from the input
            ' script; any other input builds Gain.avs from pv's decoder, format and audio
            ' settings.
            If Calc.GetExtension(inFile) <> "AVS" Then
                Enc.GenGainAVS(inFile, pv.VDecoder, pv.InputFrameRate, pv.OutputFormat, pv.Frames, _
                    pv.InputAChannels, pv.Audio, tbxSavePath.Text, pv.ADecoder, pv.index)
            Else
                Enc.RegenGainAVS(inFile, pv.Frames)
            End If
            ' The renderer is reconfigured on every run, and progress is reset so the caption
            ' starts at 0 rather than at the last job's value.
            avs.encoderPath = Nothing
            avs.inFilePath = TempPath & "\Gain.avs"
            avs.outFilePath = TempPath & "\Gain.wav"
            avs.mainAppPath = Application.StartupPath
            avs.progress = 0
            avs.start()
            Do While avs.IsBusy
                ' The caption is refreshed every 100 ms, and "##0.0" shows 7 as "7.0" and 42.53 as
                ' "42.5".
                SetMeText("Progress: " & Format(avs.progress, "##0.0") & "%")
                System.Threading.Thread.Sleep(100)
            Loop
            ' When stopped, GainSoundExtracted stays False and normalize is not run, so the next
            ' attempt renders Gain.wav again.
            If Stopped() Then Exit Sub
            GainSoundExtracted = True
        End If
        ' The percent sign is stripped from pv.Volume, so "95%" gives the options "-m 95 -p".
        normalize.Options = "-m " & pv.Volume.Replace("%", "") & " -p"
        normalize.InFile = TempPath & "\Gain.wav"
        normalize.Start()
        While normalize.IsBusy
            System.Threading.Thread.Sleep(1000)
        End While
    End Sub
    Private Sub GetGainComplete()
        EnableButtons()
        If Not Stopped() Then
            ' GainDetected is set only when the measurement was not stopped.
            GainDetected = True
            ' The script is made again so that it amplifies by the measured gain.
            ClearAVS(tbxSavePath.Text)
            AVS_action()
        End If
    End Sub

    'Save settings
    Private Sub SaveSettings()
        ' Each control's text is stored under a fixed key, and check boxes are stored through CStr
        ' as "True" or "False". Both "VBitrate" and "Quantizer" take cbxVBitrate.Text.
        Settings.SetString("Format", cbxFormat.Text)
        Settings.SetString("Codec", cbxCodec.Text)
        Settings.SetString("ACodec", cbxACodec.Text)
        Settings.SetString("VBitrate", cbxVBitrate.Text)
        Settings.SetString("Decoder", cbxVDecode.Text)
        Settings.SetString("Normalize", cbxNormalize.Text)
        Settings.SetString("ABitrate", cbxABitrate.Text)
        Settings.SetString("DeinterlaceType", cbxDeInterlaceType.Text)
        Settings.SetString("DeNoiseType", cbxDenoiseType.Text)
        Settings.SetString("DeNoiseString", cbxDeNoiseString.Text)
        Settings.SetString("DeNoiseS", cbxDeNoiseS.Text)
        Settings.SetString("DeNoiseT", cbxDeNoiseT.Text)
        Settings.SetString("SharpenType", cbxSharpenType.Text)
        Settings.SetString("SharpenT", cbxSharpenT.Text)
        Settings.SetString("SharpenS", cbxSharpenS.Text)
        Settings.SetString("DeNoiseChecked", CStr(chbxDeNoise.Checked))
        Settings.SetString("SharpenChecked", CStr(chbxSharpen.Checked))
        Settings.SetString("MasteringPreset", cbxMasteringPreset.Text)
        Settings.SetString("ResizeFilter", cbxFilterResize.Text)
        Settings.SetString("Quantizer", cbxVBitrate.Text)
        Settings.SetString("CodecPreset", cbxCodecPreset2.Text)
        Settings.SetString("AspectFix", cbxAspectFix.Text)
        Settings.SetString("SharpenString", cbxSharpenString.Text)
        Settings.SetString("Saturation", cbxSaturation.Text)
        Settings.SetString("Brightness", cbxBrightness.Text)
        Settings.SetString("Contrast", cbxContrast.Text)
        Settings.SetString("NormalizeOnPreview", CStr(chbxNormPreview.Checked))
        Settings.SetString("SBC", cbxSBCPreset.Text)
        Settings.SetString("SBCName", CStr(chbxSBCName.Checked))
        Settings.SetString("CodecPresetName", CStr(chbxCodecPresetName.Checked))
        Settings.SetString("RemasteringName", CStr(chbxRemasteringName.Checked))
        Settings.SetString("AutoLoadSubs", CStr(chbxAutoLoadSubs.Checked))
        Settings.SetString("Matrix", cbxMatrix.Text)
    End Sub

    'Очистка AVS
    Public Sub ClearAVS(ByVal FilePath As String)
        ' Nothing happens while no input file is loaded. The parameter contributes only its name
        ' via Calc.GetName, and the script path is rebuilt under TempPath with ".avs".
        If inFile <> "" Then
            FilePath = Settings.GetString("TempPath") & "\" & Calc.GetName(FilePath) & ".avs"
            If File.Exists(FilePath) Then File.Delete(FilePath)
            ' Preset detection is skipped while cbxMasteringPreset has focus.
            If Not cbxMasteringPreset.Focused Then DetectMasteringPreset() 'Определяем пресет
        End If
    End Sub

    'Задать новое сохранение
    Private Sub SaveButtonClick()
        Dim sv As New SaveFileDialog
        Try
            With sv
                ' The filter shows the current container's extension, for example "MP4 " plus
                ' Lang.File in lower case, then "|*.mp4".
                .Filter = GetOutExtension().ToUpper + " " + Lang.File.ToLower + "|*." + GetOutExtension().ToLower
                .Title = Lang.SaveAs + ":"
                .FileName = tbxSavePath.Text
                .AddExtension = True
                ' The save path changes only on OK; cancelling keeps the old path.
                If .ShowDialog = DialogResult.OK Then tbxSavePath.Text = .FileName
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    'Открытие сабов
    Private Sub SubtitlesClick()
        Dim openfile As New OpenFileDialog
        Try
            With openfile
                .Filter = Lang.Subtitles + ": srt, sub, idx, ssa, ass, psb, smi" + _
                        "|*.srt;*.sub;*.idx;*.ssa;*.ass;*.psb;*.smi"
                .Title = Lang.SelectSubtitleFile
                .Multiselect = False
                If Not Settings.GetString("OpenPath") = "" Then
                    Dim path As String = Calc.GetPath(Settings.GetString("OpenPath"))
                    ' The dialog starts in the folder of the last opened path, and "\." selects
                    ' that folder. A path of two characters or fewer, such as "C:", is ignored.
                    If Len(path) > 2 Then .FileName = path + "\."
                End If
                If .ShowDialog = DialogResult.OK Then
                    tbxSubtitles.Text = .FileName
                    ' A new subtitle file invalidates the current script, so the script is
                    ' deleted.
                    ClearAVS(tbxSavePath.Text)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    'Открытие звука
    Private Sub OpenAudioClick()
        Dim openfile As New OpenFileDialog
        Try
            With openfile
                .Filter = Lang.AudioFiles + ": WAV, AC3, DTS, MPA, MP3, WMA, M4A, AAC, RAW" + _
                        "|*.wav;*.ac3;*.dts;*.mpa;*.mp3;*.wma;*.m4a;*.aac;*.raw"
                .Title = Lang.SelectAudioFile
                .Multiselect = False
                If Not Settings.GetString("OpenPath") = "" Then
                    Dim path As String = Calc.GetPath(Settings.GetString("OpenPath"))
                    If Len(path) > 2 Then .FileName = path + "\."
                End If
                If .ShowDialog = DialogResult.OK Then
                    ' After a new audio file is chosen, audio controls are enabled, decoders are
                    ' chosen from the input's extension and the new file, the script is dropped,
                    ' and pv's audio properties are re-read.
                    tbxAudioPath.Text = .FileName
                    EnableAudio()
                    Dim input_ext As String = Calc.GetExtension(inFile)
                    SetADecoders(input_ext, tbxAudioPath.Text, pv.InputACodec)
                    ClearAVS(tbxSavePath.Text)
                    DetectNewAudioInfo()
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub DetectNewAudioInfo()
        Dim mi As New MediaInfo
        ' Only the first audio stream (index 0) of the chosen file is read into pv.
        mi.Open(tbxAudioPath.Text)
        pv.InputACodec = mi.AudioCodecString(0)
        pv.InputAChannels = mi.AudioChannels(0)
        pv.InputSampleRate = mi.SampleRateInt(0)
        mi.Close()

        'Задержка из имени внешнего звука
        If tbxAudioPath.Text.Contains("DELAY") Then
            pv.Delay = Calc.GetDelay(tbxAudioPath.Text)
        Else
            pv.Delay = 0
        End If

        'Сбрасываем значение громкости
        Gain = "0.0"
        GainDetected = False
        GainSoundExtracted = False
    End Sub
#End Region
End Class
