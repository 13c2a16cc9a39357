' Stand-in for AviSynthFullWrapper (AviSynth is a Windows frame server and is not rebuilt here): a script's
' sound and frames come from the media it opens, decoded by ffmpeg (see BeHappy.AvsMedia); the sound gets the
' script's sample rate and gain.
Imports System.IO
Imports System.Threading
Imports XviD4PSP.BeHappy

Namespace Global.AviSynthFullWrapper
    ''' <summary>Renders the script's audio to a WAV file (encoderPath Nothing) or pipes it into the encoder.</summary>
    Public Class AviSynth
        Public inFilePath, outFilePath, encoderPath, arguments, mainAppPath As String
        Public progress As Double
        Private decoder, encoder As Process
        Private worker As Thread
        Private priority As ProcessPriorityClass = ProcessPriorityClass.Normal

        Public ReadOnly Property IsBusy() As Boolean
            Get
                Return worker IsNot Nothing AndAlso worker.IsAlive
            End Get
        End Property

        Public Sub start()
            Dim input As Dictionary(Of String, String()) = Resolve(inFilePath)
            If Not input.ContainsKey("audio") Then Throw New Exception("The script has no audio: " & inFilePath)
            Dim seconds As Double = Num(Probe(input("audio"), "a:0"), "duration")
            decoder = StartAudio(input("audio"), input("af"), If(encoderPath Is Nothing, outFilePath, "-"))
            encoder = Nothing
            If encoderPath IsNot Nothing Then
                ' The encoders read standard input: lame as "- out", neroAacEnc as "-if - -of out".
                Dim si As New ProcessStartInfo(encoderPath, arguments & If(encoderPath.ToLower().Contains("nero"), " -if - -of ", " - ") & outFilePath)
                si.UseShellExecute = False : si.CreateNoWindow = True : si.RedirectStandardInput = True
                encoder = Process.Start(si)
            End If
            changePriority(priority)
            worker = New Thread(Sub() Work(seconds))
            worker.Start()
        End Sub

        Private Sub Work(ByVal seconds As Double)
            Dim pipe As Thread = Nothing
            If encoder IsNot Nothing Then
                pipe = New Thread(Sub()
                                      Try
                                          decoder.StandardOutput.BaseStream.CopyTo(encoder.StandardInput.BaseStream)
                                          encoder.StandardInput.Close()
                                      Catch ex As IOException ' the encoder was stopped
                                      End Try
                                  End Sub)
                pipe.Start()
            End If
            Dim line As String = decoder.StandardError.ReadLine()
            Do While line IsNot Nothing
                If line.StartsWith("out_time_us=") And seconds > 0 Then progress = Math.Min(100, Val(line.Substring(12)) / 10000 / seconds)
                line = decoder.StandardError.ReadLine()
            Loop
            decoder.WaitForExit()
            If pipe IsNot Nothing Then pipe.Join() : encoder.WaitForExit()
        End Sub

        Private Function Running() As Process()
            Return (From p In {decoder, encoder} Where p IsNot Nothing AndAlso Not p.HasExited).ToArray()
        End Function

        Public Sub [stop]()
            For Each p As Process In Running()
                p.Kill()
            Next
        End Sub

        Public Sub pause()
            For Each p As Process In Running()
                Process.Start("kill", "-STOP " & p.Id).WaitForExit()
            Next
        End Sub

        Public Sub [resume]()
            For Each p As Process In Running()
                Process.Start("kill", "-CONT " & p.Id).WaitForExit()
            Next
        End Sub

        Public Sub changePriority(ByVal priority As ProcessPriorityClass)
            Me.priority = priority
            For Each p As Process In Running()
                p.PriorityClass = priority
            Next
        End Sub
    End Class

    ''' <summary>Single frames of a script's video as bitmaps at the clip's size.</summary>
    Public Class AvsReader
        Private input As String(), rate As Double

        Public Sub OpenScript(ByVal path As String)
            Dim r As Dictionary(Of String, String()) = Resolve(path)
            If Not r.ContainsKey("video") Then Throw New Exception("The script has no video: " & path)
            input = r("video")
            rate = FrameRate(Probe(input, "v:0"))
        End Sub

        ''' <summary>The frame is the first one shown from half a frame before its time.</summary>
        Public Function ReadFrameBitmap(ByVal frame As Integer) As Image
            Return ReadFrame(input, Math.Max(0, (frame - 0.5) / rate))
        End Function

        Public Sub Close()
            input = Nothing
        End Sub
    End Class
End Namespace
