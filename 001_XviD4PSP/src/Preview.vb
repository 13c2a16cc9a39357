' Fills the settings form for one encoding job, from a new source in ProcessOneFile or from a job
' being edited in EditJob, and keeps the boxes consistent with each other. Both paths store the
' source facts in the shared pv object, then walk the boxes in a fixed order: format, decoders,
' codec, audio codec, codec preset, matrix, bitrates, filters, colour and aspect. Each list is
' refilled from the format, codec or extension already chosen before its value goes in, because a
' list built from an earlier box is empty or wrong until that box is set. The preset helpers map
' filter choices to a preset name and back, and SetSavePath tags the output name with the chosen
' presets. An AVS input shows its values with the script-only boxes turned off.
Partial Public Class Preview
    Inherits System.Windows.Forms.Form

    Private Lang As New Language
    ''' <summary>
    ''' Replaced by the caller's list in each job path, not copied; with more than one entry the
    ''' window title shows the whole list joined.
    ''' </summary>
    Public inFilesList As New ArrayList

    Public Sub New()
        ' The helpers exist before InitializeComponent, because the designer's values already
        ' raise handlers that read pv.
        Calc = New Calculate
        Settings = New Settings
        dvd = New DVD
        pv = New Pvalues
        Enc = New Encode
        avs = New AviSynthFullWrapper.AviSynth
        normalize = New XviD4PSP.normalize
        dgindex = New dgindex
        ' "0.0" means no gain measured yet; AVS_action starts the measurement only then.
        Gain = "0.0"
        InitializeComponent()
    End Sub

