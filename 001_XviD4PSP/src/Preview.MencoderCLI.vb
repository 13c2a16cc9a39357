' Builds up to three MEncoder argument strings from the form's format, codec, preset, bitrate,
' aspect and audio selections and writes them into the three video CLI text boxes. Shared
' fragments (audio options, interlace flags, aspect, thread count) are computed first, and then
' exactly one codec branch splices them into its pass strings. The first box always holds the
' first or only pass. The second and third boxes hold later passes, or are cleared to empty when
' the chosen mode needs fewer passes. Nothing is run here; callers read the boxes afterwards.
Partial Public Class Preview
    Inherits Form

#Region "Encode/Preview CLI"
    Private Sub SetMencoderCLI()

        Dim mp2PAR, vparams, std_res As String
        Dim mp4opts As Integer
        ' The first six characters of the preset text, such as "1-pass", "2-pass", "3-pass" or
        ' "Quanti", pick which pass strings a branch fills.
        Dim passmode As String
        ' Audio defaults to no sound. Only AVI with PCM, or FLV with an MP3 mode or COPY, replaces it
        ' here. The MPEG2 branch sets it again.
        Dim audio_opts As String = " -nosound"
        ' Used only to read the processor count for the threads fragment.
        Dim sysinfo As SysInfo
        ' Each codec_mp variable ends up in one text box: codec_mp1 in the first, codec_mp2 in the
        ' second, codec_mp4 in the third. Any left as "" clear their box.
        Dim threads, codec_mp1, codec_mp2, codec_mp4, flv_advs, fourcc, vd_turbo, xvid_turbo As String
        Dim vbitrate As Integer
        Dim ovc_extra As String
        Dim keyint As Integer
        Dim mpegopts As String
        Dim vbit_sd As Integer
        Dim nosound, vopts_extra As String
        'audio codec
        Select Case cbxFormat.Text
            Case "AVI", "AVI DV PAL", "AVI DV NTSC"
                If cbxACodec.Text = "PCM" Then audio_opts = " -oac pcm"
            Case "FLV"
                If cbxACodec.Text = "MP3 ABR" Then audio_opts = " -oac mp3lame -lameopts vbr=3:q=0:br=" + cbxABitrate.Text
                If cbxACodec.Text = "MP3 CBR" Then audio_opts = " -oac mp3lame -lameopts vbr=0:q=0:br=" + cbxABitrate.Text
                If cbxACodec.Text = "COPY" Then audio_opts = " -oac copy"
        End Select
        '
        passmode = cbxCodecPreset2.Text.Remove(6)
        sysinfo = New SysInfo()
        ' With 4 processors this gives ":threads=4". The Ultra and Extreme presets of the H263 and
        ' MPEG-4 branches overwrite it with ":threads=1".
        threads = ":threads=" & sysinfo.Get_Processors_Number()
        codec_mp1 = ""
        codec_mp2 = ""
        codec_mp4 = ""
        vparams = ""
        std_res = ""
        'interlace params
        Select Case cbxCodec.Text
        ' These codecs take libavcodec interlace flags. For example, TFF with deinterlacing
        ' unchecked gives vparams ":ilme:ildct:top=1" and std_res " -mc 0". Plain "Interlaced"
        ' gets no top= field.
        Case "SonyDV", "FFVHuff", "FFV1", "MPEG2", "H263", "DivX"
            Select Case pv.Interlace
                Case "TFF", "BFF", "Interlaced"
                    If chbxDeInterlace.Checked = False Then
                        vparams += ":ilme:ildct"
                        std_res += " -mc 0"

                        Select Case pv.Interlace
                            Case "TFF" : vparams += ":top=1"
                            Case "BFF" : vparams += ":top=0"
                        End Select
                    End If
            End Select
        ' XviD uses its own single interlacing flag. It gets no field-order flag and no aspect
        ' fragment.
        Case "XviD"
            Select Case pv.Interlace
                Case "TFF", "BFF", "Interlaced"
                    If chbxDeInterlace.Checked = False Then
                        vparams += ":interlacing"
                        std_res += " -mc 0"
                    End If
            End Select
        End Select
        'aspect
        mp2PAR = ""
        ' Only the two listed aspect texts produce a fragment. Any other selection leaves mp2PAR
        ' empty, so no aspect option is passed.
        Select Case cbxCodec.Text
        Case "SonyDV", "FFVHuff", "FFV1", "MPEG2", "H263", "DivX"
            Select Case cbxAspect.Text
                Case "1.333 (4:3)" : mp2PAR = ":aspect=4/3"
                Case "1.765 (16:9)" : mp2PAR = ":aspect=16/9"
            End Select
        End Select
        'lossless / DV
        If (cbxCodec.Text = "SonyDV") Then
            ' DV is the only lossless/DV choice without the threads fragment. All three write AVI
            ' and append the audio options chosen at the top.
            codec_mp1 = "-ovc lavc" + std_res + " -lavcopts vcodec=dvvideo" + vparams + mp2PAR + " -ffourcc DVSD -of avi" + audio_opts
        End If
        If (cbxCodec.Text = "FFVHuff") Then
            codec_mp1 = "-ovc lavc" + std_res + " -lavcopts vcodec=ffvhuff" + vparams + mp2PAR + threads + " -of avi" + audio_opts
        End If
        If (cbxCodec.Text = "FFV1") Then
            codec_mp1 = "-ovc lavc" + std_res + " -lavcopts vcodec=ffv1" + vparams + mp2PAR + threads + " -of avi" + audio_opts
        End If
        ' FLV with H263 uses libavcodec's flv encoder in a lavf container with B-frames forced to
        ' zero. Only 1-pass is handled, so other pass modes leave codec_mp1 empty.
        If (cbxCodec.Text = "H263") And (cbxFormat.Text = "FLV") Then
            flv_advs = ""
            ' The Ultra and Extreme option sets also drop threads to 1. Because Extreme is tested
            ' second, a preset containing both words ends with the Extreme options.
            If cbxCodecPreset2.Text.Contains("Ultra") Then
                threads = ":threads=1"
                flv_advs = ":mbd=2:trell:v4mv:last_pred=2:dia=-1:vb_strategy=1:cmp=2:subcmp=2:precmp=0:vqcomp=0.6:turbo"
            End If
            If cbxCodecPreset2.Text.Contains("Extreme") Then
                threads = ":threads=1"
                flv_advs = ":mbd=2:mv0:trell:v4mv:cbp:last_pred=3:predia=2:dia=2:vb_strategy=1:precmp=2:cmp=2:subcmp=2:preme=2:qns=2"
            End If
            If (passmode = "1-pass") Then codec_mp1 = "-of lavf -lavfopts format=flv:i_certify_that_my_video_stream_does_not_use_b_frames -ovc lavc -lavcopts vcodec=flv:vbitrate=" + cbxVBitrate.Text + mp2PAR + flv_advs + ":vmax_b_frames=0" + threads + audio_opts
        End If
        If (cbxCodec.Text = "VP62") And (cbxFormat.Text = "FLV") Then
            If cbxCodecPreset2.Text.Contains("Turbo") Then

            End If
            If cbxCodecPreset2.Text.Contains("Simple") Then

            End If
            If cbxCodecPreset2.Text.Contains("Ultra") Then

            End If
            If cbxCodecPreset2.Text.Contains("Extreme") Then

            End If
            ' The VP6 path encodes through the VfW codec with a vertical flip. It carries no
            ' bitrate from the form, and only 1-pass produces a string.
            If (passmode = "1-pass") Then
                codec_mp1 = "-ovc vfw -xvfwopts codec=vp6vfw.dll -vf flip -of lavf -lavfopts i_certify_that_my_video_stream_does_not_use_b_frames" + audio_opts
            End If
        End If

        ' mp4opts becomes the B-frame count: 0 for DivX and non-FLV H263, and it stays 1 for XviD,
        ' where it feeds max_bframes.
        mp4opts = 1
        ' DivX and H263 outside FLV both encode with libavcodec's mpeg4 codec. Only DivX adds the
        ' DX50 FourCC.
        If (cbxCodec.Text = "DivX") Or ((cbxCodec.Text = "H263") And Not (cbxFormat.Text = "FLV")) Then
            mp4opts = 0
            fourcc = ""

            If (cbxCodec.Text = "DivX") Then fourcc = " -ffourcc DX50"

            vd_turbo = ""

            ' These checks run in sequence on the same text, so a later match overwrites an
            ' earlier one: Turbo, then Simple, Ultra and Extreme.
            If cbxCodecPreset2.Text.Contains("Turbo") Then
                vd_turbo = ":mbd=2:turbo"
            End If
            If cbxCodecPreset2.Text.Contains("Simple") Then
                vd_turbo = ":mbd=2:trell:v4mv:turbo"
            End If
            If cbxCodecPreset2.Text.Contains("Ultra") Then
                threads = ":threads=1"
                vd_turbo = ":mbd=2:trell:v4mv:last_pred=2:dia=-1:vb_strategy=1:cmp=2:subcmp=2:precmp=0:vqcomp=0.6:turbo"
            End If
            If cbxCodecPreset2.Text.Contains("Extreme") Then
                threads = ":threads=1"
                vd_turbo = ":mbd=2:mv0:trell:v4mv:cbp:last_pred=3:predia=2:dia=2:vb_strategy=1:precmp=2:cmp=2:subcmp=2:preme=2:qns=2"
            End If

            If passmode = "1-pass" Then
                codec_mp1 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vbitrate=" + cbxVBitrate.Text + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + mp2PAR + threads + audio_opts
            End If
            ' The analysis pass sets turbo, writes no audio and omits aspect. Bitrate and audio
            ' appear only in the final pass, which reads the log from pass 1.
            If passmode = "2-pass" Then
                codec_mp1 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vpass=1:turbo" + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + threads + " -nosound"
                codec_mp2 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vpass=2:vbitrate=" + cbxVBitrate.Text + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + mp2PAR + threads + audio_opts
            End If
            If passmode = "3-pass" Then
                ' For 3-pass, the three strings use vpass=1, then vpass=3 twice. Only the last of
                ' them carries bitrate, aspect and audio.
                codec_mp1 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vpass=1:turbo" + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + mp2PAR + threads + " -nosound"
                codec_mp2 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vpass=3:turbo" + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + threads + " -nosound"
                codec_mp4 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vpass=3:vbitrate=" + cbxVBitrate.Text + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + mp2PAR + threads + audio_opts
            End If

            ' In Quanti mode the bitrate box is read as a fixed quantizer (vqscale) instead of a
            ' bitrate.
            If passmode = "Quanti" Then
                codec_mp1 = "-of avi -ovc lavc" + std_res + fourcc + " -lavcopts vcodec=mpeg4:vqscale=" + cbxVBitrate.Text + vd_turbo + ":vmax_b_frames=" + mp4opts.ToString + vparams + mp2PAR + threads + audio_opts
            End If

        End If
        '
        If (cbxCodec.Text = "XviD") Then

            xvid_turbo = ""
            ' As in the MPEG-4 branch, later matches overwrite earlier ones. Turbo also removes
            ' B-frames and trellis, so it disables the max_bframes=1 set earlier in the same
            ' option list.
            If cbxCodecPreset2.Text.Contains("Turbo") Then
                xvid_turbo = ":turbo:nochroma_me:notrellis:max_bframes=0:vhq=0"
            End If
            If cbxCodecPreset2.Text.Contains("Simple") Then
                xvid_turbo = ":turbo:vhq=0"
            End If
            If cbxCodecPreset2.Text.Contains("Ultra") Then
                xvid_turbo = ":vhq=2:bvhq=1:chroma_opt:quant_type=mpeg"
            End If
            If cbxCodecPreset2.Text.Contains("Extreme") Then
                xvid_turbo = ":chroma_opt:vhq=4:bvhq=1:quant_type=mpeg"
            End If

            ' XviD takes bitrate in the xvidencopts list, and threads is appended there too.
            If passmode = "1-pass" Then
                codec_mp1 = "-of avi" + std_res + " -ovc xvid -xvidencopts bitrate=" + cbxVBitrate.Text + ":max_bframes=" + mp4opts.ToString + vparams + xvid_turbo + threads + audio_opts
            End If

            If passmode = "2-pass" Then
                ' The first pass appends ":turbo" ahead of the preset fragment and writes no
                ' audio. The second pass uses the real bitrate and the selected audio.
                codec_mp1 = "-of avi" + std_res + " -ovc xvid -xvidencopts max_bframes=" + mp4opts.ToString + vparams + ":turbo" + xvid_turbo + ":pass=1" + threads + " -nosound"
                codec_mp2 = "-of avi" + std_res + " -ovc xvid  -xvidencopts bitrate=" + cbxVBitrate.Text + ":max_bframes=" + mp4opts.ToString + vparams + xvid_turbo + ":pass=2" + threads + audio_opts
            End If

            If passmode = "3-pass" Then
                codec_mp1 = "-of avi" + std_res + " -ovc xvid -xvidencopts max_bframes=" + mp4opts.ToString + vparams + ":turbo" + xvid_turbo + ":pass=1" + threads + " -nosound"
                ' XviD knows passes 1 and 2 only: the middle and final passes both read pass 1's log.
                codec_mp2 = "-of avi" + std_res + " -ovc xvid -xvidencopts max_bframes=" + mp4opts.ToString + vparams + ":turbo" + xvid_turbo + ":pass=2" + threads + " -nosound"
                codec_mp4 = "-of avi" + std_res + " -ovc xvid  -xvidencopts bitrate=" + cbxVBitrate.Text + ":max_bframes=" + mp4opts.ToString + vparams + xvid_turbo + ":pass=2" + threads + audio_opts
            End If

            If passmode = "Quanti" Then
                ' The bitrate box is used as XviD's fixed_quant value here.
                codec_mp1 = "-of avi" + std_res + " -ovc xvid  -xvidencopts fixed_quant=" + cbxVBitrate.Text + ":max_bframes=" + mp4opts.ToString + vparams + xvid_turbo + threads + audio_opts
            End If

        End If
        '
        If (cbxCodec.Text = "MPEG2") Then
            ' CInt throws InvalidCastException if the bitrate box holds non-numeric text, so this
            ' branch requires a numeric entry.
            vbitrate = CInt(cbxVBitrate.Text)
            ' The GOP length is 15 unless the format is NTSC, which uses 18. The explicit PAL
            ' check gives the same value as the default.
            keyint = 15
            If (cbxFormat.Text = "MPEG-2 PAL") Then keyint = 15
            If (cbxFormat.Text = "MPEG-2 NTSC") Then keyint = 18
            '
            ovc_extra = "" : nosound = ""
            'audio for mpeg
            Select Case cbxACodec.Text
                ' For MPEG-2, audio options become a lavcopts fragment rather than -oac switches.
                ' Any other audio choice keeps whatever audio_opts held from the top of the
                ' method.
                Case "MP2" : audio_opts = ":acodec=mp2:abitrate=" & cbxABitrate.Text
                Case "AC3" : audio_opts = ":acodec=ac3:abitrate=" & cbxABitrate.Text
                ' "NO" empties the lavcopts audio fragment and moves -nosound into nosound, which
                ' is appended at the very end of the command.
                Case "NO" : nosound = " -nosound" : audio_opts = ""
            End Select
            '
            mpegopts = ""
            'mpeg settings
            If (cbxFormat.Text = "MPEG-2 NTSC") Or (cbxFormat.Text = "MPEG-2 PAL") Or (cbxFormat.Text = "MPG") Then mpegopts = " -mpegopts format=dvd"
            ' vbit_sd is the rate-control maximum passed as vrc_maxrate: 9800 by default, and
            ' 16000 for the MPG format.
            vbit_sd = 9800
            If (cbxFormat.Text = "MPG") Then vbit_sd = 16000
            '
            vopts_extra = ""
            ' Here the full preset text picks the strings. Any preset not listed (for example
            ' "1-pass Simple") leaves codec_mp1 empty, which clears the first box.
            Select Case cbxCodecPreset2.Text
                Case "1-pass Turbo"
                    codec_mp1 = "-vf harddup" + std_res + " -ovc lavc -oac lavc -of mpeg" + mpegopts + ovc_extra + " -lavcopts vcodec=mpeg2video:vbitrate=" + vbitrate.ToString + vparams + ":keyint=" + keyint.ToString + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835" + mp2PAR + vopts_extra + audio_opts + threads + nosound
                Case "1-pass Ultra"
                    codec_mp1 = "-vf harddup" + std_res + " -ovc lavc -oac lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vqmin=1:vbitrate=" + vbitrate.ToString + vparams + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=2:dia=6:predia=6:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64:lumi_mask=0.05:dark_mask=0.3:tcplx_mask=0.1:scplx_mask=0.1:naq" + threads + audio_opts + " -of mpeg" + mpegopts + nosound
                Case "2-pass Turbo"
                    ' The Turbo first pass writes an MPEG stream without audio using the target
                    ' bitrate. The second pass repeats the settings with vpass=2, adds audio, and
                    ' muxes.
                    codec_mp1 = "-vf harddup" + std_res + " -ovc lavc -of mpeg" + mpegopts + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=1:turbo:vbitrate=" + vbitrate.ToString + vparams + ":keyint=" + keyint.ToString + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835" + mp2PAR + vopts_extra + threads + " -nosound"
                    codec_mp2 = "-vf harddup" + std_res + " -ovc lavc -oac lavc -of mpeg" + mpegopts + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=2:vbitrate=" + vbitrate.ToString + vparams + ":keyint=" + keyint.ToString + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835" + audio_opts + mp2PAR + vopts_extra + threads + nosound
                Case "2-pass Ultra"
                    ' The Ultra first pass encodes at a constant vqscale=2 with custom quantiser
                    ' matrices. It outputs raw MPG2 video without sound, and only the later pass
                    ' with vpass=3 adds bitrate, masking options, audio and the MPEG mux.
                    codec_mp1 = "-vf harddup" + std_res + " -ovc lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=1:turbo" + vparams + ":vqmin=1:vqscale=2:vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=2:dia=6:predia=6:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64" + threads + " -of rawvideo -ffourcc MPG2 -nosound"
                    codec_mp2 = "-vf harddup" + std_res + " -ovc lavc -oac lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=3:vqmin=1:vbitrate=" + vbitrate.ToString + vparams + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=2:dia=6:predia=6:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64:lumi_mask=0.05:dark_mask=0.3:tcplx_mask=0.1:scplx_mask=0.1:naq" + threads + audio_opts + " -of mpeg" + mpegopts + nosound
                ' For 3-pass Ultra, the pass strings use vpass 1, 3 and 3. Only the last adds
                ' masking, audio and the MPEG container. The middle pass also differs from the
                ' others in its preme and predia values.
                Case "3-pass Ultra"
                    codec_mp1 = "-vf harddup" + std_res + " -ovc lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=1:turbo" + vparams + ":vqmin=1:vqscale=2:vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=2:dia=6:predia=6:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64" + threads + " -of rawvideo -ffourcc MPG2 -nosound"
                    codec_mp2 = "-vf harddup" + std_res + " -ovc lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=3:vqmin=1:vbitrate=" + vbitrate.ToString + vparams + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=6:dia=6:predia=2:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64" + threads + " -of rawvideo -ffourcc MPG2 -nosound"
                    codec_mp4 = "-vf harddup" + std_res + " -ovc lavc -oac lavc" + ovc_extra + " -lavcopts vcodec=mpeg2video:vpass=3:vqmin=1:vbitrate=" + vbitrate.ToString + vparams + ":vrc_maxrate=" + vbit_sd.ToString + ":vrc_buf_size=1835:keyint=" + keyint.ToString + ":vqcomp=0.9:vmax_b_frames=2:vb_qfactor=1.0:vb_qoffset=0.0:vi_qfactor=1.0:me_range=128:preme=2:dia=6:predia=6:mbd=2:mbcmp=256:precmp=256:cmp=256:subcmp=256:mv0:trell:cbp:qprd:dc=8" + mp2PAR + ":inter_matrix=20,20,20,20,21,22,23,24,20,20,20,20,21,22,24,25,20,20,20,21,22,24,26,28,20,20,21,22,24,27,29,32,21,21,22,24,28,31,34,39,22,22,24,27,31,37,42,49,23,24,26,29,34,42,52,60,24,25,28,32,39,49,60,80:intra_matrix=8,16,16,16,17,17,18,19,16,16,16,16,17,18,19,20,16,16,16,17,18,19,20,22,16,16,17,18,19,21,23,26,17,17,18,19,21,24,27,31,17,18,19,21,24,28,33,40,18,19,20,23,27,33,42,51,19,20,22,26,31,40,51,64:lumi_mask=0.05:dark_mask=0.3:tcplx_mask=0.1:scplx_mask=0.1:naq" + threads + audio_opts + " -of mpeg" + mpegopts + nosound
            End Select
        End If

        ' The boxes are always written, so leftover strings from an earlier call never remain;
        ' unused passes become empty strings.
        tbxVideoCLI.Text = codec_mp1
        tbxVideoCLI2.Text = codec_mp2
        tbxVideoCLI3.Text = codec_mp4

    End Sub
#End Region 'Encode/Preview CLI

End Class
