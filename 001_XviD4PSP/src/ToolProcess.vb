Imports System.Threading
Imports Mono.Unix.Native

''' <summary>
''' Runs one program under apps\ for the tool classes (x264, mencoder, mp4box ...). Start returns at
''' once; IsBusy stays True until the program has ended and Done or Canceled has been raised. Both
''' output streams are read on reader threads and cut into lines at "\r" as well as "\n" (the
''' encoders end progress lines with "\r"); each line goes to Parse, and a line that Parse does not
''' take is raised as IgnoredLine. Every event comes on a reader thread.
''' </summary>
Public MustInherit Class ToolProcess
    Public IsBusy As Boolean
    Public Event Done()
    Public Event Canceled()
    Public Event IgnoredLine(ByVal Line As String)
    Private proc As Process
    Private Stopped As Boolean
    ''' <summary>The program's folder, Application.StartupPath when the program runs (a test host has a
    ''' StartupPath of its own, while the domain's base folder is the tests' output folder).</summary>
    Private Shared ReadOnly StartupPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)

    ''' <summary>Starts apps\Folder\Exe in its own folder (where pass logs go), its input closed: a
    ''' program that asks first (normalize's "Start normalization?") reads the end and goes on.</summary>
    Protected Sub Run(ByVal Folder As String, ByVal Exe As String, ByVal Arguments As String)
        proc = New Process
        proc.StartInfo.WorkingDirectory = StartupPath & "\apps\" & Folder
        proc.StartInfo.FileName = proc.StartInfo.WorkingDirectory & "\" & Exe
        proc.StartInfo.Arguments = Arguments
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        proc.StartInfo.RedirectStandardInput = True
        proc.StartInfo.RedirectStandardOutput = True
        proc.StartInfo.RedirectStandardError = True
        proc.Start()
        proc.StandardInput.Close()
        Stopped = False
        IsBusy = True
        SetPriority()
        Dim p As Process = proc
        Dim t As New Thread(Sub() Watch(p))
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Watch(ByVal p As Process)
        Dim errors As New Thread(Sub() Read(p.StandardError))
        errors.IsBackground = True
        errors.Start()
        Read(p.StandardOutput)
        errors.Join()
        p.WaitForExit()
        If Stopped Then RaiseEvent Canceled() Else RaiseEvent Done()
        IsBusy = False
    End Sub

    Private Sub Read(ByVal Stream As IO.StreamReader)
        Dim line As New System.Text.StringBuilder
        Dim c As Integer
        Do
            c = Stream.Read()
            If c = -1 Or c = 13 Or c = 10 Then
                Dim text As String = line.ToString().Trim()
                If text <> "" AndAlso Not Parse(text) Then RaiseEvent IgnoredLine(text)
                line.Length = 0
            Else
                line.Append(ChrW(c))
            End If
        Loop Until c = -1
    End Sub

    ''' <summary>Takes a progress line of the program (and raises Progress); False for any other line.</summary>
    Protected Overridable Function Parse(ByVal Line As String) As Boolean
        Return False
    End Function

    Public Sub Pause()
        Signal(Signum.SIGSTOP)
    End Sub

    Public Sub Resume_()
        Signal(Signum.SIGCONT)
    End Sub

    ''' <summary>Ends the running program, which then raises Canceled; does nothing when none runs.</summary>
    Public Sub Cancel()
        If Not IsBusy Then Exit Sub
        Stopped = True
        Signal(Signum.SIGKILL)
    End Sub

    ''' <summary>The stand-ins lead their own process group, so the group gets the signal and with it
    ''' the programs they run; a program that is no group leader gets it alone.</summary>
    Private Sub Signal(ByVal sig As Signum)
        If IsBusy AndAlso Syscall.kill(-proc.Id, sig) <> 0 Then Syscall.kill(proc.Id, sig)
    End Sub

    ''' <summary>Gives the program the "ProcessPriority" setting (Realtime ... Idle); where the system
    ''' refuses (Mono, not root) the priority stays.</summary>
    Public Sub SetPriority()
        Try
            proc.PriorityClass = [Enum].Parse(GetType(ProcessPriorityClass), Settings.GetString("ProcessPriority").Replace(" ", ""), True)
        Catch ex As Exception
        End Try
    End Sub
End Class
