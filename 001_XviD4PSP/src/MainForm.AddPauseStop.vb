' Gathers source files for new jobs, reports progress and log text to the form from any thread,
' and pauses, resumes or stops the running tools. AddFile, JoinFiles and AddDVD each disable the
' add buttons, fill the shared FilesGroup list and set the Join flag, then hand over to
' AddActionLevel1, or re-enable the buttons if nothing was chosen. The DVD path is split across a
' background worker: DoWork looks for a disc and lists its VOBs, and RunWorkerCompleted either
' uses that list or falls back to a file dialog. PauseJobs toggles the shared Paused flag only
' when some tool was busy, and StopJobs relies on that flag to lift a pause before cancelling.
' Closing the form stops work without putting the running job back to Waiting, then commits and
' saves the job list.
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Its Key is compared with each row's Код value, which is how StopJobs and DeleteSelectedJob
    ''' find the job's row in the queue.
    ''' </summary>
    Private Job As Job 'текущее задание
    Private Lang As Language 'для перевода
    Private Calc As Calculate 'для расчётов
    Private dvd As DVD 'для добычи VOBов
    Private Settings As Settings 'для настроек
    ''' <summary>
    ''' Written by dvdAdder_DoWork on the worker thread and read in RunWorkerCompleted; an empty
    ''' string means no disc holding VIDEO_TS\VTS_01_1.VOB was found.
    ''' </summary>
    Private DVDPath As String 'путь инициатора DVD
    Public Stopped As Boolean 'для остановки
    ''' <summary>
    ''' Flipped only inside PauseJobs and only when at least one tool was busy, so it tracks the
    ''' button text rather than each press.
    ''' </summary>
    Public Paused As Boolean 'для паузы
    Private Join As Boolean 'чтобы знать при "+файл" что это Join
    ''' <summary>
    ''' Each add path starts from a fresh list, so an earlier selection never carries into the next
    ''' one; only the DVD and join paths sort it.
    ''' </summary>
    Private FilesGroup As ArrayList 'список файлов для Join / сортировка
    Private WithEvents normalize As normalize
    Private WithEvents avimux As avimux
    Private WithEvents jobsDataTable As XviD4PSP.JobListDataSet.JobListDataTable
    Private avs As AviSynthFullWrapper.AviSynth
#End Region

#Region "Controls"
#End Region

