''' <summary>
''' Asks whether an MPEG file is indexed with DGIndex before it is opened. After ShowDialog, Accept
''' tells the answer and chbxForceFilm the force-film choice.
''' </summary>
Public Class Indexing
    Private Lang As New Language
    Public FilePath As String
    Public Accept As Boolean

    Private Sub Indexing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblFile.Text = Calculate.GetFullName(FilePath) & ":" & vbCrLf & Lang.GenerateD2V() & "?"
        btnOk.Text = Lang.Ok
        btnCancel.Text = Lang.Cancel
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Accept = True
        Close()
    End Sub
End Class
