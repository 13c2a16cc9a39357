''' <summary>Facts about this machine for the encoders' thread options.</summary>
Public Class SysInfo
    ''' <summary>The number of logical processors.</summary>
    Function Get_Processors_Number() As Integer
        Return Environment.ProcessorCount
    End Function
End Class
