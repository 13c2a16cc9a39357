Imports System.Text.RegularExpressions

''' <summary>x264 from apps\x264, or apps\x264_pmp for "PMP AVC": x264 Options -o "OutFile" "InFile".</summary>
Public Class x264
    Inherits ToolProcess
    Public InFile, OutFile, Options, Format As String
    Public Event Progress(ByRef p As x264Progress)

    Public Sub Start()
        Run(If(Format = "PMP AVC", "x264_pmp", "x264"), "x264.exe", Options & " -o """ & OutFile & """ """ & InFile & """")
    End Sub

    ''' <summary>"[4.0%] 1/50 frames, 276.40 fps, 2214.40 kb/s, eta 0:00:00"</summary>
    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "^\[([\d.]+)%\] (\d+)/(\d+) frames, ([\d.]+) fps.* eta (\S+)")
        If Not m.Success Then Return False
        Dim p As New x264Progress With {.PercentDone = Val(m.Groups(1).Value), .CurrentFrame = m.Groups(2).Value, _
            .EndFrame = m.Groups(3).Value, .FPS = m.Groups(4).Value, .ETA = m.Groups(5).Value}
        RaiseEvent Progress(p)
        Return True
    End Function
End Class

Public Class x264Progress
    Public CurrentFrame, EndFrame, PercentDone As Integer
    Public FPS, ETA As String
End Class

''' <summary>mencoder: mencoder "InFile" Options -o "OutFile" ("" writes nothing: NUL).
''' _percentDone counts the frames against TotalFrames.</summary>
Public Class mencoder
    Inherits ToolProcess
    Public InFile, OutFile, Options, TotalFrames As String
    Public InFiles As ArrayList
    Public _percentDone As Integer
    Public Event Progress(ByRef p As mencoderProgress)

    Public Sub Start()
        _percentDone = 0
        Run("mencoder", "mencoder.exe", """" & InFile & """ " & Options & " -o """ & If(OutFile = "", "NUL", OutFile) & """")
    End Sub

    ''' <summary>"Pos:   1.9s     49f ( 0%)  0.00fps Trem: ..."</summary>
    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "(\d+)f \(\s*\d+%\)\s*([\d.]+)fps")
        If Not m.Success Then Return False
        Dim p As New mencoderProgress With {.CurrentFrame = m.Groups(1).Value, .FPS = m.Groups(2).Value}
        If Val(TotalFrames) > 0 Then _percentDone = p.CurrentFrame * 100 \ Val(TotalFrames)
        RaiseEvent Progress(p)
        Return True
    End Function
End Class

Public Class mencoderProgress
    Public CurrentFrame As Integer
    Public FPS As String
End Class

''' <summary>MP4Box: muxes InFileV and InFileA into the MP4 OutFile for the device Format.</summary>
Public Class mp4box
    Inherits ToolProcess
    Public InFileV, InFileA, OutFile, Format, Options As String
    Public Event Progress(ByRef p As mp4boxProgress)

    Public Sub Start()
        Dim args As String = Options
        If InFileV <> "" Then args &= " -add """ & InFileV & """"
        If InFileA <> "" Then args &= " -add """ & InFileA & """"
        If Format.Contains("iPod") Then args &= " -ipod"
        If Format.Contains("PSP") Then args &= " -psp"
        Run("MP4Box", "MP4Box.exe", args & " -new """ & OutFile & """")
    End Sub

    ''' <summary>"Importing: |=====     | (25/100)"; PercentDone stays under 100.</summary>
    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "\((\d+)/100\)")
        If Not m.Success Then Return False
        Dim p As New mp4boxProgress With {.PercentDone = Math.Min(99, CInt(m.Groups(1).Value))}
        RaiseEvent Progress(p)
        Return True
    End Function
End Class

Public Class mp4boxProgress
    Public PercentDone As Integer
End Class

''' <summary>The atom tool: never started by the program, which only uses its state, controls and events.</summary>
Public Class atom
    Inherits ToolProcess
    Public Event Progress(ByRef p As atomProgress)
End Class

Public Class atomProgress
    Public FrameCurrent, FrameMax As Integer
End Class

''' <summary>The PMP muxer: Options (-w -h -r -s) -v "InVideoFile" -a "InAudioFile" -o "OutFile".</summary>
Public Class pmpmuxer
    Inherits ToolProcess
    Public InVideoFile, InAudioFile, OutFile, Options As String
    Public PrecentDone As Integer
    Public Event Progress(ByRef p As pmpmuxerProgress)

    Public Sub Start()
        PrecentDone = 0
        Run("pmpmuxer", "pmpmuxer.exe", Options & " -v """ & InVideoFile & """ -a """ & InAudioFile & """ -o """ & OutFile & """")
    End Sub

    ''' <summary>"Frame 25 of 50"</summary>
    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "^Frame (\d+) of (\d+)")
        If Not m.Success Then Return False
        Dim p As New pmpmuxerProgress With {.CurrentFrame = m.Groups(1).Value, .TotalFrames = m.Groups(2).Value}
        If p.TotalFrames > 0 Then PrecentDone = p.CurrentFrame * 100 \ p.TotalFrames
        RaiseEvent Progress(p)
        Return True
    End Function
End Class

Public Class pmpmuxerProgress
    Public CurrentFrame, TotalFrames As Integer
End Class

''' <summary>DGIndex: "-IF=[InFile]" "-OF=[OutFile]" Options -hide -exit. InFile is one file or a comma
''' list, OutFile the index path without ".d2v".</summary>
Public Class dgindex
    Inherits ToolProcess
    Public InFile, OutFile, Options As String
    Public _percentDone As Integer
    Public Event Progress(ByRef p As dgindexProgress)

    Public Sub Start()
        _percentDone = 0
        Run("DGMPGDec", "DGIndex.exe", """-IF=[" & InFile & "]"" ""-OF=[" & OutFile & "]"" " & Options & " -hide -exit")
    End Sub

    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "^Progress: (\d+)%")
        If Not m.Success Then Return False
        _percentDone = m.Groups(1).Value
        RaiseEvent Progress(New dgindexProgress)
        Return True
    End Function
