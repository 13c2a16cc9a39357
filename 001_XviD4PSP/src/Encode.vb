''' <summary>
''' Writes AviSynth scripts for an encoding job into the temp folder that Settings names, and runs a
''' few helper programs. GenAVS builds the main script in a fixed order: plugin loads, source clips,
''' the audio chain, the video filters, and then the mux and trim tail. MoveAVS later finds that
''' script by the output file's name and moves it. Smaller generators and rewriters produce or edit
''' fixed-name scripts (Gain.avs, fake.avs, info.avs, preview.avs, autocrop.avs) for measuring,
''' previewing and crop detection. Every writer uses Encoding.Default and overwrites any earlier
''' file of the same name.
''' </summary>
Public Class Encode
    ''' <summary>
    ''' Each Encode instance makes its own helper objects. Settings supplies the TempPath that every
    ''' script path is built from. Calc splits paths and "WxH"-style strings. Lang supplies the text
    ''' lines written above each script section.
    ''' </summary>
    Dim Settings As New Settings
    Dim Calc As New Calculate
    Dim dvd As New DVD
    Dim Lang As New Language

    ''' <summary>
    ''' Builds the full encoding script from the caller's choices. Each emitted AviSynth line
    ''' reassigns video or audio, and the script's result is its last expression, so the order of
    ''' the sections below decides what each filter receives. The script goes to TempPath under the
    ''' output file's base name with an .avs extension, which is where MoveAVS looks for it.
    ''' </summary>
    Sub GenAVS(ByVal FilePath As String, _
               ByVal FilesList As ArrayList, _
               ByVal VDecoder As String, _
               ByVal DeNoiseChecked As Boolean, _
               ByVal DeNoiseType As String, _
               ByVal DeNoiseString As String, _
               ByVal DeNoiseT As String, _
               ByVal DeNoiseS As String, _
               ByVal SharpenChecked As Boolean, _
               ByVal SharpenType As String, _
               ByVal SharpenT As String, _
               ByVal SharpenS As String, _
               ByVal DeInterlaceChecked As Boolean, _
               ByVal DeInterlaceType As String, _
               ByVal InputResolution As String, _
               ByVal OutputResolution As String, _
               ByVal Crop As String, _
               ByVal InputFrameRate As String, _
               ByVal Format As String, _
               ByVal Frames As Integer, _
               ByVal Trim As String, _
               ByVal OutputFrameRate As String, _
               ByVal InputACodec As String, _
               ByVal ColorMatrix As Boolean, _
               ByVal EnhancePAL As Boolean, _
               ByVal AChannels As Integer, _
               ByVal InputSampleRate As String, _
               ByVal OutputSampleRate As String, _
               ByVal FileOut As String, _
               ByVal Saturation As String, _
               ByVal Brightness As String, _
               ByVal Contrast As String, _
               ByVal Subtitles As String, _
               ByVal FilterResize As String, _
               ByVal audio As String, _
               ByVal SharpenString As String, _
               ByVal Gain As String, _
               ByVal Delay As Decimal, _
               ByVal ForceFilm As Boolean, _
               ByVal ADecoder As String, _
               ByVal OutputACodec As String, _
               ByVal Black As String, _
               ByVal index As String, _
               ByVal Interlace As String, _
               ByVal OutputVCodec As String)

        ' Append is False, so a script left by an earlier run for the same output name is
        ' replaced, not extended.
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\" & Calc.GetName(FileOut) & ".avs", False, System.Text.Encoding.Default)

        Dim WorkExt As String = Calc.GetExtension(FilePath).ToUpper
        Dim AudioExt As String = Calc.GetExtension(audio)
        Dim WriteAudio As Boolean = True
        ' With "NO" or "COPY" no audio lines are written at all, and the script ends with "Return
        ' video" instead of AudioDub.
        If OutputACodec = "NO" Or OutputACodec = "COPY" Then WriteAudio = False
        Dim CropL As Integer
        Dim CropR As Integer
        Dim CropT As Integer
        Dim CropB As Integer
        Dim BlackSize As Size
        Dim InFile As String
        Dim InFiles As String
        Dim OutFile As String
        Dim OutFiles As String
        Dim InString As String
        Dim OutString As String
        Dim QTSpecial As String
        Dim PlusFiles As Integer
        Dim OutputRes As Size
        Dim WorkC As Integer
        Dim FFT3DLoaded As Boolean = False
        ' Every loadplugin and Import line goes into the header before any clip is opened, because
        ' a filter can only be called after its plugin is loaded.
        StreamToAVS.WriteLine(Lang.LoadPlugins)
        'set script header
        If VDecoder = "MPEG2Source" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
        If Subtitles <> "" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\VSFilter.dll"")")
        If ColorMatrix = True Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\ColorMatrix.dll"")")
        If EnhancePAL = True Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\EnhancePAL.dll"")")
        If ADecoder = "NicAC3Source" Or ADecoder = "NicDTSSource" Or ADecoder = "NicMPASource" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")
        If VDecoder = "QTInput" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\QTSource.dll"")")
        ' The DLL name is taken straight from DeInterlaceType, so that string must match a file
        ' name in AviSynthPlugins. Only "TomsMoComp" and "Decomb" get a filter call further down.
        If DeInterlaceChecked = True Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\" & DeInterlaceType & ".dll"")")
        FFT3DLoaded = False
        'set denoiser header
        If DeNoiseChecked = True Then
            If DeNoiseType = "TemporalCleaner" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\TemporalCleaner.dll"")")
            If DeNoiseType = "FluxSmooth" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\FluxSmooth.dll"")")
            If DeNoiseType = "Convolution3D" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\Convolution3d.dll"")")
            'FFT3DFilter denoise
            If DeNoiseType = "FFT3DFilter" Then
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\fft3dfilter.dll"")")
                ' FFT3DLoaded records that the denoise branch already loaded an FFT3D plugin. The
                ' sharpen branch checks it, so with FFT3DFilter chosen for both, fft3dfilter.dll
                ' is loaded only once.
                FFT3DLoaded = True
            End If
            If DeNoiseType = "FFT3DGPU" Then
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\FFT3dGPU.dll"")")
                FFT3DLoaded = True
            End If
        End If
        'set sharpener header
        If SharpenChecked = True Then
            If SharpenType = "SeeSaw" Then
                ' SeeSaw is a script function, so its helper DLLs must be loaded before the Import
                ' line that defines it.
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\MaskTools.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\RemoveGrain.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\Repair.dll"")")
                StreamToAVS.WriteLine("Import(""" & Application.StartupPath & "\apps\AviSynthPlugins\SeeSaw.avs"")")
            End If
            If SharpenType = "LimitedSharpen" Then
                ' LimitedSharpenFaster.avs likewise needs both MaskTools generations, WarpSharp
                ' and RemoveGrain loaded ahead of its Import.
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\MaskTools.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\WarpSharp.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\mt_masktools.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\RemoveGrain.dll"")")
                StreamToAVS.WriteLine("Import(""" & Application.StartupPath & "\apps\AviSynthPlugins\LimitedSharpenFaster.avs"")")
            End If
            If SharpenType = "MSharpen" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\MSharpen.dll"")")
            If SharpenType = "WarpSharp" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\WarpSharp.dll"")")
            'FFT3DFilter sharpen
            If SharpenType = "FFT3DFilter" And FFT3DLoaded = False Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\fft3dfilter.dll"")")
            If SharpenType = "FFT3DGPU" And FFT3DLoaded = False Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\FFT3dGPU.dll"")")
        End If
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.LoadVideoAndAudio)
        'set input+audio source
        OutString = ""
        ' Only DirectShowSource gets the fps and convertfps arguments; OutString stays empty for
        ' every other decoder.
        If VDecoder = "DirectShowSource" Then OutString = ", fps=" & InputFrameRate & ", convertfps=true"

        InFile = ""
        If VDecoder <> "MPEG2Source" Then
            InFile = "video = " & VDecoder & "(""" & FilePath & """, audio=false" & OutString & ")"
            ' For a multi-file job the clips are joined with AviSynth's "+" splice. The first list
            ' entry is skipped because FilePath already opens the line. Example: FilePath a.avi
            ' with list [a.avi, b.avi] gives video = AVISource("a.avi", audio=false) +
            ' AVISource("b.avi", audio=false).
            If FilesList.Count > 1 Then
                For Each InFiles In FilesList
                    ' PlusFiles starts at the Integer default of 0, so the first pass counts 1 and
                    ' is skipped by the > 1 test.
                    PlusFiles = PlusFiles + 1
                    If PlusFiles > 1 Then InFile = InFile & " + " & VDecoder & "(""" & InFiles & """, audio=false" & OutString & ")"
                Next
            End If
        Else
            ' MPEG2Source needs an index file. A .d2v input is opened directly; otherwise the
            ' index argument plus ".d2v" is used, and only FilePath, never FilesList, is
            ' considered here.
            If WorkExt = "D2V" Then
                InFile = "video = " & VDecoder & "(""" & FilePath & """,cpu=0)"
            Else
                InFile = "video = " & VDecoder & "(""" & index & ".d2v"",cpu=0)"
            End If
        End If
        StreamToAVS.WriteLine(InFile)
        'audio
        If WriteAudio = True Then

            ' OutString is recomputed for the audio decoder, because the video branch may have set
            ' it for a different decoder.
            InString = ""
            If ADecoder <> "DirectShowSource" Then OutString = "" Else OutString = ", fps=" & InputFrameRate & ", convertfps=true"
            ' When no separate audio file is given and DirectShowSource reads the audio from the
            ' video file itself, video=false keeps that call from decoding video too.
            If ADecoder = "DirectShowSource" And audio = "" Then InString = ", video=false"
            ' From here on audio holds a path, never empty. The MPEG2 delay lookup below therefore
            ' reads FilePath when no audio file was given.
            If audio = "" Then audio = FilePath
            QTSpecial = ""
            If ADecoder = "QTInput" Then QTSpecial = ", audio=true"
            OutFile = ""
            ' Example: ADecoder "NicAC3Source" with audio "x.ac3" gives audio =
            ' NicAC3Source("x.ac3").
            OutFile = "audio = " & ADecoder & "(""" & audio & """" & InString & QTSpecial & OutString & ")"
            'multiple output
            If FilesList.Count > 1 And VDecoder <> "MPEG2Source" Then
                For Each OutFiles In FilesList
                    ' WorkC also starts at 0 and skips the first list entry, matching the video
                    ' loop.
                    WorkC = WorkC + 1
                    If WorkC > 1 And ADecoder <> "NicAC3Source" And ADecoder <> "NicDTSSource" And ADecoder <> "NicMPASource" Then OutFile = OutFile & " + " & ADecoder & "(""" & OutFiles & """" & InString & QTSpecial & OutString & ")"
                Next
            End If
            StreamToAVS.WriteLine(OutFile)

            ' These decoders hand back a clip that can carry video; KillVideo leaves only the
            ' audio track before it is mixed and later dubbed onto video.
            If ADecoder = "QTInput" Or ADecoder = "AVIFileSource" Or ADecoder = "AVISource" Or ADecoder = "OpenDMLSource" Then
                StreamToAVS.WriteLine("audio = KillVideo(audio)")
            End If
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.DetectAudioChannels)
            ' channels is read once, before any mixing, so every later ternary tests the source
            ' channel count, not the count after downmixing.
            StreamToAVS.WriteLine("channels = Audiochannels(audio)")
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.TryApply & " DolbySurround Downmix II")
            ' The surround mix works on a float copy (daudio). Only the channels >= 5 case
            ' replaces audio with the two-channel merge l and r; 1, 2, 3 and 4 channels keep audio
            ' unchanged at this step.
            StreamToAVS.WriteLine("daudio=ConvertAudioToFloat(audio)")
            StreamToAVS.WriteLine("fl = (channels>=1) ? GetChannel(daudio, 1) : 0")
            StreamToAVS.WriteLine("fr = (channels>=2) ? GetChannel(daudio, 2) : 0")
            StreamToAVS.WriteLine("c = (channels>=3) ? GetChannel(daudio, 3) : 0")
            StreamToAVS.WriteLine("sl = (channels>=5) ? GetChannel(daudio, 5) : 0")
            ' sr is set twice. With six channels it is channel 6; with five channels the second
            ' line overwrites it with channel 5, the same channel sl reads.
            StreamToAVS.WriteLine("sr = (channels==6) ? GetChannel(daudio, 6) : 0")
            StreamToAVS.WriteLine("sr = (channels==5) ? GetChannel(daudio, 5) : sr")
            ' Each output side mixes the surround pair, scaled by the fixed weights, with its
            ' front channel and the centre. The left surround mix is sign-inverted with
            ' Amplify(-1.0) before it is added, while the right one is not.
            StreamToAVS.WriteLine("ssl = (channels>=5) ? MixAudio(sl, sr, 0.2818, 0.1627).Amplify(-1.0) : 0")
            StreamToAVS.WriteLine("fl_c = (channels>=5) ? MixAudio(fl, c, 0.3254, 0.2301) : 0")
            StreamToAVS.WriteLine("ssr = (channels>=5) ? MixAudio(sl, sr, 0.1627, 0.2818) : 0")
            StreamToAVS.WriteLine("fr_c = (channels>=5) ? MixAudio(fr, c, 0.3254, 0.2301) : 0")
            StreamToAVS.WriteLine("l = (channels>=5) ? MixAudio(ssl, fl_c, 1.0, 1.0) : 0")
            StreamToAVS.WriteLine("r = (channels>=5) ? MixAudio(ssr, fr_c, 1.0, 1.0) : 0")
            StreamToAVS.WriteLine("audio = (channels>=5) ? MergeChannels(l, r) : audio")
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.RemovePossibleLFE)
            ' A three-channel source keeps only its first two channels; the third is dropped.
            StreamToAVS.WriteLine("l_ch = (channels==3) ? GetChannel(audio, 1) : 0")
            StreamToAVS.WriteLine("r_ch = (channels==3) ? GetChannel(audio, 2) : 0")
            StreamToAVS.WriteLine("audio = (channels==3) ? MergeChannels(l_ch, r_ch) : audio")

            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.AudioBitsCorrection)
            ' Audio is forced to 16 bit only when it is not already 16 bit, so the float data from
            ' the downmix is converted back here.
            StreamToAVS.WriteLine("audio = (Audiobits(audio)==16) ? audio : audio.ConvertAudioTo16bit()")
            ' For MPEG2 jobs the Delay argument is ignored and replaced by Calc.GetDelay of the
            ' audio path, which by now is never empty.
            If VDecoder = "MPEG2Source" Then Delay = Calc.GetDelay(audio)
            If Delay <> 0 Then
                ' Delay arrives in milliseconds and DelayAudio takes seconds. Example: 120 becomes
                ' 0.12.
                Delay = Delay / 1000
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.CorrectDelay)
                ' Replace turns a comma decimal separator from the current culture into the dot
                ' the script syntax needs. For example, "0,12" becomes "0.12".
                StreamToAVS.WriteLine("audio = audio.DelayAudio(" & Delay.ToString.Replace(",", ".") & ")")
            End If
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.SampleOfCorrectResample)
            ' OutputSampleRate is inserted as text in both places, so SSRC runs only when the
            ' source rate differs. For example, a 48000 source with "44100" resamples, and "48000"
            ' passes through.
            StreamToAVS.WriteLine("audio = (Audiorate(audio)==" & OutputSampleRate & ") ? audio : audio.SSRC(" & OutputSampleRate & ")")

            If Format = "PMP AVC" Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.MonoSoundCheck)
                ' For the PMP AVC format a mono track is duplicated into two channels; channels
                ' still holds the source count read above.
                StreamToAVS.WriteLine("audio = (channels==1) ? MergeChannels(audio, audio) : audio")
            End If
            ' This is a string comparison, so only the exact text "0.0" skips the gain line. A
            ' gain of "0" would still write AmplifydB(audio, 0). SetGainInAVS skips its own insert
            ' when this line is already present.
            If Gain <> "0.0" Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.SetVolumeGain)
                StreamToAVS.WriteLine("audio = AmplifydB(audio, " & Gain & ")")
            End If
        End If
        ' Interlaced sources that are not deinterlaced are split into fields here. Resize and crop
        ' below then work on half-height fields, and Weave re-joins them near the end.
        If Interlace = "TFF" Or Interlace = "BFF" Or Interlace = "Interlaced" Then
            If DeInterlaceChecked = False Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine("video = SeparateFields(video)")
            End If
        End If
        'about invalid resolution
        If Calc.IsValid8(Calc.GetW(InputResolution, "x")) = False Or Calc.IsValid8(Calc.GetH(InputResolution, "x")) = False Then
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine("video = video.BicubicResize(" & Calc.GetValid16(Calc.GetW(InputResolution, "x")) & ", " & Calc.GetValid8(Calc.GetH(InputResolution, "x")) & ")")
        End If
        If DeInterlaceChecked = True Then
            'remove interlace from source
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.RemoveInterlaceEffect)
            ' Any other DeInterlaceType loads its DLL in the header but gets no filter call here.
            If DeInterlaceType = "TomsMoComp" Then StreamToAVS.WriteLine("video = video.TomsMoComp(1,5,1)")
            If DeInterlaceType = "Decomb" Then StreamToAVS.WriteLine("video = video.FieldDeinterlace()")
        End If
        If ColorMatrix = True Then
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.EnhanceDVDcolors)
            StreamToAVS.WriteLine("video = video.ColorMatrix()")
        End If
        If EnhancePAL = True Then
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.RemovePALSECAMTapeArtefacts)
            ' EnhancePAL is fed YUY2, so the clip is converted first unless it already is YUY2.
            StreamToAVS.WriteLine("video = (isYUY2(video)==false) ? ConvertToYUY2(video) : video")
            StreamToAVS.WriteLine("video = video.EnhancePAL()")
        End If
        'set denoise value
        If DeNoiseChecked = True Then
            If DeNoiseType = "TemporalCleaner" Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.RemoveNoise)
                ' TemporalCleaner also runs on YUY2 and so must come before the YV12 conversion
                ' below. That is why it is handled apart from the other denoisers.
                StreamToAVS.WriteLine("video = (isYUY2(video)==false) ? ConvertToYUY2(video) : video")
                StreamToAVS.WriteLine("video = video.TemporalCleaner (ythresh=" & DeNoiseT & ", cthresh=" & DeNoiseS & ")")
            End If
        End If
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.SampleOfCorrectColorConversion)
        ' From here on the clip is YV12. FluxSmooth, Convolution3D, FFT3D and all sharpeners below
        ' are written after this line; TemporalCleaner and EnhancePAL above get YUY2.
        StreamToAVS.WriteLine("video = (isYV12(video)==false) ? ConvertToYV12(video) : video")
        'denoise on YV12
        If DeNoiseChecked = True Then
            ' TemporalCleaner already wrote its own caption above, so the caption is written here
            ' only for the other types.
            If DeNoiseType <> "TemporalCleaner" Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.RemoveNoise)
            End If
            If DeNoiseType = "FluxSmooth" Then StreamToAVS.WriteLine("video = video.FluxSmoothST(" & DeNoiseT & "," & DeNoiseS & ")")
            If DeNoiseType = "Convolution3D" Then StreamToAVS.WriteLine("video = video.Convolution3d(""" & DeNoiseString & """)")
            'FFT3D denoise
            If DeNoiseType = "FFT3DFilter" Or DeNoiseType = "FFT3DGPU" Then
                ' The FFT3D plugins share call syntax, so DeNoiseType is used as the function
                ' name. Preset 3 writes three calls with separate sigma values for planes 0, 1 and
                ' 2, and any other preset string writes no call.
                If DeNoiseString = "preset 1" Then StreamToAVS.WriteLine("video = video." & DeNoiseType & "(sigma=2, plane=4)")
                If DeNoiseString = "preset 2" Then StreamToAVS.WriteLine("video = video." & DeNoiseType & "(sigma=3)")
                If DeNoiseString = "preset 3" Then
                    StreamToAVS.WriteLine("video = video." & DeNoiseType & "(sigma=2, plane=0)")
                    StreamToAVS.WriteLine("video = video." & DeNoiseType & "(sigma=3, plane=1)")
                    StreamToAVS.WriteLine("video = video." & DeNoiseType & "(sigma=3, plane=2)")
                End If
            End If
        End If
        'set sharpen value
        If SharpenChecked = True Then
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.EnhanceSharpness)
            If SharpenType = "SeeSaw" Then
                ' Only "preset 1" to "preset 5" produce a call. Any other SharpenString leaves
                ' just the caption line, and the clip passes through unsharpened.
                Select Case SharpenString
                    Case "preset 1"
                        StreamToAVS.WriteLine("video = video.SeeSaw(NRlimit=0, NRlimit2=5, Sstr=2.40, Szp=1, Slimit=50, Sdamplo=16, Spower=1, sootheT=95, SdampHi=29)")
                    Case "preset 2"
                        StreamToAVS.WriteLine("video = video.SeeSaw(NRlimit=0, NRlimit2=5, Sstr=2.40, Szp=1, Slimit=50, Sdamplo=16, Spower=2, sootheT=95, SdampHi=29)")
                    Case "preset 3"
                        StreamToAVS.WriteLine("video = video.SeeSaw(NRlimit=3, NRlimit2=4, Sstr=1.5, Slimit=5, Spower=3, Sdamplo=6, Szp=16)")
                    Case "preset 4"
                        StreamToAVS.WriteLine("video = video.SeeSaw(NRlimit=3, NRlimit2=4, Sstr=1.5, Slimit=5, Spower=4, Sdamplo=6, Szp=16)")
                    Case "preset 5"
                        StreamToAVS.WriteLine("video = video.SeeSaw(NRlimit=3, NRlimit2=4, Sstr=1.5, Slimit=5, Spower=5, Sdamplo=6, Szp=16)")
                End Select
            End If
            If SharpenType = "LimitedSharpen" Then
                ' LimitedSharpenFaster has four presets. As with SeeSaw, an unknown preset string
                ' writes nothing after the caption.
                Select Case SharpenString
                    Case "preset 1"
                        StreamToAVS.WriteLine("video = video.LimitedSharpenFaster(Smode=4)")
                    Case "preset 2"
                        StreamToAVS.WriteLine("video = video.LimitedSharpenFaster(ss_x=1.0,ss_y=1.0,Smode=4,strength=120,soft=30)")
                    Case "preset 3"
                        StreamToAVS.WriteLine("video = video.LimitedSharpenFaster(Smode=4,Lmode=3,strength=1000,special=true,wide=true)")
                    Case "preset 4"
                        StreamToAVS.WriteLine("video = video.LimitedSharpenFaster(2)")
                End Select
            End If
            ' For the built-in Sharpen, SharpenString is pasted in as the argument text itself,
            ' not as a preset name.
            If SharpenType = "AviSynth" Then StreamToAVS.WriteLine("video = video.Sharpen(" & SharpenString & ")")
            ' MSharpen and WarpSharp take their two numbers from SharpenT and SharpenS as text;
            ' the trailing MSharpen flags are fixed.
            If SharpenType = "MSharpen" Then StreamToAVS.WriteLine("video = video.MSharpen(" & SharpenT & "," & SharpenS & ",true,false,false)")
            If SharpenType = "WarpSharp" Then StreamToAVS.WriteLine("video = video.WarpSharp(" & SharpenT & ", " & SharpenS & ")")
            'FFT3DFilter sharpen
            If SharpenType = "FFT3DFilter" Or SharpenType = "FFT3DGPU" Then StreamToAVS.WriteLine("video = video." & SharpenType & "(bt=-1, sharpen=" & SharpenString & ")")
        End If
        ' Tweak is written only with the arguments that differ from their neutral text, joined by
        ' ", ". Example: Saturation "1.2", Brightness "0", Contrast "1.1" adds "sat=1.2", then ",
        ' " because Contrast differs, skips bright, and adds "cont=1.1", giving Tweak(sat=1.2,
        ' cont=1.1).
        If Saturation <> "1.0" Or Brightness <> "0" Or Contrast <> "1.0" Then
            Dim TweakString As String = ""
            If Saturation <> "1.0" Then
                TweakString = TweakString & "sat=" & Saturation
                If Brightness <> "0" Or Contrast <> "1.0" Then TweakString = TweakString & ", "
            End If
            If Brightness <> "0" Then
                TweakString = TweakString & "bright=" & Brightness
                If Contrast <> "1.0" Then TweakString = TweakString & ", "
            End If
            If Contrast <> "1.0" Then
                TweakString = TweakString & "cont=" & Contrast
            End If
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.EnhanceBrConSat)
            StreamToAVS.WriteLine("video = video.Tweak(" & TweakString & ")")
        End If
        'crop + resize
        CropL = Calc.GetW(Crop, "x")
        ' Crop is split on "x" into four values, read in the order left, right, top, bottom. Black
        ' gives the border width and height added on each side.
        CropR = Calc.GetH(Crop, "x")
        CropT = Calc.GetBW(Crop, "x")
        CropB = Calc.GetBH(Crop, "x")
        BlackSize.Width = Calc.GetW(Black, "x")
        BlackSize.Height = Calc.GetH(Black, "x")
        ' The crop and resize block is written whenever the size changes, any crop side is set, or
        ' borders are requested. With none of these, no resize call appears at all.
        If InputResolution <> OutputResolution Or CropL <> 0 Or CropR <> 0 Or CropT <> 0 Or CropB <> 0 Or BlackSize.Width <> 0 Or BlackSize.Height <> 0 Then
            OutputRes.Width = Calc.GetW(OutputResolution, "x")
            OutputRes.Height = Calc.GetH(OutputResolution, "x")
            If Interlace = "TFF" Or Interlace = "BFF" Or Interlace = "Interlaced" Then
                If DeInterlaceChecked = False Then
                    ' "/" is floating division, and assigning the result to an Integer rounds half
                    ' to even. A field crop of 5 becomes 2, while 7 becomes 4. Widths and left or
                    ' right crops are not touched.
                    OutputRes.Height = OutputRes.Height / 2
                    If CropT <> 0 Then CropT = CropT / 2
                    If CropB <> 0 Then CropB = CropB / 2
                    If BlackSize.Height <> 0 Then BlackSize.Height = BlackSize.Height / 2
                End If
            End If
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.ChangeMovieResolution)
            If CropL <> 0 Or CropR <> 0 Or CropT <> 0 Or CropB <> 0 Then
                ' AviSynth Crop takes left, top, then right and bottom as negative numbers. Only CropT
                ' and CropB are vertical, and only they are halved for fields.
                StreamToAVS.WriteLine("video = video.Crop(" & CropL & ", " & CropT & ", -" & CropR & ", -" & CropB & ")")
            End If
            If FilterResize = "BicubicResize+" Then
                ' The resize target is the output size minus both borders, so AddBorders below
                ' restores the exact output size. Example: output 720x576 interlaced with Black
                ' 0x40 gives a field height of 288 and a border of 20. That resizes to 720x248,
                ' and the borders bring it back to 288 before Weave.
                StreamToAVS.WriteLine("video = video.BicubicResize(" & OutputRes.Width - BlackSize.Width * 2 & ", " & OutputRes.Height - BlackSize.Height * 2 & ",0,0.75)")
            Else
                StreamToAVS.WriteLine("video = video." & FilterResize & "(" & OutputRes.Width - BlackSize.Width * 2 & ", " & OutputRes.Height - BlackSize.Height * 2 & ")")
            End If
            If BlackSize.Width <> 0 Or BlackSize.Height <> 0 Then
                ' Borders are added equally on left and right and on top and bottom, using the
                ' possibly halved height.
                StreamToAVS.WriteLine("video = video.AddBorders(" & BlackSize.Width & ", " & BlackSize.Height & ", " & BlackSize.Width & ", " & BlackSize.Height & ")")
            End If
        End If
        If Interlace = "TFF" Or Interlace = "BFF" Or Interlace = "Interlaced" Then
            If DeInterlaceChecked = False Then
                StreamToAVS.WriteLine()
                ' Weave re-joins the fields split off earlier, so every filter in between ran per
                ' field.
                StreamToAVS.WriteLine("video = Weave(video)")
            End If
        End If
        'add subtitles
        If Subtitles <> "" Then
            Dim SubExt As Object = Calc.GetExtension(Subtitles)
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.AddSubtitles)
            ' An .idx file goes to VobSub and any other extension to TextSub; both come from the
            ' VSFilter DLL loaded in the header. SubExt is an Object, so the comparison is
            ' late-bound.
            If SubExt = "IDX" Then
                StreamToAVS.WriteLine("video = video.VobSub(""" & Subtitles & """)")
            Else
                StreamToAVS.WriteLine("video = video.TextSub(""" & Subtitles & """)")
            End If
        End If
        If InputFrameRate <> OutputFrameRate Then
            ' And binds tighter than Or, so this reads (ForceFilm And OutputFrameRate <> "23.976")
            ' Or Not ForceFilm. With ForceFilm set and a "23.976" target, no ChangeFPS is written.
            ' Both rates are compared as text.
            If ForceFilm = True And OutputFrameRate <> "23.976" Or ForceFilm = False Then
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.SampleOfCorrectFrameRateChange)
                StreamToAVS.WriteLine("video = video.ChangeFPS(" & OutputFrameRate & ")")
            End If
        End If
        If WriteAudio = True Then
            StreamToAVS.WriteLine()

            StreamToAVS.WriteLine(Lang.MuxVideoAndAudio)
            ' AudioDub is a bare expression, so its result becomes the implicit last clip that a
            ' following Trim acts on and that the script returns.
            StreamToAVS.WriteLine("AudioDub(video, audio)")
        End If
        If Trim <> "" Then
            ' Trim is read as "start:end" and split on ":" into the two frame numbers.
            Dim Tr As Integer = Calc.GetW(Trim, ":")
            Dim EndTr As Integer = Calc.GetH(Trim, ":")
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.TrimMovieLength)


            If WriteAudio = False Then
                ' Without audio the trimmed clip is reassigned to video, because the script ends
                ' with "Return video".
                StreamToAVS.WriteLine("video = video.Trim(" & Tr & "," & EndTr & ")")
            Else

                ' With audio this bare Trim cuts the dubbed clip, so sound and picture are trimmed
                ' together.
                StreamToAVS.WriteLine("Trim(" & Tr & "," & EndTr & ")")
            End If
        End If
        If WriteAudio = False Then
            StreamToAVS.WriteLine()
            ' Without this explicit return, the result would be the last bare expression, and no
            ' such line is written when audio is off.
            StreamToAVS.WriteLine("Return video")
        End If
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Wraps an existing script by importing it and cuts it to its first frames. It writes
    ''' Gain.avs, the same file GenGainAVS produces, so whichever runs last wins.
    ''' </summary>
    Sub RegenGainAVS(ByVal FilePath As String, ByVal Frames As Integer)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\Gain.avs", False, System.Text.Encoding.Default)
        StreamToAVS.WriteLine("Import(""" & FilePath & """)")
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.TrimMovieLength)
        Dim TrimFrames As Integer = 10000
        ' The frame limit is the smaller of Frames and 10000. Example: Frames 2500 gives
        ' Trim(0,2500), and 50000 gives Trim(0,10000).
        If Frames < 10000 Then TrimFrames = Frames
        StreamToAVS.WriteLine("Trim(0," & TrimFrames & ")")
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Writes fake.avs: the source video with a silent stereo track at SampleRate dubbed on, cut to
    ''' its first frames. GenTextAVS writes the same file name.
    ''' </summary>
    Sub GenFakeSoundAVS(ByVal FilePath As String, ByVal SampleRate As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\fake.avs", False, System.Text.Encoding.Default)
        Dim WorkExt As String = Calc.GetExtension(FilePath)
        ' A .d2v path opens through MPEG2Source; everything else goes through DirectShowSource
        ' with convertfps.
        If WorkExt = "D2V" Then
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
            StreamToAVS.WriteLine("video = MPEG2Source(""" & FilePath & """,cpu=0)")
        Else
            StreamToAVS.WriteLine("video = DirectShowSource(""" & FilePath & """, convertfps=true)")
        End If
        ' The Tone type is "silence", so its frequency and level give no audible sound; only the
        ' sample rate and two channels shape the track.
        StreamToAVS.WriteLine("audio = Tone(0.5, 440, " & SampleRate & ", 2, ""silence"", 1.0)")
        StreamToAVS.WriteLine("AudioDub(video, audio)")
        ' Trim(0,10) keeps frames 0 through 10.
        StreamToAVS.WriteLine("Trim(0,10)")
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Writes Gain.avs with the same source, downmix, 16-bit and mono steps as GenAVS. It adds no
    ''' delay, resample, gain or video filters, and is cut to at most 10000 frames. Unlike GenAVS,
    ''' only FilePath is opened, never the rest of a file list.
    ''' </summary>
    Sub GenGainAVS(ByVal FilePath As String, _
               ByVal VDecoder As String, _
               ByVal FrameRate As String, _
               ByVal Format As String, _
               ByVal Frames As Integer, _
               ByVal AChannels As Integer, _
               ByVal audio As String, _
               ByVal FileOut As String, _
               ByVal ADecoder As String, _
               ByVal index As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\Gain.avs", False, System.Text.Encoding.Default)
        Dim WorkExt As String = Calc.GetExtension(FilePath).ToUpper
        Dim AudioExt As String = ""
        AudioExt = Calc.GetExtension(audio)
        StreamToAVS.WriteLine(Lang.LoadPlugins)
        'set script header
        If VDecoder = "MPEG2Source" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
        If VDecoder = "QTInput" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\QTSource.dll"")")
        If ADecoder = "NicAC3Source" Or ADecoder = "NicDTSSource" Or ADecoder = "NicMPASource" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")

        Dim Interlaced As Boolean = False
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.LoadVideoAndAudio)
        ' Non-MPEG2 decoders open FilePath with audio=false, without the fps arguments GenAVS
        ' gives DirectShowSource.
        If VDecoder <> "MPEG2Source" Then
            StreamToAVS.WriteLine("video = " & VDecoder & "(""" & FilePath & """, audio=false)")
        Else
            If WorkExt = "D2V" Then
                StreamToAVS.WriteLine("video = " & VDecoder & "(""" & FilePath & """,cpu=0)")
            Else
                If WorkExt = "D2V" Then
                    StreamToAVS.WriteLine("video = " & VDecoder & "(""" & FilePath & """,cpu=0)")
                Else
                    StreamToAVS.WriteLine("video = " & VDecoder & "(""" & index & ".d2v"",cpu=0)")
                End If
            End If
        End If
        Dim InString As String = ""
        ' As in GenAVS, DirectShowSource reading audio from the video file gets video=false, and
        ' an empty audio path falls back to FilePath.
        If ADecoder = "DirectShowSource" And audio = "" Then InString = ", video=false"
        If audio = "" Then audio = FilePath
        StreamToAVS.WriteLine("audio = " & ADecoder & "(""" & audio & """" & InString & ")")
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.DetectAudioChannels)
        StreamToAVS.WriteLine("channels = Audiochannels(audio)")
        StreamToAVS.WriteLine()
        ' The channel logic matches GenAVS: more than four channels are mixed to two, and three
        ' are cut to the first two.
        StreamToAVS.WriteLine(Lang.TryApply & " DolbySurround Downmix II")
        StreamToAVS.WriteLine("daudio=ConvertAudioToFloat(audio)")
        StreamToAVS.WriteLine("fl = (channels>=1) ? GetChannel(daudio, 1) : 0")
        StreamToAVS.WriteLine("fr = (channels>=2) ? GetChannel(daudio, 2) : 0")
        StreamToAVS.WriteLine("c = (channels>=3) ? GetChannel(daudio, 3) : 0")
        StreamToAVS.WriteLine("sl = (channels>=5) ? GetChannel(daudio, 5) : 0")
        StreamToAVS.WriteLine("sr = (channels==6) ? GetChannel(daudio, 6) : 0")
        StreamToAVS.WriteLine("sr = (channels==5) ? GetChannel(daudio, 5) : sr")
        StreamToAVS.WriteLine("ssl = (channels>=5) ? MixAudio(sl, sr, 0.2818, 0.1627).Amplify(-1.0) : 0")
        StreamToAVS.WriteLine("fl_c = (channels>=5) ? MixAudio(fl, c, 0.3254, 0.2301) : 0")
        StreamToAVS.WriteLine("ssr = (channels>=5) ? MixAudio(sl, sr, 0.1627, 0.2818) : 0")
        StreamToAVS.WriteLine("fr_c = (channels>=5) ? MixAudio(fr, c, 0.3254, 0.2301) : 0")
        StreamToAVS.WriteLine("l = (channels>=5) ? MixAudio(ssl, fl_c, 1.0, 1.0) : 0")
        StreamToAVS.WriteLine("r = (channels>=5) ? MixAudio(ssr, fr_c, 1.0, 1.0) : 0")
        StreamToAVS.WriteLine("audio = (channels>=5) ? MergeChannels(l, r) : audio")
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.RemovePossibleLFE)
        StreamToAVS.WriteLine("l_ch = (channels==3) ? GetChannel(audio, 1) : 0")
        StreamToAVS.WriteLine("r_ch = (channels==3) ? GetChannel(audio, 2) : 0")
        StreamToAVS.WriteLine("audio = (channels==3) ? MergeChannels(l_ch, r_ch) : audio")

        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.AudioBitsCorrection)
        StreamToAVS.WriteLine("audio = (Audiobits(audio)==16) ? audio : audio.ConvertAudioTo16bit()")

        ' Mono doubling runs only for PMP AVC, after the 16-bit conversion, just as in GenAVS.
        If Format = "PMP AVC" Then
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.MonoSoundCheck)
            StreamToAVS.WriteLine("audio = (channels==1) ? MergeChannels(audio, audio) : audio")
        End If
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.MuxVideoAndAudio)
        StreamToAVS.WriteLine("AudioDub(video, audio)")
        StreamToAVS.WriteLine()
        StreamToAVS.WriteLine(Lang.TrimMovieLength)
        ' Same cap as RegenGainAVS: at most 10000 frames, or Frames if fewer.
        Dim TrimFrames As Integer = 10000
        If Frames < 10000 Then TrimFrames = Frames
        StreamToAVS.WriteLine("Trim(0," & TrimFrames & ")")
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the script GenAVS wrote for FileName, found by its base name under TempPath, to
    ''' NewPath. Any existing target is deleted first, because File.Move throws when the destination
    ''' exists.
    ''' </summary>
    Sub MoveAVS(ByVal FileName As String, ByVal NewPath As String)
        If System.IO.File.Exists(NewPath) = True Then System.IO.File.Delete(NewPath)
        System.IO.File.Move(Settings.GetString("TempPath") & "\" & Calc.GetName(FileName) & ".avs", NewPath)
    End Sub

    ''' <summary>
    ''' Opens the codec's key under CurrentUser for writing, creating it when absent. It sets
    ''' "Disable Logo" to 1 and "Warmth Filter" to 0.
    ''' </summary>
    Sub SetDivxSetting()
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\\DivXNetworks\\DivX4Windows", True)
        If key Is Nothing Then key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\\DivXNetworks\\DivX4Windows")
        If key Is Nothing = False Then
            key.SetValue("Disable Logo", 1)
            key.SetValue("Warmth Filter", 0)
        End If
        key.Close()
    End Sub

    ''' <summary>
    ''' Deletes permanently, bypassing the Recycle Bin. Only error dialogs may appear, and any
    ''' exception is swallowed, so the caller never sees a failure.
    ''' </summary>
    Sub DeleteFile(ByVal FilePath As String)
        If System.IO.File.Exists(FilePath) = True Then
            Try
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(FilePath, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for a directory and its contents: permanent delete, error dialogs only,
    ''' exceptions swallowed.
    ''' </summary>
    Sub DeleteDir(ByVal DirPath As String)
        If System.IO.Directory.Exists(DirPath) = True Then
            Try
                My.Computer.FileSystem.DeleteDirectory(DirPath, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the script at FileName line by line to TempPath under the same base name with .avs,
    ''' changing no line. Reading and writing use Encoding.Default.
    ''' </summary>
    Sub CheckAVS(ByVal FileName As String, ByVal AChannels As Integer)
        Dim IsStereoExist As Boolean = False

        Dim CurLine As String = ""

        Dim StreamFromAVS As New System.IO.StreamReader(FileName, System.Text.Encoding.Default)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\" & Calc.GetName(FileName) & ".avs", False, System.Text.Encoding.Default)

        Do While StreamFromAVS.EndOfStream = False
            CurLine = StreamFromAVS.ReadLine
            StreamToAVS.WriteLine(CurLine)
        Loop
        StreamFromAVS.Close()
        StreamToAVS.Close()
    End Sub

    ''' <summary>
    ''' Writes info.avs, which opens the source with its audio so it can be inspected. For .d2v
    ''' paths or a given index, MPEG2Source is paired with an audio source chosen by the audio
    ''' file's extension.
    ''' </summary>
    Sub GenInfoAVS(ByVal FilePath As String, ByVal FilesList As ArrayList, ByVal index As String, ByVal audio As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\info.avs", False, System.Text.Encoding.Default)
        Dim WorkExt As String = Calc.GetExtension(FilePath)
        Dim InFile As String
        Dim InFiles As String
        If WorkExt = "D2V" Then
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")
            StreamToAVS.WriteLine("video = MPEG2Source(""" & FilePath & """,cpu=0)")
            Dim AudioExt As String = Calc.GetExtension(audio)
            ' Only AC3, DTS, MPA and WAV extensions get a source line; the three Nic decoders come
            ' from the NicAudio DLL loaded above.
            If AudioExt = "AC3" Then StreamToAVS.WriteLine("audio = NicAC3Source(""" & audio & """)")
            If AudioExt = "DTS" Then StreamToAVS.WriteLine("audio = NicDTSSource(""" & audio & """)")
            If AudioExt = "MPA" Then StreamToAVS.WriteLine("audio = NicMPASource(""" & audio & """)")
            If AudioExt = "WAV" Then StreamToAVS.WriteLine("audio = WAVSource(""" & audio & """)")
            ' Without an audio file of these kinds the script gives the video alone.
            If AudioExt <> "AC3" And AudioExt <> "DTS" And AudioExt <> "MPA" And AudioExt <> "WAV" Then StreamToAVS.WriteLine("Return video")
            StreamToAVS.WriteLine("AudioDub(video, audio)")
        Else
            ' With no index, the script is a single bare DirectShowSource splice of FilePath plus
            ' every later list entry. Its implicit result carries whatever audio DirectShowSource
            ' yields, since audio=false is not passed.
            If index = "" Then
                InFile = "DirectShowSource(""" & FilePath & """, convertfps=true)"
                Dim PlusFiles As Integer
                If FilesList.Count > 1 Then
                    ' As in GenAVS, the first list entry is skipped because FilePath already opens
                    ' the splice.
                    For Each InFiles In FilesList
                        PlusFiles = PlusFiles + 1
                        If PlusFiles > 1 Then InFile = InFile & " + " & "DirectShowSource(""" & InFiles & """, convertfps=true)"
                    Next
                End If
                StreamToAVS.WriteLine(InFile)
            Else
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")
                StreamToAVS.WriteLine("video = MPEG2Source(""" & index & ".d2v"",cpu=0)")
                Dim AudioExt As String = Calc.GetExtension(audio)
                If AudioExt = "AC3" Then StreamToAVS.WriteLine("audio = NicAC3Source(""" & audio & """)")
                If AudioExt = "DTS" Then StreamToAVS.WriteLine("audio = NicDTSSource(""" & audio & """)")
                If AudioExt = "MPA" Then StreamToAVS.WriteLine("audio = NicMPASource(""" & audio & """)")
                If AudioExt = "WAV" Then StreamToAVS.WriteLine("audio = WAVSource(""" & audio & """)")
                ' Without an audio file of these kinds the script gives the video alone.
                If AudioExt <> "AC3" And AudioExt <> "DTS" And AudioExt <> "MPA" And AudioExt <> "WAV" Then StreamToAVS.WriteLine("Return video")
                StreamToAVS.WriteLine("AudioDub(video, audio)")
            End If
        End If
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Writes preview.avs. For MPEG2 sources it adds the same downmix as GenAVS and an
    ''' index-derived delay; for DirectShow sources it splices all files and can overlay subtitles.
    ''' </summary>
    Sub GenPreviewAVS(ByVal FilePath As String, ByVal FilesList As ArrayList, ByVal index As String, ByVal audio As String, ByVal subtitles As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\preview.avs", False, System.Text.Encoding.Default)
        Dim WorkExt As String = Calc.GetExtension(FilePath)
        If WorkExt = "D2V" Then
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")
            StreamToAVS.WriteLine("video = MPEG2Source(""" & FilePath & """,cpu=0)")
            Dim AudioExt As String = Calc.GetExtension(audio)
            If AudioExt = "AC3" Then StreamToAVS.WriteLine("audio = NicAC3Source(""" & audio & """)")
            If AudioExt = "DTS" Then StreamToAVS.WriteLine("audio = NicDTSSource(""" & audio & """)")
            If AudioExt = "MPA" Then StreamToAVS.WriteLine("audio = NicMPASource(""" & audio & """)")
            If AudioExt = "WAV" Then StreamToAVS.WriteLine("audio = WAVSource(""" & audio & """)")
            ' Without an audio file of these kinds the script gives the video alone.
            If AudioExt <> "AC3" And AudioExt <> "DTS" And AudioExt <> "MPA" And AudioExt <> "WAV" Then StreamToAVS.WriteLine("Return video")

            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.DetectAudioChannels)
            StreamToAVS.WriteLine("channels = Audiochannels(audio)")
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.TryApply & " DolbySurround Downmix II")
            StreamToAVS.WriteLine("daudio=ConvertAudioToFloat(audio)")
            StreamToAVS.WriteLine("fl = (channels>=1) ? GetChannel(daudio, 1) : 0")
            StreamToAVS.WriteLine("fr = (channels>=2) ? GetChannel(daudio, 2) : 0")
            StreamToAVS.WriteLine("c = (channels>=3) ? GetChannel(daudio, 3) : 0")
            StreamToAVS.WriteLine("sl = (channels>=5) ? GetChannel(daudio, 5) : 0")
            StreamToAVS.WriteLine("sr = (channels==6) ? GetChannel(daudio, 6) : 0")
            StreamToAVS.WriteLine("sr = (channels==5) ? GetChannel(daudio, 5) : sr")
            StreamToAVS.WriteLine("ssl = (channels>=5) ? MixAudio(sl, sr, 0.2818, 0.1627).Amplify(-1.0) : 0")
            StreamToAVS.WriteLine("fl_c = (channels>=5) ? MixAudio(fl, c, 0.3254, 0.2301) : 0")
            StreamToAVS.WriteLine("ssr = (channels>=5) ? MixAudio(sl, sr, 0.1627, 0.2818) : 0")
            StreamToAVS.WriteLine("fr_c = (channels>=5) ? MixAudio(fr, c, 0.3254, 0.2301) : 0")
            StreamToAVS.WriteLine("l = (channels>=5) ? MixAudio(ssl, fl_c, 1.0, 1.0) : 0")
            StreamToAVS.WriteLine("r = (channels>=5) ? MixAudio(ssr, fr_c, 1.0, 1.0) : 0")
            StreamToAVS.WriteLine("audio = (channels>=5) ? MergeChannels(l, r) : audio")
            StreamToAVS.WriteLine()
            StreamToAVS.WriteLine(Lang.RemovePossibleLFE)
            StreamToAVS.WriteLine("l_ch = (channels==3) ? GetChannel(audio, 1) : 0")
            StreamToAVS.WriteLine("r_ch = (channels==3) ? GetChannel(audio, 2) : 0")
            StreamToAVS.WriteLine("audio = (channels==3) ? MergeChannels(l_ch, r_ch) : audio")

            ' The delay is looked up only when an audio path was given. It is converted from
            ' milliseconds to seconds and written with a dot decimal, as in GenAVS.
            If audio <> "" Then
                Dim Delay As Decimal = Calc.GetDelay(audio)
                If Delay <> 0 Then
                    Delay = Delay / 1000
                    StreamToAVS.WriteLine()
                    StreamToAVS.WriteLine(Lang.CorrectDelay)
                    StreamToAVS.WriteLine("audio = audio.DelayAudio(" & Delay.ToString.Replace(",", ".") & ")")
                End If
            End If
            StreamToAVS.WriteLine("AudioDub(video, audio)")
        Else
            If index = "" Then
                ' VSFilter is loaded only on the DirectShow path, so subtitles are applied only
                ' there and not on either MPEG2 path.
                If subtitles <> "" Then StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\VSFilter.dll"")")
                Dim InFile As String
                Dim InFiles As String
                Dim OutString As String = ""
                OutString = ", convertfps=true"
                InFile = "DirectShowSource(""" & FilePath & """" & OutString & ")"
                Dim PlusFiles As Integer
                If FilesList.Count > 1 Then
                    For Each InFiles In FilesList
                        PlusFiles = PlusFiles + 1
                        If PlusFiles > 1 Then InFile = InFile & " + " & "DirectShowSource(""" & InFiles & """" & OutString & ")"
                    Next
                End If
                StreamToAVS.WriteLine(InFile)
                ' VobSub and TextSub are bare calls here, so they act on the implicit last clip,
                ' which is the DirectShowSource splice written just above.
                If subtitles <> "" Then
                    Dim SubExt As Object = Calc.GetExtension(subtitles)
                    StreamToAVS.WriteLine()
                    StreamToAVS.WriteLine(Lang.AddSubtitles)
                    If SubExt = "IDX" Then
                        StreamToAVS.WriteLine("VobSub(""" & subtitles & """)")
                    Else
                        StreamToAVS.WriteLine("TextSub(""" & subtitles & """)")
                    End If
                End If
            Else
                ' Same as the .d2v branch but opened through the index file plus ".d2v".
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\NicAudio.dll"")")
                StreamToAVS.WriteLine("video = MPEG2Source(""" & index & ".d2v"",cpu=0)")
                Dim AudioExt As String = Calc.GetExtension(audio)
                If AudioExt = "AC3" Then StreamToAVS.WriteLine("audio = NicAC3Source(""" & audio & """)")
                If AudioExt = "DTS" Then StreamToAVS.WriteLine("audio = NicDTSSource(""" & audio & """)")
                If AudioExt = "MPA" Then StreamToAVS.WriteLine("audio = NicMPASource(""" & audio & """)")
                If AudioExt = "WAV" Then StreamToAVS.WriteLine("audio = WAVSource(""" & audio & """)")
                ' Without an audio file of these kinds the script gives the video alone.
                If AudioExt <> "AC3" And AudioExt <> "DTS" And AudioExt <> "MPA" And AudioExt <> "WAV" Then StreamToAVS.WriteLine("Return video")

                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.DetectAudioChannels)
                StreamToAVS.WriteLine("channels = Audiochannels(audio)")
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.TryApply & " DolbySurround Downmix II")
                StreamToAVS.WriteLine("daudio=ConvertAudioToFloat(audio)")
                StreamToAVS.WriteLine("fl = (channels>=1) ? GetChannel(daudio, 1) : 0")
                StreamToAVS.WriteLine("fr = (channels>=2) ? GetChannel(daudio, 2) : 0")
                StreamToAVS.WriteLine("c = (channels>=3) ? GetChannel(daudio, 3) : 0")
                StreamToAVS.WriteLine("sl = (channels>=5) ? GetChannel(daudio, 5) : 0")
                StreamToAVS.WriteLine("sr = (channels==6) ? GetChannel(daudio, 6) : 0")
                StreamToAVS.WriteLine("sr = (channels==5) ? GetChannel(daudio, 5) : sr")
                StreamToAVS.WriteLine("ssl = (channels>=5) ? MixAudio(sl, sr, 0.2818, 0.1627).Amplify(-1.0) : 0")
                StreamToAVS.WriteLine("fl_c = (channels>=5) ? MixAudio(fl, c, 0.3254, 0.2301) : 0")
                StreamToAVS.WriteLine("ssr = (channels>=5) ? MixAudio(sl, sr, 0.1627, 0.2818) : 0")
                StreamToAVS.WriteLine("fr_c = (channels>=5) ? MixAudio(fr, c, 0.3254, 0.2301) : 0")
                StreamToAVS.WriteLine("l = (channels>=5) ? MixAudio(ssl, fl_c, 1.0, 1.0) : 0")
                StreamToAVS.WriteLine("r = (channels>=5) ? MixAudio(ssr, fr_c, 1.0, 1.0) : 0")
                StreamToAVS.WriteLine("audio = (channels>=5) ? MergeChannels(l, r) : audio")
                StreamToAVS.WriteLine()
                StreamToAVS.WriteLine(Lang.RemovePossibleLFE)
                StreamToAVS.WriteLine("l_ch = (channels==3) ? GetChannel(audio, 1) : 0")
                StreamToAVS.WriteLine("r_ch = (channels==3) ? GetChannel(audio, 2) : 0")
                StreamToAVS.WriteLine("audio = (channels==3) ? MergeChannels(l_ch, r_ch) : audio")

                If audio <> "" Then
                    Dim Delay As Decimal = Calc.GetDelay(audio)
                    If Delay <> 0 Then
                        Delay = Delay / 1000
                        StreamToAVS.WriteLine()
                        StreamToAVS.WriteLine(Lang.CorrectDelay)
                        StreamToAVS.WriteLine("audio = audio.DelayAudio(" & Delay.ToString.Replace(",", ".") & ")")
                    End If
                End If
                StreamToAVS.WriteLine("AudioDub(video, audio)")
            End If
        End If
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Writes autocrop.avs: the source opened through MPEG2Source (for a .d2v path or a given
    ''' index) or DirectShowSource, followed by one autocrop call with a fixed argument list.
    ''' </summary>
    Sub GenAutocropAVS(ByVal FilePath As String, ByVal index As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\autocrop.avs", False, System.Text.Encoding.Default)
        Dim WorkExt As String = Calc.GetExtension(FilePath)
        StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\AviSynthPlugins\AutoCrop.dll"")")
        If WorkExt = "D2V" Then
            StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
            StreamToAVS.WriteLine("MPEG2Source(""" & FilePath & """,cpu=0)")
        Else
            If index = "" Then
                StreamToAVS.WriteLine("DirectShowSource(""" & FilePath & """)")
            Else
                StreamToAVS.WriteLine("loadplugin(""" & Application.StartupPath & "\apps\DGMPGDec\DGDecode.dll"")")
                StreamToAVS.WriteLine("MPEG2Source(""" & index & ".d2v"",cpu=0)")
            End If
        End If
        ' All autocrop arguments are fixed text; nothing from the caller changes them.
        StreamToAVS.WriteLine("autocrop(mode=2,wmultof=4,hmultof=4,samples=16,Aspect=0,threshold=24,samplestartframe=0,leftadd=0,rightadd=0,topadd=0,bottomadd=0)")
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Writes fake.avs showing the given text on a Blackness clip. The text is placed between
    ''' quotes as is, and GenFakeSoundAVS writes the same file name.
    ''' </summary>
    Sub GenTextAVS(ByVal text As String)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\fake.avs", False, System.Text.Encoding.Default)
        StreamToAVS.WriteLine("Blackness.Subtitle(""" & text & """)")
        StreamToAVS.Close()
        StreamToAVS.Dispose()
    End Sub

    ''' <summary>
    ''' Tests whether Path can be written by creating Path plus ".txt" and checking that it exists
    ''' afterwards. It returns False when writable, deleting the test file, and True otherwise. With
    ''' no As clause, the Boolean comes back boxed as Object.
    ''' </summary>
    Function CheckReadOnly(ByVal Path As String)
        Dim Result As Boolean = False
        Try
            ' A failed write lands in the empty Catch, so the existence check below is the only
            ' sign of the result.
            Dim StreamToTXT As New System.IO.StreamWriter(Path & ".txt", False, System.Text.Encoding.Default)
            StreamToTXT.WriteLine("")
            StreamToTXT.Close()
        Catch Ex As Exception
        End Try
        If System.IO.File.Exists(Path & ".txt") = True Then
            Result = False
            System.IO.File.Delete(Path & ".txt")
        Else
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Copies the script at FileName into Preview.avs under TempPath. Preview.avs resolves to the
    ''' same file as GenPreviewAVS's preview.avs on a case-insensitive path. Lines starting with
    ''' "audio = Normalize" are kept only when NormalizeOnPreview is True.
    ''' </summary>
    Sub RegenPreviewAVS(ByVal FileName As String, ByVal NormalizeOnPreview As Boolean)
        Dim TextToWrite As String
        Dim FixedText As String

        TextToWrite = ""
        FixedText = ""

        Dim StreamFromAVS As New System.IO.StreamReader(FileName, System.Text.Encoding.Default)
        Dim StreamToAVS As New System.IO.StreamWriter(Settings.GetString("TempPath") & "\Preview.avs", False, System.Text.Encoding.Default)

        While StreamFromAVS.EndOfStream = False
            TextToWrite = StreamFromAVS.ReadLine
            ' Left takes the first 17 characters, the exact length of "audio = Normalize". Shorter
            ' lines come back whole and never match.
            FixedText = Left(TextToWrite, 17)
            If FixedText <> "audio = Normalize" Or (FixedText = "audio = Normalize" And NormalizeOnPreview = True) Then StreamToAVS.WriteLine(TextToWrite)
        End While

        StreamFromAVS.Close()
        StreamToAVS.Close()
    End Sub

    ''' <summary>
    ''' Inserts an AmplifydB line with Gain before "AudioDub(video, audio)". The original is first
    ''' moved to PreGain.avs, then read back into FileName, and the temporary copy is deleted at the
    ''' end.
    ''' </summary>
    Sub SetGainInAVS(ByVal FileName As String, ByVal Gain As String)
        Dim TextToWrite As String
        Dim PreGainAVS As String = Settings.GetString("TempPath") & "\PreGain.avs"
        ' The move must come first, because the writer below opens FileName with append False and
        ' would otherwise empty the file it reads.
        System.IO.File.Move(FileName, PreGainAVS)
        Dim StreamFromAVS As New System.IO.StreamReader(PreGainAVS, System.Text.Encoding.Default)
        Dim StreamToAVS As New System.IO.StreamWriter(FileName, False, System.Text.Encoding.Default)
        TextToWrite = ""
        Dim IsGainWasWritten As Boolean = False
        Do While StreamFromAVS.EndOfStream = False
            TextToWrite = StreamFromAVS.ReadLine
            ' Once any AmplifydB line has been seen, later AudioDub lines get no insert. A GenAVS
            ' script with a non-"0.0" gain is therefore left as it was.
            If TextToWrite.Contains("audio = AmplifydB(audio") Then IsGainWasWritten = True
            ' The match is an exact whole-line comparison, so indented or differently spaced
            ' AudioDub lines get no gain line.
            If TextToWrite = "AudioDub(video, audio)" And IsGainWasWritten = False Then StreamToAVS.WriteLine("audio = AmplifydB(audio, " & Gain & ")")
            StreamToAVS.WriteLine(TextToWrite)
        Loop
        StreamFromAVS.Close()
        StreamToAVS.Close()
        System.IO.File.Delete(PreGainAVS)
    End Sub

    ''' <summary>
    ''' Extracts one audio track to AudioPath with a bundled tool chosen by FilePath's extension. It
    ''' runs the tool hidden and blocks until it exits.
    ''' </summary>
    Sub ExtractSound(ByVal FilePath As String, ByVal FileList As ArrayList, ByVal AudioPath As String, ByVal AudioTrack As Integer)
        Dim InFile As String = ""
        Dim InFiles As String
        For Each InFiles In FileList
            ' Every list entry is quoted and followed by a space. Example: [a.mkv, b.mkv] gives
            ' "a.mkv" "b.mkv" followed by a trailing space.
            InFile = InFile & """" & InFiles & """" & " "
        Next
        Dim WorkExt As String
        Dim ProcessMuxer As New System.Diagnostics.Process
        WorkExt = Calc.GetExtension(FilePath)
        ' The OGM and MKV tools run with their own folder as working directory; mencoder sets
        ' none.
        If WorkExt = "OGM" Then
            ProcessMuxer.StartInfo.WorkingDirectory = Application.StartupPath & "\apps\OGMDemuxer"
            ProcessMuxer.StartInfo.FileName = Application.StartupPath & "\apps\OGMDemuxer\OGMDemuxer.exe"
            ProcessMuxer.StartInfo.Arguments = "tracks " & InFile & "-p " & AudioTrack & ":" & """" & AudioPath & """"
        Else
            If WorkExt = "MKV" Then
                ProcessMuxer.StartInfo.WorkingDirectory = Application.StartupPath & "\apps\MKVtoolnix"
                ProcessMuxer.StartInfo.FileName = Application.StartupPath & "\apps\MKVtoolnix\mkvextract.exe"
                ' "+" binds tighter than "&", so AudioTrack + 1 is added numerically before
                ' joining: track 0 is passed as 1.
                ProcessMuxer.StartInfo.Arguments = "tracks " & InFile & " " & AudioTrack + 1 & ":" & """" & AudioPath & """"
            Else
                ProcessMuxer.StartInfo.FileName = Application.StartupPath & "\apps\mencoder\mencoder.exe"
                ' Every other extension goes to mencoder, which copies the chosen audio id to a
                ' raw audio file.
                ProcessMuxer.StartInfo.Arguments = InFile & "-aid " & AudioTrack & " -oac copy -ovc frameno -of rawaudio -o " & """" & AudioPath & """"
            End If
        End If
        ProcessMuxer.StartInfo.CreateNoWindow = True
        ProcessMuxer.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        ProcessMuxer.Start()
        ' WaitForExit makes this call synchronous; the exit code is not read, so a failed
        ' extraction is not reported here.
        ProcessMuxer.WaitForExit()
        ProcessMuxer.Dispose()

    End Sub

End Class
