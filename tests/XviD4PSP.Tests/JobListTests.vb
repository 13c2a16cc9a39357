Imports System.Data
Imports System.Windows.Forms
Imports XviD4PSP.JobListDataSetTableAdapters

''' <summary>
''' The job list as MainForm keeps it: rows added through a BindingSource over the dataset, written
''' and read back by the table adapter in the user's job list database. The test cleans its own row.
''' </summary>
Public Class JobListTests
    ' Stand in for MainForm's SaveData and LoadData; each uses a fresh adapter, as after a restart.
    Private Shared Function Save(ByVal ds As JobListDataSet) As Integer
        Return New JobListTableAdapter().Update(ds.JobList)
    End Function

    Private Shared Function Load() As JobListDataSet
        Dim ds As New JobListDataSet
        Call New JobListTableAdapter().Fill(ds.JobList)
        Return ds
    End Function

    Private Shared Function Find(ByVal ds As JobListDataSet, ByVal key As String) As JobListDataSet.JobListRow
        Return CType(ds.JobList.Rows.Find(key), JobListDataSet.JobListRow)
    End Function

    <Fact>
    Public Sub JobIsKeptAcrossRestartEditAndDelete()
        Dim ds As New JobListDataSet
        Dim bs As New BindingSource(ds, "JobList")
        Dim row As JobListDataSet.JobListRow = CType(CType(bs.AddNew(), DataRowView).Row, JobListDataSet.JobListRow)
        Dim key As String = Guid.NewGuid().ToString()
        row.Код = key
        row.FileName = "clip.avi"
        row.Time = "00:01:02"
        row.Status = "Waiting"
        bs.EndEdit()
        Assert.Equal(1, Save(ds))

        ds = Load()
        row = Find(ds, key)
        Assert.Equal("clip.avi", row.FileName)
        Assert.Equal("00:01:02", row.Time)
        Assert.Equal("", row.Gain)
        row.Status = "Encoding"
        Assert.Equal(1, Save(ds))

        ds = Load()
        Assert.Equal("Encoding", Find(ds, key).Status)
        bs = New BindingSource(ds, "JobList")
        bs.Position = bs.Find("Код", key)
        bs.RemoveCurrent()
        Assert.Equal(1, Save(ds))
        Assert.Null(Find(Load(), key))
    End Sub
End Class
