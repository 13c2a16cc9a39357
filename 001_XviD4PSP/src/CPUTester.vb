''' <summary>Shows the number of cores and the speed of one core, timed over a fixed computation.</summary>
Public Class CPUTester
    Inherits Form

    Private lblResult As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Text = "CPU test"
        Size = New Size(320, 150)
        Dim btnTest As New Button With {.Text = "Test", .Dock = DockStyle.Bottom}
        AddHandler btnTest.Click, AddressOf Test
        Controls.Add(lblResult)
        Controls.Add(btnTest)
        lblResult.Text = "Cores: " & Environment.ProcessorCount
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so the window stops responding until the loop ends.
    ''' </summary>
    Private Sub Test(ByVal sender As Object, ByVal e As EventArgs)
        Const N As Integer = 50000000
        Dim x As Double = 1
        Dim sw As Stopwatch = Stopwatch.StartNew()
        For i As Integer = 1 To N
            ' Each step needs the previous x, so the iterations run one after another on a single
            ' core.
            x = x * 1.0000001 + 0.0000001
        Next
        sw.Stop()
        ' Gives iterations per second in millions: 50,000,000 in 0.25 s gives 200.
        lblResult.Text = "Cores: " & Environment.ProcessorCount & vbCrLf &
            "One core: " & Math.Round(N / sw.Elapsed.TotalSeconds / 1000000) & " million operations/s"
    End Sub
End Class
