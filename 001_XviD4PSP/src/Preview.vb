Partial Public Class Preview
    Inherits System.Windows.Forms.Form

#Region "EditJob"
    'Функция принимает задание для редактирования
    Public Sub EditJob(ByVal Crop As String, ByVal InputResolution As String, ByVal Seconds As Integer, ByVal InputFrameRate As String, ByVal Frames As Integer, ByVal FilesList As ArrayList,
                       ByVal InputFile As String, ByVal OutputFile As String, ByVal InputACodec As String, ByVal AChannels As Integer, ByVal InputSampleRate As String, ByVal VDecoder As String, ByVal OutputFormat As String,
                       ByVal OutputFrameRate As String, ByVal OutputSampleRate As String, ByVal OutputACodec As String, ByVal VBitrate As Integer, ByVal OutputVCodec As String, ByVal Trim As String, ByVal EnhancePAL As Boolean, ByVal ColorMatrix As Boolean, ByVal DeInterlace As Boolean,
                       ByVal DeInterlaceType As String, ByVal DeNoise As Boolean, ByVal DeNoiseType As String, ByVal DeNoiseString As String, ByVal DeNoiseT As String, ByVal DeNoiseS As String, ByVal Sharpen As Boolean, ByVal SharpenType As String, ByVal SharpenT As String, ByVal SharpenS As String,
                       ByVal Saturation As String, ByVal Brightness As String, ByVal Contrast As String, ByVal Volume As String, ByVal ABitrate As Integer, ByVal InputAspect As String, ByVal OutputResolution As String, ByVal FilterResize As String, ByVal Time As String, ByVal CodecPreset As String, ByVal Info As String,
                       ByVal OutputAspect As String, ByVal AspectFix As String, ByVal SharpenString As String, ByVal Delay As Integer, ByVal ForceFilm As Boolean, ByVal ADecoder As String, ByVal audio As String, ByVal VideoCLI As String, ByVal AudioTrack As Integer, ByVal InputAspectString As String, ByVal VideoCLI2 As String, ByVal VideoCLI3 As String, ByVal Black As String, ByVal CropOld As String, ByVal index As String,
                       ByVal Matrix As String, ByVal Interlace As String)

        ' Fills the edit window from a saved job. Each Set...List call builds a box's items from
        ' the boxes set before it. Each saved value is therefore written only after its own list
        ' is built, and after the format and codec that list depends on.
        SetFormatList()

        pv.Interlace = Interlace
        pv.Delay = Delay
        tbxAudioPath.Text = audio
        ' Audio controls are turned off only when the job has no sample rate ("" or "0") and also
        ' zero channels. Either condition alone leaves them on.
        If InputSampleRate = "" Or InputSampleRate = "0" Then
            If AChannels = 0 Then DisableAudio()
        End If
        pv.index = index
        pv.Crop = Crop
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

        ' CBool on a setting string accepts "True", "False" or a number. An empty or other string
        ' throws InvalidCastException.
        chbxNormPreview.Checked = CBool(Settings.GetString("NormalizeOnPreview"))
        chbxAutoLoadSubs.Checked = CBool(Settings.GetString("AutoLoadSubs"))

        Dim Extension As String = Calc.GetExtension(InputFile)

        inFilesList = FilesList
        inFile = InputFile

        tbxSavePath.Text = OutputFile
        ' With several input files the title lists them all. pv.Import copies this title at the
        ' end, so the title must be set first.
        If inFilesList.Count > 1 Then
            Me.Text = Calc.ArrayToList(inFilesList, "")
        Else
            Me.Text = InputFile
        End If
        ' The comparison is case-sensitive, so only extensions returned in upper case match.
        If Extension = "VOB" Or Extension = "TS" Or Extension = "MPG" Or Extension = "MPE" Or Extension = "MPEG" Or Extension = "M2P" Or Extension = "M2V" Or Extension = "MOD" Then
            pv.DVDName = dvd.GetDVDName(Me.inFile)
        End If
        ' The format must be set before SetVCodecList, which builds the codec items from it.
        cbxFormat.Text = OutputFormat
        SetVCodecList()
        rtbxGeneral.Text = Info
        SetLang()
        SetVDecoders(Extension)
        SetADecoders(Extension, audio, InputACodec)
        cbxVDecode.Text = VDecoder
        cbxADecode.Text = ADecoder 'Put preferred Decoder
        SetFrameRateList()
        cbxFps.Text = OutputFrameRate
        SetSampleRateList()
        cbxSampleRate.Text = OutputSampleRate
        SetACodecList()
        cbxACodec.Text = OutputACodec
        ' The codec is set after the codec list is built. It must come before SetCodecPresetList
        ' and SetMatrixList, which both read it.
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
        tbxVideoCLI.Text = VideoCLI
        tbxVideoCLI2.Text = VideoCLI2
        tbxVideoCLI3.Text = VideoCLI3
        ' Black is split on "x" into a width and a height. NumericUpDown.Value throws
        ' ArgumentOutOfRangeException if either part is outside the control's Minimum and Maximum.
        numBlackW.Value = Calc.GetW(Black, "x") 'Black bar
        numBlackH.Value = Calc.GetH(Black, "x")
        SetAspectList()
        cbxAspect.Text = OutputAspect
        SetResolutionList()
        cbxResolution.Text = OutputResolution
        cbxAspectFix.Text = AspectFix
        ' DetectMasteringPreset runs only after the denoise and sharpen fields are loaded.
        ' DetectSBC runs only after saturation, brightness and contrast are loaded. Both read
        ' those boxes.
        DetectMasteringPreset()
        DetectSBC()
        pv.Import = Me.Text

        ' For AVS input, editing is disabled only after every field is filled, so the saved values
        ' still show.
        If Extension = "AVS" Then
            DisableEditing()
        End If
    End Sub

