' A frame-picker dialog: the caller sets FilePath, shows the form, and afterwards reads Accept and
' Frame. On load the video opens in VideoPlayer1, the trackbar is sized to the duration in
' seconds, and playback starts. Play, pause, stop, one-frame step buttons and trackbar scrolling
' all move the player. While playing, a timer keeps the trackbar and the title bar in step with
' the player.
Imports System.Windows.Forms

Public Class THMCreator
    Private Lang As New Language
    Private Settings As New Settings
    Private Calc As New Calculate
    Public FilePath As String
    Public Accept As Boolean
    Public Frame As Integer

    ''' <summary>
    ''' The player is cleaned up and closed however the dialog is closed, whether by OK, Cancel or
    ''' the window's own close button.
    ''' </summary>
    Private Sub THMCreator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        VideoPlayer1.CleanUp()
        VideoPlayer1.close()
    End Sub
    Private Sub THMCreator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        btnExit.Text = Lang.Cancel
        btnOk.Text = Lang.Ok
        Me.Text = Lang.SelectFrame
        Try
            VideoPlayer1.open(FilePath)
            ' Trackbar units are whole seconds, so a 12.6 s clip gives a maximum of 13.
            TrackBar1.Maximum = CInt(VideoPlayer1.m_objMediaPosition.Duration)
            PlayAction()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '------------------------------------
    Private Sub StopAction()
        VideoPlayer1.stop()
        TrackBar1.Value = 0
        PlayTimer.Stop()
        btnPlay.Text = "Play"
        btnPlay.Image = My.Resources.bt_play
    End Sub
    Private Sub PlayAction()
        btnPlay.Text = "Pause"
        btnPlay.Image = My.Resources.bt_pause
        VideoPlayer1.play()
        PlayTimer.Start()
    End Sub
    Private Sub PauseAction()
        btnPlay.Text = "Play"
        btnPlay.Image = My.Resources.bt_play
        VideoPlayer1.pause()
        PlayTimer.Stop()
    End Sub
    Private Sub SetPosition()
        ' The timer is paused during the seek so a tick cannot overwrite the trackbar with the old
        ' position.
        PlayTimer.Stop()
        VideoPlayer1.setposition(TrackBar1.Value)
        SetTimeLine(TrackBar1.Value)
        If VideoPlayer1.status = "Running" Then
            PlayTimer.Start()
        Else
            ' When not running, the player is started and at once paused, so it ends paused at the
            ' new position with the timer still stopped.
            VideoPlayer1.play()
            VideoPlayer1.pause()
        End If
    End Sub
    Private Sub SetTimeLine(ByVal v As Double)
        ' The frame number is seconds times framerate, rounded by CInt: 2.5 s at 25 fps gives
        ' 62.5, which rounds to 62.
        Me.Text = "Position: " & Calc.SecondsToTimeLine(v) & "  Frame: " & CStr(CInt(v * VideoPlayer1.framerate))
    End Sub
    '--------------------------------
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Frame uses the same formula as the title, applied to the player's actual position rather
        ' than the trackbar's whole-second value.
        Frame = CInt(VideoPlayer1.m_objMediaPosition.CurrentPosition * VideoPlayer1.framerate)
        Me.Close()
        Accept = True
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
        Accept = False
    End Sub
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If VideoPlayer1.status = "Running" Then PauseAction() Else PlayAction()
    End Sub
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopAction()
    End Sub
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        PauseAction()
        ' One frame back is 1/framerate seconds, for example 0.04 s at 25 fps, clamped at 0.
        Dim pos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition - (1.0 / VideoPlayer1.framerate)
        If pos < 0 Then pos = 0
        VideoPlayer1.setposition(pos)
        ' Because the trackbar holds whole seconds, a single-frame step often leaves it unchanged.
        TrackBar1.Value = CInt(pos)
        SetTimeLine(pos)
    End Sub
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        PauseAction()
        Dim pos As Double = VideoPlayer1.m_objMediaPosition.CurrentPosition + (1.0 / VideoPlayer1.framerate)
        If pos > VideoPlayer1.m_objMediaPosition.Duration Then pos = VideoPlayer1.m_objMediaPosition.Duration
        VideoPlayer1.setposition(pos)
        TrackBar1.Value = CInt(pos)
        SetTimeLine(pos)
    End Sub
    Private Sub PlayTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayTimer.Tick
        TrackBar1.Value = CInt(VideoPlayer1.m_objMediaPosition.CurrentPosition)
        SetTimeLine(VideoPlayer1.m_objMediaPosition.CurrentPosition)
        ' At the end of the clip, StopAction halts the timer and resets the trackbar to 0.
        If VideoPlayer1.m_objMediaPosition.CurrentPosition = VideoPlayer1.m_objMediaPosition.Duration Then StopAction()
    End Sub
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        SetPosition()
    End Sub
End Class
