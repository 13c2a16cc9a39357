''' <summary>
''' Holds another settings record for a conversion job, laid out much like Job, with separate input
''' and output frame counts, an input size and an interlace detection field. It has only public
''' fields, so whatever fills it gives them meaning and keeps related fields consistent.
''' </summary>
Public Class JobP
    Public FilePath As String = ""
    Public FileName As String = ""
    Public SubTitles As String = ""
    Public FileOut As String = ""
    Public InputVCodec As String = ""
    Public OutputVCodec As String = ""
    Public Volume As String = ""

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

    ''' <summary>
    ''' The detection text sits beside the checked flag and the chosen type, and the class links
    ''' none of the three.
    ''' </summary>
    Public DeInterlaceDetect As String = ""
    Public DeInterlaceChecked As Boolean
    Public DeInterlaceType As String = ""
    Public InputAspect As Decimal
    Public InputAspectString As String = ""
    Public OutputAspect As String = ""
    Public OutputResolution As String = ""
    Public OutputFormat As String = ""
    Public Time As String = ""
    ''' <summary>
    ''' AudioTrack starts at 1 here, whereas Job leaves it at 0, so a JobP that nobody has touched
    ''' already names track 1.
    ''' </summary>
    Public AudioTrack As Integer = 1
    Public Decode As String = ""
    ''' <summary>
    ''' These three crop strings hold four numbers joined by "x" and start at zero, so Crop equals
    ''' CropOld until one changes.
    ''' </summary>
    Public Crop As String = "0x0x0x0"
    Public CropOld As String = "0x0x0x0"
    Public Black As String = "0x0x0x0"
    ''' <summary>
    ''' Each JobP creates its own ArrayList here, so instances never share a file list.
    ''' </summary>
    Public FilesList As New ArrayList
    ''' <summary>
    ''' Seconds is an Integer here but a String in Job, so copying it between the two classes needs
    ''' a conversion.
    ''' </summary>
    Public Seconds As Integer
    Public VBitrate As String = ""
    Public ABitrate As String = ""
    Public OutputACodec As String = ""
    Public InputFrameRate As String = ""
    Public OutputFrameRate As String = ""
    Public InputFrames As Integer 'Кол-во кадров после тримминга (до конвертирования FPS)
    Public InputResolution As String = ""
    Public Trim As String = ""
    ''' <summary>
    ''' OutputFrames is kept apart from InputFrames because a frame-rate change can leave a
    ''' different count after conversion.
    ''' </summary>
    Public OutputFrames As Integer
    Public InputACodec As String = ""
    Public EnhancePAL As Boolean
    Public ColorMatrix As Boolean
    Public AChannels As Integer
    Public InputSampleRate As String = ""
    Public OutputSRate As String = ""
    Public InputSize As Integer

    Public Brightness As String = ""
    Public Contrast As String = ""
    Public Saturation As String = ""
    Public ResizeFilter As String = ""

    Public CodecPreset As String = ""
    Public Info As String = ""
    Public AspectFix As String = ""


    Public Gain As String = ""
    Public Delay As Integer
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
