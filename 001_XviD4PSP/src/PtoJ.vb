''' <summary>
''' Plain field holder: what the Preview window hands to the new job row (filled in
''' EndFileSettingsAction, read in TableNewRow). SavePath holds the output file path.
''' </summary>
Public Class PtoJ
    ''' <summary>
    ''' Every field is public and has no initializer, so a field left unassigned reads as Nothing
    ''' for the strings and the ArrayList, False for the Booleans and 0 for the numbers, and readers
    ''' have to allow for those defaults.
    ''' </summary>
    Public FileName As String
    Public FilePath As String
    Public SubTitles As String
    Public OutputVCodec As String
    Public SavePath As String
    Public VBitrate As String
    Public ABitrate As String
    Public Volume As String
    Public DeNoiseChecked As Boolean
    Public DeNoiseType As String
    Public DeNoiseNumT As String
    Public DeNoiseNumS As String
    Public DeNoiseString As String
    Public SharpenChecked As Boolean
    Public SharpenType As String
    Public SharpenNumT As String
    Public SharpenNumS As String
    Public SharpenString As String
    Public DeInterlaceChecked As Boolean
    Public DeInterlaceType As String
    Public OutputFormat As String
    ''' <summary>
    ''' This is the only Decimal field, so the input aspect is held here as a number, while
    ''' OutputAspect and InputAspectString are text.
    ''' </summary>
    Public InputAspect As Decimal
    Public OutputAspect As String
    Public OutputResolution As String
    Public DecodeEngine As String
    Public Crop As String
    Public CropOld As String
    Public Black As String
    Public InputFrameRate As String
    ''' <summary>
    ''' Frames, AudioTrack, Seconds, AChannels and Delay are the only Integer fields, and an unset
    ''' one reads as 0, the same as a real zero.
    ''' </summary>
    Public Frames As Integer
    Public FilesList As ArrayList
    Public AudioTrack As Integer
    Public InputResolution As String
    Public OutputFrameRate As String
    Public Trim As String
    Public InputACodec As String
    Public ColorMatrix As Boolean
    Public EnhancePAL As Boolean
    Public Seconds As Integer
    Public AChannels As Integer
    Public InputSRate As String
    Public OutputSRate As String
    Public OutputACodec As String
    Public Brightness As String
    Public Contrast As String
    Public Saturation As String
    Public ResizeFilter As String
    Public CodecPreset As String
    Public Info As String
    Public AspectFix As String
    Public Gain As String
    Public Delay As Integer
    Public ForceFilm As Boolean
    Public ADecoder As String
    Public audio As String
    Public VideoCLI As String
    Public VideoCLI2 As String
    Public VideoCLI3 As String
    Public InputAspectString As String
    Public index As String
    Public Matrix As String
    Public Interlace As String
End Class
