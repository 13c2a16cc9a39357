' Event handlers for the Preview form. They react to control changes in four ways: they refill
' dependent lists, they recompute bitrate or file size, they drop the generated AviSynth script
' through ClearAVS, and they rebuild the command line through SetCLI. Checks on Focused tell a
' user's own pick apart from values set in code, so a refill does not set off another one. The
' handlers also run three BackgroundWorkers (D2V index generation, sound extraction and gain
' detection) and show their progress on one shared progress bar. ButtonClick records which button
' acted last, and FormClosing turns that into Accept.
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Text.RegularExpressions

Imports AviSynthFullWrapper.AviSynth

Partial Public Class Preview
    Inherits System.Windows.Forms.Form

#Region "Declarations&Destructors"
    ''' <summary>
    ''' Set in FormClosing: True only when ButtonClick is "Ok", False for every other way of
    ''' closing. Code that opened the form can read it after the form closes.
    ''' </summary>
    Public Accept As Boolean
    ''' <summary>
    ''' Each preset box's text is stored here on a mouse click, before the user picks a new entry.
    ''' None of these fields is read in this file.
    ''' </summary>
    Private oldCodecPreset, oldSBCPreset, oldRemasteringPreset As String

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to Done, Canceled, Progress and IgnoredLine.
    ''' The handlers fire only once an instance has been assigned to this field.
    ''' </summary>
    Private WithEvents normalize As XviD4PSP.normalize
#End Region

