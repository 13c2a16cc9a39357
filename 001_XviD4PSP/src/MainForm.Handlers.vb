' Wires the main window's controls, menus and the external tools' events to the job queue held in
' JobListBindingSource and shown in DataGridView1. Work runs on two BackgroundWorkers: wrkAdd adds
' files, and wrkJobs runs one job per pass. When a wrkJobs pass completes, DoWorkActionComplete
' finds the finished job's row by Job.Key and removes it if it succeeded. It then either starts
' another pass for the next Waiting row or ends the queue and runs the chosen shutdown action. The
' tools' progress events share one progress bar, status label and window title, rescaling the bar
' when a tool's range differs, and every Done or Canceled handler here restores them through
' ResetProgress. Output lines a tool doesn't parse go to the log through AddIgnoredItem, and the
' log menu copies or saves that text.
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Drawing.Color

Partial Public Class MainForm
    Inherits Form

#Region "DoWorkAction"
    ''' <summary>
    ''' Runs on the UI thread after each wrkJobs pass, whether the job finished, failed or was
    ''' stopped, and decides what happens next. After a stop it only resets the controls. Otherwise
    ''' it settles the finished job's row and reports it. It then starts the next pass, or, when the
    ''' list is empty or has no Waiting row left, resets the controls and runs the shutdown choice.
    ''' </summary>
    Private Sub DoWorkActionComplete()
        ta1 = Nothing
        lblProcess.Text = "..."
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = 100
        Me.Text = "XviD4PSP"
        btnClear.Enabled = True
        brOutput.RefreshBrowser()

        ' A stopped run leaves the job rows untouched. The message always goes to the time-stamped
        ' info and is popped up as well only when the EnablePopup setting reads as True.
        If Stopped = True Then
            PopupNotifier1.ContentText = Lang.Stopped
            ' The stored setting is text compared with a Boolean, so VB converts it for the
            ' comparison; "True" and "False", as saved from a Checked state, both work.
            If Settings.GetString("EnablePopup") = True Then
                SetTimeStampInfo(PopupNotifier1.ContentText)
                PopupNotifier1.Popup()
            Else
                SetTimeStampInfo(PopupNotifier1.ContentText)
            End If
            ' Only Stop is disabled and the Start captions are restored; the Start controls keep
            ' whatever enabled state they already had.
            btnStop.Enabled = False
            mnStop.Enabled = False
            btnStart.Text = Lang.Start
            cmnStart.Text = Lang.Start
            mnStart.Text = Lang.Start
        Else
            ' The walk starts from the first row and leaves Current on the finished job's row,
            ' which the status checks and RemoveCurrent below rely on.
            JobListBindingSource.MoveFirst()
            Dim rowView As DataRowView = CType(JobListBindingSource.Current, DataRowView)
            Dim JobList As JobListDataSet.JobListRow = CType(rowView.Row, JobListDataSet.JobListRow)

            ' The finished job's row must still be in the list, because the walk stops only
            ' when a row's key matches Job.Key.
            While Job.Key <> JobList.Код
                JobListBindingSource.MoveNext()
                rowView = CType(JobListBindingSource.Current, DataRowView)
                JobList = CType(rowView.Row, JobListDataSet.JobListRow)
            End While

            ' "Encoding" still on the row at this point means the job ran through. Its temporary
            ' files are cleared using the source and output paths, and the message names the
            ' output file.
            If JobList.Status = "Encoding" Then
                ClearTempFiles(Job.FilePath, Job.FileOut)
                PopupNotifier1.ContentText = Calc.GetFullName(Job.FileOut) & " " & Lang.Done
            End If

            ' An "Errors" row is kept in the list and Job.Key is emptied. For any status other
            ' than these two, ContentText keeps whatever text it held before.
            If JobList.Status = "Errors" Then
                Job.Key = ""
                PopupNotifier1.ContentText = Lang.Errors
            End If

            ' Removal comes after the cleanup and the message because it drops the current row and
            ' moves Current to another row.
            If JobList.Status = "Encoding" Then
                JobListBindingSource.RemoveCurrent()
            End If

            ' With popups off, the message goes to the log through AddIgnoredItem, unlike the
            ' stopped case, which writes it with SetTimeStampInfo.
            If Settings.GetString("EnablePopup") = True Then
                PopupNotifier1.Popup()
            Else
                AddIgnoredItem(PopupNotifier1.ContentText)
            End If

            Dim itsend As Boolean = False

            ' EndLessLoop runs only on a non-empty list, because it reads the first row without a
            ' check; itsend is True when no row is left in "Waiting". Example: statuses Errors,
            ' Waiting give False and a new pass; Errors, Errors give True.
            If DataGridView1.RowCount > 0 Then itsend = EndLessLoop()

            ' When no grid row is selected after the removal, the last row is selected.
            If DataGridView1.SelectedRows.Count = 0 And DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
            End If

            'Список пуст
            If DataGridView1.RowCount = 0 And itsend = False Then
                btnStop.Enabled = False
                mnStop.Enabled = False
                btnStart.Enabled = False
                cmnStart.Enabled = False
                mnStart.Enabled = False
                btnStart.Text = Lang.Start
                cmnStart.Text = Lang.Start
                mnStart.Text = Lang.Start
                cmnDelete.Enabled = False
                cmnEdit.Enabled = False
                mbtnEdit.Enabled = False
                mbtnDelete.Enabled = False
                mnDelete.Enabled = False
                tabWindow.SelectTab(1)

                ' The combo's text is passed to DoShutdown as the action. "Nothing" skips it, and
                ' "Exit" also quits the application once DoShutdown returns.
                If cbxShutdown.Text <> "Nothing" Then
                    Dim shutdown As New Shutdown
                    shutdown.DoShutdown(cbxShutdown.Text)
                    If cbxShutdown.Text = "Exit" Then
                        Application.Exit()
                    End If
                End If
            End If

            ' Rows remain and one is still Waiting, so the next pass starts at once; Clear stays
            ' disabled while it runs.
            If DataGridView1.RowCount > 0 And itsend = False Then
                wrkJobs.RunWorkerAsync()
                btnClear.Enabled = False
            End If

            ' Rows remain but none is Waiting. The queue ends as for an empty list, except that
            ' edit and delete stay enabled because there are still rows to act on.
            If itsend = True Then
                btnStop.Enabled = False
                mnStop.Enabled = False
                btnStart.Text = Lang.Start
                cmnStart.Text = Lang.Start
                mnStart.Text = Lang.Start
                cmnDelete.Enabled = True
                cmnEdit.Enabled = True
                mbtnEdit.Enabled = True
                mbtnDelete.Enabled = True
                mnDelete.Enabled = True
                tabWindow.SelectTab(1)

                ' Same shutdown handling as for an empty list, so both ways the queue can end
                ' honour the chosen action.
                If cbxShutdown.Text <> "Nothing" Then
                    Dim shutdown As New Shutdown
                    shutdown.DoShutdown(cbxShutdown.Text)
                    If cbxShutdown.Text = "Exit" Then
                        Application.Exit()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scans from the first row for a row whose status is "Waiting". It returns True only after
    ''' stepping past DataGridView1.RowCount rows without finding one, so the grid and the binding
    ''' source must hold the same rows, and there must be at least one. It leaves Current on the
    ''' first Waiting row, or on the last row when it returns True. Example: rows Errors, Waiting,
    ''' Waiting: countrow becomes 1, which is not 3, so it moves to row two, finds Waiting and
    ''' returns False there.
    ''' </summary>
    Private Function EndLessLoop() As Boolean
        ' EndEdit commits any pending edit first, so the scan reads the statuses as they now
        ' stand.
        JobListBindingSource.EndEdit()
        JobListBindingSource.MoveFirst()
        Dim rowView As DataRowView = CType(JobListBindingSource.Current, DataRowView)
        Dim JobList As JobListDataSet.JobListRow = CType(rowView.Row, JobListDataSet.JobListRow)
        Dim countrow As Integer
        While JobList.Status <> "Waiting"
            countrow += 1
            If countrow = DataGridView1.RowCount Then
                Return True
            Else
                JobListBindingSource.MoveNext()
                rowView = CType(JobListBindingSource.Current, DataRowView)
                JobList = CType(rowView.Row, JobListDataSet.JobListRow)
            End If
        End While
        Return False
    End Function

    ''' <summary>
    ''' Writes JobStatus into every row, stepping with MoveNext until it has written
    ''' DataGridView1.RowCount rows, and leaves Current on the last row. There must be at least one
    ''' row, since the first row is read before any count check. Example: with two rows, row one is
    ''' set and countrow is 1, so it moves on; row two is set, countrow reaches 2 and the loop ends.
    ''' </summary>
    Private Sub SetAllJobsStatus(ByVal JobStatus As String)
        JobListBindingSource.EndEdit()
        JobListBindingSource.MoveFirst()
        Dim rowView As DataRowView = CType(JobListBindingSource.Current, DataRowView)
        Dim JobList As JobListDataSet.JobListRow = CType(rowView.Row, JobListDataSet.JobListRow)
        Dim countrow As Integer
        Do
            JobList = CType(rowView.Row, JobListDataSet.JobListRow)
            JobList.Status = JobStatus
            countrow += 1
            If countrow = DataGridView1.RowCount Then
                Exit Do
            Else
                JobListBindingSource.MoveNext()
                rowView = CType(JobListBindingSource.Current, DataRowView)
            End If
        Loop
    End Sub
