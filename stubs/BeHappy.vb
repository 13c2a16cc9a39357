' Stand-in for BeHappy's AviSynth wrapper (AviSynth is a Windows frame server and is not rebuilt here): a
' script's clip properties come from the media it opens (see AvsMedia); the script's filters are not applied.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace BeHappy
    Public Enum AviSynthColorspace
        RGB24
    End Enum

    Public Class AviSynthScriptEnvironment
        ''' <summary>Opens the script as AviSynth evaluates it: a script that opens nothing readable throws.</summary>
        Public Function OpenScriptFile(ByVal path As String, ByVal colorspace As AviSynthColorspace) As AviSynthClip
            Return New AviSynthClip(path)
        End Function

        Public Function ParseScript(ByVal script As String) As AviSynthClip
            Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".avs")
            IO.File.WriteAllText(file, script)
            Try
                Return New AviSynthClip(file)
            Finally
                IO.File.Delete(file)
            End Try
        End Function
    End Class

    Public Class AviSynthClip
        Public ReadOnly VideoWidth, VideoHeight, num_frames, interlaced_frame, top_field_first As Integer
        Public ReadOnly FrameRate As Double
        Public ReadOnly ChannelsCount, AudioSampleRate, BitsPerSample, AvgBytesPerSec As Integer

        Friend Sub New(ByVal script As String)
            Dim input As Dictionary(Of String, String()) = Resolve(script)
            If input.ContainsKey("video") Then
                Dim v As Dictionary(Of String, String) = Probe(input("video"), "v:0")
                VideoWidth = Num(v, "width") : VideoHeight = Num(v, "height")
                FrameRate = AvsMedia.FrameRate(v)
                num_frames = CountFrames(input("video"))
                ' ffprobe's field order: tt, bb, tb, bt (coded, shown); the field shown first counts.
                Dim order As String = Nothing
                v.TryGetValue("field_order", order)
                If order = "tt" Or order = "bb" Or order = "tb" Or order = "bt" Then interlaced_frame = 1
                If order = "tt" Or order = "bt" Then top_field_first = 1
                ' autocrop(mode=2) writes its finding to AutoCrop.log next to the script.
                If Regex.IsMatch(File.ReadAllText(script), "\bautocrop\s*\(", RegexOptions.IgnoreCase) Then
                    WriteAutoCropLog(input("video"), Path.Combine(Path.GetDirectoryName(script.Replace("\", "/")), "AutoCrop.log"))
                End If
            End If
            If input.ContainsKey("audio") Then
                Dim a As Dictionary(Of String, String) = Probe(input("audio"), "a:0")
                ChannelsCount = Num(a, "channels") : AudioSampleRate = Num(a, "sample_rate")
                Dim format As String = If(a.ContainsKey("sample_fmt"), a("sample_fmt"), "")
                If ChannelsCount > 0 Then BitsPerSample = If(format.StartsWith("u8"), 8, If(format.StartsWith("s16"), 16, 32))
                AvgBytesPerSec = AudioSampleRate * ChannelsCount * BitsPerSample \ 8
            End If
        End Sub

        Public Sub Dispose()
        End Sub
    End Class
End Namespace