#Region "Управление"
#Region "Заполнение интерфейса"
    Private Sub cbxCodec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCodec.SelectedIndexChanged
        ' Reacting only when the box is focused means values set in code during loading do not set
        ' off this whole refill chain. The order matters: the preset comes before the bitrate list,
        ' whose mode it picks, both before audio codec, and audio codec before audio bitrate.
        If inFile <> "" And cbxCodec.Focused Then
            SetCodecPresetList()
            SetCodecPreset()
            SetVBitrateList()
            SetVBitrate()
            SetMatrixList()
            SetMatrix()
            SetACodecList()
            SetACodecs()
            SetABitrateList()
            SetABitrate()
        End If
    End Sub
    ''' <summary>
    ''' The format is applied only for the user's own pick, so formats set while loading do not
    ''' reapply themselves.
    ''' </summary>
    Private Sub cbxFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxFormat.SelectedIndexChanged
        If inFile <> "" And cbxFormat.Focused Then SetFormat()
    End Sub
    ''' <summary>
    ''' When focus leaves the size box, the bitrate is recomputed from the target size. It is
    ''' applied only if that exact integer is an entry of the bitrate list. For example, a computed
    ''' 1203.6 rounds to 1204 and is used only if 1204 is listed. The Seconds &gt; 0 guard skips
    ''' sources with no duration.
    ''' </summary>
    Private Sub numSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSize.LostFocus
        If inFile <> "" And pv.Seconds > 0 Then
            Dim newBitrate As Integer = CInt(BitrateCalculate())
            If cbxVBitrate.Items.Contains(newBitrate) Then cbxVBitrate.Text = CStr(newBitrate)
        End If
    End Sub
    ''' <summary>
    ''' Same as LostFocus, but only while the box is focused. The bitrate handlers write
    ''' numSize.Value when it is not focused, and this check keeps that write from feeding back into
    ''' the bitrate in a loop.
    ''' </summary>
    Private Sub numSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSize.ValueChanged
        If inFile <> "" And pv.Seconds > 0 And numSize.Focused Then
            Dim newBitrate As Integer = CInt(BitrateCalculate())
            If cbxVBitrate.Items.Contains(newBitrate) Then cbxVBitrate.Text = CStr(newBitrate)
        End If
    End Sub
    ''' <summary>
    ''' Denoise and sharpen share the FFT3D filter types. Picking one of them here copies it to the
    ''' sharpen box, whose handler copies the same text back, so the pair settles after one round.
    ''' </summary>
    Private Sub cbxDenoiseType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDenoiseType.SelectedIndexChanged
        If inFile <> "" Then
            SetDeNoiseList()
            SetDeNoiseValues()
            If cbxDenoiseType.Text = "FFT3DFilter" Or cbxDenoiseType.Text = "FFT3DGPU" Then
                cbxSharpenType.Text = cbxDenoiseType.Text
            End If
        End If
        ' Runs even with no input file, so any change drops the script for the current save path.
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxSharpenType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSharpenType.SelectedIndexChanged
        If inFile <> "" Then
            SetSharpenValueList()
            SetSharpenValue()
            If cbxSharpenType.Text = "FFT3DFilter" Or cbxSharpenType.Text = "FFT3DGPU" Then
                cbxDenoiseType.Text = cbxSharpenType.Text
            End If
        End If
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxFps_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxFps.SelectedIndexChanged
        ' The frame count follows the new frame rate: 120 seconds at 29.97 gives 3596.4, which
        ' CInt rounds to 3596 frames.
        If inFile <> "" Then pv.Frames = CInt(pv.Seconds * Calc.ConvertToDecimal(cbxFps.Text))
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxSampleRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSampleRate.SelectedIndexChanged
        If inFile <> "" Then
            ' These formats pin the sample rate, so a different pick is overwritten at once. The
            ' handler that this raises writes the same value again and then stops.
            If cbxFormat.Text = "MP4 PSP 480" Or cbxFormat.Text = "MPEG-2 PAL" Or cbxFormat.Text = "MPEG-2 NTSC" Or _
                 cbxFormat.Text = "AVI DV PAL" Or cbxFormat.Text = "AVI DV NTSC" Then cbxSampleRate.Text = "48000"
            If cbxFormat.Text = "PMP AVC" Then cbxSampleRate.Text = "44100"
        End If
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxNormPreview_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxNormPreview.CheckedChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxEnhancePAL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxEnhancePAL.CheckedChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxColorMatrix_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxColorMatrix.CheckedChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    ''' <summary>
    ''' For MPEG-family extensions, choosing DirectShowSource for video also selects it for audio.
    ''' QTInput video always pulls the audio decoder to QTInput. DirectShowSource video is never
    ''' left paired with QTInput audio.
    ''' </summary>
    Private Sub cbxDecode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxVDecode.SelectedIndexChanged
        If inFile <> "" Then
            Dim ext As String = Calc.GetExtension(inFile)
            If ext = "VOB" Or ext = "TS" Or ext = "MPG" Or ext = "MPE" Or ext = "MPEG" Or ext = "M2P" Or ext = "M2V" Then
                If cbxVDecode.Text = "DirectShowSource" Then cbxADecode.Text = cbxVDecode.Text
            End If
            If cbxVDecode.Text = "QTInput" Then cbxADecode.Text = cbxVDecode.Text
            If cbxVDecode.Text = "DirectShowSource" And cbxADecode.Text = "QTInput" Then cbxADecode.Text = "DirectShowSource"
        End If
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxDeInterlace_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxDeInterlace.CheckedChanged
        ClearAVS(tbxSavePath.Text)
        ' Only a user toggle rebuilds the command line; toggles made in code just drop the script.
        If chbxDeInterlace.Focused Then SetCLI()
    End Sub
    Private Sub cbxDeInterlaceType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDeInterlaceType.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxDeNoise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxDeNoise.CheckedChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxDeNoiseString_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDeNoiseString.SelectedIndexChanged, cbxDeNoiseT.SelectedIndexChanged, cbxDeNoiseS.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxSharpen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxSharpen.CheckedChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub numBlackH_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numBlackH.ValueChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub numBlackW_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numBlackW.ValueChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub numCropH_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub numCropW_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxFilterResize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxFilterResize.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    ''' <summary>
    ''' Audio bitrate choices depend on the audio codec, so the list and its selection are rebuilt
    ''' before the command line.
    ''' </summary>
    Private Sub cbxACodec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxACodec.SelectedIndexChanged
        If inFile <> "" And cbxACodec.Focused Then
            SetABitrateList()
            SetABitrate()
            SetCLI()
        End If
    End Sub
    ''' <summary>
    ''' Also called directly by CancelAction with e = Nothing, so this handler must not use e. Each
    ''' busy worker is cancelled. The external tool is stopped first, then CancelAsync flags the
    ''' worker.
    ''' </summary>
    Private Sub Preview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If wrkGenD2V.IsBusy Then
            dgindex.Cancel()        'отменяем через объект
            wrkGenD2V.CancelAsync() 'убиваем бэкграунд-воркера
        End If
        If wrkExtractSound.IsBusy Then
            ' Kills every running process with these names and waits for each one to exit before
            ' flagging the worker.
            For Each proc As Process In Process.GetProcessesByName("ffmpeg")
                proc.Kill()
                proc.WaitForExit()
            Next proc
            For Each proc As Process In Process.GetProcessesByName("OGMDemuxer")
                proc.Kill()
                proc.WaitForExit()
            Next proc
            For Each proc As Process In Process.GetProcessesByName("mkvextract")
                proc.Kill()
                proc.WaitForExit()
            Next proc
            wrkExtractSound.CancelAsync()
        End If
        If wrkGain.IsBusy Then
            ' The AviSynth playback is stopped before the normalize run is cancelled.
            avs.stop()
            normalize.Cancel()          'отменяем через объект
            wrkGain.CancelAsync()       'убиваем бэкграунд-воркера
        End If
        ' Any other ButtonClick, including "Stop" from CancelAction, leaves Accept False.
        If ButtonClick = "Ok" Then Accept = True Else Accept = False
    End Sub
    ''' <summary>
    ''' Two processes share the bar. If another stage left a different maximum, this call only
    ''' resets the bar to 0 of 100, and the next report fills it in. Percent values above 100 never
    ''' reach the bar, but the caption still shows them.
    ''' </summary>
    Private Sub _dgindexShell_Progress(ByRef Progress As dgindexProgress) Handles dgindex.Progress
        If ProgressBar1.Maximum <> 100 Then 'Так как у нас 2 процесса
            SetProgressBarValue(CStr(0))
            SetProgressBarMaximum(CStr(100))
        Else
            If dgindex._percentDone <= 100 Then SetProgressBarValue(CStr(dgindex._percentDone))
        End If
        SetMeText("DGIndex progress: (" & dgindex._percentDone & "%)")
    End Sub
    Private Sub _dgindexShell_Done() Handles dgindex.Done
        ResetProgress()
    End Sub
    Private Sub _dgindexShell_Canceled() Handles dgindex.Canceled
        ResetProgress()
    End Sub
    ''' <summary>
    ''' Shared by the Done and Canceled events of both dgindex and normalize, so finishing and
    ''' cancelling leave the bar in the same state.
    ''' </summary>
    Private Sub ResetProgress()
        SetMeText("Done")
        SetProgressBarValue(CStr(0))
        SetProgressBarMaximum(CStr(100))
    End Sub
    Private Sub _normalizeShell_Done() Handles normalize.Done
        ResetProgress()
    End Sub
    Private Sub _normalizeShell_Canceled() Handles normalize.Canceled
        ResetProgress()
    End Sub
    ''' <summary>
    ''' Same reset-then-update scheme as the dgindex handler, but the percent is not capped at 100
    ''' here.
    ''' </summary>
    Private Sub _normalizeShell_Progress(ByRef Progress As normalizeProgress) Handles normalize.Progress
        If ProgressBar1.Maximum <> 100 Then
            SetProgressBarValue(CStr(0))
            SetProgressBarMaximum(CStr(100))
        Else
            SetProgressBarValue(CStr(Progress.PercentDone))
        End If
        SetMeText("Progress: (" & Progress.PercentDone & "%)")
    End Sub
    ''' <summary>
    ''' Receives output lines that normalize did not parse itself. The "Start normalization?" prompt
    ''' is matched first on purpose, so that it is ignored.
    ''' </summary>
    Private Sub _normalizeShell_IgnoredLine(ByVal Line As String) Handles normalize.IgnoredLine
        If Line.Contains("Start normalization?") Then
        ElseIf Line.Contains("Performing amplification of") Then
            If Line <> "" Then
                ' The first number in the amplification line becomes Gain, kept as text; for
                ' example "Performing amplification of 3.52 dB" yields "3.52". The dot in the
                ' pattern is unescaped, so it matches any character, and "3,52" would match too.
                Dim rx As New Regex("(\d+.\d+)", RegexOptions.CultureInvariant Or _
                                                 RegexOptions.IgnorePatternWhitespace Or _
                                                 RegexOptions.IgnoreCase Or _
                                                 RegexOptions.Compiled)
                Dim Ms As Match = rx.Match(Line)
                If Ms.Success Then Gain = Ms.Groups.Item(1).Value
            End If
        End If
    End Sub