#Region "EditJob"
    'Функция принимает задание для редактирования
    Public Sub EditJob(ByVal Crop As String, ByVal InputResolution As String, ByVal Seconds As Integer, ByVal InputFrameRate As String, ByVal Frames As Integer, ByVal FilesList As ArrayList,
                       ByVal InputFile As String, ByVal OutputFile As String, ByVal InputACodec As String, ByVal AChannels As Integer, ByVal InputSampleRate As String, ByVal VDecoder As String, ByVal OutputFormat As String,
                       ByVal OutputFrameRate As String, ByVal OutputSampleRate As String, ByVal OutputACodec As String, ByVal VBitrate As String, ByVal OutputVCodec As String, ByVal Trim As String, ByVal EnhancePAL As Boolean, ByVal ColorMatrix As Boolean, ByVal DeInterlace As Boolean,
                       ByVal DeInterlaceType As String, ByVal DeNoise As Boolean, ByVal DeNoiseType As String, ByVal DeNoiseString As String, ByVal DeNoiseT As String, ByVal DeNoiseS As String, ByVal Sharpen As Boolean, ByVal SharpenType As String, ByVal SharpenT As String, ByVal SharpenS As String,
                       ByVal Saturation As String, ByVal Brightness As String, ByVal Contrast As String, ByVal Volume As String, ByVal ABitrate As String, ByVal InputAspect As String, ByVal OutputResolution As String, ByVal FilterResize As String, ByVal Time As String, ByVal CodecPreset As String, ByVal Info As String,
                       ByVal OutputAspect As String, ByVal AspectFix As String, ByVal SharpenString As String, ByVal Delay As Integer, ByVal ForceFilm As Boolean, ByVal ADecoder As String, ByVal audio As String, ByVal VideoCLI As String, ByVal AudioTrack As Integer, ByVal InputAspectString As String, ByVal VideoCLI2 As String, ByVal VideoCLI3 As String, ByVal Black As String, ByVal CropOld As String, ByVal index As String,
                       ByVal Matrix As String, ByVal Interlace As String, Optional ByVal SubTitles As String = "")

        ' Filled first so the saved format at cbxFormat.Text can match an item; each Set...List
        ' call below likewise runs before its box's saved text is assigned.
        SetFormatList()

        pv.Interlace = Interlace
        pv.Delay = Delay
        tbxAudioPath.Text = audio
        tbxSubtitles.Text = SubTitles
        ' Audio boxes are turned off only when there is no sample rate and also zero channels; ""
        ' with 2 channels keeps them on.
        If InputSampleRate = "" Or InputSampleRate = "0" Then
            If AChannels = 0 Then DisableAudio()
        End If
        pv.index = index
        pv.Crop = Crop
        ' An edited job keeps its own earlier crop, where a new job starts with CropOld equal to
        ' the detected crop.
        pv.CropOld = CropOld
        pv.Black = Black
        pv.ForceFilm = ForceFilm
        pv.InputResolution = InputResolution
        pv.InputAspect = InputAspect
        pv.InputAspectString = InputAspectString
        pv.Seconds = Seconds
        pv.AudioTrack = AudioTrack
        pv.InputFrameRate = InputFrameRate
        pv.Frames = Frames
        pv.InputACodec = InputACodec
        pv.InputAChannels = AChannels
        pv.InputSampleRate = InputSampleRate

        ' The kept setting must convert with CBool, such as "True" or "False"; CBool throws
        ' InvalidCastException on an empty or other string.
        chbxNormPreview.Checked = CBool(Settings.GetString("NormalizeOnPreview"))
        chbxAutoLoadSubs.Checked = CBool(Settings.GetString("AutoLoadSubs"))

        ' The tests below compare upper-case names without a dot, so they match only when
        ' GetExtension returns that form.
        Dim Extension As String = Calc.GetExtension(InputFile)

        inFilesList = FilesList
        inFile = InputFile

        tbxSavePath.Text = OutputFile
        If inFilesList.Count > 1 Then
            Me.Text = Calc.ArrayToList(inFilesList, "")
        Else
            Me.Text = InputFile
        End If
        ' Same MPEG family that SetVDecoders offers MPEG2Source for, minus D2V; only these get a
        ' DVD name stored in pv.
        If Extension = "VOB" Or Extension = "TS" Or Extension = "MPG" Or Extension = "MPE" Or Extension = "MPEG" Or Extension = "M2P" Or Extension = "M2V" Or Extension = "MOD" Then
            pv.DVDName = dvd.GetDVDName(Me.inFile)
        End If
        cbxFormat.Text = OutputFormat
        ' Reads cbxFormat.Text, so it must follow the format being set, or the codec list comes
        ' out empty.
        SetVCodecList()
        rtbxGeneral.Text = Info
        SetLang()
        ' SetADecoders reads cbxVDecode.Items, so the video decoders must be listed first.
        SetVDecoders(Extension)
        SetADecoders(Extension, audio, InputACodec)
        ' Both decoder lists select their first item by default; the job's own choice then
        ' replaces it if it is an item.
        cbxVDecode.Text = VDecoder
        cbxADecode.Text = ADecoder 'Put preferred Decoder
        SetFrameRateList()
        cbxFps.Text = OutputFrameRate
        SetSampleRateList()
        cbxSampleRate.Text = OutputSampleRate
        SetACodecList()
        cbxACodec.Text = OutputACodec
        ' The codec goes in before SetCodecPresetList and SetMatrixList, which both read
        ' cbxCodec.Text.
        cbxCodec.Text = OutputVCodec
        SetInterlace()
        SetCodecPresetList()
        cbxCodecPreset2.Text = CodecPreset
        SetMatrixList()
        cbxMatrix.Text = Matrix
        SetVBitrateList()
        cbxVBitrate.Text = VBitrate
        SetABitrateList()
        cbxABitrate.Text = ABitrate
        pv.Trim = Trim
        cbxFilterResize.Text = FilterResize
        chbxEnhancePAL.Checked = EnhancePAL
        chbxColorMatrix.Checked = ColorMatrix
        chbxDeInterlace.Checked = DeInterlace
        cbxDeInterlaceType.Text = DeInterlaceType
        chbxDeNoise.Checked = DeNoise
        ' The denoise type is set before its value lists are refilled, and the kept strength
        ' values are put back after the refill.
        cbxDenoiseType.Text = DeNoiseType
        SetDeNoiseList()
        cbxDeNoiseString.Text = DeNoiseString
        cbxDeNoiseT.Text = DeNoiseT
        cbxDeNoiseS.Text = DeNoiseS
        chbxSharpen.Checked = Sharpen
        cbxSharpenType.Text = SharpenType
        SetSharpenValueList()
        cbxSharpenT.Text = SharpenT
        cbxSharpenS.Text = SharpenS
        cbxSharpenString.Text = SharpenString
        SetSaturationList()
        cbxSaturation.Text = Saturation
        SetBrightnessList()
        cbxBrightness.Text = Brightness
        SetContrastList()
        cbxContrast.Text = Contrast
        cbxNormalize.Text = Volume
        ' Black holds width and height joined by "x"; a result outside a NumericUpDown's Minimum
        ' to Maximum range throws ArgumentOutOfRangeException.
        numBlackW.Value = Calc.GetW(Black, "x") 'Black bar
        numBlackH.Value = Calc.GetH(Black, "x")
        SetAspectList()
        cbxAspect.Text = OutputAspect
        SetResolutionList()
        cbxResolution.Text = OutputResolution
        cbxAspectFix.Text = AspectFix
        ' The saved command lines go in after resolution and aspect fix, whose handlers rebuild them.
        tbxVideoCLI.Text = VideoCLI
        tbxVideoCLI2.Text = VideoCLI2
        tbxVideoCLI3.Text = VideoCLI3
        ' The preset names are not stored in the job; they are worked out again from the denoise,
        ' sharpen and colour values just restored.
        DetectMasteringPreset()
        DetectSBC()
        ' Import records the title text, a single path or the joined list of paths.
        pv.Import = Me.Text

        ' Runs last, so every value above still shows in the boxes it turns off.
        If Extension = "AVS" Then
            DisableEditing()
        End If
    End Sub

    'Функция принимает новое задание
    Public Sub ProcessOneFile(ByVal FilePath As String, ByVal FilesList As ArrayList, ByVal Crop As String, ByVal InputResolution As String, ByVal Seconds As Integer, ByVal Time As String,
                              ByVal InputVCodec As String, ByVal VBitrate As String, ByVal InputACodec As String, ByVal ABitrate As String, ByVal InputSampleRate As String,
                              ByVal InputFrameRate As String, ByVal Frames As Integer, ByVal InputAspect As Decimal, ByVal AChannels As Integer, ByVal SampleRate As String,
                              ByVal InputSize As Integer, ByVal Delay As Integer, ByVal DeInterlaceDetect As String, ByVal audio As String, ByVal Info As String, ByVal AudioTrack As Integer,
                              ByVal ForceFilm As Boolean, ByVal InputAspectString As String, ByVal Trim As String, ByVal index As String, ByVal SubTitles As String)

        ' Same order as EditJob. Each box first gets the default for the chosen format and codec,
        ' then the choice SaveSettings kept from the last accepted job. A drop-down list ignores a
        ' kept value that is not one of its items, such as "" on a first run.
        SetFormatList()

        ' The detected interlace mode is what SetInterlace reads later to tick or clear
        ' deinterlacing.
        pv.Interlace = DeInterlaceDetect
        pv.Delay = Delay
        tbxAudioPath.Text = audio
        If InputSampleRate = "" Or InputSampleRate = "0" Then
            If AChannels = 0 Then DisableAudio()
        End If
        pv.index = index
        pv.Crop = Crop
        ' A new job has no earlier crop, so the detected crop serves as both.
        pv.CropOld = Crop
        pv.ForceFilm = ForceFilm
        pv.InputResolution = InputResolution
        pv.InputAspect = InputAspect
        pv.InputAspectString = InputAspectString
        pv.Seconds = Seconds
        pv.AudioTrack = AudioTrack
        pv.InputFrameRate = InputFrameRate
        pv.Frames = Frames
        pv.InputACodec = InputACodec
        pv.InputAChannels = AChannels
        pv.InputSampleRate = InputSampleRate
        ' The source bitrates are stored only for new jobs.
        pv.InputVBitrate = VBitrate
        pv.InputABitrate = ABitrate
        pv.Trim = Trim

        chbxNormPreview.Checked = CBool(Settings.GetString("NormalizeOnPreview"))
        chbxAutoLoadSubs.Checked = CBool(Settings.GetString("AutoLoadSubs"))

        Dim Extension As String = Calc.GetExtension(FilePath)

        inFilesList = FilesList
        inFile = FilePath

        ' SetFormat then gives it the format's extension (name.recode.ext if that is the source).
        tbxSavePath.Text = Settings.GetString("SavePath") & "\" & Calc.GetFullName(FilePath)
        If inFilesList.Count > 1 Then
            Me.Text = Calc.ArrayToList(inFilesList, "")
        Else
            Me.Text = FilePath
        End If
        If Extension = "VOB" Or Extension = "TS" Or Extension = "MPG" Or Extension = "MPE" Or Extension = "MPEG" Or Extension = "M2P" Or Extension = "M2V" Or Extension = "MOD" Then
            pv.DVDName = dvd.GetDVDName(Me.inFile)
        End If
        tbxSubtitles.Text = SubTitles
        ' Relies on chbxAutoLoadSubs being set from the settings above; explicit subtitles passed
        ' in are never replaced.
        If SubTitles = "" And chbxAutoLoadSubs.Checked Then SetSubtitles()

        ' The kept format is applied before SetFormat so that its defaults follow the kept choice.
        SetSaved(cbxFormat, "Format")
        SetFormat()
        rtbxGeneral.Text = Info
        SetLang()
        SetVDecoders(Extension)
        SetADecoders(Extension, audio, InputACodec)
        SetSaved(cbxVDecode, "Decoder")
        ' The video codec comes before the audio codec, whose AVI default follows it.
        SetSaved(cbxCodec, "Codec")
        SetInterlace()
        ' SetACodecs puts in the default for this format and codec after the list is refilled.
        SetACodecList() : SetACodecs()
        ' When the default is "NO", the kept audio codec is not applied.
        If cbxACodec.Text <> "NO" Then SetSaved(cbxACodec, "ACodec")
        SetCodecPresetList() : SetCodecPreset()
        SetSaved(cbxCodecPreset2, "CodecPreset")
        SetMatrixList() : SetMatrix()
        SetSaved(cbxMatrix, "Matrix")
        SetVBitrateList() : SetVBitrate()
        ' A kept bitrate is taken only for the codec it was kept with.
        If cbxCodec.Text = Settings.GetString("Codec") Then
            ' Quantizer presets keep their value under a separate key, so "Quantizer Ultra" reads
            ' "Quantizer" and "2-pass Ultra" reads "VBitrate".
            If cbxCodecPreset2.Text.Contains("Quantizer") Then SetSaved(cbxVBitrate, "Quantizer") Else SetSaved(cbxVBitrate, "VBitrate")
        End If
        SetABitrateList() : SetABitrate()
        ' As for video, a kept audio bitrate is taken only when the audio codec matches the one it
        ' was kept with.
        If cbxACodec.Text = Settings.GetString("ACodec") Then SetSaved(cbxABitrate, "ABitrate")
        SetSaved(cbxFilterResize, "ResizeFilter")
        SetSaved(cbxDeInterlaceType, "DeinterlaceType")
        ' Only the exact string "True" ticks the box; empty or any other value leaves it clear,
        ' unlike the CBool reads above.
        chbxDeNoise.Checked = Settings.GetString("DeNoiseChecked") = "True"
        SetSaved(cbxDenoiseType, "DeNoiseType")
        SetDeNoiseList() : SetDeNoiseValues()
        SetSaved(cbxDeNoiseString, "DeNoiseString")
        SetSaved(cbxDeNoiseT, "DeNoiseT")
        SetSaved(cbxDeNoiseS, "DeNoiseS")
        chbxSharpen.Checked = Settings.GetString("SharpenChecked") = "True"
        SetSaved(cbxSharpenType, "SharpenType")
        SetSharpenValueList() : SetSharpenValue()
        SetSaved(cbxSharpenT, "SharpenT")
        SetSaved(cbxSharpenS, "SharpenS")
        SetSaved(cbxSharpenString, "SharpenString")
        SetSaturationList() : SetBrightnessList() : SetContrastList()
        ' "Disabled" writes 1.0, 0 and 1.0 as a base, which the kept values below then override;
        ' DetectSBC names the result afterwards.
        cbxSBCPreset.Text = "Disabled" : SetSBCPreset()
        SetSaved(cbxSaturation, "Saturation")
        SetSaved(cbxBrightness, "Brightness")
        SetSaved(cbxContrast, "Contrast")
        SetSaved(cbxNormalize, "Normalize")
        SetSaved(cbxAspectFix, "AspectFix")
        ' SetCLI comes after the aspect fix and every codec and filter box, so it sees the final
        ' choices.
        SetAspectFix()
        SetCLI()
        DetectMasteringPreset()
        DetectSBC()
        ' The name tags go on only now that the presets they name are set.
        chbxRemasteringName.Checked = Settings.GetString("RemasteringName") = "True"
        chbxSBCName.Checked = Settings.GetString("SBCName") = "True"
        chbxCodecPresetName.Checked = Settings.GetString("CodecPresetName") = "True"
        pv.Import = Me.Text

        If Extension = "AVS" Then
            DisableEditing()
        End If
    End Sub

    ''' <summary>
    ''' Puts the value kept under Key into the box if it is one of its items. A box that still has
    ''' no choice then takes its first item.
    ''' </summary>
    Private Sub SetSaved(ByVal box As ComboBox, ByVal Key As String)
        box.Text = Settings.GetString(Key)
        ' Example: items "A" and "B" with a kept value of "" leave SelectedIndex at -1, so "A" is
        ' chosen. In an editable box, a kept text that is not an item also leaves -1 and is
        ' replaced by the first item.
        If box.SelectedIndex < 0 And box.Items.Count > 0 Then box.SelectedIndex = 0
    End Sub

