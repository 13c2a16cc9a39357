' Fills and presets the preview form's encoding choices from what is currently selected in its
' format, codec, preset and filter boxes. Most settings come as a pair: a Set...List method that
' rebuilds a combo box's items, and a Set... method that then picks a default. The list call must
' come first, since the defaults are meant to be items of the rebuilt list and SetABitrate selects
' index 0. Defaults also depend on the source values held in pv, such as its frame rate, sample
' rate, bitrates and ForceFilm flag. SetVBitrateList also switches most filter and output groups
' on or off, turning them off when the video codec is COPY, while DisableButtons and EnableButtons
' lock and unlock the action buttons around a background job.
Imports AviSynthWrapper
Imports DSVideoPlayer
Imports System.Drawing.Drawing2D
Imports PopupNotifier.PopupNotifier
Partial Public Class Preview
    Inherits Form

    ''' <summary>
    ''' Rebuilds the video list as kbps bitrates or as quantizers: whether cbxCodecPreset2 contains
    ''' "Quantizer" picks the mode, and cbxFormat (or cbxCodec for AVI) picks the range. The enabled
    ''' state of the controls is settled at the end from cbxCodec alone.
    ''' </summary>
    Private Sub SetVBitrateList()
        cbxVBitrate.Items.Clear()
        Dim v As Integer
        If Not cbxCodecPreset2.Text.Contains("Quantizer") Then 'битрейт
            lblBitrate.Text = "Bitrate:"
            numSize.Enabled = True

            Select Case cbxFormat.Text
                ' Bitrate ranges step by 16 from their start, and the top is included only when it
                ' falls on that grid. For iPod, 32 to 800 gives (800 - 32) / 16 + 1 = 49 entries.
                Case "MP4 iPod"
                    v = 32
                    While v <= 800
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                Case "MP4 iPod 640"
                    v = 32
                    While v <= 1500
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                ' 9800 is off the 16-step grid that starts at 992, so the last entry is 992 + 16 *
                ' 550 = 9792.
                Case "MPEG-2 PAL", "MPEG-2 NTSC"
                    v = 992
                    While v <= 9800
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                ' Here 992 + 16 * 938 = 16000, so 16000 itself is offered.
                Case "MPG"
                    v = 992
                    While v <= 16000
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                ' DV has one fixed rate, added as a string rather than an integer.
                Case "AVI DV PAL", "AVI DV NTSC"
                    cbxVBitrate.Items.Add("28800")
                Case "MP4 BlackBerry 8100", "MP4 BlackBerry 8800"
                    v = 32
                    While v <= 800
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                Case "FLV"
                    v = 32
                    While v <= 1600
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                Case "MP4 PS3", "MP4", "MP4 PSP 3.30", "PMP AVC"
                    v = 32
                    While v <= 16384
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                ' As with iPod 640, 1500 is off the grid, so the list ends at 32 + 16 * 91 = 1488.
                Case "MP4 PSP 3.03 OE"
                    v = 32
                    While v <= 1500
                        cbxVBitrate.Items.Add(v)
                        v += 16
                    End While
                ' For AVI the codec decides. A codec without a case here leaves the list empty,
                ' though COPY still gets its entry further down.
                Case "AVI"
                    Select Case cbxCodec.Text
                        Case "SonyDV"
                            cbxVBitrate.Items.Add("28800")
                        ' Lossless codecs get one fixed value each, so a size can still be worked
                        ' out from it.
                        Case "FFVHuff"
                            cbxVBitrate.Items.Add("62969")
                        Case "FFV1"
                            cbxVBitrate.Items.Add("24140")
                        Case "DivX", "XviD", "H263"
                            v = 32
                            While v <= 10000
                                cbxVBitrate.Items.Add(v)
                                v += 16
                            End While
                        Case "x264"
                            v = 32
                            While v <= 16384
                                cbxVBitrate.Items.Add(v)
                                v += 16
                            End While
                    End Select
            End Select
        Else 'качество
            lblBitrate.Text = "Quantizer:"
            numSize.Enabled = False
            ' x264 quantizers run from 14 to 36, which is 23 entries; every other codec gets 2 to
            ' 8.
            If cbxCodec.Text = "x264" Then
                v = 14
                Do
                    cbxVBitrate.Items.Add(v)
                    v += 1
                Loop While v <= 36
            Else
                v = 2
                Do
                    cbxVBitrate.Items.Add(v)
                    v += 1
                Loop While v <= 8
            End If
        End If

        ' numSize's final state is decided in this block, so it overrides what the mode branches
        ' above set.
        If cbxCodec.Text <> "COPY" Then
            gbCLI.Enabled = True
            cbxVBitrate.Enabled = True
            ' A quantizer sets no size, so the size box stays off for it.
            numSize.Enabled = Not cbxCodecPreset2.Text.Contains("Quantizer")
            gbFilters.Enabled = True
            grBlack.Enabled = True
            gbPresets.Enabled = True
            gbSize.Enabled = True
            gbEnhance.Enabled = True
            cbxFps.Enabled = True
            gbMatrix.Enabled = True
            gbRemastering.Enabled = True
            gbResize.Enabled = True
            gbSBC.Enabled = True
            gbSubtitles.Enabled = True
            btnPreview.Enabled = True
            btnSaveAVS.Enabled = True
            btnEditAVS.Enabled = True
        Else
            ' With COPY the only entry is the source bitrate, or 0 when it is unknown, and every
            ' group that would alter the video is locked.
            If pv.InputVBitrate <> "" Then
                cbxVBitrate.Items.Add(pv.InputVBitrate)
            Else
                cbxVBitrate.Items.Add(0)
            End If
            gbCLI.Enabled = False
            cbxVBitrate.Enabled = False
            numSize.Enabled = False
            gbPresets.Enabled = False
            gbFilters.Enabled = False
            grBlack.Enabled = False
            gbSize.Enabled = False
            gbEnhance.Enabled = False
            cbxFps.Enabled = False
            gbMatrix.Enabled = False
            gbRemastering.Enabled = False
            gbResize.Enabled = False
            gbSBC.Enabled = False
            gbSubtitles.Enabled = False
            btnPreview.Enabled = False
            btnSaveAVS.Enabled = False
            btnEditAVS.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Picks a default that SetVBitrateList put in the list: a typical bitrate for the format, or a
    ''' middle quantizer. A list with one fixed entry (DV, lossless, COPY) keeps that entry.
    ''' </summary>
    Private Sub SetVBitrate()
        ' Selecting the first item gives a fallback before Text is set below; the guard skips this
        ' when the list came out empty.
        If cbxVBitrate.Items.Count > 0 Then cbxVBitrate.SelectedIndex = 0
        If cbxCodecPreset2.Text.Contains("Quantizer") Then
            ' 23 lies inside the x264 range of 14 to 36, and 4 lies inside the 2 to 8 range.
            If cbxCodec.Text = "x264" Then cbxVBitrate.Text = "23" Else cbxVBitrate.Text = "4"
        Else
            ' Each default sits on the 16-step grid of its format's list, for example 512 = 32 +
            ' 16 * 30 and 5008 = 992 + 16 * 251.
            Select Case cbxFormat.Text
                Case "MP4 iPod", "MP4 BlackBerry 8100", "MP4 BlackBerry 8800"
                    cbxVBitrate.Text = "512"
                Case "PMP AVC", "MP4 PSP 3.03 OE", "MP4 PSP 3.30", "MP4 iPod 640", "FLV"
                    cbxVBitrate.Text = "768"
                Case "MPEG-2 PAL", "MPEG-2 NTSC", "MPG"
                    cbxVBitrate.Text = "5008"
                Case Else
                    cbxVBitrate.Text = "1504"
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Audio bitrates in kbps for the chosen codec. PCM, NO and COPY get one numeric entry, so the
    ''' size can still be worked out: 48 kHz 16-bit stereo, 0, or the source's bitrate.
    ''' </summary>
    Private Sub SetABitrateList()
        Dim list() As Integer
        Select Case cbxACodec.Text
            Case "MP3 CBR", "MP3 ABR", "AAC LC" : list = New Integer() {32, 48, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320}
            Case "AAC HE" : list = New Integer() {16, 24, 32, 48, 64, 80, 96}
            Case "AAC HEv2" : list = New Integer() {16, 24, 32, 48}
            Case "MP2" : list = New Integer() {64, 96, 128, 160, 192, 224, 256, 320, 384}
            Case "AC3" : list = New Integer() {128, 160, 192, 224, 256, 320, 384, 448}
            ' 1536 comes from 48000 samples per second * 16 bits * 2 channels / 1000.
            Case "PCM" : list = New Integer() {1536}
            ' Val reads the number at the start of "128 Kbps"; an unknown bitrate gives 0.
            Case "COPY" : list = New Integer() {CInt(Val(pv.InputABitrate))}
            ' Unlisted codec names land here and get 0, so the list always has at least one item.
            Case Else : list = New Integer() {0}
        End Select
        cbxABitrate.Items.Clear()
        For Each b As Integer In list
            cbxABitrate.Items.Add(b)
        Next
    End Sub
    ''' <summary>
    ''' Needs SetABitrateList first, because setting index 0 on an empty list throws and that method
    ''' always adds an item. Codecs without a case below, such as PCM and COPY, keep that first and
    ''' only entry.
    ''' </summary>
    Private Sub SetABitrate()
        cbxABitrate.SelectedIndex = 0
        Select Case cbxACodec.Text
            ' Each default is a member of the matching array in SetABitrateList.
            Case "MP3 CBR", "MP3 ABR", "AAC LC" : cbxABitrate.Text = "128"
            Case "AAC HE" : cbxABitrate.Text = "48"
            Case "AAC HEv2" : cbxABitrate.Text = "32"
            Case "AC3" : cbxABitrate.Text = "192"
            Case "MP2" : cbxABitrate.Text = "224"
        End Select
    End Sub
    ''' <summary>
    ''' Locks the actions that would start or change an encode while a background job runs. Cancel
    ''' is relabelled to stop that job, and EnableButtons reverts each of these changes.
    ''' </summary>
    Private Sub DisableButtons()
        btnOk.Enabled = False
        btnCancel.Text = Lang.StopMenu
        btnEditAVS.Enabled = False
        btnSubtitles.Enabled = False
        btnSavePath.Enabled = False
        btnAudioPath.Enabled = False
        btnSaveAVS.Enabled = False
        btnPreview.Enabled = False
    End Sub
    ''' <summary>
    ''' Undoes DisableButtons when a background job ends, and puts the title back.
    ''' </summary>
    Private Sub EnableButtons()
        btnOk.Enabled = True
        btnCancel.Text = Lang.Cancel
        btnEditAVS.Enabled = True
        btnSubtitles.Enabled = True
        btnSavePath.Enabled = True
        btnAudioPath.Enabled = True
        btnSaveAVS.Enabled = True
        btnPreview.Enabled = True
        SetMeText(pv.Import)
    End Sub
    ''' <summary>
    ''' Sets starting values for the chosen denoiser, all inside the ranges SetDeNoiseList builds,
    ''' for example TemporalCleaner's 5 and 10 within 1 to 10 and 1 to 15. A type not named here
    ''' changes nothing.
    ''' </summary>
    Private Sub SetDeNoiseValues()
        If cbxDenoiseType.Text = "TemporalCleaner" Then
            cbxDeNoiseT.Text = "5"
            cbxDeNoiseS.Text = "10"
        End If
        If cbxDenoiseType.Text = "FluxSmooth" Then
            cbxDeNoiseT.Text = "7"
            cbxDeNoiseS.Text = "7"
        End If
        If cbxDenoiseType.Text = "Convolution3D" Then
            cbxDeNoiseString.Text = "movieLQ"
        End If
        If cbxDenoiseType.Text = "FFT3DFilter" Then
            cbxDeNoiseString.Text = "preset 1"
        End If
        If cbxDenoiseType.Text = "FFT3DGPU" Then
            cbxDeNoiseString.Text = "preset 2"
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the choices for the chosen denoiser and shows either the preset box or the two
    ''' numeric boxes. A type with no match leaves every list and visibility as it was.
    ''' </summary>
    Private Sub SetDeNoiseList()
        Dim value As Integer
        If cbxDenoiseType.Text = "Convolution3D" Then
            cbxDeNoiseString.Items.Clear()
            cbxDeNoiseString.Items.Add("movieHQ")
            cbxDeNoiseString.Items.Add("movieLQ")
            cbxDeNoiseString.Items.Add("animeHQ")
            cbxDeNoiseString.Items.Add("animeLQ")
            cbxDeNoiseString.Items.Add("animeBQ")
            cbxDeNoiseString.Items.Add("vhsBQ")
        End If
        If cbxDenoiseType.Text = "FFT3DFilter" Or cbxDenoiseType.Text = "FFT3DGPU" Then
            cbxDeNoiseString.Items.Clear()
            cbxDeNoiseString.Items.Add("preset 1")
            cbxDeNoiseString.Items.Add("preset 2")
            cbxDeNoiseString.Items.Add("preset 3")
        End If
        If cbxDenoiseType.Text = "TemporalCleaner" Or cbxDenoiseType.Text = "FluxSmooth" Then
            cbxDeNoiseT.Items.Clear()
            cbxDeNoiseS.Items.Clear()
            value = 1
            ' Loop Until stops once value reaches 11, so the temporal box holds 1 to 10; the
            ' spatial box below stops at 16 and holds 1 to 15.
            Do
                cbxDeNoiseT.Items.Add(value)
                value += 1
            Loop Until value = 11
            value = 1
            Do
                cbxDeNoiseS.Items.Add(value)
                value += 1
            Loop Until value = 16
        End If
        If cbxDenoiseType.Text = "TemporalCleaner" Then
            cbxDeNoiseString.Visible = False
            cbxDeNoiseS.Visible = True
            cbxDeNoiseT.Visible = True
        End If
        If cbxDenoiseType.Text = "FluxSmooth" Then
            cbxDeNoiseString.Visible = False
            cbxDeNoiseS.Visible = True
            cbxDeNoiseT.Visible = True
        End If
        If cbxDenoiseType.Text = "Convolution3D" Then
            cbxDeNoiseString.Visible = True
            cbxDeNoiseS.Visible = False
            cbxDeNoiseT.Visible = False
        End If
        If cbxDenoiseType.Text = "FFT3DFilter" Or cbxDenoiseType.Text = "FFT3DGPU" Then
            cbxDeNoiseString.Visible = True
            cbxDeNoiseS.Visible = False
            cbxDeNoiseT.Visible = False
        End If
    End Sub
    Private Sub SetSharpenValueList()
        ' All three boxes are cleared first, so a type without a case below leaves them empty.
        cbxSharpenString.Items.Clear()
        cbxSharpenT.Items.Clear()
        cbxSharpenS.Items.Clear()
        Select Case cbxSharpenType.Text
            Case "LimitedSharpen"
                For i As Integer = 1 To 4
                    cbxSharpenString.Items.Add("preset " & i)
                Next
            Case "SeeSaw"
                For i As Integer = 1 To 5
                    cbxSharpenString.Items.Add("preset " & i)
                Next
            Case "AviSynth"
                ' Counts a.b in tenths, resetting b to 0 and raising a when b reaches 10, and
                ' stops on reaching 1.1. The list therefore runs 0.1 to 1.0, which is ten entries.
                Dim b As Integer = 1
                Dim a As Integer = 0
                While Not (a = 1 And b = 1)
                    cbxSharpenString.Items.Add(a & "." & b)
                    b += 1
                    If b = 10 Then
                        a += 1
                        b = 0
                    End If
                End While
            Case "FFT3DFilter", "FFT3DGPU"
                ' The same counter stopped at 2.1 gives 0.1 to 2.0, which is twenty entries.
                Dim b As Integer = 1
                Dim a As Integer = 0
                While Not (a = 2 And b = 1)
                    cbxSharpenString.Items.Add(a & "." & b)
                    b += 1
                    If b = 10 Then
                        a += 1
                        b = 0
                    End If
                End While
            Case "WarpSharp", "MSharpen"
                ' Both boxes get 0 to 255, which is 256 entries each.
                Dim a As Integer = 0
                While a <= 255
                    cbxSharpenT.Items.Add(a)
                    cbxSharpenS.Items.Add(a)
                    a += 1
                End While
        End Select
        ' Only WarpSharp and MSharpen use the two numeric boxes; every other type, even an unknown
        ' one, shows the string box.
        Select Case cbxSharpenType.Text
            Case "WarpSharp", "MSharpen"
                cbxSharpenString.Visible = False
                cbxSharpenT.Visible = True
                cbxSharpenS.Visible = True
            Case Else
                cbxSharpenString.Visible = True
                cbxSharpenT.Visible = False
                cbxSharpenS.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' Defaults lie inside the lists SetSharpenValueList builds: 1.2 within 0.1 to 2.0, 0.5 within
    ''' 0.1 to 1.0, and 15 and 100 within 0 to 255.
    ''' </summary>
    Private Sub SetSharpenValue()
        Select Case cbxSharpenType.Text
            Case "FFT3DFilter", "FFT3DGPU"
                cbxSharpenString.Text = "1.2"
            Case "AviSynth"
                cbxSharpenString.Text = "0.5"
            Case "LimitedSharpen"
                cbxSharpenString.Text = "preset 1"
            Case "WarpSharp", "MSharpen"
                cbxSharpenT.Text = CStr(15)
                cbxSharpenS.Text = CStr(100)
            Case "SeeSaw"
                cbxSharpenString.Text = "preset 5"
        End Select
    End Sub
    ''' <summary>
    ''' With pv.ForceFilm set, 30.000 for MPG or 29.970 for the other formats is left out, which
    ''' matches the 24.000 that SetFrameRate then picks.
    ''' </summary>
    Private Sub SetFrameRateList()
        cbxFps.Items.Clear()
        Select Case cbxFormat.Text
            Case "MPEG-2 PAL", "AVI DV PAL"
                cbxFps.Items.Add("25.000")
            Case "AVI DV NTSC"
                cbxFps.Items.Add("29.970")
                cbxFps.Items.Add("30.000")
            Case "MPEG-2 NTSC"
                cbxFps.Items.Add("30.000")
            Case "MPG"
                cbxFps.Items.Add("24.000")
                cbxFps.Items.Add("25.000")
                If Not pv.ForceFilm Then cbxFps.Items.Add("30.000")
            Case Else
                cbxFps.Items.Add("15.000")
                cbxFps.Items.Add("23.976")
                cbxFps.Items.Add("23.980")
                cbxFps.Items.Add("24.000")
                cbxFps.Items.Add("25.000")
                If Not pv.ForceFilm Then cbxFps.Items.Add("29.970")
                cbxFps.Items.Add("30.000")
        End Select
    End Sub
    Private Sub SetFrameRate()
        Dim inputFps As Decimal = Calc.ConvertToDecimal(pv.InputFrameRate)
        Select Case cbxFormat.Text
            Case "MPEG-2 PAL", "AVI DV PAL"
                cbxFps.Text = "25.000"
            Case "AVI DV NTSC"
                cbxFps.Text = "29.970"
            Case "MPEG-2 NTSC"
                cbxFps.Text = "30.000"
            Case "MPG"
                Select Case Calc.ConvertToDecimal(pv.InputFrameRate)
                    ' For MPG, any rate at or below 23.976, or exactly 24, becomes 24.000. So a
                    ' 23.976 source gives 24.000 here, while the other formats keep 23.976.
                    Case Is <= 23.976, 24
                        cbxFps.Text = "24.000"
                    Case 25
                        cbxFps.Text = "25.000"
                    ' 29.97 or 30 gives 30.000, or 24.000 with ForceFilm, since 30.000 is then
                    ' missing from the list.
                    Case 29.97, 30
                        If pv.ForceFilm Then 'min from 29.97 & 23.976
                            cbxFps.Text = "24.000"
                        Else
                            cbxFps.Text = "30.000"
                        End If
                    ' Any other rate, such as 50, falls back to 25.000.
                    Case Else
                        cbxFps.Text = "25.000"
                End Select
            Case Else
                ' Cases are tried in order: an exact 23.976 or 23.98 keeps its own entry, while
                ' lower rates and exactly 24 go to 24.000.
                Select Case Calc.ConvertToDecimal(pv.InputFrameRate)
                    Case 23.976
                        cbxFps.Text = "23.976"
                    Case 23.98
                        cbxFps.Text = "23.980"
                    Case Is < 23.976, 24
                        cbxFps.Text = "24.000"
                    Case 25
                        cbxFps.Text = "25.000"
                    Case 29.97
                        If pv.ForceFilm Then 'min from 29.97 & 23.976
                            cbxFps.Text = "24.000"
                        Else
                            cbxFps.Text = "29.970"
                        End If
                    Case Else
                        cbxFps.Text = "25.000"
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' PMP AVC and the MPEG-2 and DV formats get one fixed rate each; FLV leaves out 48000.
    ''' </summary>
    Private Sub SetSampleRateList()
        cbxSampleRate.Items.Clear()
        Select Case cbxFormat.Text
            Case "PMP AVC"
                cbxSampleRate.Items.Add("44100")
            Case "MPEG-2 PAL", "MPEG-2 NTSC", "AVI DV PAL", "AVI DV NTSC"
                cbxSampleRate.Items.Add("48000")
            Case "FLV"
                cbxSampleRate.Items.Add("11025")
                cbxSampleRate.Items.Add("22050")
                cbxSampleRate.Items.Add("44100")
            Case Else
                cbxSampleRate.Items.Add("11025")
                cbxSampleRate.Items.Add("22050")
                cbxSampleRate.Items.Add("44100")
                cbxSampleRate.Items.Add("48000")
        End Select
    End Sub
    Private Sub SetSampleRate()
        Select Case cbxFormat.Text
            Case "FLV"
                ' The source rate is kept only when it is among the values its case accepts;
                ' otherwise FLV falls back to 44100 and the general case to 48000. For example, a
                ' 32000 source becomes 48000 for MP4.
                Select Case pv.InputSampleRate
                    Case "11025", "22050", "44100"
                        cbxSampleRate.Text = pv.InputSampleRate
                    Case Else
                        cbxSampleRate.Text = "44100"
                End Select
            Case "MPEG-2 PAL", "MPEG-2 NTSC", "AVI DV PAL", "AVI DV NTSC"
                cbxSampleRate.Text = "48000"
            Case "PMP AVC"
                cbxSampleRate.Text = "44100"
            Case Else
                Select Case pv.InputSampleRate
                    Case "22050", "48000", "44100"
                        cbxSampleRate.Text = pv.InputSampleRate
                    Case Else
                        cbxSampleRate.Text = "48000"
                End Select
        End Select
    End Sub
    Private Sub SetCLI()
        ' The command line is built only once a preset is chosen; x264 has its own builder, and
        ' every other codec goes through SetMencoderCLI.
        If cbxCodecPreset2.Text <> "" Then
            Select Case cbxCodec.Text
                Case "x264"
                    Setx264CLI()
                Case Else
                    SetMencoderCLI()
            End Select
        End If
    End Sub
End Class