#Region "AddFile/DVD"
    ''' <summary>
    ''' Files are queued in the order the dialog returns them, without the sorting JoinFiles does.
    ''' </summary>
    Private Sub AddFile()
        DisableButtons()
        Join = False

        FilesGroup = New ArrayList
        Dim res As Boolean = False
        Dim dialog As New OpenFileDialog
        Try
            With dialog
                .Filter = Lang.VideoFiles & " (AVI DIVX ASF MPG MPE MPEG VOB TS M2P M2V MOD D2V MOV QT 3GP HDMOV RM RAM RMVB RPX SMI SMIL MKV OGM WMV DVR-MS PMP FLV)|*.avi;*.divx;*.wmv;*.mpg;*.mpe;*.mpeg;*.mod;*.asf;*.mkv;*.mov;*.qt;*.3gp;*.hdmov;*.mp4;*.ogm;*.avs;*.vob;*.dvr-ms;*.ts;*.m2p;*.m2v;*.d2v;*.rm;*.ram;*.rmvb;*.rpx;*.smi;*.smil;*.flv;*.pmp|AVI " + Lang.files & " (AVI DIVX ASF)|*.avi;*.divx;*.asf|MPEG " & Lang.files & " (MPG MPE MPEG VOB MOD TS M2P)|*.mpg;*.mpe;*.mpeg;*.vob;*.ts;*.m2p;*.mod|DGIndex " & Lang.files & " (D2V)|*.d2v|QuickTime " & Lang.files & " (MOV QT 3GP HDMOV)|*.mov;*.qt;*.3gp;*.hdmov|RealVideo " & Lang.files & " (RM RAM RMVB RPX SMI SMIL)|*.rm;*.ram;*.rmvb;*.rpx;*.smi;*.smil|Matroska " & Lang.files & " (MKV)|*.mkv|OGG Media (Vorbis) " & Lang.files & " (OGM)|*.ogm|Windows Media " & Lang.files & " (WMV)|*.wmv|Media Center " & Lang.files & " (DVR-MS)|*.dvr-ms|PMP " & Lang.files & " (PMP)|*.pmp|Flash Video " & Lang.files & " (FLV)|*.flv|" & Lang.AllFiles & " (*.*)|*.*"
                .Multiselect = True
                .Title = Lang.SelectVideoFiles
                .FileName = ""
                ' The dialog starts in the folder of the last opened file, with FileName set to
                ' that folder plus "\.". A folder of three characters or fewer, such as a bare
                ' drive root, leaves FileName empty.
                Dim sPath As String = Settings.GetString("OpenPath")
                If sPath <> "" Then
                    Dim fPath As String = Calc.GetPath(sPath)
                    If Len(fPath) > 3 Then .FileName = fPath & "\."
                End If
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' With Multiselect, FileName holds the first selected file, and its folder
                    ' becomes the next starting point.
                    Settings.SetString("OpenPath", .FileName)
                    res = True
                    For Each z As String In .FileNames
                        FilesGroup.Add(z)
                    Next
                End If
            End With
        Catch ex As Exception
            ' A dialog failure is only logged; res stays False, so the buttons are turned back on
            ' below.
            AddIgnoredItem(ex.Message)
        End Try
        If res Then
            Join = False
            AddActionLevel1()
        Else
            EnableButtons()
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so it touches no controls. Every ready optical drive is checked,
    ''' and when several qualify the last one in drive order wins, because DVDPath is overwritten
    ''' each time.
    ''' </summary>
    Private Sub dvdAdder_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles dvdAdder.DoWork
        DVDPath = ""
        For Each drive As DriveInfo In My.Computer.FileSystem.Drives
            If drive.DriveType = DriveType.CDRom And drive.IsReady And File.Exists(drive.Name & "VIDEO_TS\VTS_01_1.VOB") Then
                ' For the drive "E:\" this yields "E:" & "\VIDEO_TS" = "E:\VIDEO_TS".
                DVDPath = drive.Name.Trim("\"c) & "\VIDEO_TS"
            End If
        Next
        If DVDPath <> "" Then
            ' An exception thrown here ends up in e.Error of RunWorkerCompleted instead of
            ' reaching the form.
            FilesGroup = dvd.GetVOBlist(DVDPath, 1)
        End If
    End Sub

    ''' <summary>
    ''' Runs after DoWork on the thread that started the worker, so the dialog and the log can be
    ''' used here.
    ''' </summary>
    Private Sub dvdAdder_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles dvdAdder.RunWorkerCompleted
        Dim res As Boolean = False
        ' With no disc found, FilesGroup is still the empty list made in AddDVD, and the user
        ' picks VOB files by hand.
        If DVDPath = "" Then
            Dim dialog As New OpenFileDialog()
            Try
                With dialog
                    .Filter = "VOB " & Lang.files & "|*.vob"
                    .Multiselect = True
                    .Title = Lang.SelectVOBSFiles
                    .FileName = ""
                    ' Unlike the video dialog, the full path of the last chosen VOB is reused as
                    ' the starting file name.
                    If Not Settings.GetString("DVDPath") = "" Then .FileName = Settings.GetString("DVDPath")
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Settings.SetString("DVDPath", .FileName)
                        res = True
                        For Each f As String In .FileNames
                            FilesGroup.Add(f)
                        Next
                        ' Sorting by name puts VTS_01_1.VOB before VTS_01_2.VOB even if they were
                        ' selected the other way round.
                        FilesGroup.Sort()
                    End If
                End With
            Catch ex As Exception
                AddIgnoredItem(ex.Message)
            End Try
        Else
            ' A disc was found: an error while listing its VOBs is logged, and nothing is added.
            If e.Error IsNot Nothing Then AddIgnoredItem(e.Error.Message)
            res = e.Error Is Nothing
        End If
        If res Then
            AddActionLevel1()
        Else
            EnableButtons()
        End If
    End Sub

    ''' <summary>
    ''' Returns at once, and the rest continues in dvdAdder's events. The add buttons are disabled
    ''' first so a second RunWorkerAsync cannot be started while the worker is busy.
    ''' </summary>
    Private Sub AddDVD()
        DisableButtons()
        FilesGroup = New ArrayList
        dvdAdder.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Uses the same dialog as AddFile but sets Join, so the next step treats the group as parts to
    ''' be joined.
    ''' </summary>
    Private Sub JoinFiles()
        DisableButtons()
        Join = True
        Dim res As Boolean = False
        FilesGroup = New ArrayList
        Dim dialog As New OpenFileDialog
        Try
            With dialog
                .Filter = Lang.VideoFiles & " (AVI DIVX ASF MPG MPE MPEG VOB TS M2P M2V MOD D2V MOV QT 3GP HDMOV RM RAM RMVB RPX SMI SMIL MKV OGM WMV DVR-MS PMP FLV)|*.avi;*.divx;*.wmv;*.mpg;*.mpe;*.mpeg;*.mod;*.asf;*.mkv;*.mov;*.qt;*.3gp;*.hdmov;*.mp4;*.ogm;*.avs;*.vob;*.dvr-ms;*.ts;*.m2p;*.m2v;*.d2v;*.rm;*.ram;*.rmvb;*.rpx;*.smi;*.smil;*.flv;*.pmp|AVI " + Lang.files & " (AVI DIVX ASF)|*.avi;*.divx;*.asf|MPEG " & Lang.files & " (MPG MPE MPEG VOB MOD TS M2P)|*.mpg;*.mpe;*.mpeg;*.vob;*.ts;*.m2p;*.mod|DGIndex " & Lang.files & " (D2V)|*.d2v|QuickTime " & Lang.files & " (MOV QT 3GP HDMOV)|*.mov;*.qt;*.3gp;*.hdmov|RealVideo " & Lang.files & " (RM RAM RMVB RPX SMI SMIL)|*.rm;*.ram;*.rmvb;*.rpx;*.smi;*.smil|Matroska " & Lang.files & " (MKV)|*.mkv|OGG Media (Vorbis) " & Lang.files & " (OGM)|*.ogm|Windows Media " & Lang.files & " (WMV)|*.wmv|Media Center " & Lang.files & " (DVR-MS)|*.dvr-ms|PMP " & Lang.files & " (PMP)|*.pmp|Flash Video " & Lang.files & " (FLV)|*.flv|" & Lang.AllFiles & " (*.*)|*.*"
                .Multiselect = True
                .Title = Lang.SelectVideoFilesJoin
                .FileName = ""
                Dim sPath As String = Settings.GetString("OpenPath")
                If sPath <> "" Then
                    Dim fPath As String = Calc.GetPath(sPath)
                    If Len(fPath) > 3 Then .FileName = fPath & "\."
                End If
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Settings.SetString("OpenPath", .FileName)
                    res = True
                    For Each z As String In .FileNames
                        FilesGroup.Add(z)
                    Next
                    ' Name order decides join order: "part1.avi" comes before "part2.avi", but
                    ' "part10.avi" also sorts before "part2.avi".
                    FilesGroup.Sort()
                End If
            End With
        Catch ex As Exception
            AddIgnoredItem(ex.Message)
        End Try
        If res Then
            Join = True
            AddActionLevel1()
        Else
            EnableButtons()
        End If
    End Sub

    ''' <summary>
    ''' The same seven controls are switched in EnableButtons, so a control added to one of the two
    ''' methods belongs in the other as well.
    ''' </summary>
    Private Sub DisableButtons()
        btnClear.Enabled = False
        btnAddFile.Enabled = False
        mnAddFile.Enabled = False
        btnDVD.Enabled = False
        mnDVD.Enabled = False
        btnJoin.Enabled = False
        mnJoin.Enabled = False
    End Sub
    Private Sub EnableButtons()
        mnAddFile.Enabled = True
        btnAddFile.Enabled = True
        btnDVD.Enabled = True
        mnDVD.Enabled = True
        btnJoin.Enabled = True
        mnJoin.Enabled = True
        btnClear.Enabled = True
    End Sub
#End Region

#Region "SetText"
    ''' <summary>
    ''' This one-string delegate is shared by every setter below; each setter re-invokes itself
    ''' through it when called from a non-UI thread.
    ''' </summary>
    Delegate Sub SetTextCallback(ByVal [text] As String) 'определение делегата
    Public Sub SetProcessText(ByVal text As String) 'Процесс
        If lblProcess.InvokeRequired Then 'если true то обращаемся через делегат
            Dim d As New SetTextCallback(AddressOf SetProcessText)
            ' Invoke blocks the calling worker until the UI thread has applied the text.
            Me.Invoke(d, New Object() {[text]})
        Else
            lblProcess.Text = [text]
        End If
    End Sub
    Public Sub SetProgressBarValue(ByVal text As String) 'прогрессбар - текущее положение
        If ProgressBar1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetProgressBarValue)
            Me.Invoke(d, New Object() {[text]})
        Else
            ' CInt rounds text to an integer, so "42.6" becomes 43. A result outside 0..Maximum
            ' makes ProgressBar throw, which is why SetProgressBarMaximum has to be called first
            ' when the range grows.
            ProgressBar1.Value = CInt([text])
        End If
    End Sub
    Public Sub SetProgressBarMaximum(ByVal text As String) 'прогрессбар - максимальное положение
        If ProgressBar1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetProgressBarMaximum)
            Me.Invoke(d, New Object() {[text]})
        Else
            ' If the new Maximum is below the current Value, the ProgressBar lowers Value to
            ' match.
            ProgressBar1.Maximum = CInt([text])
        End If
    End Sub
    ''' <summary>
    ''' In VB, a Nothing string compares equal to "", so the first test already drops both empty and
    ''' missing messages before any thread switch.
    ''' </summary>
    Public Sub AddIgnoredItem(ByVal [text] As String)
        'чтобы пустое не выводилось
        If [text] = "" Then
        ElseIf [text] Is Nothing Then
        ElseIf Me.InvokeRequired Then ' the log's own handle may be made on a worker thread (Mono)
            Dim d As New SetTextCallback(AddressOf AddIgnoredItem)
            Me.Invoke(d, New Object() {[text]})
        Else
            ' Each message goes on its own line, and the box scrolls so the newest line stays
            ' visible.
            rtbxLog.AppendText([text])
            rtbxLog.AppendText(Environment.NewLine)
            rtbxLog.ScrollToCaret()
        End If
    End Sub
    Public Sub SetMeText(ByVal text As String) 'название формы
        If Me.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetMeText)
            Me.Invoke(d, New Object() {[text]})
        Else
            Me.Text = text
        End If
    End Sub