#End Region

#Region "Свойства"

    ''' <summary>
    ''' Turns off every audio box together when the source has no audio; their values stay as they
    ''' were.
    ''' </summary>
    Private Sub DisableAudio()
        cbxABitrate.Enabled = False
        cbxACodec.Enabled = False
        cbxADecode.Enabled = False
        cbxSampleRate.Enabled = False
        cbxNormalize.Enabled = False
    End Sub
    Private Sub EnableAudio()
        cbxABitrate.Enabled = True
        cbxACodec.Enabled = True
        cbxADecode.Enabled = True
        cbxSampleRate.Enabled = True
        cbxNormalize.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds folder + bare name + preset tags + format extension. The folder comes from the
    ''' current save path, so a folder the user picked survives a rename. Each tag is "." plus the
    ''' preset text without spaces.
    ''' </summary>
    Private Sub SetSavePath(ByVal VideoFile As String)
        Dim Path As String = Calc.GetPath(tbxSavePath.Text) & "\"
        Dim Name As String = Calc.GetName(VideoFile)
        Dim Ext As String = GetOutExtension()
        Dim NewName As String = ""
        Dim ReplaceName As String = ""
        Dim SubName As String = ""
        ReplaceName = "." + cbxMasteringPreset.Text.Replace(" ", "")
        ' String.Replace removes every occurrence wherever it sits in the name, so a tag already
        ' in the name is not doubled.
        Name = Name.Replace(ReplaceName, "")
        If oldRemasteringPreset <> "" Then
            SubName = "." + oldRemasteringPreset.Replace(" ", "")
            ' When an earlier preset is recorded, its tag is stripped too, so switching presets
            ' replaces the old tag instead of keeping it.
            Name = Name.Replace(SubName, "")
        End If
        ' Tags are added in a fixed order: remastering, SBC, codec preset. Example: "movie.Vivid"
        ' with SBC now "GhostBuster", old SBC "Vivid", only the SBC tag ticked and extension "avi"
        ' gives "movie.GhostBuster.avi"; with the codec tag also ticked, "2-pass Ultra" appends
        ' ".2-passUltra" before the extension.
        If chbxRemasteringName.Checked = True Then NewName += ReplaceName
        ReplaceName = "." + cbxSBCPreset.Text.Replace(" ", "")
        Name = Name.Replace(ReplaceName, "")
        If oldSBCPreset <> "" Then
            SubName = "." + oldSBCPreset.Replace(" ", "")
            Name = Name.Replace(SubName, "")
        End If
        If chbxSBCName.Checked = True Then NewName += ReplaceName
        ReplaceName = "." + cbxCodecPreset2.Text.Replace(" ", "")
        Name = Name.Replace(ReplaceName, "")
        If oldCodecPreset <> "" Then
            SubName = "." + oldCodecPreset.Replace(" ", "")
            Name = Name.Replace(SubName, "")
        End If
        If chbxCodecPresetName.Checked = True Then NewName += ReplaceName
        tbxSavePath.Text = Path + Name + NewName + "." + Ext
    End Sub

    ''' <summary>
    ''' Names the preset that matches the denoise and sharpen choices; a combination with no match
    ''' reads "Manual". Example: denoise on with TemporalCleaner and sharpen off gives "Manual", as
    ''' does denoise TemporalCleaner with sharpen FFT3DFilter.
    ''' </summary>
    Private Sub DetectMasteringPreset()
        If chbxDeNoise.Checked = False And chbxSharpen.Checked = False Then
            cbxMasteringPreset.Text = "Disabled"
        ElseIf chbxDeNoise.Checked = False And chbxSharpen.Checked = True And cbxSharpenType.Text = "LimitedSharpen" Then
            cbxMasteringPreset.Text = "LimitedSharpen"
        ElseIf chbxDeNoise.Checked = False And chbxSharpen.Checked = True And cbxSharpenType.Text = "SeeSaw" Then
            cbxMasteringPreset.Text = "SeeSaw"
        ElseIf chbxDeNoise.Checked = True And chbxSharpen.Checked = True And cbxDenoiseType.Text = "TemporalCleaner" And cbxSharpenType.Text = "AviSynth" Then
            cbxMasteringPreset.Text = "TemporalSharp"
        ElseIf chbxDeNoise.Checked = True And chbxSharpen.Checked = True And cbxDenoiseType.Text = "TemporalCleaner" And cbxSharpenType.Text = "LimitedSharpen" Then
            cbxMasteringPreset.Text = "TemporalLimited"
        ElseIf chbxDeNoise.Checked = False And chbxSharpen.Checked = True And cbxSharpenType.Text = "FFT3DFilter" Then
            cbxMasteringPreset.Text = "3D Sharp"
        ElseIf chbxDeNoise.Checked = True And chbxSharpen.Checked = True And cbxDenoiseType.Text = "FFT3DFilter" And cbxSharpenType.Text = "FFT3DFilter" Then
            cbxMasteringPreset.Text = "3D DeNoiseSharp"
        ElseIf chbxDeNoise.Checked = False And chbxSharpen.Checked = True And cbxSharpenType.Text = "FFT3DGPU" Then
            cbxMasteringPreset.Text = "3D GPU Sharp"
        ElseIf chbxDeNoise.Checked = True And chbxSharpen.Checked = True And cbxDenoiseType.Text = "FFT3DGPU" And cbxSharpenType.Text = "FFT3DGPU" Then
            cbxMasteringPreset.Text = "3D GPU DeNoiseSharp"
        Else
            cbxMasteringPreset.Text = "Manual"
        End If
    End Sub

    ''' <summary>
    ''' The inverse of DetectMasteringPreset: turns the chosen preset into the denoise and sharpen
    ''' choices it stands for. "Manual" leaves them as they are.
    ''' </summary>
    Private Sub SetMasteringPreset()
        Dim dn As String = ""
        Dim sh As String = ""
        Select Case cbxMasteringPreset.Text
            Case "Disabled"
            Case "LimitedSharpen", "SeeSaw" : sh = cbxMasteringPreset.Text
            Case "3D Sharp" : sh = "FFT3DFilter"
            Case "3D GPU Sharp" : sh = "FFT3DGPU"
            Case "TemporalSharp" : dn = "TemporalCleaner" : sh = "AviSynth"
            Case "TemporalLimited" : dn = "TemporalCleaner" : sh = "LimitedSharpen"
            Case "3D DeNoiseSharp" : dn = "FFT3DFilter" : sh = dn
            Case "3D GPU DeNoiseSharp" : dn = "FFT3DGPU" : sh = dn
            ' "Manual" and any unlisted text leave the filter boxes untouched.
            Case Else : Exit Sub
        End Select
        ' A type is written only when the preset names one, so "3D Sharp" sets sharpen to
        ' FFT3DFilter and unticks denoise while its type stays as it was; DetectMasteringPreset
        ' then reads "3D Sharp" again.
        If dn <> "" Then cbxDenoiseType.Text = dn
        If sh <> "" Then cbxSharpenType.Text = sh
        chbxDeNoise.Checked = (dn <> "")
        chbxSharpen.Checked = (sh <> "")
    End Sub

    ''' <summary>
    ''' "Manual" or any other text leaves the three values as they are.
    ''' </summary>
    Private Sub SetSBCPreset()
        If cbxSBCPreset.Text = "Disabled" Then
            cbxSaturation.Text = "1.0"
            cbxBrightness.Text = "0"
            cbxContrast.Text = "1.0"
        End If
        If cbxSBCPreset.Text = "Vivid" Then
            cbxSaturation.Text = "1.4"
            cbxBrightness.Text = "2"
            cbxContrast.Text = "1.0"
        End If
        If cbxSBCPreset.Text = "GhostBuster" Then
            cbxSaturation.Text = "1.4"
            cbxBrightness.Text = "8"
            cbxContrast.Text = "1.1"
        End If
    End Sub

    Private Sub DetectSBC()
        ' Compares exact strings, so "1" instead of "1.0" reads as "Manual"; each set of values
        ' matches one written by SetSBCPreset, so a preset round-trips.
        If cbxSaturation.Text = "1.0" And cbxBrightness.Text = "0" And cbxContrast.Text = "1.0" Then
            cbxSBCPreset.Text = "Disabled"
        ElseIf cbxSaturation.Text = "1.4" And cbxBrightness.Text = "2" And cbxContrast.Text = "1.0" Then
            cbxSBCPreset.Text = "Vivid"
        ElseIf cbxSaturation.Text = "1.4" And cbxBrightness.Text = "8" And cbxContrast.Text = "1.1" Then
            cbxSBCPreset.Text = "GhostBuster"
        Else
            cbxSBCPreset.Text = "Manual"
        End If
    End Sub

    ''' <summary>
    ''' Codecs offered per format; a format not listed leaves the box empty. Each default picked by
    ''' SetVCodecs is one of these items.
    ''' </summary>
    Private Sub SetVCodecList()
        cbxCodec.Items.Clear()
        Select Case cbxFormat.Text
            Case "PMP AVC", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", "MP4 iPod", "MP4 iPod 640"
                cbxCodec.Items.Add("x264")
            Case "MP4"
                cbxCodec.Items.Add("XviD")
                cbxCodec.Items.Add("DivX")
                cbxCodec.Items.Add("x264")
            Case "AVI"
                cbxCodec.Items.Add("XviD")
                cbxCodec.Items.Add("DivX")
                cbxCodec.Items.Add("H263")
                cbxCodec.Items.Add("x264")
                cbxCodec.Items.Add("FFVHuff")
                cbxCodec.Items.Add("FFV1")
            Case "AVI DV PAL", "AVI DV NTSC"
                cbxCodec.Items.Add("SonyDV")
            Case "FLV"
                cbxCodec.Items.Add("H263")
            Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800"
                cbxCodec.Items.Add("DivX")
                cbxCodec.Items.Add("XviD")
            Case "MPEG-2 PAL", "MPEG-2 NTSC", "MPG"
                cbxCodec.Items.Add("MPEG2")
        End Select
    End Sub

    ''' <summary>
    ''' "Default" is always first. Custom matrices are offered only for x264 in plain MP4, one per
    ''' .cfg file in apps\x264\cmatrix under the program folder, listed by GetName of the file.
    ''' GetFiles throws DirectoryNotFoundException if that folder does not exist.
    ''' </summary>
    Private Sub SetMatrixList()
        cbxMatrix.Items.Clear()
        cbxMatrix.Items.Add("Default")
        If cbxCodec.Text = "x264" And cbxFormat.Text = "MP4" Then
            Dim files() As String = IO.Directory.GetFiles(Application.StartupPath + "\apps\x264\cmatrix", "*.cfg")
            For Each f As String In files
                cbxMatrix.Items.Add(Calc.GetName(f))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every case selects "Default", the first item SetMatrixList adds.
    ''' </summary>
    Private Sub SetMatrix()
        If cbxCodec.Text = "x264" And cbxFormat.Text = "MP4" Then
            cbxMatrix.Text = "Default"
        Else
            cbxMatrix.Text = "Default"
        End If
    End Sub

    ''' <summary>
    ''' Preset names start with the pass count or with "Quantizer"; ProcessOneFile tests for
    ''' "Quantizer" to pick the bitrate key. A codec not listed leaves the box empty.
    ''' </summary>
    Private Sub SetCodecPresetList()
        Dim Format As String
        Dim Codec As String = Me.cbxCodec.Text
        cbxCodecPreset2.Items.Clear()

        Select Case Codec
            Case "x264"
                cbxCodecPreset2.Items.Add("1-pass Turbo")
                cbxCodecPreset2.Items.Add("1-pass Simple")
                cbxCodecPreset2.Items.Add("1-pass Ultra")
                cbxCodecPreset2.Items.Add("1-pass Extreme")
                cbxCodecPreset2.Items.Add("2-pass Simple")
                cbxCodecPreset2.Items.Add("2-pass Ultra")
                cbxCodecPreset2.Items.Add("2-pass Extreme")
                cbxCodecPreset2.Items.Add("3-pass Ultra")
                cbxCodecPreset2.Items.Add("3-pass Extreme")
                cbxCodecPreset2.Items.Add("Quantizer Turbo")
                cbxCodecPreset2.Items.Add("Quantizer Simple")
                cbxCodecPreset2.Items.Add("Quantizer Ultra")
                cbxCodecPreset2.Items.Add("Quantizer Extreme")
            Case "MPEG2"
                cbxCodecPreset2.Items.Add("1-pass Turbo")
                cbxCodecPreset2.Items.Add("1-pass Ultra")
                cbxCodecPreset2.Items.Add("2-pass Turbo")
                cbxCodecPreset2.Items.Add("2-pass Ultra")
                cbxCodecPreset2.Items.Add("3-pass Ultra")
            Case "SonyDV", "FFVHuff", "FFV1"
                cbxCodecPreset2.Items.Add("1-pass Simple")
            Case "XviD", "DivX"
                cbxCodecPreset2.Items.Add("1-pass Turbo")
                cbxCodecPreset2.Items.Add("1-pass Simple")
                cbxCodecPreset2.Items.Add("1-pass Ultra")
                cbxCodecPreset2.Items.Add("1-pass Extreme")
                cbxCodecPreset2.Items.Add("2-pass Turbo")
                cbxCodecPreset2.Items.Add("2-pass Simple")
                cbxCodecPreset2.Items.Add("2-pass Ultra")
                cbxCodecPreset2.Items.Add("2-pass Extreme")
                cbxCodecPreset2.Items.Add("3-pass Ultra")
                cbxCodecPreset2.Items.Add("3-pass Extreme")
                cbxCodecPreset2.Items.Add("Quantizer Turbo")
                cbxCodecPreset2.Items.Add("Quantizer Simple")
                cbxCodecPreset2.Items.Add("Quantizer Ultra")
                cbxCodecPreset2.Items.Add("Quantizer Extreme")
            Case "H263"
                Format = Me.cbxFormat.Text
                Select Case Format
                    ' H263 in FLV gets only the 1-pass presets; in any other format it gets the
                    ' full set.
                    Case "FLV"
                        cbxCodecPreset2.Items.Add("1-pass Turbo")
                        cbxCodecPreset2.Items.Add("1-pass Simple")
                        cbxCodecPreset2.Items.Add("1-pass Ultra")
                        cbxCodecPreset2.Items.Add("1-pass Extreme")

                    Case Else
                        cbxCodecPreset2.Items.Add("1-pass Turbo")
                        cbxCodecPreset2.Items.Add("1-pass Simple")
                        cbxCodecPreset2.Items.Add("1-pass Ultra")
                        cbxCodecPreset2.Items.Add("1-pass Extreme")
                        cbxCodecPreset2.Items.Add("2-pass Turbo")
                        cbxCodecPreset2.Items.Add("2-pass Simple")
                        cbxCodecPreset2.Items.Add("2-pass Ultra")
                        cbxCodecPreset2.Items.Add("2-pass Extreme")
                        cbxCodecPreset2.Items.Add("3-pass Ultra")
                        cbxCodecPreset2.Items.Add("3-pass Extreme")
                        cbxCodecPreset2.Items.Add("Quantizer Turbo")
                        cbxCodecPreset2.Items.Add("Quantizer Simple")
                        cbxCodecPreset2.Items.Add("Quantizer Ultra")
                        cbxCodecPreset2.Items.Add("Quantizer Extreme")
                End Select
            Case "VP62"
                cbxCodecPreset2.Items.Add("1-pass Ultra")
                cbxCodecPreset2.Items.Add("1-pass Extreme")
        End Select
    End Sub

    ''' <summary>
    ''' Default preset per codec; each default here is an item that SetCodecPresetList adds for the
    ''' same codec and format.
    ''' </summary>
    Private Sub SetCodecPreset()
        Dim Format As String
        Dim Codec As String = Me.cbxCodec.Text

        Select Case Codec
            Case "x264"
                cbxCodecPreset2.Text = "2-pass Ultra"
            Case "SonyDV", "FFVHuff", "FFV1"
                cbxCodecPreset2.Text = "1-pass Simple"

            Case "MPEG2"
                cbxCodecPreset2.Text = "2-pass Turbo"

            Case "DivX", "XviD", "H263"
                Format = Me.cbxFormat.Text
                Select Case Format
                    ' These formats default to "1-pass Ultra"; for H263 in FLV that is the only
                    ' kind of preset listed.
                    Case "MP4 BlackBerry 8800", "MP4 BlackBerry 8100", "FLV"
                        cbxCodecPreset2.Text = "1-pass Ultra"
                    Case Else
                        cbxCodecPreset2.Text = "2-pass Ultra"
                End Select
            Case "VP62"
                cbxCodecPreset2.Text = "1-pass Extreme"
        End Select
    End Sub

    ''' <summary>
    ''' Default video codec per format; a format not listed leaves the codec text unchanged.
    ''' </summary>
    Private Sub SetVCodecs()
        Select Case cbxFormat.Text
            Case "PMP AVC", "MP4", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", "MP4 iPod", "MP4 iPod 640"
                cbxCodec.Text = "x264"
            Case "AVI"
                cbxCodec.Text = "XviD"
            Case "AVI DV PAL", "AVI DV NTSC"
                cbxCodec.Text = "SonyDV"
            Case "MPEG-2 PAL", "MPEG-2 NTSC", "MPG"
                cbxCodec.Text = "MPEG2"
            Case "FLV"
                cbxCodec.Text = "H263"
            Case "MP4 BlackBerry 8800", "MP4 BlackBerry 8100"
                cbxCodec.Text = "DivX"
        End Select
    End Sub

    ''' <summary>
    ''' The full set of output formats; the same names drive SetVCodecList, SetVCodecs and
    ''' SetInterlace.
    ''' </summary>
    Private Sub SetFormatList()
        cbxFormat.Items.Clear()
        cbxFormat.Items.AddRange(New Object() {"PMP AVC", "MP4", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 PS3", "MP4 iPod", "MP4 iPod 640", "MP4 BlackBerry 8100", "MP4 BlackBerry 8800", "AVI", "AVI DV PAL", "AVI DV NTSC", "MPG", "MPEG-2 PAL", "MPEG-2 NTSC", "FLV"})
    End Sub

    ''' <summary>
    ''' Lists the AviSynth source filters that open this kind of input, the usual one first and
    ''' selected. MPEG2Source reads the DGIndex index that AVS_action makes when none exists.
    ''' </summary>
    Private Sub SetVDecoders(ByVal ext As String)
        cbxVDecode.Items.Clear()
        Select Case ext
            Case "D2V"
                cbxVDecode.Items.Add("MPEG2Source")
            ' Example: "VOB" lists MPEG2Source then DirectShowSource, and the first is selected.
            Case "VOB", "TS", "MPG", "MPE", "MPEG", "M2P", "M2V", "MOD"
                cbxVDecode.Items.Add("MPEG2Source")
                cbxVDecode.Items.Add("DirectShowSource")
            Case "AVI", "AVS"
                cbxVDecode.Items.Add("AVISource")
                cbxVDecode.Items.Add("DirectShowSource")
            Case "MOV", "QT"
                cbxVDecode.Items.Add("QTInput")
                cbxVDecode.Items.Add("DirectShowSource")
            Case Else
                cbxVDecode.Items.Add("DirectShowSource")
        End Select
        ' Every case adds at least one item, so index 0 is always valid.
        cbxVDecode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' An external audio file is decoded by its own type. Without one, AC3 in an AVI gets
    ''' NicAC3Source (AVS_action first extracts the track), and an MPEG source's track, which
    ''' DGIndex writes out, gets the NicAudio filter for its codec.
    ''' </summary>
    Private Sub SetADecoders(ByVal ext As String, ByVal audio As String, ByVal InputACodec As String)
        ' Example: AVI with AC3 and no external file gives "AC3", so the list is NicAC3Source,
        ' DirectShowSource, AVISource, AVIFileSource, OpenDMLSource. An MP4 source with no
        ' external file falls through with "" and gets only DirectShowSource.
        Dim a As String = ""
        If audio <> "" Then
            a = Calc.GetExtension(audio)
        ElseIf ext = "AVI" And InputACodec = "AC3" Then
            a = "AC3"
        ElseIf cbxVDecode.Items.Contains("MPEG2Source") Then
            a = InputACodec
        End If
        cbxADecode.Items.Clear()
        Select Case a
            Case "AC3" : cbxADecode.Items.Add("NicAC3Source")
            Case "DTS" : cbxADecode.Items.Add("NicDTSSource")
            Case "MPA", "MP2" : cbxADecode.Items.Add("NicMPASource")
        End Select
        If audio = "" And (ext = "MOV" Or ext = "QT") Then cbxADecode.Items.Add("QTInput")
        cbxADecode.Items.Add("DirectShowSource")
        If audio = "" And ext = "AVI" Then
            cbxADecode.Items.Add("AVISource")
            cbxADecode.Items.Add("AVIFileSource")
            cbxADecode.Items.Add("OpenDMLSource")
        End If
        ' DirectShowSource is always added, so index 0 is always valid; a Nic or QTInput filter,
        ' when present, comes first and is the one selected.
        cbxADecode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' An interlaced source keeps its fields for the TV formats, whose command lines then flag
    ''' them, and is deinterlaced for every other format.
    ''' </summary>
    Private Sub SetInterlace()
        ' Example: "TFF" with "MP4" ticks deinterlacing; "BFF" with "MPG" leaves it clear; any
        ' other value, including "", clears it for every format.
        Select Case pv.Interlace
            Case "TFF", "BFF", "Interlaced"
                Select Case cbxFormat.Text
                    Case "MPEG-2 PAL", "MPEG-2 NTSC", "MPG", "AVI DV PAL", "AVI DV NTSC"
                        chbxDeInterlace.Checked = False
                    Case Else
                        chbxDeInterlace.Checked = True
                End Select
            Case Else
                chbxDeInterlace.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' An AVS input is encoded as it is, so the boxes that only feed the generated script are
    ''' turned off. Their values still show.
    ''' </summary>
    Private Sub DisableEditing()
        ' Turns off the whole groups and both preset boxes.
        gbFilters.Enabled = False
        gbEnhance.Enabled = False
        gbResize.Enabled = False
        gbSize.Enabled = False
        grBlack.Enabled = False
        gbRate.Enabled = False
        gbSBC.Enabled = False
        gbRemastering.Enabled = False
        gbSubtitles.Enabled = False
        gbAudio.Enabled = False
        cbxSBCPreset.Enabled = False
        cbxMasteringPreset.Enabled = False
    End Sub

#End Region

End Class