#End Region

#Region "Обработка кнопок"
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        OkAction()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelAction()
    End Sub
    ''' <summary>
    ''' ButtonClick must be set before Close, because FormClosing reads it to set Accept. Settings
    ''' are saved while the form is still open.
    ''' </summary>
    Private Sub OkAction()
        ButtonClick = "Ok"
        SaveSettings()
        Close()
    End Sub
    ''' <summary>
    ''' While a background job runs the button reads Lang.StopMenu: it then stops the job as closing
    ''' the window would, and the job's Complete handler puts the buttons back.
    ''' </summary>
    Private Sub CancelAction()
        If btnCancel.Text = Lang.StopMenu Then
            ButtonClick = "Stop"
            Preview_FormClosing(Me, Nothing)
        Else
            ' Clearing ButtonClick makes FormClosing set Accept to False.
            ButtonClick = ""
            Close()
        End If
    End Sub
    ''' <summary>
    ''' The save, edit and preview buttons share AVS_action and differ only in the ButtonClick value
    ''' they set first.
    ''' </summary>
    Private Sub btnSaveAVS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAVS.Click
        ButtonClick = "SaveAVS"
        AVS_action()
    End Sub
    Private Sub btnEditAVS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditAVS.Click
        ButtonClick = "EditAVS"
        AVS_action()
    End Sub
    Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ButtonClick = "Preview"
        AVS_action()
    End Sub

    ''' <summary>
    ''' DoWork runs on a thread-pool thread, not the UI thread. RunWorkerCompleted is raised on the
    ''' thread that started the worker when that thread is the UI thread.
    ''' </summary>
    Private Sub wrkExtractSound_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkExtractSound.DoWork
        ExtractSoundAction()
    End Sub
    Private Sub wrkExtractSound_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkExtractSound.RunWorkerCompleted
        ExtractSoundComplete()
    End Sub

    '----------------------------------------------------------------
    Private Sub wrkGenD2V_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkGenD2V.DoWork
        GenD2VAction()
    End Sub
    Private Sub wrkGenD2V_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkGenD2V.RunWorkerCompleted
        GenD2VComplete()
    End Sub
    '--------------------------------------------------------
    Private Sub wrkGain_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkGain.DoWork
        GetGainAction()
    End Sub
    Private Sub wrkGain_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkGain.RunWorkerCompleted
        GetGainComplete()
    End Sub
    ''' <summary>
    ''' Mirrors the video decoder rule. For MPEG-family files, DirectShowSource video forces
    ''' DirectShowSource audio. Choosing DirectShowSource audio moves QTInput video to
    ''' DirectShowSource.
    ''' </summary>
    Private Sub cbxADecode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxADecode.SelectedIndexChanged
        If inFile <> "" Then
            Dim ext As String = Calc.GetExtension(inFile)
            If ext = "VOB" Or ext = "TS" Or ext = "MPG" Or ext = "MPE" Or ext = "MPEG" Or ext = "M2P" Or ext = "M2V" Then
                If cbxVDecode.Text = "DirectShowSource" Then cbxADecode.Text = cbxVDecode.Text
            End If
            If cbxADecode.Text = "DirectShowSource" And cbxVDecode.Text = "QTInput" Then cbxVDecode.Text = "DirectShowSource"
        End If
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxABitrate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxABitrate.SelectedIndexChanged
        ' The size estimate follows the audio bitrate unless the user is editing the size box;
        ' that exception keeps the two boxes from feeding each other. The command line is rebuilt
        ' only once both resolution and aspect have values.
        If inFile <> "" And pv.Seconds > 0 And numSize.Focused = False Then numSize.Value = CDec(SizeCalculate())
        If inFile <> "" And cbxResolution.Text <> "" And cbxAspect.Text <> "" Then SetCLI()
    End Sub
    Private Sub btnSubtitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubtitles.Click
        SubtitlesClick()
    End Sub
    Private Sub chbxEngineName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SetSavePath(tbxSavePath.Text)
    End Sub
    Private Sub cbxMasteringPreset2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbxMasteringPreset.MouseClick
        oldRemasteringPreset = cbxMasteringPreset.Text
    End Sub
    ''' <summary>
    ''' The preset is applied first and the save path is rebuilt after it. The name check boxes
    ''' below also only rebuild the path.
    ''' </summary>
    Private Sub cbxMasteringPreset2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMasteringPreset.SelectedIndexChanged
        If inFile <> "" Then
            SetMasteringPreset()
            SetSavePath(tbxSavePath.Text)
        End If
    End Sub
    Private Sub chbxRemasteringName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxRemasteringName.CheckedChanged
        SetSavePath(tbxSavePath.Text)
    End Sub
    Private Sub btnAudioPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAudioPath.Click
        OpenAudioClick()
    End Sub
    '================================================
    Private Sub cbxSBCName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxSBCName.CheckedChanged
        SetSavePath(tbxSavePath.Text)
    End Sub
    Private Sub cbxCodecName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxCodecPresetName.CheckedChanged
        SetSavePath(tbxSavePath.Text)
    End Sub
    Private Sub cbxSBCPreset2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbxSBCPreset.MouseClick
        oldSBCPreset = cbxSBCPreset.Text
    End Sub
    Private Sub cbxSBC2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSBCPreset.SelectedIndexChanged
        If inFile <> "" Then
            SetSBCPreset()
            SetSavePath(tbxSavePath.Text)
        End If
    End Sub
    Private Sub btnSavePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePath.Click
        SaveButtonClick()
    End Sub
    Private Sub cbxCodecPreset2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbxCodecPreset2.MouseClick
        oldCodecPreset = cbxCodecPreset2.Text
    End Sub
    ''' <summary>
    ''' The bitrate list is refilled for the new preset before the bitrate is chosen. The save path
    ''' and command line are then rebuilt from the result.
    ''' </summary>
    Private Sub cbxCodecPreset2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCodecPreset2.SelectedIndexChanged
        If inFile <> "" And cbxCodecPreset2.Focused Then
            SetVBitrateList()
            SetVBitrate()
            SetSavePath(tbxSavePath.Text)
            SetCLI()
        End If
    End Sub
    ''' <summary>
    ''' A user change of normalize mode resets Gain to "0.0" and clears GainDetected, so no earlier
    ''' measured gain is kept.
    ''' </summary>
    Private Sub cbxNormalize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxNormalize.SelectedIndexChanged
        If inFile <> "" And cbxNormalize.Focused Then
            Gain = "0.0"
            GainDetected = False
        End If
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxBitrate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxVBitrate.SelectedIndexChanged
        ' The size is not recomputed when the preset name contains "Quantizer", nor while the size
        ' box has focus, which prevents a loop with the numSize handlers.
        If inFile <> "" And pv.Seconds > 0 And cbxCodecPreset2.Text.Contains("Quantizer") = False And numSize.Focused = False Then
            numSize.Value = CDec(SizeCalculate())
        End If
        If inFile <> "" And cbxResolution.Text <> "" And cbxAspect.Text <> "" Then SetCLI()
    End Sub
    Private Sub cbxSaturation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSaturation.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
        ' Saturation, brightness and contrast each drop the script on any change. They call
        ' DetectSBC only for a user's own pick.
        If inFile <> "" And cbxSaturation.Focused Then DetectSBC()
    End Sub
    Private Sub cbxBrightness_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxBrightness.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
        If inFile <> "" And cbxBrightness.Focused Then DetectSBC()
    End Sub
    Private Sub cbxContrast_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxContrast.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
        If inFile <> "" And cbxContrast.Focused Then DetectSBC()
    End Sub
    Private Sub cbxSharpenString_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSharpenString.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxSharpenT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSharpenT.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub cbxSharpenS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSharpenS.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
    End Sub
    Private Sub chbxAutoLoadSubs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbxAutoLoadSubs.CheckedChanged
        ' Subtitles load only when the user ticks the box; ticking it from code does nothing here.
        If chbxAutoLoadSubs.Checked And chbxAutoLoadSubs.Focused Then SetSubtitles()
    End Sub
    Private Sub cbxResolution_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxResolution.SelectedIndexChanged
        ClearAVS(tbxSavePath.Text)
        ' Only a user pick of resolution recomputes the aspect fix. Any change with a file loaded
        ' rebuilds the command line.
        If cbxResolution.Focused Then SetAspectFix()
        If inFile <> "" Then SetCLI()
    End Sub
    Private Sub cbxAspect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAspect.SelectedIndexChanged
        ' In a single-line If, every statement joined by colons is conditional. The whole chain
        ' runs only for a user pick: it refills the resolution list, chooses a resolution,
        ' recomputes the aspect fix and rebuilds the command line. A change made in code does
        ' nothing here, not even drop the script.
        If cbxAspect.Focused Then SetResolutionList() : SetResolution() : SetAspectFix() : SetCLI()
    End Sub
    Private Sub cbxAspectFix_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAspectFix.SelectedIndexChanged
        ' The aspect fix is reapplied only for a user pick, but the command line is rebuilt
        ' whenever a file is loaded.
        If cbxAspectFix.Focused Then SetAspectFix()
        If inFile <> "" Then SetCLI()
    End Sub
    Private Sub cbxMatrix_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxMatrix.SelectedIndexChanged
        If inFile <> "" And cbxMatrix.Focused Then SetCLI()
    End Sub
#End Region
#End Region

    Public Delegate Sub SetTextCallback(ByVal text As String)
End Class