#End Region

#Region "Pause / Stop"
    ''' <summary>
    ''' Serves both pause and resume. With Paused set, every busy tool is resumed; otherwise every
    ''' busy tool is paused. Each tool is checked separately, so several running at once are all
    ''' toggled together.
    ''' </summary>
    Private Sub PauseJobs()
        Dim IsPause As Boolean
        If Paused = True Then
            If avimux.IsBusy Then
                avimux.Resume_()
                IsPause = True
            End If
            If pmpmuxer.IsBusy Then
                pmpmuxer.Resume_()
                IsPause = True
            End If
            If mp4box.IsBusy Then
                mp4box.Resume_()
                IsPause = True
            End If
            If atom.IsBusy Then
                atom.Resume_()
                IsPause = True
            End If
            If normalize.IsBusy Then
                normalize.Resume_()
                IsPause = True
            End If
            If x264.IsBusy Then
                x264.Resume_()
                IsPause = True
            End If
            If mencoder.IsBusy Then
                mencoder.Resume_()
                IsPause = True
            End If
            If dgindex.IsBusy Then
                dgindex.Resume_()
                IsPause = True
            End If
            If avs.IsBusy Then
                avs.resume()
                IsPause = True
            End If
        Else
            If avimux.IsBusy Then
                avimux.Pause()
                IsPause = True
            End If
            If pmpmuxer.IsBusy Then
                pmpmuxer.Pause()
                IsPause = True
            End If
            If mp4box.IsBusy Then
                mp4box.Pause()
                IsPause = True
            End If
            If normalize.IsBusy Then
                normalize.Pause()
                IsPause = True
            End If
            If atom.IsBusy Then
                atom.Pause()
                IsPause = True
            End If
            If x264.IsBusy Then
                x264.Pause()
                IsPause = True
            End If
            If mencoder.IsBusy Then
                mencoder.Pause()
                IsPause = True
            End If
            If dgindex.IsBusy Then
                dgindex.Pause()
                IsPause = True
            End If
            If avs.IsBusy Then
                avs.pause()
                IsPause = True
            End If
        End If
        ' With nothing busy, the flag and labels stay as they were, so pressing the button while
        ' idle changes nothing.
        If IsPause Then
            If Paused = True Then
                btnStart.Text = Lang.Pause
                cmnStart.Text = Lang.Pause
                mnStart.Text = Lang.Pause
                Paused = False
            Else
                btnStart.Text = Lang.Resume_
                cmnStart.Text = Lang.Resume_
                mnStart.Text = Lang.Resume_
                Paused = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' StopMode True is a full stop that also puts the running job back to Waiting; False, as
    ''' passed from FormClosing, only cancels the work.
    ''' </summary>
    Private Sub StopJobs(ByVal StopMode As Boolean)
        Try
            If Paused = True Then PauseJobs() 'если была пауза то снимаем её 

            ' CancelAsync only sets a request that wrkJobs has to notice, so the tools below are
            ' cancelled directly as well.
            wrkJobs.CancelAsync() 'останавливаем обработку очереди
            Stopped = True

            ' Cancel is called on these tools whether or not they are busy. Only dgindex is
            ' checked first, because for it the index of the current job's DVD is also cleared.
            x264.Cancel()
            mencoder.Cancel()
            pmpmuxer.Cancel()
            mp4box.Cancel()
            atom.Cancel()
            normalize.Cancel()
            avimux.Cancel()
            If dgindex.IsBusy Then
                dgindex.Cancel()
                ' This depends on Job.FilePath, so Job must still describe the job that dgindex
                ' was indexing.
                dvd.ClearIndex(dvd.GetIndex(Job.FilePath, dvd.GetDVDName(Job.FilePath)))
            End If
            avs.stop()

            If StopMode Then 'если стоп полный
                ' Walks from the first row until the row whose Код equals Job.Key is current.
                If (JobListBindingSource.Count > 0) AndAlso (JobListBindingSource.Current IsNot Nothing) Then
                    JobListBindingSource.MoveFirst() 'выделяем 1ю строку
                    Dim dataRowView As DataRowView = DirectCast(JobListBindingSource.Current, DataRowView)
                    Dim pRow As JobListDataSet.JobListRow = DirectCast(dataRowView.Row, JobListDataSet.JobListRow)
                    While Not (Job.Key = pRow.Код)
                        JobListBindingSource.MoveNext() 'перемещаемся к следующей строке
                        dataRowView = DirectCast(JobListBindingSource.Current, DataRowView)
                        pRow = DirectCast(dataRowView.Row, JobListDataSet.JobListRow)
                    End While
                    ' The running job returns to Waiting, so the queue will take it up again on
                    ' the next start.
                    pRow.Status = "Waiting" 'ставим ей статус "Ждущий"
                    Job.Key = "" 'очищаем текущий ключ для первого запуска wrkJobs 
                    If JobListBindingSource.Count > 0 Then JobListBindingSource.MoveFirst()
                    'выделяем 1ю строку т.к. такая же каша как и в ячейках.
                End If
            End If
        Catch ex As Exception
            ' Any error in the cancel steps is logged, and the VirtualDub cleanup below still
            ' runs.
            AddIgnoredItem(ex.Message)
        End Try
        'и убиваем висящие процессы VD
        Try
            ' Every process named VirtualDub is killed, including ones this form did not start.
            ' WaitForExit blocks until each one has ended. One that cannot be killed is passed over.
            Dim myProcesses() As Process = Process.GetProcessesByName("VirtualDub")
            For Each myProcess As Process In myProcesses
                Try
                    myProcess.Kill()
                    myProcess.WaitForExit()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

        ' The progress bar and the window title are reset even when a cancel step failed.
        ProgressBar1.Value = 0
        Text = "XviD4PSP"
    End Sub

    ''' <summary>
    ''' While the queue runs, the selected row is deleted only if it is not the job in progress; an
    ''' attempt to delete the running row does nothing. When idle, deletion always goes ahead.
    ''' </summary>
    Public Sub DeleteSelectedJob()
        If wrkJobs.IsBusy Then
            If (JobListBindingSource.Count > 0) AndAlso (JobListBindingSource.Current IsNot Nothing) Then
                Dim dataRowView As DataRowView = DirectCast(JobListBindingSource.Current, DataRowView)
                Dim pRow As JobListDataSet.JobListRow = DirectCast(dataRowView.Row, JobListDataSet.JobListRow)
                If Not (Job.Key = pRow.Код) Then
                    DeleteCurrent()
                End If
            End If
        Else 'если wrkJobs не работает то обычное удаление
            DeleteCurrent()
            ' Once the grid is empty, the start, edit, delete and info controls are disabled,
            ' since they would have no row to act on.
            If DataGridView1.RowCount = 0 Then 'если вообще ничего нет в списке то
                btnStart.Enabled = False
                'задизаблим всё наверняка
                cmnStart.Enabled = False
                mnStart.Enabled = False
                cmnDelete.Enabled = False
                cmnMediaInfo.Enabled = False
                cmnEdit.Enabled = False
                mbtnEdit.Enabled = False
                mbtnDelete.Enabled = False
                mnDelete.Enabled = False
            End If
        End If
    End Sub
#End Region

#Region "FormClosing"
    ''' <summary>
    ''' StopMode False leaves the status of the running row unchanged in the data that gets saved.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        StopJobs(False)
        Try
            ' EndEdit commits any pending grid edit to the data table before SaveData writes it.
            Me.JobListBindingSource.EndEdit()
        Catch ex As Exception
            MsgBox(String.Format("There was a problem saving data: {0}", ex.Message))
            My.Application.Log.WriteException(ex)
        End Try
        ' SaveData still runs after a failed EndEdit, whose error has already been shown and
        ' logged.
        SaveData()
    End Sub
#End Region

End Class
