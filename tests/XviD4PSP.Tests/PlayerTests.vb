Imports System.Drawing
Imports System.Windows.Forms

''' <summary>The DSVideoPlayer stand-in as the player windows use it; needs an X display.</summary>
Public Class PlayerTests
    Private Shared Function NewClip() As String
        ' The clip is 2 s at 320x240 and 25 fps, and -shortest ends it with the shorter of the
        ' video and the sine.
        Return Make("clip.mp4", "ffmpeg -v error -f lavfi -i testsrc=d=2:s=320x240:r=25 -f lavfi -i sine=d=2 -shortest clip.mp4")
    End Function

    ''' <summary>
    ''' One pixel at a quarter of the width and height is sampled, and an R+G+B sum over 60 counts
    ''' as a picture. For the 160x120 player that is pixel (40,30), and pure black (sum 0) fails.
    ''' </summary>
    Private Shared Function ShowsPicture(ByVal p As Control) As Boolean
        Using bmp As New Bitmap(p.Width, p.Height)
            p.DrawToBitmap(bmp, New Rectangle(0, 0, p.Width, p.Height))
            Dim c As Color = bmp.GetPixel(p.Width \ 4, p.Height \ 4)
            ' CInt widens R before the additions so that the byte sum cannot overflow, as
            ' 255+255+255 = 765 would.
            Return CInt(c.R) + c.G + c.B > 60
        End Using
    End Function

    <Fact>
    Public Sub PlayerOpensScriptPlaysPausesSeeksAndStops()
        Dim clip As String = NewClip()
        ' The windows hand over scripts written into the temp folder, joined with "\".
        Dim avs As String = Path.GetDirectoryName(clip) & "\preview.avs"
        ' The script names the clip with fps=25, which is where the framerate of 25.0 checked
        ' below comes from.
        File.WriteAllText(avs, "DirectShowSource(""" & clip & """, fps=25)" & vbCrLf)
        Using f As New Form, p As New DSVideoPlayer.VideoPlayer With {.Size = New Size(160, 120)}
            f.Controls.Add(p)
            f.Show()
            p.open(avs)
            Assert.Equal(25.0, p.framerate)
            ' The duration is compared to one decimal place, so it only has to round to 2.0.
            Assert.Equal(2.0, p.m_objMediaPosition.Duration, 1)
            Assert.Equal("Stopped", p.status)
            ' The seek is made while stopped, and the position must then read exactly 1.0 with a
            ' picture drawn within 5.
            p.setposition(1.0)
            Assert.Equal(1.0, p.m_objMediaPosition.CurrentPosition)
            Assert.True(WaitFor(Function() ShowsPicture(p), 5))
            p.play()
            Assert.Equal("Running", p.status)
            Threading.Thread.Sleep(500)
            p.pause()
            Dim paused As Double = p.m_objMediaPosition.CurrentPosition
            ' Playing for about 0.5 s from 1.0 should put the position between 1.3 and 2.0.
            Assert.InRange(paused, 1.3, 2.0)
            Threading.Thread.Sleep(300)
            ' A paused player must not move during 300 ms.
            Assert.Equal(paused, p.m_objMediaPosition.CurrentPosition)
            Assert.Equal("Paused", p.status)
            ' Playing on stops at the end, where the windows' timers look for Duration.
            p.play()
            ' On reaching the end, the status turns to "Paused" rather than "Stopped", with the
            ' position left at Duration.
            Assert.True(WaitFor(Function() p.status = "Paused", 5))
            Assert.Equal(p.m_objMediaPosition.Duration, p.m_objMediaPosition.CurrentPosition)
            p.stop()
            Assert.Equal("Stopped", p.status)
            ' Stop rewinds the position to 0.
            Assert.Equal(0.0, p.m_objMediaPosition.CurrentPosition)
            ' CleanUp is called before close.
            p.CleanUp()
            p.close()
        End Using
    End Sub

    <Fact>
    Public Sub PlayerOpensFilesDirectlyAndRejectsScriptsThatOpenNothing()
        Dim clip As String = NewClip()
        ' This player is never placed in a form or shown, yet it opens a media file.
        Dim p As New DSVideoPlayer.VideoPlayer
        p.open(clip)
        Assert.Equal(2.0, p.m_objMediaPosition.Duration, 1)
        Dim avs As String = Path.Combine(Path.GetDirectoryName(clip), "none.avs")
        File.WriteAllText(avs, "DirectShowSource(""" & Path.GetDirectoryName(clip) & "\missing.mp4"")")
        ' A script whose source file does not exist must make open throw.
        Assert.ThrowsAny(Of Exception)(Sub() p.open(avs))
    End Sub

    <Fact>
    Public Sub IndexingNamesTheFileAndAcceptsOnOk()
        ' The path mixes "/" and "\", and the label is expected to start with the part after the
        ' last "\".
        Using f As New Indexing With {.FilePath = "/tmp/DVD\VIDEO_TS\VTS_01_1.VOB"}
            f.Show()
            Assert.StartsWith("VTS_01_1.VOB", f.Controls("lblFile").Text)
            ' Accept stays False until the accept button is pressed.
            Assert.False(f.Accept)
            f.AcceptButton.PerformClick()
            Assert.True(f.Accept)
        End Using
    End Sub
End Class
