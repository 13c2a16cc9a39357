Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms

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
            Dim out As Threading.Tasks.Task(Of String) = p.StandardOutput.ReadToEndAsync()
            ' A program that hangs fails the test instead of holding the run.
            If Not p.WaitForExit(900000) Then p.Kill()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, out.Result & err.Result)
        End Using
    End Sub

    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>A new empty folder under the temp folder.</summary>
    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "x4p_" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>Runs exe in dir (the current folder when empty), fails with its errors unless it exits 0, and gives its output.</summary>
    Public Function Sh(ByVal exe As String, ByVal args As String, Optional ByVal dir As String = "") As String
        Using p As Process = Process.Start(New ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = dir})
            Dim err As Threading.Tasks.Task(Of String) = p.StandardError.ReadToEndAsync()
            Dim out As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, exe & " " & args & ": " & err.Result)
            Return out
        End Using
    End Function

    ''' <summary>Runs a shell command (making media with ffmpeg, say) in a new folder and gives the path of name there.</summary>
    Public Function Make(ByVal name As String, ByVal command As String) As String
        Dim dir As String = NewFolder()
        Sh("sh", "-c '" & command & "'", dir)
        Return Path.Combine(dir, name)
    End Function

    ''' <summary>Handles the window messages until done is true or the seconds are over; gives done.</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return done()
    End Function

    ''' <summary>The property or field name of o, of any access: the forms' controls are Friend, their helpers Private.</summary>
    Public Function M(ByVal o As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Any)
        Return If(p IsNot Nothing, p.GetValue(o, Nothing), o.GetType().GetField(name, Any).GetValue(o))
    End Function

    ''' <summary>Sets the property or field name of o, of any access.</summary>
    Public Sub SetM(ByVal o As Object, ByVal name As String, ByVal value As Object)
        Dim p As PropertyInfo = o.GetType().GetProperty(name, Any)
        If p IsNot Nothing Then p.SetValue(o, value, Nothing) Else o.GetType().GetField(name, Any).SetValue(o, value)
    End Sub

    ''' <summary>Calls the method name of o, of any access.</summary>
    Public Function Invoke(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, Any).Invoke(o, args)
    End Function

    ''' <summary>A user's pick of value in a box (a list, a text or a number): the handlers react only to a focused box.</summary>
    Public Sub Pick(ByVal box As Object, ByVal value As Object)
        box.Focus()
        If TypeOf box Is NumericUpDown Then box.Value = value Else box.Text = value
    End Sub

    ''' <summary>The main window of the program started with files on its command line, as a user starts it.</summary>
    Public Function StartWith(ByVal ParamArray files() As String) As MainForm
        Dim app As Object = GetType(MainForm).Assembly.GetType("XviD4PSP.My.MyProject").GetProperty("Application", Any).GetValue(Nothing, Nothing)
        app.GetType().GetProperty("InternalCommandLine", Any).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(files), Nothing)
        Return New MainForm
    End Function
End Module