#End Region

#Region "Enter point"
    ''' <summary>
    ''' Runs on a thread-pool thread, so AddActionLevel2 does the adding work away from the UI.
    ''' </summary>
    Private Sub wrkAdd_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkAdd.DoWork
        AddActionLevel2()
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that started the worker, which is where the UI
    ''' updates in AddActionLevel2Complete belong.
    ''' </summary>
    Private Sub wrkAdd_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkAdd.RunWorkerCompleted
        AddActionLevel2Complete()
    End Sub

    Private Sub wrkJobs_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles wrkJobs.DoWork
        DoWorkAction()
    End Sub

    ''' <summary>
    ''' Also raised on the UI thread, which DoWorkActionComplete needs because it changes controls
    ''' directly.
    ''' </summary>
    Private Sub wrkJobs_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles wrkJobs.RunWorkerCompleted
        ' A stage that threw leaves the job as failed, not as finished.
        If e.Error IsNot Nothing Then AddIgnoredItem(e.Error.Message) : SetJobStatus("Errors")
        DoWorkActionComplete()
    End Sub

    Private Sub mnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnDelete.Click
        DeleteSelectedJob()
    End Sub

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        StartJobs("first")
    End Sub

    Private Sub mnStart_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnStart.Click
        StartJobs("first")
    End Sub

    ''' <summary>
    ''' The context-menu Start passes "current" to StartJobs, whereas the button and the main menu
    ''' pass "first".
    ''' </summary>
    Private Sub cmnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnStart.Click
        StartJobs("current")
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub

    Private Sub mnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shown modally, so Dispose runs only after the dialog has closed.
    ''' </summary>
    Private Sub mnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        Dim About As New About
        About.ShowDialog()
        About.Dispose()
    End Sub

    Private Sub btnAddFile_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnAddFile.Click
        AddFile()
    End Sub

    Private Sub mnAddFile_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mnAddFile.Click
        AddFile()
    End Sub

    ''' <summary>
    ''' The readme is chosen by the language box's text. Its path is wrapped in quotes so a startup
    ''' folder containing spaces reaches the opener as one argument. A failure to start the opener
    ''' is shown in a message box rather than thrown.
    ''' </summary>
    Private Sub mnHelpRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnHelpRead.Click
        Try
            If cbxLanguage.Text = "Russian" Then
                Process.Start(Application.StartupPath & "\apps\opener\opener.exe", """" + Application.StartupPath + "\docs\Readme_Rus.htm" + """")
            Else
                Process.Start(Application.StartupPath & "\apps\opener\opener.exe", """" + Application.StartupPath + "\docs\Readme_Eng.htm" + """")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopJobs(True)
    End Sub

    Private Sub mnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnStop.Click
        StopJobs(True)
    End Sub

    ''' <summary>
    ''' Web pages are opened through the bundled opener program rather than directly.
    ''' </summary>
    Private Sub mnHomePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnHomePage.Click
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", "http://www.videoconverter.example")
    End Sub

    Private Sub mnSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnSupport.Click
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", "http://www.videoconverter.example/support.html")
    End Sub

    Private Sub mnDonate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnDonate.Click
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", "http://www.videoconverter.example/donate.html")
    End Sub

    Private Sub mnCheckUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnCheckUpdates.Click
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", "http://www.videoconverter.example")
    End Sub

    Private Sub mnChangesEN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnChangesEN.Click
        ' The doubled quotes wrap the whole path, so it stays one argument even with spaces in the
        ' startup folder.
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", """" & Application.StartupPath & "\docs\Changes-EN.txt""")
    End Sub

    Private Sub mnChangesRU_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnChangesRU.Click
        Process.Start(Application.StartupPath & "\apps\opener\opener.exe", """" & Application.StartupPath & "\docs\Changes-RU.txt""")
    End Sub

    Private Sub btnDVD_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnDVD.Click
        AddDVD()
    End Sub

    Private Sub mnDVD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnDVD.Click
        AddDVD()
    End Sub

    Private Sub DGIndexToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DGIndexToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\apps\DGMPGDec\DGIndex.exe")
    End Sub

    Private Sub DVDShrinkToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DVDShrinkToolStripMenuItem.Click
        Process.Start(Application.StartupPath & "\apps\DVD Shrink\DVD Shrink 3.2.exe")
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        CleanAction()
    End Sub

    ''' <summary>
    ''' Shown modeless, so Show returns at once; WinForms disposes a form shown this way when the
    ''' user closes it.
    ''' </summary>
    Private Sub mnMediaInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnMediaInfo.Click
        Dim MediaInfo As New MediaInfoGUI
        MediaInfo.Show()
    End Sub
