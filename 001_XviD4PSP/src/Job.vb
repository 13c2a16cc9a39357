''' <summary>
''' Holds the settings of one conversion job as public fields with no methods, so callers read and
''' write them directly and nothing checks that related fields agree. Text fields other than
''' Saturation start as empty strings, so reading them never needs a Nothing check, while booleans
''' start False and numbers zero.
''' </summary>
Public Class Job
    Public FilePath As String = ""
    Public FileName As String = ""
    Public FileOut As String = ""
    Public SubTitles As String = ""
    Public OutputVCodec As String = ""
    Public Volume As String = ""

    ''' <summary>
    ''' The denoise group pairs an on/off flag with a type, two numeric settings kept as text and a
    ''' composed string, and the class does not keep these in step with each other.
    ''' </summary>
    Public DeNoiseChecked As Boolean
    Public DeNoiseType As String = ""
    Public DeNoiseNumT As String = ""
    Public DeNoiseNumS As String = ""
    Public DeNoiseString As String = ""

    Public SharpenChecked As Boolean
    Public SharpenType As String = ""
    Public SharpenNumT As String = ""
    Public SharpenNumS As String = ""
    Public SharpenString As String = ""

    Public DeInterlaceChecked As Boolean
    Public DeInterlaceType As String = ""

    ''' <summary>
    ''' The input aspect is stored twice, as a Decimal and as text, and changing one leaves the
    ''' other as it was.
    ''' </summary>
    Public InputAspect As Decimal
    Public OutputAspect As String = ""
    Public InputAspectString As String = ""

    Public OutputFormat As String = ""
    Public AudioTrack As Integer
    Public Decode As String = ""
    ''' <summary>
    ''' Crop, CropOld and Black hold four numbers joined by "x" and all start at zero, so Crop and
    ''' CropOld compare equal until one is changed.
    ''' </summary>
    Public Crop As String = "0x0x0x0"
    Public CropOld As String = "0x0x0x0"
    Public Black As String = "0x0x0x0"
    ''' <summary>
    ''' Each Job creates its own ArrayList here, so two jobs never share a file list.
    ''' </summary>
    Public FilesList As New ArrayList
    Public Seconds As String = ""
    Public VBitrate As String = ""
    Public ABitrate As String = ""
    Public OutputACodec As String = ""
    Public InputFrameRate As String = ""
    Public OutputFrameRate As String = ""
    Public Frames As Integer 'чистое кол-во кадров после тримминга (в найденном исходнике. без половинного FPS для Телесин)
    Public InputResolution As String = ""
    Public OutputResolution As String = ""
    Public Trim As String = ""
    Public NewFrames As Integer
    Public InputACodec As String = ""
    Public EnhancePAL As Boolean
    Public ColorMatrix As Boolean
    Public AChannels As Integer
    Public InputSRate As String = ""
    Public OutputSRate As String = ""
    Public Saturation As String
    Public Brightness As String = ""
    Public Contrast As String = ""
    Public FilterResize As String = ""
    Public CodecPreset As String = ""
    Public Info As String = ""
    Public AspectFix As String = ""
    Public Key As String = ""
    Public Gain As String = ""
    Public Delay As Integer
    Public Error_ As Boolean
    Public ForceFilm As Boolean
    Public ADecoder As String = ""
    Public audio As String = ""
    Public VideoCLI As String = ""
    Public VideoCLI2 As String = ""
    Public VideoCLI3 As String = ""
    Public index As String = ""
    Public Matrix As String = ""
    Public Interlace As String = ""
End Class
