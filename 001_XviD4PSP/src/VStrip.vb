''' <summary>
''' Reads a DVD title set's VTS_nn_0.IFO: the video and audio attributes of its VTSI_MAT and the
''' playback time of its first program chain. Audio indexes start at 0.
''' </summary>
Public Class VStrip
    Private ifo() As Byte
    Private Seconds As Double
    Private PAL As Boolean

    Sub Open(ByVal FileName As String)
        ifo = IO.File.ReadAllBytes(FileName)
        PAL = ((ifo(&H200) >> 4) And 3) = 1
        ' VTS_PGCI starts at the sector given at 0xCC; its first search pointer holds the offset of
        ' the first PGC, whose playback time is BCD hh mm ss ff at byte 4 (frame bits 5-0).
        Dim pgci As Integer = DWord(&HCC) * 2048
        Dim t As Integer = pgci + DWord(pgci + 12) + 4
        Seconds = Bcd(ifo(t)) * 3600 + Bcd(ifo(t + 1)) * 60 + Bcd(ifo(t + 2)) + Bcd(ifo(t + 3) And &H3F) / FrameRate()
    End Sub

    Sub Close()
        ifo = Nothing
    End Sub

    Private Function DWord(ByVal pos As Integer) As Integer
        Return (CInt(ifo(pos)) << 24) Or (CInt(ifo(pos + 1)) << 16) Or (CInt(ifo(pos + 2)) << 8) Or ifo(pos + 3)
    End Function

    Private Function Bcd(ByVal b As Integer) As Integer
        Return (b >> 4) * 10 + (b And 15)
    End Function

    Private Function FrameRate() As Double
        If PAL Then Return 25
        Return 29.97
    End Function

    Function GetSeconds() As Double
        Return Seconds
    End Function

    Function GetTimeString() As String
        Return Calculate.SecondsToTime(Seconds)
    End Function

    Function GetTimeLineString() As String
        Return Calculate.SecondsToTimeLine(Seconds)
    End Function

    Function GetFrames() As Integer
        Return CInt(Seconds * FrameRate())
    End Function

    Function GetFrameRateString() As String
        If PAL Then Return "25.000"
        Return "29.970"
    End Function

    ''' <summary>From the resolution bits 5-3 of the second video attribute byte: 720, 704, 352 wide, or 352 at half height.</summary>
    Function GetResolution() As String
        Dim h As Integer = 480
        If PAL Then h = 576
        Dim r As Integer = (ifo(&H201) >> 3) And 7
        If r = 3 Then h = h \ 2
        Return New Integer() {720, 704, 352, 352}(r And 3) & "x" & h
    End Function

    Function GetAspect() As String
        If ((ifo(&H200) >> 2) And 3) = 3 Then Return "16:9"
        Return "4:3"
    End Function

    Function GetNumAudio() As Integer
        Return Math.Min(ifo(&H203), 8)
    End Function

    ''' <summary>Coding mode in bits 7-5 of the stream's first attribute byte (0 AC3, 2/3 MPEG, 4 LPCM, 6 DTS).</summary>
    Function GetACodec(ByVal i As Integer) As String
        Return New String() {"AC3", "Unknown", "MP2", "MP2", "PCM", "SDDS", "DTS", "Unknown"}(ifo(&H204 + 8 * i) >> 5)
    End Function

    Function GetAChannels(ByVal i As Integer) As Integer
        Return (ifo(&H205 + 8 * i) And 7) + 1
    End Function

    Function GetTrackNumber(ByVal i As Integer) As Integer
        Return i + 1
    End Function

    ''' <summary>"lang codec Nch" ("en AC3 6ch", "Unknown" without a language code), or Nothing past the last stream.</summary>
    Function GetAudioDesc(ByVal i As Integer) As String
        If i >= GetNumAudio() Then Return Nothing
        Dim a As Integer = &H204 + 8 * i
        Dim lang As String = "Unknown"
        If ((ifo(a) >> 2) And 3) = 1 And ifo(a + 2) > 0 Then lang = Chr(ifo(a + 2)) & Chr(ifo(a + 3))
        Return lang & " " & GetACodec(i) & " " & GetAChannels(i) & "ch"
    End Function
End Class