#End Region

#Region "Tray"
    Private Sub cmnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnDelete.Click
        DeleteSelectedJob()
    End Sub

    Private Sub cmnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnEdit.Click
        EditJob()
    End Sub

    Private Sub mbtnEdit_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mbtnEdit.Click
        EditJob()
    End Sub

    Private Sub mbtnDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles mbtnDelete.Click
        DeleteSelectedJob()
    End Sub
#End Region

#Region "Handle progress"
    Private Sub _avimuxShell_Done() Handles avimux.Done
        ResetProgress()
    End Sub

    ''' <summary>
    ''' The progress handlers share one pattern. When the bar's maximum differs from the scale the
    ''' tool reports in, the event only resets the value to 0 and sets that scale, so its reading
    ''' reaches the text but not the bar. Later events on the same scale move the bar. Here the
    ''' scale is 100 and Progress is already a percentage.
    ''' </summary>
    Private Sub _avimuxShell_Progress(ByRef Progress As Integer) Handles avimux.ProgressChanged
        If ProgressBar1.Maximum <> 100 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(100)
        Else
            SetProgressBarValue(Progress)
        End If
        SetProcessText("Mux: (" & Progress & "%)")
        SetMeText("Mux: (" & Progress & "%)")
    End Sub

    Private Sub _normalizeShell_Done() Handles normalize.Done
        ResetProgress()
    End Sub

    Private Sub _normalizeShell_Canceled() Handles normalize.Canceled
        ResetProgress()
    End Sub

    ''' <summary>
    ''' Same 100 scale; the percentage comes from the event's PercentDone.
    ''' </summary>
    Private Sub _normalizeShell_Progress(ByRef Progress As normalizeProgress) Handles normalize.Progress
        If ProgressBar1.Maximum <> 100 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(100)
        Else
            SetProgressBarValue(Progress.PercentDone)
        End If
        SetProcessText("Progress: (" & Progress.PercentDone & "%)")
        SetMeText("vol: (" & Progress.PercentDone & "%)")
    End Sub

    ''' <summary>
    ''' Keeps the gain figure from the amplification line in Gain and drops the confirmation prompt
    ''' line; every other line, the gain line included, goes to the log. The pattern captures
    ''' digits, any one character, then digits, so "Performing amplification of 4.56 dB" gives Gain
    ''' = "4.56". A line without such a run leaves Gain unchanged.
    ''' </summary>
    Private Sub _normalizeShell_IgnoredLine(ByVal Line As String) Handles normalize.IgnoredLine
        If Line.Contains("Start normalization?") Then Exit Sub
        If Line.Contains("Performing amplification of") Then
            If Line <> "" Then
                Dim rx As New Regex("(\d+.\d+)", RegexOptions.Compiled Or RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace Or RegexOptions.CultureInvariant)
                Dim fm As Match = rx.Match(Line)
                If fm.Success Then
                    Gain = fm.Groups(1).Value
                End If
            End If
        End If
        AddIgnoredItem(Line)
    End Sub

    ''' <summary>
    ''' The percentage is read from the tool object's _percentDone rather than from the event
    ''' argument. Readings above 100 leave the bar where it was, though the text still shows them;
    ''' the frame and fps come from the event.
    ''' </summary>
    Private Sub _mencoderShell_Progress(ByRef Progress As mencoderProgress) Handles mencoder.Progress
        If ProgressBar1.Maximum <> 100 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(100)
        Else
            If mencoder._percentDone <= 100 Then
                SetProgressBarValue(mencoder._percentDone)
            End If
        End If
        SetProcessText("Frame: " & Progress.CurrentFrame & "   Progress: (" & mencoder._percentDone & "%)   " & Progress.FPS & "fps")
        SetMeText("menc: (" & mencoder._percentDone & "%)")
    End Sub

    Private Sub _mencoderShell_IgnoredLine(ByVal Line As String) Handles mencoder.IgnoredLine
        AddIgnoredItem(Line)
    End Sub

    Private Sub _mencoderShell_Done() Handles mencoder.Done
        ResetProgress()
    End Sub

    Private Sub _mencoderShell_Canceled() Handles mencoder.Canceled
        ResetProgress()
    End Sub

    ''' <summary>
    ''' Here the scale is the end frame, so the bar counts frames. With EndFrame 3000, the first
    ''' event sets the maximum to 3000, and a later CurrentFrame of 750 fills a quarter of the bar.
    ''' </summary>
    Private Sub _x264Shell_Progress(ByRef Progress As x264Progress) Handles x264.Progress
        If ProgressBar1.Maximum <> Progress.EndFrame Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(Progress.EndFrame)
        Else
            SetProgressBarValue(Progress.CurrentFrame)
        End If
        SetProcessText("Frame: " & Progress.CurrentFrame & "   Progress: (" & Progress.PercentDone & "%)   " & Progress.FPS & "fps   Estimated: " & Progress.ETA)
        SetMeText("x264: (" & Progress.PercentDone & "%)")
    End Sub

    ''' <summary>
    ''' Scaled in frames by TotalFrames, while the percentage in the text comes from the tool
    ''' object's PrecentDone member.
    ''' </summary>
    Private Sub _pmpmuxeravcShell_Progress(ByRef Progress As pmpmuxerProgress) Handles pmpmuxer.Progress
        If ProgressBar1.Maximum <> Progress.TotalFrames Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(Progress.TotalFrames)
        Else
            SetProgressBarValue(Progress.CurrentFrame)
        End If
        SetProcessText("Frame: " & Progress.CurrentFrame & "   Progress: (" & pmpmuxer.PrecentDone & "%)")
        SetMeText("pmpmux: (" & pmpmuxer.PrecentDone & "%)")
    End Sub

    ''' <summary>
    ''' This tool's bar uses a maximum of 99 and is set straight from PercentDone.
    ''' </summary>
    Private Sub _mp4boxShell_Progress(ByRef Progress As mp4boxProgress) Handles mp4box.Progress
        If ProgressBar1.Maximum <> 99 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(99)
        Else
            SetProgressBarValue(Progress.PercentDone)
        End If
        SetProcessText("Progress: (" & Progress.PercentDone & "%)")
        SetMeText("mp4box: (" & Progress.PercentDone & "%)")
    End Sub

    Private Sub _atomShell_Progress(ByRef Progress As atomProgress) Handles atom.Progress
        ' The bar counts frames, up to the last one.
        If ProgressBar1.Maximum <> Progress.FrameMax Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(Progress.FrameMax)
        Else
            ' A FrameCurrent past FrameMax leaves the bar at its last value, while the label still
            ' shows that frame.
            If Progress.FrameCurrent <= Progress.FrameMax Then
                SetProgressBarValue(Progress.FrameCurrent)
            End If
        End If
        SetProcessText("Frame: " & Progress.FrameCurrent)
    End Sub

    ''' <summary>
    ''' Same guard as the other _percentDone handler: values over 100 don't move the bar. This
    ''' handler doesn't change the window title.
    ''' </summary>
    Private Sub _dgindexShell_Progress(ByRef Progress As dgindexProgress) Handles dgindex.Progress
        If ProgressBar1.Maximum <> 100 Then
            SetProgressBarValue(0)
            SetProgressBarMaximum(100)
        Else
            If dgindex._percentDone <= 100 Then
                SetProgressBarValue(dgindex._percentDone)
            End If
        End If
        SetProcessText("DGIndex: (" & dgindex._percentDone & "%)")
    End Sub

    Private Sub _x264Shell_IgnoredLine(ByVal Line As String) Handles x264.IgnoredLine
        AddIgnoredItem(Line)
    End Sub

    Private Sub _mp4boxShell_IgnoredLine(ByVal Line As String) Handles mp4box.IgnoredLine
        AddIgnoredItem(Line)
    End Sub

    Private Sub _atomShell_IgnoredLine(ByVal Line As String) Handles atom.IgnoredLine
        AddIgnoredItem(Line)
    End Sub

    Private Sub _dgindexShell_IgnoredLine(ByVal Line As String) Handles dgindex.IgnoredLine
        AddIgnoredItem(Line)
    End Sub

    ''' <summary>
    ''' Lines starting with a digit are treated as frame-scan progress and shown in the status label
    ''' instead of the log. Match finds the first digit anywhere, so Index = 0 checks that it is the
    ''' first character. "1520 frames" shows "Scan frame: 1520 frames", while "Frame 1520" goes to
    ''' the log.
    ''' </summary>
    Private Sub _pmpmuxeravcShell_IgnoredLine(ByVal Line As String) Handles pmpmuxer.IgnoredLine
        Dim rx As Regex = New Regex("\d")
        Dim fm As Match = rx.Match(Line)
        If fm.Success And fm.Index = 0 Then
            SetProcessText("Scan frame: " & Line)
        Else
            AddIgnoredItem(Line)
        End If
    End Sub

    Private Sub _x264Shell_Done() Handles x264.Done
        ResetProgress()
    End Sub

    Private Sub _x264Shell_Canceled() Handles x264.Canceled
        ResetProgress()
    End Sub

    Private Sub _pmpmuxeravcShell_Done() Handles pmpmuxer.Done
        ResetProgress()
    End Sub

    Private Sub _pmpmuxeravcShell_Canceled() Handles pmpmuxer.Canceled
        ResetProgress()
    End Sub

    Private Sub _mp4boxShell_Done() Handles mp4box.Done
        ResetProgress()
    End Sub

    Private Sub _mp4boxShell_Canceled() Handles mp4box.Canceled
        ResetProgress()
    End Sub

    ''' <summary>
    ''' Returns the label, bar and window title to their idle state. A maximum of 100 is the scale
    ''' the percentage handlers expect, so their next event moves the bar instead of being spent on
    ''' a rescale.
    ''' </summary>
    Public Sub ResetProgress()
        SetProcessText("Done")
        SetProgressBarValue(0)
        SetProgressBarMaximum(100)
        SetMeText("XviD4PSP")
    End Sub

    Private Sub _atomShell_Done() Handles atom.Done
        ResetProgress()
    End Sub

    Private Sub _atomShell_Canceled() Handles atom.Canceled
        ResetProgress()
    End Sub

    Private Sub _dgindexShell_Done() Handles dgindex.Done
        ResetProgress()
    End Sub

    Private Sub _dgindexShell_Canceled() Handles dgindex.Canceled
        ResetProgress()
    End Sub