End Class

Public Class dgindexProgress
End Class

''' <summary>normalize: Options "InFile"; its "Performing amplification of X dB" line comes as IgnoredLine.</summary>
Public Class normalize
    Inherits ToolProcess
    Public InFile, Options As String
    Public Event Progress(ByRef p As normalizeProgress)

    Public Sub Start()
        Run("normalize", "normalize.exe", Options & " """ & InFile & """")
    End Sub

    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "^Progress: (\d+)%")
        If Not m.Success Then Return False
        Dim p As New normalizeProgress With {.PercentDone = m.Groups(1).Value}
        RaiseEvent Progress(p)
        Return True
    End Function
End Class

Public Class normalizeProgress
    Public PercentDone As Integer
End Class

''' <summary>AVI-Mux GUI, run with the script that CreateScript writes beside OutFile: "LOAD" for the
''' video and the audio file, "START" for the AVI to write.</summary>
Public Class avimux
    Inherits ToolProcess
    Public InFileV, InFileA, OutFile As String
    Public Event ProgressChanged(ByRef Progress As Integer)

    Public Sub CreateScript()
        IO.File.WriteAllLines(OutFile & ".amg", {"LOAD " & InFileV, "LOAD " & InFileA, "START " & OutFile})
    End Sub

    Public Sub Start()
        Run("AVIMux_GUI", "AVIMux_GUI.exe", """" & OutFile & ".amg""")
    End Sub

    Protected Overrides Function Parse(ByVal Line As String) As Boolean
        Dim m As Match = Regex.Match(Line, "^Progress: (\d+)%")
        If Not m.Success Then Return False
        RaiseEvent ProgressChanged(CInt(m.Groups(1).Value))
        Return True
    End Function
End Class
