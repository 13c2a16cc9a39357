''' <summary>
''' The input clip's properties that the Preview window keeps for a job, and the choices it copies
''' before a background job starts. MainForm reads them back when the window closes. Strings start
''' as "" so that a value never set is written to the job list as an empty text.
''' </summary>
Public Class Pvalues
    Public Crop As String = "0x0x0x0"
    Public CropOld As String = "0x0x0x0"
    Public Black As String = "0x0x0x0"
    Public InputResolution As String = ""
    Public InputFrameRate As String = ""
    Public InputACodec As String = ""
    Public InputSampleRate As String = ""
    Public InputAspectString As String = ""
    Public Trim As String = ""
    ''' <summary>The DGIndex index path without ".d2v".</summary>
    Public index As String = ""
    Public Interlace As String = ""
    Public DVDName As String = ""
    ''' <summary>The window title as loaded, put back after a background job.</summary>
    Public Import As String = ""
    ''' <summary>The source's bitrates as the player reported them, e.g. "128 Kbps"; "" if unknown.</summary>
    Public InputVBitrate As String = ""
    Public InputABitrate As String = ""
    Public Volume As String = ""
    Public VDecoder As String = ""
    Public OutputFormat As String = ""
    Public ADecoder As String = ""
    Public Audio As String = ""

    Public Seconds As Integer
    Public Frames As Integer
    Public InputAChannels As Integer
    ''' <summary>Starts at 1, as in JobP.</summary>
    Public AudioTrack As Integer = 1
    ''' <summary>Audio delay in milliseconds.</summary>
    Public Delay As Integer
    Public InputAspect As Decimal
    Public ForceFilm As Boolean
End Class
