''' <summary>Settings, Calculate and DVD, as the program's own classes use them.</summary>
Public Class DataTests
    Private Shared Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "x4p_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    <Fact>
    Public Sub DvdFindsVobSetAndIndexNames()
        Dim dir As String = NewFolder()
        Dim vts As String = Path.Combine(dir, "MOVIE", "VIDEO_TS")
        Directory.CreateDirectory(vts)
        For Each n As String In {"VTS_01_0.VOB", "VTS_01_1.VOB", "VTS_01_2.VOB", "VTS_02_1.VOB"}
            File.WriteAllText(Path.Combine(vts, n), "")
        Next
        Dim dvd As New DVD
        Assert.Equal(2, dvd.CountTitles(vts))
        Dim list As ArrayList = dvd.GetVOBlist(vts, 1)
        Assert.Equal(2, list.Count)
        Assert.Equal("VTS_01_2", Calculate.GetName(list(1)))
        Dim first As String = Path.Combine(vts, "VTS_01_1.VOB")
        Assert.Equal("MOVIE", dvd.GetDVDName(first))
        Assert.Equal(vts & "\MOVIE.index\MOVIE_T01", dvd.GetBestIndex(first, "MOVIE"))
        Assert.False(dvd.IndexExists(first, "MOVIE"))
    End Sub
End Class
