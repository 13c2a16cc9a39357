''' <summary>
''' The action chosen for the end of the queue. "Exit" needs nothing here: the caller closes the
''' application itself. Standby, Hibernate and Shutdown go to apps\power\power.exe in the program's
''' folder (the AppDomain's base, which is Application.StartupPath when the program runs).
''' </summary>
Public Class Shutdown
    Public Sub DoShutdown(ByVal Action As String)
        If Action = "Exit" Then Exit Sub
        Process.Start(AppDomain.CurrentDomain.BaseDirectory & "\apps\power\power.exe", Action)
    End Sub
End Class
