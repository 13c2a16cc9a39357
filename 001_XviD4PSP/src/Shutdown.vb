''' <summary>
''' The action chosen for the end of the queue. "Exit" needs nothing here: the caller closes the
''' application itself. Standby, Hibernate and Shutdown go to apps\power\power.exe.
''' </summary>
Public Class Shutdown
    Public Sub DoShutdown(ByVal Action As String)
        If Action = "Exit" Then Exit Sub
        Process.Start(Application.StartupPath & "\apps\power\power.exe", Action)
    End Sub
End Class
