' Reads an AviSynth script's video and audio properties and fills in each JobP field that is still
' empty or zero, so values already set are kept. The clip is opened as RGB24, read once, then
' disposed. On any exception the message is shown and the clip is disposed if it was opened. When
' ext is "D2V", the video codec is named DGIndex and the audio codec comes from the audio file's
' extension.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"
#Region "Declarations"
#End Region

#Region "Get Info From AVS"
    Private Sub GetInfoFromAVS(ByVal AVSFile As String, ByVal ext As String)
        Dim AVI As BeHappy.AviSynthClip = Nothing
        Try
            Dim AVS As New BeHappy.AviSynthScriptEnvironment
            AVI = AVS.OpenScriptFile(AVSFile, BeHappy.AviSynthColorspace.RGB24)

            ' "x" counts as unset like an empty string; for 720x576 the aspect is 1.25.
            If JobP.InputResolution = "" Or JobP.InputResolution = "x" Then
                JobP.InputResolution = AVI.VideoWidth & "x" & AVI.VideoHeight
                JobP.InputAspect = AVI.VideoWidth / AVI.VideoHeight
            End If

            'DeInterlace
            If JobP.DeInterlaceDetect = "" Then
                ' Only a value of 1 counts as set: interlaced gives TFF or BFF by field order,
                ' anything else gives PPF.
                If AVI.interlaced_frame = 1 Then
                    If AVI.top_field_first = 1 Then
                        JobP.DeInterlaceDetect = "TFF"
                    Else
                        JobP.DeInterlaceDetect = "BFF"
                    End If
                Else
                    JobP.DeInterlaceDetect = "PPF"
                End If
            End If

            If JobP.InputFrames = 0 Then JobP.InputFrames = AVI.num_frames
            ' A 25 fps clip gives "25.000"; a comma decimal separator from the culture becomes a
            ' dot.
            If JobP.InputFrameRate = "" Then JobP.InputFrameRate = Format(AVI.FrameRate, "#00.000").Replace(",", ".")
            ' 250 frames at 25 fps give 10 seconds, which Time is then built from.
            If JobP.Seconds = 0 Then JobP.Seconds = AVI.num_frames / AVI.FrameRate
            If JobP.Time = "" Then JobP.Time = Calc.SecondsToTime(JobP.Seconds)
            If JobP.AChannels = 0 Then JobP.AChannels = AVI.ChannelsCount
            If JobP.InputSampleRate = "" Then JobP.InputSampleRate = AVI.AudioSampleRate

            If JobP.InputVCodec = "" Then
                If ext = "D2V" Then
                    JobP.InputVCodec = "DGIndex"
                Else
                    JobP.InputVCodec = "AviSynth"
                End If
            End If

            If JobP.VBitrate = "" Then JobP.VBitrate = 0

            If JobP.InputACodec = "" Then
                If ext = "D2V" Then
                    ' Audio extensions other than these four leave InputACodec empty.
                    Dim AudioExt As String = Calc.GetExtension(JobP.audio)
                    If AudioExt = "AC3" Then JobP.InputACodec = "AC3"
                    If AudioExt = "DTS" Then JobP.InputACodec = "DTS"
                    If AudioExt = "MPA" Then JobP.InputACodec = "MP2"
                    If AudioExt = "WAV" Then JobP.InputACodec = "PCM"
                Else
                    JobP.InputACodec = "AviSynth"
                End If
            End If
            ' Bytes per second times 8 are bits: 88200 B/s (44.1 kHz, 16-bit mono) give 706 Kbps.
            If JobP.ABitrate = "" Then JobP.ABitrate = Format(AVI.AvgBytesPerSec * 8 / 1000, "#### Kbps")

            AVI.Dispose()
            AVS = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If AVI IsNot Nothing Then AVI.Dispose()
        End Try
    End Sub

#End Region
#End Region

End Class
