''' <summary>
''' Shows the complete MediaInfo report of one file. Opened without a file (MediaInfo menu), the
''' Open button picks one.
''' </summary>
Public Class MediaInfoGUI
    Public Sub GetMediaInfo(ByVal FilePath As String)
        Dim mi As New MediaInfo
        mi.Open(FilePath)
        mi.Option_("Complete", "1")
        tbxInfo.Text = mi.Inform().Replace(vbLf, vbCrLf)
        mi.Close()
        Text = "MediaInfo - " & Calculate.GetFullName(FilePath)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Dim openfile As New OpenFileDialog
        If openfile.ShowDialog = DialogResult.OK Then GetMediaInfo(openfile.FileName)
    End Sub
End Class