#End Region

#Region "Свойства"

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
    ''' Rebuilds the output name in the folder of the current save path. Tags for the current and
    ''' previous mastering, SBC and codec presets are first stripped from the name, with spaces
    ''' removed. The checked ones are then appended in that order. Example: name part "movie.Vivid",
    ''' old SBC "Vivid", new SBC "GhostBuster", only the SBC box checked, gives "movie.GhostBuster"
    ''' plus the extension.
    ''' </summary>
    Private Sub SetSavePath(ByVal VideoFile As String)
        Dim Path As String = Calc.GetPath(tbxSavePath.Text) & "\"
        Dim Name As String = Calc.GetName(VideoFile)
        Dim Ext As String = GetOutExtension()
        Dim NewName As String = ""
        Dim ReplaceName As String = ""
        Dim SubName As String = ""
        ReplaceName = "." + cbxMasteringPreset.Text.Replace(" ", "")
        ' Replace removes every occurrence of the tag, including one in the middle of the name.
        Name = Name.Replace(ReplaceName, "")
        If oldRemasteringPreset <> "" Then
            SubName = "." + oldRemasteringPreset.Replace(" ", "")
            Name = Name.Replace(SubName, "")
        End If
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
    ''' The first matching branch wins. Any mix of denoise and sharpen settings not listed here
    ''' shows as "Manual".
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
    ''' These values must match DetectSBC exactly, or a preset applied here is read back as
    ''' "Manual".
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
        ' Texts are compared as strings, so "1" is not "1.0" and falls through to "Manual".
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
    ''' A format not listed leaves the codec list empty. The default that SetVCodecs picks for each
    ''' format must be one of the items added here.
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
    ''' "Default" is always the first item. Cfg files from apps\x264\cmatrix are listed only for
    ''' x264 in plain MP4. Directory.GetFiles throws DirectoryNotFoundException if that folder is
    ''' absent.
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

    Private Sub SetMatrix()
        If cbxCodec.Text = "x264" And cbxFormat.Text = "MP4" Then
            cbxMatrix.Text = "Default"
        Else
            cbxMatrix.Text = "Default"
        End If
    End Sub

    ''' <summary>
    ''' The items depend on cbxCodec.Text, and for H263 also on cbxFormat.Text, so both must be set
    ''' before this runs.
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
                    ' FLV with H263 offers only 1-pass presets. SetCodecPreset picks "1-pass
                    ' Ultra" for FLV, which stays within this list.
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
    ''' Each default chosen here must be an item that SetCodecPresetList builds for the same codec
    ''' and format. For example, MPEG2 gets "2-pass Turbo", which its list has, while the x264 list
    ''' has no "2-pass Turbo".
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
    ''' Picks the default codec for the format. A format not listed leaves the codec text unchanged.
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

#End Region

End Class
