Imports System.IO

' Stands in for the ExplorerControls file browser control (not served by any registry): a folder
' box and a list of the folder's subfolders and of its files that match Filter. Only the members
' that the program calls.
Namespace Global.ExplorerControls

    Public Enum ExpListColumnType
        FileName
        FileSize
    End Enum

    Public Enum ExpListView
        Detail = View.Details
    End Enum

    Public Enum Language
        English
    End Enum

    Public Class ExpTree
        Public Enum StartDir
            Desktop = Environment.SpecialFolder.DesktopDirectory
            MyDocuments = Environment.SpecialFolder.Personal
        End Enum
    End Class

    ''' <summary>A file or folder shown by the browser.</summary>
    Public Class CShItem
        Public Path As String
        Public IsFolder As Boolean
    End Class

    Public Class ExpComboItem
        Public CShItem As CShItem
        Public Text As String

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ExpListItem
        Inherits ListViewItem
        Public CShItem As New CShItem
    End Class

    Public Class ExpListColumn
        Inherits ColumnHeader
        Public ColumnType As ExpListColumnType
    End Class

    Public Class Browser
        Inherits UserControl

        Public Event SelectedFolderChanged(ByVal sender As Object, ByVal e As EventArgs)

        Public Language As Language
        Public RootDirectory As ExpTree.StartDir
        Public DisplayPath As Boolean
        Public ShowHiddenFiles As Boolean
        ''' <summary>Patterns such as "*.avi", matched without regard to case.</summary>
        Public Filter As String() = {"*"}

        Private WithEvents cbo As New ComboBox
        Private WithEvents lv As New ListView
        Private folder As String

        Public Sub New()
            lv.Dock = DockStyle.Fill
            lv.FullRowSelect = True
            cbo.Dock = DockStyle.Top
            Controls.Add(lv)
            Controls.Add(cbo)
        End Sub

        Public ReadOnly Property Columns() As ListView.ColumnHeaderCollection
            Get
                Return lv.Columns
            End Get
        End Property

        Public Property TileSize() As Size
            Get
                Return lv.TileSize
            End Get
            Set(ByVal value As Size)
                lv.TileSize = value
            End Set
        End Property

        Public Property View() As ExpListView
            Get
                Return lv.View
            End Get
            Set(ByVal value As ExpListView)
                lv.View = value
            End Set
        End Property

        Public WriteOnly Property StartUpDirectory() As ExpTree.StartDir
            Set(ByVal value As ExpTree.StartDir)
                SelectFolder(StartPath(value))
            End Set
        End Property

        ''' <summary>The entry of the shown folder. Setting an entry with a path opens that folder.</summary>
        Public Property SelectedComboItem() As ExpComboItem
            Get
                Return cbo.SelectedItem
            End Get
            Set(ByVal value As ExpComboItem)
                If value.CShItem IsNot Nothing Then SelectFolder(value.CShItem.Path)
            End Set
        End Property

        Public Property SelectedComboIndex() As Integer
            Get
                Return cbo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < cbo.Items.Count Then SelectFolder(CType(cbo.Items(value), ExpComboItem).CShItem.Path)
            End Set
        End Property

        Public ReadOnly Property SelectedListItems() As List(Of ExpListItem)
            Get
                Return lv.SelectedItems.Cast(Of ExpListItem).Where(Function(i) i.Text <> "..").ToList()
            End Get
        End Property

        Private Shared Function StartPath(ByVal dir As ExpTree.StartDir) As String
            Dim p As String = Environment.GetFolderPath(CType(dir, Environment.SpecialFolder))
            If Directory.Exists(p) Then Return p
            Return Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        End Function

        ''' <summary>Shows the folder and raises SelectedFolderChanged.</summary>
        Public Sub SelectFolder(ByVal path As String)
            folder = System.IO.Path.GetFullPath(path)
            cbo.Items.Clear()
            Dim d As DirectoryInfo = New DirectoryInfo(folder)
            Do Until d Is Nothing
                cbo.Items.Insert(0, NewComboItem(d.FullName))
                d = d.Parent
            Loop
            Dim root As String = StartPath(RootDirectory)
            If root <> folder Then cbo.Items.Insert(0, NewComboItem(root))
            cbo.SelectedIndex = cbo.Items.Count - 1
            RefreshBrowser()
            RaiseEvent SelectedFolderChanged(Me, EventArgs.Empty)
        End Sub

        Private Function NewComboItem(ByVal path As String) As ExpComboItem
            Dim item As New ExpComboItem
            item.CShItem = New CShItem With {.Path = path, .IsFolder = True}
            item.Text = If(DisplayPath Or System.IO.Path.GetFileName(path) = "", path, System.IO.Path.GetFileName(path))
            Return item
        End Function

        ''' <summary>Lists ".." (when there is a parent), the subfolders and the files that match Filter.</summary>
        Public Sub RefreshBrowser()
            lv.Items.Clear()
            If folder Is Nothing Then Exit Sub
            Dim parent As DirectoryInfo = Directory.GetParent(folder)
            If parent IsNot Nothing Then AddItem("..", parent.FullName, True, "")
            ' A folder that can't be read shows only "..", the way back.
            Try
                For Each d As String In Directory.GetDirectories(folder).OrderBy(Function(s) s)
                    If IsListed(d) Then AddItem(Path.GetFileName(d), d, True, "")
                Next
                For Each f As String In Directory.GetFiles(folder).OrderBy(Function(s) s)
                    Dim name As String = Path.GetFileName(f).ToLower()
                    If IsListed(f) And Filter.Any(Function(p) name Like p.ToLower()) Then
                        AddItem(Path.GetFileName(f), f, False, (New FileInfo(f).Length + 1023) \ 1024 & " KB")
                    End If
                Next
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        Private Function IsListed(ByVal path As String) As Boolean
            Return ShowHiddenFiles Or Not System.IO.Path.GetFileName(path).StartsWith(".")
        End Function

        Private Sub AddItem(ByVal name As String, ByVal path As String, ByVal isFolder As Boolean, ByVal size As String)
            Dim item As New ExpListItem
            item.CShItem.Path = path
            item.CShItem.IsFolder = isFolder
            item.SubItems.Clear()
            For Each c As ExpListColumn In lv.Columns
                Dim text As String = If(c.ColumnType = ExpListColumnType.FileSize, size, name)
                If c.Index = 0 Then item.Text = text Else item.SubItems.Add(text)
            Next
            If lv.Columns.Count = 0 Then item.Text = name
            lv.Items.Add(item)
        End Sub

        Private Sub lv_ItemActivate(ByVal sender As Object, ByVal e As EventArgs) Handles lv.ItemActivate
            Dim item As ExpListItem = lv.FocusedItem
            If item IsNot Nothing AndAlso item.CShItem.IsFolder Then SelectFolder(item.CShItem.Path)
        End Sub

        Private Sub cbo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cbo.SelectionChangeCommitted
            SelectFolder(CType(cbo.SelectedItem, ExpComboItem).CShItem.Path)
        End Sub

        Private Sub cbo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbo.KeyDown
            If e.KeyCode = Keys.Enter AndAlso Directory.Exists(cbo.Text) Then SelectFolder(cbo.Text)
        End Sub
    End Class
End Namespace
