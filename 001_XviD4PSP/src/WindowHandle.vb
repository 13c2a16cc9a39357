''' <summary>
''' Created anew each time the queue starts (StartJobs keeps it in wh); nothing reads it, so it
''' holds nothing.
''' </summary>
Public Class WindowHandle
End Class
