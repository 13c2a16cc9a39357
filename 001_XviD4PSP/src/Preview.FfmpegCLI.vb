' Turns the form's current choices into ffmpeg argument strings and keeps the save path and option
' lists consistent with the chosen output format. SetFormat runs when the format changes: it
' rewrites the save path extension, keeps the source from being overwritten, then refills each
' dependent list and its selection, finishing with SetCLI. SetffmpegCLI reads the format, codec,
' preset, bitrate, aspect and deinterlace controls plus the interlace mode in pv, and writes up to
' three per-pass strings into tbxVideoCLI, tbxVideoCLI2 and tbxVideoCLI3. SetAspectList builds the
' aspect choices around the source aspect held in pv.
Partial Public Class Preview
    Inherits System.Windows.Forms.Form

    'Переменные и объекты
    Public inFile As String
    ''' <summary>
    ''' Source clip properties; SetffmpegCLI reads Interlace from it and SetAspectList reads
    ''' InputAspect.
    ''' </summary>
    Private dvd As DVD
    Public pv As Pvalues

    ''' <summary>
    ''' Builds one audio fragment, then the video arguments for the selected codec. The codec blocks
    ''' are separate Ifs, so a later matching block overwrites CodecStrS1. Strings for passes that
    ''' are not used stay empty.
    ''' </summary>
    Private Sub SetffmpegCLI()
        ' Holds the audio options despite its name: it stays " -an" (no audio) unless the format
        ' and codec pair is listed below. For example, format "MPG" with AC3 at bitrate "192"
        ' gives " -acodec ac3 -ab 192k".
        Dim NoAudio As String = " -an"
        'Аудио кодек
        Select Case cbxFormat.Text
            Case "AVI DV PAL", "AVI DV NTSC", "MPG", "MPEG-2 PAL", "MPEG-2 NTSC"
                Select Case cbxACodec.Text
                    Case "MP2"
                        NoAudio = " -acodec mp2 -ab " & cbxABitrate.Text & "k"
                    Case "PCM"
                        NoAudio = " -acodec pcm_s16le"
                    Case "AC3"
                        NoAudio = " -acodec ac3 -ab " & cbxABitrate.Text & "k"
                End Select
            ' Plain AVI accepts only MP2 and PCM here; AC3 or any other codec keeps " -an".
            Case "AVI"
                Select Case cbxACodec.Text
                    Case "MP2"
                        NoAudio = " -acodec mp2 -ab " & cbxABitrate.Text & "k"
                    Case "PCM"
                        NoAudio = " -acodec pcm_s16le"
                End Select
        End Select
        '-------------Видео кодек-----------------------------------------------------------------------------------------------
        'GUIDs Preset
        Dim Codec_Preset_Checked As String = cbxCodecPreset2.Text.Remove(6)
        'Определяем кол-во процессоров
        Dim sinf As New SysInfo
        ' Codec_Preset_Checked above is the first six characters of the preset text, so "2-pass
        ' Ultra" becomes "2-pass"; Remove(6) throws if the text is shorter than six characters.
        ' ThreadCount is later blanked for FLV H263 and for the Ultra and Extreme presets, which
        ' drops -threads.
        Dim ThreadCount As String = " -threads " & sinf.Get_Processors_Number
        '-------------------------------
        'Страки
        Dim CodecStrS1 As String = ""
        ' S2 and S3 are filled only by multi-pass presets; a one-pass run leaves them empty.
        Dim CodecStrS2 As String = ""
        Dim CodecStrS3 As String = ""
        '-------------------------------------------------------
        'PCM для SonyDV
        '===========================================================================================================
        If cbxCodec.Text = "SonyDV" Then CodecStrS1 = "-f avi -vcodec dvvideo -vtag DVSD" & NoAudio
        '===========================================================================================================
        ' FFVHUFF обычный
        If (cbxCodec.Text = "FFVHuff") Then CodecStrS1 = "-f avi -vcodec ffvhuff" & ThreadCount & " " & NoAudio
        '------------------------------------------------------------------------------------------------------------
        'FFV1
        If (cbxCodec.Text = "FFV1") Then CodecStrS1 = "-f avi -vcodec ffv1" & ThreadCount & " " & NoAudio
        '------------------------------------------------------------------------------------------------------------
        'FLV + H263
        If cbxCodec.Text = "H263" And cbxFormat.Text = "FLV" Then
            ' FLV H263 never passes -threads, whatever the preset.
            ThreadCount = ""
            Dim CodecStrFlv As String = ""
            ' These checks run in order, so if the preset text contains several keywords the last
            ' match (Extreme) wins.
            If cbxCodecPreset2.Text.Contains("Simple") Then CodecStrFlv = " -mbd rd -flags +4mv+trell+aic"
            If cbxCodecPreset2.Text.Contains("Ultra") Then CodecStrFlv = " -mbd rd -flags +4mv+trell+aic -cmp 2 -subcmp 2 -g 300"
            If cbxCodecPreset2.Text.Contains("Extreme") Then CodecStrFlv = " -mbd rd -flags +4mv+trell+aic+qprd+mv0 -cmp 2 -subcmp 2 -g 300"
            If Codec_Preset_Checked = "1-pass" Then CodecStrS1 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0" & ThreadCount & NoAudio
            If Codec_Preset_Checked = "2-pass" Then
                ' Every pass before the last uses " -an" instead of NoAudio, so audio is written
                ' only in the final pass.
                CodecStrS1 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 1" & ThreadCount & " -an"
                CodecStrS2 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 2" & ThreadCount & NoAudio
            End If
            ' For 3-pass the first string uses -pass 1 and the next two use -pass 3. "Quanti"
            ' sends the bitrate box value as -qscale with no "k" suffix.
            Select Case Codec_Preset_Checked
                Case "1-pass" : CodecStrS1 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0" & ThreadCount & NoAudio
                Case "2-pass"
                    CodecStrS1 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 2" & ThreadCount & NoAudio
                Case "3-pass"
                    CodecStrS1 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 3" & ThreadCount & " -an"
                    CodecStrS3 = "-vcodec flv -b " & cbxVBitrate.Text & "k" & CodecStrFlv & " -bf 0 -pass 3" & ThreadCount & NoAudio
                Case "Quanti"
                    CodecStrS1 = "-vcodec flv -qscale " & cbxVBitrate.Text & CodecStrFlv & " -bf 0" & ThreadCount & NoAudio
            End Select
        End If
        '------------------------------------------------------------------------------------------------------------
        'flv + vp6 on beta 5.0
        If cbxCodec.Text = "VP62" And cbxFormat.Text = "FLV" Then
            'Turbo
            If cbxCodecPreset2.Text.Contains("Turbo") Then
            End If
            'Simple
            If cbxCodecPreset2.Text.Contains("Simple") Then
            End If
            'Ultra
            If cbxCodecPreset2.Text.Contains("Ultra") Then
            End If
            'Extreme
            If cbxCodecPreset2.Text.Contains("Extreme") Then
            End If
            'Bitrate
            If Codec_Preset_Checked = "1-pass" Then
                ' This block produces a string only for 1-pass; with any other pass mode all three
                ' strings stay empty for VP62.
                CodecStrS1 = "-ovc vfw -xvfwopts codec=vp6vfw.dll -vf flip -of lavf -lavfopts i_certify_that_my_video_stream_does_not_use_b_frames" + NoAudio
            End If
        End If
        '---------------------------------------------------------------------------------------------------------------
        'DivX / H263 (AVI)
        If (cbxCodec.Text = "DivX") Or (cbxCodec.Text = "H263" And cbxFormat.Text <> "FLV") Then
            ' Always 0, so every DivX, H263 and XviD string carries "-bf 0".
            Dim Bframes As Integer = 0 'Делаем бордели!
            Dim VTAG As String = "" 'DivX VTag
            ' H263 outside FLV gets no tag and is written as mpeg4 without -vtag.
            If cbxCodec.Text = "DivX" Then VTAG = " -vtag DX50"
            Dim CodecStrBf As String = "" 'XviD B'Frames
            'Turbo
            If cbxCodecPreset2.Text.Contains("Turbo") Then CodecStrBf = " -mbd rd"
            'Simple
            If cbxCodecPreset2.Text.Contains("Simple") Then CodecStrBf = " -mbd rd -flags +4mv+trell+aic"
            'Ultra
            If cbxCodecPreset2.Text.Contains("Ultra") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +4mv+trell+aic -cmp 2 -subcmp 2 -g 300"
            End If
            'Extreme
            If cbxCodecPreset2.Text.Contains("Extreme") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +4mv+trell+aic+qprd+mv0 -cmp 2 -subcmp 2 -g 300"
            End If
            ' Example for DivX with "2-pass Simple", bitrate 1500, MP2 at 224 and ThreadCount "
            ' -threads 4": S1 is "-f avi -vcodec mpeg4 -vtag DX50 -b 1500k -mbd rd -flags
            ' +4mv+trell+aic -bf 0 -pass 1 -threads 4 -an". S2 has the same layout with "-pass 2"
            ' and ends with " -acodec mp2 -ab 224k". With Ultra or Extreme the -threads part is
            ' missing.
            Select Case Codec_Preset_Checked
                Case "1-pass"
                    CodecStrS1 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & ThreadCount & NoAudio
                Case "2-pass"
                    CodecStrS1 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 2" & ThreadCount & NoAudio
                Case "3-pass"
                    CodecStrS1 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 3" & ThreadCount & " -an"
                    CodecStrS3 = "-f avi -vcodec mpeg4" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 3" & ThreadCount & NoAudio
                Case "Quanti"
                    CodecStrS1 = "-f avi -vcodec mpeg4" & VTAG & " -qscale " & cbxVBitrate.Text & CodecStrBf & " -bf " & Bframes & ThreadCount & NoAudio
            End Select
        End If
        '-----------------------------------------------------------------------------
        'XVID (AVI)
        If (cbxCodec.Text = "XviD") Then
            Dim Bframes As Integer = 0 'Делаем бордели!
            Dim VTAG As String = "" 'XviD VTag
            ' Inside this block the condition always holds, so XviD output is always tagged XVID.
            If cbxCodec.Text = "XviD" Then VTAG = " -vtag XVID"
            Dim CodecStrBf As String = "" 'XviD B'Frames
            'Turbo
            If cbxCodecPreset2.Text.Contains("Turbo") Then CodecStrBf = " -mbd rd"
            'Simple
            If cbxCodecPreset2.Text.Contains("Simple") Then CodecStrBf = " -mbd rd -flags +4mv+trell+aic"
            'Ultra
            If cbxCodecPreset2.Text.Contains("Ultra") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +4mv+trell+aic -cmp 2 -subcmp 2 -g 300"
            End If
            'Extreme
            If cbxCodecPreset2.Text.Contains("Extreme") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +4mv+trell+aic+qprd+mv0 -cmp 2 -subcmp 2 -g 300"
            End If
            ' Same layout as the DivX block above, but with -vcodec xvid.
            Select Case Codec_Preset_Checked
                Case "1-pass" : CodecStrS1 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & ThreadCount & NoAudio
                Case "2-pass" : CodecStrS1 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 2" & ThreadCount & NoAudio
                Case "3-pass"
                    CodecStrS1 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 3" & ThreadCount & " -an"
                    CodecStrS3 = "-f avi -vcodec xvid" & VTAG & " -b " & cbxVBitrate.Text & "k" & CodecStrBf & " -bf " & Bframes & " -pass 3" & ThreadCount & NoAudio
                Case "Quanti"
                    CodecStrS1 = "-f avi -vcodec xvid" & VTAG & " -qscale " & cbxVBitrate.Text & CodecStrBf & " -bf " & Bframes & ThreadCount & NoAudio
            End Select
        End If
        '---------------------------------------------------------------------------------------------------
        'mpeg2 (MPG, MPEG-2)
        If cbxCodec.Text = "MPEG2" Then
            ' CInt throws if the bitrate box does not hold a number.
            Dim bitrate As Integer = CInt(cbxVBitrate.Text)
            Dim aspect As String = "4:3"
            ' Any aspect text without "16:9" is sent as 4:3. For example, "2.353" gives "-aspect
            ' 4:3".
            If cbxAspect.Text.Contains("16:9") Then aspect = "16:9"
            Dim Mispar As String = "" 'ilme & ildct
            ' Interlace flags are added only for interlaced sources when deinterlacing is off. TFF
            ' gives "+ilme+ildct -top 1". It is appended right after "-flags +trell", so
            ' "+ilme+ildct" joins that flag set and " -top 1" becomes its own option. Turbo does
            ' not include Mispar, so that preset drops these flags.
            Select Case pv.Interlace
                Case "TFF", "BFF", "Interlaced" 'прогрессив трогать не надо! FAO! Там обратку недо
                    If chbxDeInterlace.Checked = False Then 'Менять интерлейс только при правильной деГалке -
                        Mispar = Mispar + "+ilme+ildct" '- чтобы не получить на высоком хауз
                        If pv.Interlace = "TFF" Then Mispar = Mispar + " -top 1"
                        If pv.Interlace = "BFF" Then Mispar = Mispar + " -top 0"
                    End If
            End Select 'deinterlace : " -top 0/1"
            ' Never assigned after this line, so it adds nothing to the strings.
            Dim CodecStrMpeg2 As String = ""
            Dim Target As String = ""
            ' MPG sets no -target, so its strings start with a leading space.
            Select Case cbxFormat.Text
                Case "MPEG-2 PAL" : Target = "-target pal-dvd"
                Case "MPEG-2 NTSC" : Target = "-target ntsc-dvd"
                Case "MPG"
            End Select 'MPEG-2 PAL/NTSC, MPG
            Dim CodecStrBf As String = "" 'MPEG-2 B'Frames
            'Turbo
            If cbxCodecPreset2.Text.Contains("Turbo") Then CodecStrBf = " -mbd rd"
            'Simple
            If cbxCodecPreset2.Text.Contains("Simple") Then CodecStrBf = " -mbd rd -flags +trell" & Mispar
            'Ultra
            If cbxCodecPreset2.Text.Contains("Ultra") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +trell" & Mispar & " -cmp 2 -subcmp 2 -g 100"
            End If
            'Extreme
            If cbxCodecPreset2.Text.Contains("Extreme") Then : ThreadCount = "" : CodecStrBf = " -mbd rd -flags +trell+qprd+mv0" & Mispar & " -cmp 2 -subcmp 2 -g 100"
            End If
            ' There is no "Quanti" case for MPEG2, so that preset leaves all three strings empty.
            Select Case Codec_Preset_Checked
                Case "1-pass" : CodecStrS1 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & ThreadCount & NoAudio
                Case "2-pass" : CodecStrS1 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & " -pass 2" & ThreadCount & NoAudio
                Case "3-pass"
                    CodecStrS1 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & " -pass 1" & ThreadCount & " -an"
                    CodecStrS2 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & " -pass 3" & ThreadCount & " -an"
                    CodecStrS3 = Target & " -vcodec mpeg2video -b " & bitrate & "k -aspect " & aspect & CodecStrBf & CodecStrMpeg2 & " -pass 3" & ThreadCount & NoAudio
            End Select
        End If
        '----------------------------------------------------------------------------------------------------------------
        tbxVideoCLI.Text = CodecStrS1
        ' Writing the empty strings too clears the pass text left by an earlier multi-pass
        ' setting.
        tbxVideoCLI2.Text = CodecStrS2
        tbxVideoCLI3.Text = CodecStrS3
    End Sub
    'проверяем расширение файла с названием в поле и меняем расширение на то что нужно. Например если загрузили AVI, то расширение поставится на MKV
    Private Sub SetFormat()
        Dim ext As String = Calc.GetExtension(inFile)
        ' Keeps the directory and base name of the current save path and swaps in the extension
        ' for the selected format.
        tbxSavePath.Text = Calc.GetPath(tbxSavePath.Text) & "\" & Calc.GetName(tbxSavePath.Text) & "." & GetOutExtension()
        ' This keeps the source from being overwritten: a match becomes name.recode.ext with the
        ' extension lowercased. The comparison ignores case, as the file system does.
        If tbxSavePath.Text.ToUpper = inFile.ToUpper Then tbxSavePath.Text = Calc.RemoveExtention(tbxSavePath.Text) & ".recode." & Calc.GetExtension(tbxSavePath.Text).ToLower
        ' Each pair fills a list and then selects a value in it, codecs first and aspect and
        ' resolution later. SetCLI runs last, after every selection is in place.
        SetVCodecList() : SetVCodecs()
        SetInterlace()
        SetACodecList() : SetACodecs()
        SetCodecPresetList() '9 новое
        SetCodecPreset()
        SetMatrixList() : SetMatrix()
        SetVBitrateList() : SetVBitrate()
        SetABitrateList() : SetABitrate()
        SetFrameRateList() : SetFrameRate()
        SetSampleRateList() : SetSampleRate()
        SetAspectList() : SetAspect()
        SetResolutionList() : SetResolution()
        SetAspectFix()
        SetCLI()
    End Sub
    'Записываем в Combobox все возможные для данного контейнера варианты сжатия
    Private Sub SetAspectList()
        ' Clearing first stops repeated format changes from piling up entries.
        cbxAspect.Items.Clear()
        ' Rounds to three decimals and forces a dot even when the culture uses a comma, so the
        ' text can match the fixed entries below.
        Dim AspectValue As String = Format(pv.InputAspect, "0.000").Replace(",", ".")
        Select Case cbxFormat.Text
            ' DVD formats offer only the two standard ratios; DV offers only 4:3.
            Case "MPEG-2 PAL", "MPEG-2 NTSC"
                cbxAspect.Items.Add("1.333 (4:3)")
                cbxAspect.Items.Add("1.765 (16:9)")
            Case "AVI DV PAL", "AVI DV NTSC"
                cbxAspect.Items.Add("1.333 (4:3)")
            Case Else
                ' These are string comparisons, which order these single-digit values the same way
                ' as numbers. The checks on the fixed entries are always true, so 1.333, 1.765 and
                ' 2.353 are always listed. The source value is inserted where it keeps the list
                ' ascending and is skipped when it equals a fixed entry. For example, 1.85 gives
                ' "1.850", and the list is 1.333 (4:3), 1.765 (16:9), 1.850, 2.353.
                If AspectValue < "1.333" Then cbxAspect.Items.Add(AspectValue)
                If AspectValue <> "1.333" Or AspectValue = "1.333" Then cbxAspect.Items.Add("1.333 (4:3)")
                If AspectValue > "1.333" And AspectValue < "1.765" Then cbxAspect.Items.Add(AspectValue)
                If AspectValue <> "1.765" Or AspectValue = "1.765" Then cbxAspect.Items.Add("1.765 (16:9)")
                If AspectValue > "1.765" And AspectValue < "2.353" Then cbxAspect.Items.Add(AspectValue)
                If AspectValue <> "2.353" Or AspectValue = "2.353" Then cbxAspect.Items.Add("2.353")
                If AspectValue > "2.353" Then cbxAspect.Items.Add(AspectValue)
        End Select
    End Sub
End Class