#End Region

#Region "Log"
    Private Sub mnClearLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnClearLog.Click
        rtbxLog.Clear()
    End Sub

    Private Sub mnCopyLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnCopyLog.Click
        rtbxLog.Copy()
    End Sub

    ''' <summary>
    ''' Selects all only to copy it and then deselects, so any selection the user had is lost.
    ''' </summary>
    Private Sub mnCopyAllLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnCopyAllLog.Click
        rtbxLog.SelectAll()
        rtbxLog.Copy()
        rtbxLog.DeselectAll()
    End Sub

    ''' <summary>
    ''' Writes the log as Unicode plain text into a logs folder under the startup path, creating the
    ''' folder first. The file is named after Job.FileName, or Default.txt when that is empty, and
    ''' SaveFile replaces an existing file of that name.
    ''' </summary>
    Private Sub mnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnSave.Click
        Try
            If Directory.Exists(Application.StartupPath + "\logs") = False Then Directory.CreateDirectory(Application.StartupPath + "\logs")
            Dim destfile As String = Application.StartupPath + "\logs\Default.txt"
            If Job.FileName <> "" Then destfile = Application.StartupPath + "\logs\" & Job.FileName & ".txt"
            rtbxLog.SaveFile(destfile, RichTextBoxStreamType.UnicodePlainText)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The suggested name comes from the current job row, so FileName "movie" gives
    ''' "movie.Info.txt"; with no rows the dialog opens without a name. The log is written only when
    ''' the user confirms with OK.
    ''' </summary>
    Private Sub mnSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnSaveAs.Click
        Dim SaveFileDialog As New SaveFileDialog
        Try
            With SaveFileDialog
                .Filter = Lang.LogFiles & "|*.txt"
                .Title = Lang.SelectNameAndPath
                If JobListBindingSource.Count > 0 AndAlso JobListBindingSource.Current IsNot Nothing Then
                    Dim rowView As DataRowView = CType(JobListBindingSource.Current, DataRowView)
                    Dim JobList As JobListDataSet.JobListRow = CType(rowView.Row, JobListDataSet.JobListRow)
                    .FileName = JobList.FileName & ".Info.txt"
                End If
                If .ShowDialog = System.Windows.Forms.DialogResult.OK Then rtbxLog.SaveFile(.FileName, RichTextBoxStreamType.UnicodePlainText)
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' EndEdit commits a pending grid edit so the path read is the row's current one. Nothing
    ''' happens on an empty list or when no row is current.
    ''' </summary>
    Private Sub cmnMediaInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmnMediaInfo.Click
        JobListBindingSource.EndEdit()
        If JobListBindingSource.Count > 0 AndAlso JobListBindingSource.Current IsNot Nothing Then
            Dim MediaInfo As New MediaInfoGUI
            Dim rowView As DataRowView = CType(JobListBindingSource.Current, DataRowView)
            Dim JobList As JobListDataSet.JobListRow = CType(rowView.Row, JobListDataSet.JobListRow)
            MediaInfo.GetMediaInfo(JobList.FilePath)
            MediaInfo.Show()
        End If
    End Sub
#End Region

#Region "Menu"
    Private Sub btnJoin_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnJoin.Click
        JoinFiles()
    End Sub

    Private Sub mnJoin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnJoin.Click
        JoinFiles()
    End Sub

    ''' <summary>
    ''' Each of these items stores its Checked state at the time of the click under the named
    ''' setting. DoWorkActionComplete reads EnablePopup back as a Boolean.
    ''' </summary>
    Private Sub mnEnablePopup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnEnablePopup.Click
        Settings.SetString("EnablePopup", mnEnablePopup.Checked)
    End Sub

    Private Sub mnDisableAVSCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnDisableAVSCheck.Click
        Settings.SetString("DisableAVSCheck", mnDisableAVSCheck.Checked)
    End Sub

    Private Sub mnAddJobInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnAddJobInfo.Click
        Settings.SetString("AddJobInfo", mnAddJobInfo.Checked)
    End Sub

    Private Sub mnAddFullAVS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnAddFullAVS.Click
        Settings.SetString("AddFullAVS", mnAddFullAVS.Checked)
    End Sub
#End Region

#Region "ListView"
    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        EditJob()
    End Sub

    ''' <summary>
    ''' Join and FilesGroup are reset before the files are read, so the drop's group starts empty.
    ''' Only dropped files whose lower-cased extension is in the list are kept. A drop with no
    ''' accepted file leaves the buttons enabled and adds nothing.
    ''' </summary>
    Private Sub DataGridView1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles DataGridView1.DragDrop
        Join = False
        FilesGroup = New ArrayList
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim array As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim j As Integer
            For j = 0 To array.Length - 1
                ' Example: "Clip.MKV" matches "mkv" and is added, while "notes.txt" is skipped
                ' without a message.
                Select Case Calc.GetExtension(array(j)).ToLower
                    Case "avi", "wmv", "divx", "vob", "mpg", "mpe", "mpeg", "m2v", "mod", "asf", "mkv", "avs", "mp4", "mov", "qt", "3gp", "dmov", "ogm", "dvr-ms", "ts", "m2p", "d2v", "rm", "ram", "rmvb", "rpx", "smi", "smil", "pmp", "flv" : FilesGroup.Add(array(j))
                End Select
            Next
            If FilesGroup.Count > 0 Then
                DisableButtons()
                AddActionLevel1()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only file drops get an effect; other data keeps the default None, so it can't be dropped
    ''' here and DragDrop isn't raised.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If
    End Sub
#End Region

#Region "PopupNotifier"
    ''' <summary>
    ''' The notifier's close event only hides it, so the same notifier is reused by later Popup
    ''' calls.
    ''' </summary>
    Private Sub PopupNotifier1_Close() Handles PopupNotifier1.Close
        PopupNotifier1.Hide()
    End Sub
#End Region

    Private Sub cbxProcessPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxProcessPriority.SelectedIndexChanged
        ' Only a change to another priority is saved and applied. Setting the box to the stored
        ' value (as Load does) changes nothing. (A box in a tool strip under Mono never has the
        ' focus, so Focused can't tell the user's choice.)
        If cbxProcessPriority.Text <> Settings.GetString("ProcessPriority") Then
            Settings.SetString("ProcessPriority", cbxProcessPriority.Text)
            SetPriority()
        End If
    End Sub
End Class
