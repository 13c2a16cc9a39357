Imports System.Data
Imports System.Windows.Forms

''' <summary>
''' The job list as MainForm keeps it: a row added through the grid's BindingSource, written and read
''' back by MainForm's own SaveData and LoadData in the user's job list database, each read by a new
''' window, as after a restart. The test cleans its own row.
''' </summary>
Public Class JobListTests
    Private Shared Function Restarted() As MainForm
        Dim f As New MainForm
        Invoke(f, "LoadData")
        Return f
    End Function

    Private Shared Function Find(ByVal f As MainForm, ByVal key As String) As JobListDataSet.JobListRow
        Return CType(CType(M(f, "JobListDataSet"), JobListDataSet).JobList.Rows.Find(key), JobListDataSet.JobListRow)
    End Function

    <Fact>
    Public Sub JobIsKeptAcrossRestartEditAndDelete()
        Dim f As New MainForm
        Dim bs As BindingSource = M(f, "JobListBindingSource")
        Dim row As DataRow = CType(bs.AddNew(), DataRowView).Row
        Dim key As String = Guid.NewGuid().ToString()
        For Each c As DataColumn In row.Table.Columns
            row(c) = If(c.ColumnName = "Код", key, c.ColumnName & " value")
        Next
        bs.EndEdit()
        Assert.Equal(1, Invoke(f, "SaveData"))

        f = Restarted()
        Dim back As JobListDataSet.JobListRow = Find(f, key)
        Assert.Equal(row.ItemArray, back.ItemArray)
        back.Status = "Encoding"
        Assert.Equal(1, Invoke(f, "SaveData"))

        f = Restarted()
        Assert.Equal("Encoding", Find(f, key).Status)
        bs = M(f, "JobListBindingSource")
        bs.Position = bs.Find("Код", key)
        Invoke(f, "DeleteCurrent")
        Assert.Equal(1, Invoke(f, "SaveData"))
        Assert.Null(Find(Restarted(), key))
    End Sub

    <Fact>
    Public Sub EachDeleteRemovesTheRowShownSelected()
        InApp.Run(GetType(JobListTests), "DeleteRows")
    End Sub

    Public Shared Sub DeleteRows()
        Dim f As MainForm = StartWith()
        f.Show()
        Dim bs As BindingSource = M(f, "JobListBindingSource")
        Dim grid As DataGridView = M(f, "DataGridView1")
        Dim names As String() = Enumerable.Range(1, 4).Select(Function(i) Guid.NewGuid().ToString()).ToArray()
        For Each n As String In names
            SetM(f, "PtoJ", New PtoJ With {.FileName = n, .FilesList = New ArrayList})
            CType(bs.AddNew(), DataRowView).EndEdit()
        Next
        bs.ResetBindings(False)
        Dim mine As Func(Of String()) = Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("FileName").Value)).Where(Function(n) names.Contains(n)).ToArray()
        ' The second new row is clicked, then deleted twice: the row that moved into its place goes next.
        grid.CurrentCell = grid.Rows(grid.RowCount - 3).Cells("FileName")
        For Each left As String() In {New String() {names(0), names(2), names(3)}, New String() {names(0), names(3)}}
            f.DeleteSelectedJob()
            Assert.Equal(left, mine())
        Next
        For Each n As String In mine()
            bs.Position = bs.Find("FileName", n)
            f.DeleteSelectedJob()
        Next
        f.Dispose()
    End Sub
End Class
