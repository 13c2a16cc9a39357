Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Adding a job as a user does: a file on the command line goes through the player window and the
''' Preview window into the job grid; the Preview window's buttons; the thumbnail creator. Each runs
''' in the program's folder (InApp) and needs an X display.
''' </summary>
Public Class AddJobTests
    ''' <summary>
    ''' PerformClick raises the button's Click just as a press would, once per pass, so a times of 0
    ''' or less presses nothing.
    ''' </summary>
    Private Shared Sub Click(ByVal o As Object, ByVal button As String, Optional ByVal times As Integer = 1)
        For i As Integer = 1 To times
            M(o, button).PerformClick()
        Next
    End Sub

    ' A user's pick: the handlers react only to a focused box.
    Private Shared Sub Pick(ByVal o As Object, ByVal box As String, ByVal index As Integer)
        M(o, box).Focus()
        M(o, box).SelectedIndex = index
    End Sub

    ''' <summary>A user at the screen: each step waits until its window is shown and ready, then acts.</summary>
    Private Class User
        ''' <summary>
        ''' Each step pairs a readiness check (Key) with the action that posts its act (Value). Only
        ''' the head of the queue is ever tested, so the steps run strictly in the order queued, and
        ''' one that never gets ready holds back all the others until the deadline.
        ''' </summary>
        Private ReadOnly steps As New Queue(Of KeyValuePair(Of Func(Of Boolean), Action))
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, and only while messages are pumped: by
        ''' Run's loop, or by the loop of any modal dialog shown meanwhile.
        ''' </summary>
        Private WithEvents clock As New Timer With {.Interval = 100}
        ''' <summary>
        ''' Holds the first exception from any check or act; later ones are dropped, so the report
        ''' names the step that failed first.
        ''' </summary>
        Private failure As Exception
        ''' <summary>
        ''' Set when a step is dequeued and cleared when its posted act begins. This keeps the next
        ''' check from running before the act has started, and keeps Run's loop alive while the last
        ''' act is still waiting in a window's queue.
        ''' </summary>
        Private acting As Boolean
        ''' <summary>
        ''' The deadline that Run sets; each tick compares it against Now.
        ''' </summary>
        Private until As Date

        ''' <summary>
        ''' Takes the first visible open form of type T, or Nothing. A hidden form that is still
        ''' listed in OpenForms is never matched, so a closed dialog cannot satisfy a later step.
        ''' </summary>
        Public Shared Function Shown(Of T As Form)() As T
            Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
        End Function

        ' The act is posted to the window and runs after the tick: a dialog it opens gets the next steps.
        Public Sub [When](Of T As Form)(ByVal ready As Func(Of T, Boolean), ByVal act As Action(Of T))
            ' The check fetches the form again for ready, so it needs a visible T before ready is
            ' ever called. The action fetches it a third time on the same tick and posts the act
            ' with BeginInvoke, tied to that form.
            steps.Enqueue(New KeyValuePair(Of Func(Of Boolean), Action)(Function() Shown(Of T)() IsNot Nothing AndAlso ready(Shown(Of T)()), Sub()
                Dim f As T = Shown(Of T)()
                f.BeginInvoke(New Action(Sub() Guard(Sub()
                                                         ' Cleared before act runs: an act that opens a modal
                                                         ' dialog does not return until the dialog closes,
                                                         ' and the ticks pumped by the dialog's own loop must
                                                         ' be free to run the next steps.
                                                         acting = False
                                                         act(f)
                                                     End Sub)))
            End Sub))
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles clock.Tick
            Guard(Sub()
                      ' Thrown inside Guard, so the timeout is handled like any failure: the steps
                      ' are cleared and the dialogs closed, which lets Run's loop end and rethrow.
                      If Now > until Then Throw New TimeoutException(steps.Count & " steps left")
                      ' The Count check keeps Peek away from an empty queue. At most one step
                      ' starts per 100 ms tick.
                      If Not acting AndAlso steps.Count > 0 AndAlso steps.Peek().Key.Invoke() Then
                          acting = True
                          steps.Dequeue().Value.Invoke()
                      End If
                  End Sub)
        End Sub

        ' A failure ends the run: the steps left are dropped and the dialogs closed.
        Private Sub Guard(ByVal action As Action)
            Try
                action()
            Catch ex As Exception
                If failure Is Nothing Then failure = ex
                steps.Clear()
                ' The list is copied first because closing forms may change the collection being
                ' walked. Only modal forms are closed, so every pending ShowDialog returns and the
                ' nested loops unwind; the main window is left for the test to dispose.
                For Each open As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                    open.Close()
                Next
            End Try
        End Sub

        ''' <summary>Starts the program's action and pumps messages until every step has run.</summary>
        Public Sub Run(ByVal start As Action)
            ' One 120 s budget covers the whole run, including the start action.
            until = Now.AddSeconds(120)
            clock.Start()
            ' The start action may block, as ShowDialog does. Its dialog's loop then pumps the
            ' timer, and the Do loop below runs only after it returns.
            start()
            ' DoEvents delivers the timer ticks and the posted acts. The loop waits both for an
            ' empty queue and for the last posted act to begin.
            Do While steps.Count > 0 OrElse acting
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            clock.Stop()
            ' The first failure is wrapped with its own message, so the test reports the step's
            ' error and the inner exception keeps the original stack.
            If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        End Sub
    End Class

    ''' <summary>
    ''' The row at the grid binding's current position, which is the job the last OK added or
    ''' edited. The casts fail if there is no current row.
    ''' </summary>
    Private Shared Function CurrentRow(ByVal main As MainForm) As JobListDataSet.JobListRow
        Return CType(CType(M(main, "JobListBindingSource"), BindingSource).Current, DataRowView).Row
    End Function

    <Fact>
    Public Sub CommandLineClipGoesThroughThePlayerAndPreviewIntoTheGridAndEditKeepsChanges()
        InApp.Run(GetType(AddJobTests), "AddClipWithTwoTracks")
    End Sub

    Public Shared Sub AddClipWithTwoTracks()
        ' White picture in black borders (40 left and right, 32 top and bottom), two MP3 tracks.
        ' The name is new each run: an extracted track is kept in the temp folder under the clip's name.
        Dim name As String = "c" & Guid.NewGuid().ToString("N").Remove(8) & ".mkv"
        Dim clip As String = Make(name, "ffmpeg -v error -f lavfi -i color=c=white:s=320x240:r=25:d=2,pad=400:300:40:32 " & _
            "-f lavfi -i sine=d=2:f=440 -f lavfi -i sine=d=2:f=880 -map 0 -map 1 -map 2 -c:v mpeg4 -c:a libmp3lame " & name)
        Dim main As MainForm = StartWith(clip)
        ' The acts only record strings here. All assertions run after Run returns, once every
        ' window has done its part.
        Dim found As String = "", cropped As String = "", trim As String = "", audio As String = "", preview As String = "", bitrates As String = ""
        Dim u As New User
        ' OK being enabled is the sign that the player has finished reading the clip. The act
        ' records the duration rounded to 0.1 s, the frame rate, the resolution and the track
        ' list, then asks for autocrop.
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled, Sub(v)
            found = Math.Round(v.Seconds, 1) & " " & v.InputFrameRate & " " & v.InputResolution & " " & String.Join("|", CType(M(v, "cbxTracks"), ComboBox).Items.Cast(Of String))
            Click(v, "btnAutocrop")
        End Sub)
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled, Sub(v)
            cropped = String.Join("x", {"L", "R", "T", "B"}.Select(Function(n) M(v, "numCrop" & n).Value))
            ' The autocropped top of 32 is overwritten with 30, which is why 40x40x30x32 is
            ' expected in the Preview and in the row.
            M(v, "numCropT").Value = 30
            ' From the start, 25 frames forward is 1 s, 12 more end the part at 1.48 s.
            Click(v, "btnStop")
            Click(v, "btnRight", 25)
            ' Trim is kept in frames: the start is frame 25 and the end is 25 + 12 = 37, so the
            ' expected trim is "25:37".
            Click(v, "btnSetStart")
            Click(v, "btnRight", 12)
            Click(v, "btnSetEnd")
            trim = v.Trim
            ' Choosing the second track makes the player extract it in the background. The next
            ' step waits for wrkInfoScan to finish before it reads v.audio.
            Pick(v, "cbxTracks", 1)
        End Sub)
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled AndAlso Not M(v, "wrkInfoScan").IsBusy, Sub(v)
            audio = v.audio
            ' The aspect entry is picked by its text in the list, not by a fixed index.
            Pick(v, "cbxAspect", CType(M(v, "cbxAspect"), ComboBox).Items.IndexOf("1.765 (16:9)"))
            Click(v, "btnOk")
        End Sub)
        u.When(Of Preview)(Function(p) M(p, "btnOk").Enabled, Sub(p)
            preview = p.pv.Crop & " " & p.pv.Trim & " " & p.pv.AudioTrack & " " & p.pv.InputAspect & " " & M(p, "tbxAudioPath").Text
            Click(p, "btnOk")
        End Sub)
        ' The main window is visible throughout, so this step fires on the first tick after the
        ' Preview's OK act has started.
        u.When(Of MainForm)(Function(m) True, Sub(m) Click(m, "mbtnEdit"))
        u.When(Of Preview)(Function(p) M(p, "btnOk").Enabled, Sub(p)
            bitrates = M(p, "cbxVBitrate").Text
            ' The next bitrate entry is picked. bitrates is recorded as "before>after", and the
            ' row is then checked to hold the second value and not the first.
            Pick(p, "cbxVBitrate", M(p, "cbxVBitrate").SelectedIndex + 1)
            bitrates &= ">" & M(p, "cbxVBitrate").Text
            Click(p, "btnOk")
        End Sub)
        ' Show does not block, so Run's own loop pumps the messages that drive every step.
        u.Run(AddressOf main.Show)

        ' 400x300 is the padded frame. Each MP3 track comes from a single sine source, so each has
        ' one channel.
        Assert.Equal("2 25.000 400x300 01. Unknown MP3 1ch|02. Unknown MP3 1ch", found)
        Assert.Equal("40x40x32x32", cropped)
        Assert.Equal("25:37", trim)
        ' The extracted file for the second track ends in _02.mp3.
        Assert.EndsWith("_02.mp3", audio)
        Assert.Equal("40x40x30x32 25:37 2 1.765 " & audio, preview)
        Dim row As JobListDataSet.JobListRow = CurrentRow(main)
        Assert.Equal(clip & "|40x40x30x32|25:37|2|" & audio, String.Join("|", row.FilePath, row.Crop, row.Trim, row.AudioTrack, row.audio))
        Assert.Equal(bitrates.Split(">"c)(1), row.VBitrate)
        Assert.NotEqual(bitrates.Split(">"c)(0), row.VBitrate)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub SeveralFilesOnTheCommandLineEachGetTheirOwnPlayerAndPreview()
        InApp.Run(GetType(AddJobTests), "AddSeveralFiles")
    End Sub

    Public Shared Sub AddSeveralFiles()
        ' One shell line writes a1.avi, a2.avi and a3.avi into the same folder, and files takes
        ' the other two paths from a1's.
        Dim a1 As String = Make("a1.avi", "for n in 1 2 3; do ffmpeg -v error -f lavfi -i testsrc=d=1:s=320x240:r=25 -f lavfi -i sine=d=1 -c:v mpeg4 a$n.avi; done")
        Dim files As String() = {a1, a1.Replace("a1.avi", "a2.avi"), a1.Replace("a1.avi", "a3.avi")}
        ' The files are passed as a3, a1, a2, yet probed is expected to come out as a1, a2, a3.
        Dim main As MainForm = StartWith(files(2), files(0), files(1))
        Dim probed As New List(Of String)
        Dim u As New User
        ' Three rounds, each a player OK followed by a Preview button: OK, Cancel, OK. Only the
        ' cancelled second file adds no job, so the rows should hold a1 and a3.
        For Each button As String In {"btnOk", "btnCancel", "btnOk"}
            ' The Preview closed before opens no dialog of its own and is gone from the screen.
            u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled AndAlso User.Shown(Of Preview)() Is Nothing, Sub(v)
                probed.Add(v.FilePath)
                Click(v, "btnOk")
            End Sub)
            u.When(Of Preview)(Function(p) M(p, "btnOk").Enabled, Sub(p) Click(p, button))
        Next
        u.Run(AddressOf main.Show)

        Assert.Equal(files, probed.ToArray())
        Dim rows As IEnumerable(Of String) = CType(M(main, "JobListDataSet"), JobListDataSet).JobList.Rows.Cast(Of JobListDataSet.JobListRow).Select(Function(r) r.FilePath)
        ' Only rows for these three files are compared, so jobs already in the list do not affect
        ' the test.
        Assert.Equal({files(0), files(2)}, rows.Where(Function(r) files.Contains(r)).ToArray())
        main.Dispose()
    End Sub

    <Fact>
    Public Sub TypedCropValuesCountWhenTheBoxesAreLeft()
        InApp.Run(GetType(AddJobTests), "TypedCrop")
    End Sub

    Public Shared Sub TypedCrop()
        ' The TempPath from settings is made to exist before the player is opened on its own,
        ' without the main window.
        Directory.CreateDirectory(Settings.GetString("TempPath"))
        Dim avi As String = Make("a.avi", "ffmpeg -v error -f lavfi -i testsrc=d=1:s=320x240:r=25 -c:v mpeg4 a.avi")
        ' The player is opened alone as a dialog, with FilesList holding only this file.
        Dim v As New VideoPlayer With {.FilePath = avi, .FilesList = New ArrayList From {avi}}
        Dim crop As String = "", aspect As Decimal
        Dim u As New User
        u.When(Of VideoPlayer)(Function(x) M(x, "btnOk").Enabled, Sub(x)
            aspect = x.InputAspect
            ' Typed into each box, which is then left (by Tab or a click).
            Dim typed As String() = {"8", "8", "16", "0", "16"}
            For i As Integer = 0 To 4
                M(x, "numCrop" & "LRTBB"(i)).Text = typed(i)
                ' The box's LostFocus handler is run directly after each typed value, as leaving
                ' the box would run it.
                Invoke(x, "numCrop" & "LRTBB"(i) & "_LostFocus", x, EventArgs.Empty)
                If i = 3 Then crop = x.Crop & " " & M(x, "CLeft").Visible & M(x, "CRight").Visible & M(x, "CTop").Visible & M(x, "CBottom").Visible
            Next
            ' The window narrowed after the form loaded, while the bars were hidden; the right and
            ' bottom bars still end at the picture's edges.
            Dim picture As Rectangle = M(x, "VideoPlayer1").Bounds, right As Rectangle = M(x, "CRight").Bounds, bottom As Rectangle = M(x, "CBottom").Bounds
            ' Checked after bottom has become 16: the right bar must end at the picture's right
            ' edge, and the bottom bar must end at the picture's bottom edge and be exactly as
            ' wide as the picture.
            crop &= " " & (right.Right = picture.Right) & (bottom.Bottom = picture.Bottom) & (bottom.Width = picture.Width)
            Click(x, "btnOk")
        End Sub)
        u.Run(Sub() v.ShowDialog())

        Assert.Equal("8x8x16x0 TrueTrueTrueFalse TrueTrueTrue", crop)
        ' The InputAspect read before the crop must differ from the one left after the cropped
        ' dialog is accepted.
        Assert.NotEqual(aspect, v.InputAspect)

        ' A 720x480 picture flagged 16:9 is shown at 16:9.
        avi = Make("n.avi", "ffmpeg -v error -f lavfi -i testsrc=d=1:s=720x480:r=30000/1001 -aspect 16:9 -c:v mpeg4 n.avi")
        v = New VideoPlayer With {.FilePath = avi, .FilesList = New ArrayList From {avi}}
        Dim shown As String = ""
        u = New User
        u.When(Of VideoPlayer)(Function(x) M(x, "btnOk").Enabled, Sub(x)
            shown = M(x, "cbxAspect").Text
            Click(x, "btnOk")
        End Sub)
        u.Run(Sub() v.ShowDialog())
        ' 16:9 appears as 16 / 9 = 1.7778, shown to three places as 1.778.
        Assert.Equal("1.778", shown)
    End Sub

    <Fact>
    Public Sub ScriptGoesStraightToThePreviewWithItsClipsValues()
        InApp.Run(GetType(AddJobTests), "AddScript")
    End Sub

    Public Shared Sub AddScript()
        Dim avi As String = Make("s.avi", "ffmpeg -v error -f lavfi -i testsrc=d=1:s=320x240:r=25 -f lavfi -i sine=d=1 -c:v mpeg4 -c:a pcm_s16le s.avi")
        Dim avs As String = Path.ChangeExtension(avi, "avs")
        ' Only a Preview step is queued, because a script goes to the Preview without a player
        ' step.
        File.WriteAllText(avs, "DirectShowSource(""" & avi & """)")
        Dim main As MainForm = StartWith(avs)
        Dim values As String = ""
        Dim u As New User
        u.When(Of Preview)(Function(p) M(p, "btnOk").Enabled, Sub(p)
            values = String.Join(" ", p.inFile, p.pv.InputResolution, p.pv.InputFrameRate, p.pv.InputABitrate)
            Click(p, "btnCancel")
        End Sub)
        u.Run(AddressOf main.Show)
        main.Dispose()
        ' 44.1 kHz 16-bit mono sound: 705.6 kbit/s.
        Assert.Equal(avs & " 320x240 25.000 706 Kbps", values)
    End Sub

    <Fact>
    Public Sub DvdTitleIsIndexedThenListsItsTracksAndTheJobTakesTheChosenOne()
        InApp.Run(GetType(AddJobTests), "AddDvdTitle")
    End Sub

    Public Shared Sub AddDvdTitle()
        ' Title 1 is 1 s with one track; title 2, the one opened, is 2 s of 16:9 with two.
        Dim vob As String = Make("dvd/VIDEO_TS/VTS_02_1.VOB", "ffmpeg -v error -f lavfi -i testsrc=d=1:s=320x240:r=25 -f lavfi -i sine=d=1 -target pal-dvd t1.mpg && " & _
            "ffmpeg -v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2:f=440 -f lavfi -i sine=d=2:f=880 -map 0 -map 1 -map 2 -target pal-dvd -aspect 16:9 t2.mpg && " & _
            "export VIDEO_FORMAT=PAL && dvdauthor -o dvd -t t1.mpg 2>/dev/null && dvdauthor -o dvd -t t2.mpg 2>/dev/null && dvdauthor -o dvd -T 2>/dev/null")
        ' The decoder kept from the last job would stand before MPEG2Source.
        Settings.SetString("Decoder", "")
        Dim main As MainForm = StartWith(vob)
        Dim found As String = "", audio As String = "", preview As String = ""
        Dim u As New User
        ' Loaded after indexing, the window is not yet accepted: closing it adds no job.
        u.When(Of Indexing)(Function(i) True, Sub(i) i.AcceptButton.PerformClick())
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled AndAlso Not M(v, "wrkInfoScan").IsBusy, Sub(v)
            ' The act records the chosen title, both lists, the duration, the first file with
            ' forward slashes and Accept, which is expected to be False at this point.
            found = M(v, "cbxTitles").Text & "|" & String.Join("|", {"cbxTitles", "cbxTracks"}.SelectMany(Function(c) CType(M(v, c), ComboBox).Items.Cast(Of String))) & "|" & v.Seconds & "|" & v.FilesList(0).Replace("\", "/") & "|" & v.Accept
            Pick(v, "cbxTracks", 1)
        End Sub)
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled AndAlso Not M(v, "wrkInfoScan").IsBusy, Sub(v)
            audio = v.AudioTrack & " " & v.audio
            found &= "|" & M(v, "cbxAspect").Text
            Click(v, "btnOk")
        End Sub)
        u.When(Of Preview)(Function(p) M(p, "btnOk").Enabled, Sub(p)
            preview = M(p, "cbxVDecode").Text & " " & p.pv.AudioTrack & " " & M(p, "tbxAudioPath").Text
            Click(p, "btnOk")
        End Sub)
        u.Run(AddressOf main.Show)

        Assert.Equal("02. 00:00:02.000 0Mb|01. 00:00:01.000 0Mb|02. 00:00:02.000 0Mb|01. Unknown AC3 1ch|02. Unknown AC3 1ch|2|" & vob & "|False|1.778", found)
        ' Track 2 is demuxed into a dvd.index folder under VIDEO_TS, named "dvd_T02 T02 ….ac3",
        ' and AudioTrack is 2.
        Assert.Matches("^2 .*/VIDEO_TS\\dvd\.index/dvd_T02 T02 .*\.ac3$", audio)
        Assert.Equal("MPEG2Source " & audio, preview)
        Dim row As JobListDataSet.JobListRow = CurrentRow(main)
        Assert.True(File.Exists(row.index & ".d2v"))
        ' audio.Substring(2) drops the leading "2 " (the track number and a space), which leaves
        ' the path.
        Assert.Equal("DVD dvd T02|2|" & audio.Substring(2), String.Join("|", row.FileName, row.AudioTrack, row.audio))
        main.Dispose()

        ' The index itself opens with its first demuxed track.
        Dim d2v As New VideoPlayer With {.FilePath = row.index & ".d2v", .FilesList = New ArrayList From {row.index & ".d2v"}}
        u = New User
        u.When(Of VideoPlayer)(Function(v) M(v, "btnOk").Enabled AndAlso Not M(v, "wrkInfoScan").IsBusy, Sub(v) Click(v, "btnOk"))
        u.Run(Sub() d2v.ShowDialog())
        Assert.Equal("|True", d2v.er & "|" & d2v.Accept)
        Assert.Matches("dvd_T02 T01 .*\.ac3$", d2v.audio)
    End Sub

    ' A new job's Preview window for a 2 s 320x240 clip at 25 fps with mono 44.1 kHz sound.
    Private Shared Function NewPreview(ByVal clip As String, ByVal acodec As String) As Preview
        Dim p As New Preview
        ' The clip is given as its own one-file list, as it would be for a single new job.
        p.ProcessOneFile(clip, New ArrayList From {clip}, "0x0x0x0", "320x240", 2, "00:00:02", "", "", acodec, "", "44100", _
                         "25.000", 50, 4D / 3D, 1, "44100", 0, 0, "", "", "", 1, False, "4:3", "", "", "")
        Return p
    End Function

    <Fact>
    Public Sub PreviewButtonsExtractAc3MeasureGainIndexMpegAndOpenTheScript()
        InApp.Run(GetType(AddJobTests), "PreviewButtons")
    End Sub

    Public Shared Sub PreviewButtons()
        ' The notepad stand-in records in XDG_DATA_HOME, where the temp folder's default lies too.
        Dim temp As String = Settings.GetString("TempPath")
        Settings.SetString("TempPath", temp)
        Dim log As String = Make("XviD4PSP/notepad.log", "true")
        ' XDG_DATA_HOME is set to the folder two levels above the log, so the log's path is
        ' $XDG_DATA_HOME/XviD4PSP/notepad.log.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.GetDirectoryName(Path.GetDirectoryName(log)))
        Dim avi As String = Make("a.avi", "ffmpeg -v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -c:v mpeg4 -c:a ac3 a.avi")
        Dim p As Preview = NewPreview(avi, "AC3")
        Dim audio As String = "", player As String = ""
        Dim u As New User
        ' Edit AVS with normalizing on: the AC3 track is extracted, the gain measured, then the script opened.
        u.When(Of Preview)(Function(x) M(x, "btnOk").Enabled, Sub(x)
            Pick(x, "cbxNormalize", 1)
            M(x, "chbxNormPreview").Checked = False
            Click(x, "btnEditAVS")
        End Sub)
        ' The log file appearing is the sign that the script has been handed to the editor.
        u.When(Of Preview)(Function(x) M(x, "btnOk").Enabled AndAlso File.Exists(log), Sub(x)
            audio = M(x, "tbxAudioPath").Text
            Click(x, "btnPreview")
        End Sub)
        u.When(Of PreviewPlayer)(Function(x) True, Sub(x)
            player = M(x, "FilePath") & " " & M(x, "VideoPlayer1").status
            x.Close()
        End Sub)
        u.When(Of Preview)(Function(x) M(x, "btnOk").Enabled, Sub(x) Click(x, "btnCancel"))
        u.Run(Sub() p.ShowDialog())

        Assert.False(p.Accept)
        ' The expected path joins the temp folder with a backslash, matching the paths the program
        ' builds.
        Assert.Equal(temp & "\audio.ac3", audio)
        Dim info As New MediaInfo()
        info.Open(audio)
        Assert.Equal("AC3", info.AudioCodecString(0))
        info.Close()
        ' The sine is at -18 dBFS; 90% is 0.9 dB under full scale.
        Assert.InRange(Double.Parse(p.Gain, Globalization.CultureInfo.InvariantCulture), 16.5, 17.5)
        Assert.Equal(temp & "\Preview.avs Running", player)
        Assert.Contains("AmplifydB(audio, " & p.Gain & ")", File.ReadAllText(temp & "\Preview.avs"))
        Assert.EndsWith(" " & temp & "\a.avs", File.ReadAllText(log).Trim())

        ' An MPEG file decoded by MPEG2Source is indexed first; the script then reads the index.
        Settings.SetString("Decoder", "")
        Dim mpg As String = Make("m.mpg", "ffmpeg -v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -target pal-dvd m.mpg")
        p = NewPreview(mpg, "AC3")
        u = New User
        u.When(Of Preview)(Function(x) M(x, "btnOk").Enabled, Sub(x) Click(x, "btnEditAVS"))
        ' A second line in the log means the editor has been opened a second time, this time for
        ' m.avs.
        u.When(Of Preview)(Function(x) M(x, "btnOk").Enabled AndAlso File.ReadAllLines(log).Length = 2, Sub(x)
            audio = M(x, "tbxAudioPath").Text
            Click(x, "btnCancel")
        End Sub)
        u.Run(Sub() p.ShowDialog())

        ' For the MPEG file, track 1 is demuxed into an m.index folder and named "m T01 ….ac3".
        Assert.Matches("[\\/]m\.index[\\/]m T01 .*\.ac3$", audio)
        Assert.Contains("MPEG2Source(""" & p.pv.index & ".d2v""", File.ReadAllText(temp & "\m.avs"))
        Assert.True(File.Exists(p.pv.index & ".d2v"))
    End Sub

    <Fact>
    Public Sub ThumbnailsAreTheChosenFrameAtTheirSize()
        InApp.Run(GetType(AddJobTests), "Thumbnails")
    End Sub

    Public Shared Sub Thumbnails()
        ' One red second, then one blue.
        Dim mp4 As String = Make("MAQ12345.mp4", "ffmpeg -v error -filter_complex ""color=c=red:s=320x240:r=25:d=1[a];color=c=blue:s=320x240:r=25:d=1[b];[a][b]concat"" MAQ12345.mp4 && cp MAQ12345.mp4 b.pmp")
        Dim pmp As String = Path.Combine(Path.GetDirectoryName(mp4), "b.pmp")
        Dim u As New User
        ' Two THMCreator steps are queued, one for each input, in the order the files are passed:
        ' the .mp4, then the .pmp.
        For i As Integer = 1 To 2
            ' Frame 38 (1.52 s) from the start.
            u.When(Of THMCreator)(Function(x) M(x, "VideoPlayer1").m_objMediaPosition IsNot Nothing, Sub(x)
                Click(x, "btnStop")
                ' 38 frames at 25 fps is 1.52 s, inside the blue second, which is why the pixel
                ' checks below expect a high blue value and a low red value.
                Click(x, "btnRight", 38)
                Click(x, "btnOk")
            End Sub)
        Next
        Dim main As MainForm = StartWith()
        main.Show()
        u.Run(Sub() Invoke(main, "CreateTHMaction", CObj(New String() {mp4, pmp})))

        ' The output folder's Play opens the picked file in a PreviewPlayer, playing.
        Dim output As ExplorerControls.Browser = M(main, "brOutput")
        ' SelectFolder raises SelectedFolderChanged, and the SavePath setting is put back
        ' afterwards so the folder change does not outlast the test.
        Dim kept As String = Settings.GetString("SavePath")
        output.SelectFolder(Path.GetDirectoryName(mp4))
        Settings.SetString("SavePath", kept)
        output.Controls.OfType(Of ListView).First().Items.Cast(Of ListViewItem).First(Function(i) i.Text = "MAQ12345.mp4").Selected = True
        Invoke(main, "PlayFromExplorerOut")
        Dim player As PreviewPlayer = User.Shown(Of PreviewPlayer)()
        Assert.Equal(mp4 & " Running", M(player, "FilePath") & " " & M(player, "VideoPlayer1").status)
        player.Close()
        main.Dispose()

        ' The expected sizes are 160x120 for the .mp4's THM and 144x80 for the .pmp's PNG. In
        ' both, the pixel at (70, 40) must be blue.
        For Each thumb As KeyValuePair(Of String, Size) In {New KeyValuePair(Of String, Size)(Path.ChangeExtension(mp4, "THM"), New Size(160, 120)), _
                                                             New KeyValuePair(Of String, Size)(Path.ChangeExtension(pmp, "png"), New Size(144, 80))}
            Using b As New Bitmap(thumb.Key)
                Assert.Equal(thumb.Value, b.Size)
                Assert.True(b.GetPixel(70, 40).B > 200 AndAlso b.GetPixel(70, 40).R < 60, thumb.Key)
            End Using
        Next
        ' The THM file must hold JPEG data, whatever its extension.
        Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, Image.FromFile(Path.ChangeExtension(mp4, "THM")).RawFormat.Guid)
    End Sub
End Class
