''' <summary>
''' A preview window that wraps VideoPlayer1 with play, pause, stop, single-frame step and seek
''' controls. OpenFile loads a path and sizes the track bar to the media duration in whole seconds.
''' It can also fix the window height from res and the width from aspect, and then it starts
''' playback. While playing, PlayTimer keeps the track bar and the title in step with the player,
''' and scrolling the track bar sends its value back through SetPosition. Set res and aspect before
''' OpenFile, or the sizing in OpenFile is skipped.
''' </summary>
Public Class PreviewPlayer
    Private Lang As New Language
    Private Settings As New Settings
    Private Calc As New Calculate
    Private FilePath As String
    ''' <summary>
    ''' Width-to-height ratio for the window. Zero leaves the width alone.
    ''' </summary>
    Public aspect As Decimal
    ''' <summary>
    ''' An empty string leaves the height alone. Otherwise it is passed to Calc.GetH with "x" as
    ''' separator.
    ''' </summary>
    Public res As String = ""

    Private Sub PreviewPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub OpenFile(ByVal FilePath As String)
        Try
            Me.FilePath = FilePath                            '/ Store the Full Filename
            VideoPlayer1.open(Me.FilePath)                    '/ Open the file
            ' The duration is cast with CInt, so the track bar counts whole seconds. For example,
            ' a 90.6 s file gives Maximum 91.
            Me.TrackBar1.Maximum = CInt(VideoPlayer1.m_objMediaPosition.Duration) '/ Set the maximum of the tackbar to the duration of the file object
            ' The GetH result plus a fixed 107 becomes the form height.
            If res <> "" Then Me.Height = Calc.GetH(res, "x") + 107
            Me.PlayAction()                                   '/ Play the file
            If aspect <> 0 Then
                ' For example, aspect 1.5 with a player height of 400 gives a width of 600.
                Me.Width = CInt(aspect * Me.VideoPlayer1.Height)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub PreviewPlayer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        VideoPlayer1.CleanUp()                                                  '/ Terminate the Video object
        VideoPlayer1.close()
    End Sub
    Private Sub StopAction()
        VideoPlayer1.stop()                                             '/ Stop the current action
        Me.TrackBar1.Value = 0
        Me.PlayTimer.Stop()
        Me.btnPlay.Text = "Play"
        Me.btnPlay.Image = My.Resources.bt_play
    End Sub
    Private Sub PlayAction()
        ' If the position sits exactly at the end, it is rewound to zero so that Play replays the
        ' file.
        If Me.VideoPlayer1.m_objMediaPosition.CurrentPosition = VideoPlayer1.m_objMediaPosition.Duration Then VideoPlayer1.m_objMediaPosition.CurrentPosition = 0
        Me.btnPlay.Text = "Pause"
        Me.btnPlay.Image = My.Resources.bt_pause
        Me.VideoPlayer1.play()                        '/ Play the current file
        Me.PlayTimer.Start()                '/ Enable the timer
    End Sub
    Private Sub PauseAction()
        Me.btnPlay.Text = "Play"
        Me.btnPlay.Image = My.Resources.bt_play
        VideoPlayer1.pause()                          '/ Pause playing
        Me.PlayTimer.Stop()                 '/ Disable the timer
    End Sub
    Private Sub SetPosition()
        Me.PlayTimer.Stop()
        VideoPlayer1.setposition(Me.TrackBar1.Value)
        SetTimeLine(Me.TrackBar1.Value)
        ' When the player is not running, it briefly plays and then pauses, so it ends paused at
        ' the new position.
        If Me.VideoPlayer1.status = "Running" Then
            Me.PlayTimer.Start()
        Else
            Me.VideoPlayer1.play()
            Me.VideoPlayer1.pause()
        End If
    End Sub
    Private Sub SetTimeLine(ByVal v As Double)
        ' The frame is seconds times framerate, rounded by CInt. For example, 2.5 s at 25 fps
        ' gives 62.5, which rounds to 62.
        Me.Text = "Position: " & Calc.SecondsToTimeLine(v) & "  Frame: " & CStr(CInt(v * VideoPlayer1.framerate))
    End Sub
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If Me.VideoPlayer1.status = "Running" Then
            PauseAction()
        Else
            PlayAction()
        End If
    End Sub
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopAction()
    End Sub
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        PauseAction()
        ' This steps back one frame. At 25 fps the step is 0.04 s.
        Dim pos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition - (1 / VideoPlayer1.framerate)
        ' A target at or below zero, or at or past the end, is ignored, so the button does nothing
        ' at the very start.
        If pos > 0 And pos < VideoPlayer1.m_objMediaPosition.Duration Then
            VideoPlayer1.setposition(pos)
            ' The track bar takes the rounded seconds, so it moves only when the step crosses a
            ' half-second rounding point.
            Me.TrackBar1.Value = CInt(pos)
            SetTimeLine(pos)
        End If
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        PauseAction()
        Dim pos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition + (1 / VideoPlayer1.framerate)
        If pos > 0 And pos < VideoPlayer1.m_objMediaPosition.Duration Then
            VideoPlayer1.setposition(pos)
            Me.TrackBar1.Value = CInt(pos)
            SetTimeLine(pos)
        End If
    End Sub

    Private Sub PlayTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayTimer.Tick
        Me.TrackBar1.Value = CInt(Me.VideoPlayer1.m_objMediaPosition.CurrentPosition)
        SetTimeLine(Me.VideoPlayer1.m_objMediaPosition.CurrentPosition)
        ' On reaching the exact end, StopAction resets the track bar to zero and stops the timer.
        If Me.VideoPlayer1.m_objMediaPosition.CurrentPosition = VideoPlayer1.m_objMediaPosition.Duration Then StopAction()
    End Sub
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        SetPosition()
    End Sub
    Private Sub PreviewPlayer_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If aspect <> 0 Then
            ' Restores the width from aspect after the user has finished resizing.
            Me.Width = CInt(aspect * Me.VideoPlayer1.Height)
        End If
    End Sub
End Class
