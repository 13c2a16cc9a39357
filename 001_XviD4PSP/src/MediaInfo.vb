Imports System.Runtime.InteropServices

''' <summary>
''' Reads stream properties of a media file through the MediaInfo library (libmediainfo.so.0), by
''' its char* entry points set to UTF-8. Audio indexes start at 0; SubLang takes the subtitle number
''' from 1, as the subtitle list numbers them.
''' </summary>
Public Class MediaInfo
    Private Declare Function MediaInfoA_New Lib "libmediainfo.so.0" () As IntPtr
    Private Declare Function MediaInfoA_Open Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal FileName As String) As IntPtr
    Private Declare Function MediaInfoA_Get Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal StreamKind As Integer, ByVal StreamNumber As IntPtr, ByVal Parameter As String, ByVal KindOfInfo As Integer, ByVal KindOfSearch As Integer) As IntPtr
    Private Declare Function MediaInfoA_Count_Get Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal StreamKind As Integer, ByVal StreamNumber As IntPtr) As IntPtr
    Private Declare Function MediaInfoA_Option Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal Name As String, ByVal Value As String) As IntPtr
    Private Declare Function MediaInfoA_Inform Lib "libmediainfo.so.0" (ByVal Handle As IntPtr, ByVal Reserved As IntPtr) As IntPtr
    Private Declare Sub MediaInfoA_Close Lib "libmediainfo.so.0" (ByVal Handle As IntPtr)
    Private Declare Sub MediaInfoA_Delete Lib "libmediainfo.so.0" (ByVal Handle As IntPtr)

    ' The library's stream kinds.
    Private Const Video As Integer = 1, Audio As Integer = 2, Text As Integer = 3
    Private Handle As IntPtr = MediaInfoA_New()

    Sub Open(ByVal FileName As String)
        MediaInfoA_Option(Handle, "CharSet", "UTF-8")
        ' The library gets the path as it is, so "\" joins are turned into "/" here as MONO_IOMAP
        ' does for managed file access.
        If IO.Path.DirectorySeparatorChar = "/"c Then FileName = FileName.Replace("\", "/")
        MediaInfoA_Open(Handle, FileName)
    End Sub

    Sub Close()
        MediaInfoA_Close(Handle)
        MediaInfoA_Delete(Handle)
        Handle = IntPtr.Zero
    End Sub

    ''' <summary>A field of one stream, or "" when the file or the stream has none.</summary>
    Private Function GetValue(ByVal Kind As Integer, ByVal Number As Integer, ByVal Parameter As String) As String
        Return Marshal.PtrToStringAnsi(MediaInfoA_Get(Handle, Kind, New IntPtr(Number), Parameter, 1, 0))
    End Function

    Private Function Count(ByVal Kind As Integer) As Integer
        Return MediaInfoA_Count_Get(Handle, Kind, New IntPtr(-1)).ToInt32()
    End Function

    ''' <summary>Language code ("en"); "Unknown" when none is given, so a track text keeps one word there.</summary>
    Private Function Lang(ByVal Kind As Integer, ByVal Number As Integer) As String
        Dim l As String = GetValue(Kind, Number, "Language").Replace(" ", "")
        If l = "" Then Return "Unknown"
        Return l
    End Function

    ReadOnly Property Width() As String
        Get
            Return GetValue(Video, 0, "Width")
        End Get
    End Property

    ReadOnly Property Height() As String
        Get
            Return GetValue(Video, 0, "Height")
        End Get
    End Property

    ReadOnly Property AspectString() As String
        Get
            Return GetValue(Video, 0, "DisplayAspectRatio/String")
        End Get
    End Property

    ReadOnly Property CountAudioStreams() As Integer
        Get
            Return Count(Audio)
        End Get
    End Property

    ReadOnly Property CountSubStreams() As Integer
        Get
            Return Count(Text)
        End Get
    End Property

    ''' <summary>
    ''' One word in the names the callers compare with: MP3/MP2, OGG for Vorbis, AC3, DTS, PCM, AAC;
    ''' other formats lose their spaces and dashes ("E-AC-3" gives EAC3).
    ''' </summary>
    Function AudioCodecString(ByVal i As Integer) As String
        Dim f As String = GetValue(Audio, i, "Format")
        If f = "MPEG Audio" Then
            If GetValue(Audio, i, "Format_Profile") = "Layer 3" Then Return "MP3"
            Return "MP2"
        End If
        If f = "Vorbis" Then Return "OGG"
        Return f.Replace(" ", "").Replace("-", "")
    End Function

    Function AudioChannels(ByVal i As Integer) As Integer
        Return CInt(Val(GetValue(Audio, i, "Channel(s)")))
    End Function

    Function AudioLanguage(ByVal i As Integer) As String
        Return Lang(Audio, i)
    End Function

    Function SampleRateInt(ByVal i As Integer) As Integer
        Return CInt(Val(GetValue(Audio, i, "SamplingRate")))
    End Function

    Function AudioBitrateString(ByVal i As Integer) As String
        Return GetValue(Audio, i, "BitRate/String")
    End Function

    ''' <summary>Milliseconds by which the audio track starts after the video.</summary>
    Function Delay(ByVal i As Integer) As Integer
        Return CInt(Val(GetValue(Audio, i, "Video_Delay")))
    End Function

    Function SubLang(ByVal i As Integer) As String
        Return Lang(Text, i - 1)
    End Function

    ''' <summary>"TFF", "BFF" or "Interlaced" without a field order, "PPF" for progressive, "" when unknown.</summary>
    Function Interlace() As String
        Dim scan As String = GetValue(Video, 0, "ScanType")
        If scan = "" Then Return ""
        If scan = "Progressive" Then Return "PPF"
        Dim order As String = GetValue(Video, 0, "ScanOrder")
        If order = "TFF" Or order = "BFF" Then Return order
        Return "Interlaced"
    End Function

    Function VideoCodecString() As String
        Return GetValue(Video, 0, "Format")
    End Function

    Function VideoBitrateString() As String
        Return GetValue(Video, 0, "BitRate/String")
    End Function

    Function Option_(ByVal Name As String, ByVal Value As String) As String
        Return Marshal.PtrToStringAnsi(MediaInfoA_Option(Handle, Name, Value))
    End Function

    ''' <summary>The text report of the opened file; with Option_("Complete", "1") before it, every field.</summary>
    Function Inform() As String
        Return Marshal.PtrToStringAnsi(MediaInfoA_Inform(Handle, IntPtr.Zero))
    End Function
End Class
