Imports System.Diagnostics

' Forms under Mono crash when two test classes create them at once.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test body in a child process started from the test output folder. The program finds its
''' tools under Application.StartupPath, which under the test host is the SDK's folder; in the child
''' it is the test output folder, where the build copies apps\, as in the program itself.
''' </summary>
Public Module InApp
    Sub Main(ByVal args As String())
        Type.GetType(args(0), True).GetMethod(args(1)).Invoke(Nothing, Nothing)
    End Sub

    ''' <summary>Runs the Public Shared Sub Method of Owner in the child and fails with its output when it throws.</summary>
    Public Sub Run(ByVal Owner As Type, ByVal Method As String)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XviD4PSP.Tests.exe")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & Owner.FullName & " " & Method)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim err As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
            Dim out As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, out & err.Result)
        End Using
    End Sub
End Module
