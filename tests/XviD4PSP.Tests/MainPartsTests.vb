Imports System.Windows.Forms

''' <summary>The output/temp folder browser and the end-of-queue power action.</summary>
Public Class MainPartsTests
    <Fact>
    Public Sub BrowserListsFilteredFilesAndChangesFolder()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        ' Of these four names, the test expects only a.mp4 and B.AVI to pass the filter. The
        ' upper-case B.AVI still matches "*.avi", while c.txt and the dot-prefixed .d.avi are left
        ' out.
        For Each n As String In {"a.mp4", "B.AVI", "c.txt", ".d.avi"}
            File.WriteAllText(Path.Combine(dir, n), "x")
        Next
        Dim br As New ExplorerControls.Browser
        br.Columns.AddRange(New ExplorerControls.ExpListColumn() {New ExplorerControls.ExpListColumn,
            New ExplorerControls.ExpListColumn With {.ColumnType = ExplorerControls.ExpListColumnType.FileSize}})
        br.Filter = New String() {"*.avi", "*.mp4"}
        ' The start directory is set before any folder is chosen, and the combo box must already
        ' point at a folder that exists.
        br.StartUpDirectory = ExplorerControls.ExpTree.StartDir.MyDocuments
        Assert.True(Directory.Exists(br.SelectedComboItem.CShItem.Path))
        Dim changed As String = Nothing
        ' The handler is attached before SelectFolder so that the event records the combo item's
        ' path at the moment of the change.
        AddHandler br.SelectedFolderChanged, Sub(s, e) changed = br.SelectedComboItem.CShItem.Path
        br.SelectFolder(dir)
        Assert.Equal(dir, changed)
        Dim form As New Form
        ' The ListView is read only after the Browser sits in a shown form.
        form.Controls.Add(br)
        form.Show()
        Dim lv As ListView = br.Controls.OfType(Of ListView).First()
        For Each item As ListViewItem In lv.Items
            item.Selected = True
        Next
        ' ".." is listed but never handed out, so a delete of the selection can't reach the parent.
        Dim picked As List(Of String) = br.SelectedListItems.Select(Function(i) Path.GetFileName(i.CShItem.Path) & If(i.CShItem.IsFolder, "/", "")).ToList()
        Assert.Equal(New String() {"sub/", "a.mp4", "B.AVI"}, picked)
        ' There are four rows: "..", sub, a.mp4 and B.AVI. Only three come back as selected
        ' because ".." is left out.
        Assert.Equal(4, lv.Items.Count)
        ' Row 3 is B.AVI, and its second column is the FileSize one. The file holds the single
        ' byte "x", yet it shows as "1 KB".
        Assert.Equal("1 KB", lv.Items(3).SubItems(1).Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub PowerActionOnlyReachesTheStandInRecord()
        Dim data As String = NewFolder()
        Dim old As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        ' The power log is written under XDG_DATA_HOME, so pointing that variable at a new folder
        ' keeps the log apart. It is restored before the assertion so that a failure leaves it set
        ' back.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", data)
        Dim log As String = Path.Combine(data, "XviD4PSP", "power.log")
        Dim shutdown As New Shutdown
        shutdown.DoShutdown("Exit")
        ' "Exit" must leave no line in the log, since the log ends up with a single " Hibernate"
        ' line. The wait allows up to 5 because the log may appear after DoShutdown returns.
        shutdown.DoShutdown("Hibernate")
        WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("Hibernate"), 5)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", old)
        Assert.EndsWith(" Hibernate", File.ReadAllLines(log).Single())
    End Sub
End Class
