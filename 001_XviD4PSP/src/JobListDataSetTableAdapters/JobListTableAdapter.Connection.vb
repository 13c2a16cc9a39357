Imports Mono.Data.Sqlite

Namespace JobListDataSetTableAdapters

    ''' <summary>
    ''' Keeps the job list in the SQLite file JobList.db3 in the user's data folder
    ''' (LocalApplicationData\XviD4PSP). A missing file is created from JobList.sql, which ships
    ''' in the program's folder. All commands take their values as positional parameters.
    ''' </summary>
    Partial Public Class JobListTableAdapter

        ''' <summary>Long-text columns, left out of the Update command's check of original values.</summary>
        Private Shared ReadOnly MemoColumns() As String = {"FileName", "Subtitles", "FileOut", "FilesList", "Info", _
            "FilePath", "audio", "VideoCLI", "VideoCLI2", "VideoCLI3", "index"}

        Private _adapter As SqliteDataAdapter
        Private _connection As SqliteConnection

        Public Property ClearBeforeFill() As Boolean = True

        Protected Friend ReadOnly Property Adapter() As SqliteDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter()
                End If
                Return Me._adapter
            End Get
        End Property

        Private Sub InitConnection()
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "XviD4PSP")
            Dim file As String = IO.Path.Combine(folder, "JobList.db3")
            Me._connection = New SqliteConnection("Data Source=" & file)
            If Not IO.File.Exists(file) Then
                Dim schema As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JobList.sql"))
                IO.Directory.CreateDirectory(folder)
                Using cmd As New SqliteCommand(schema, Me._connection)
                    Me._connection.Open()
                    cmd.ExecuteNonQuery()
                    Me._connection.Close()
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Parameters come in the order that Insert and Update fill them. Insert: the 64 values, then
        ''' the key. Update: the 64 new values, the original key, then for each column outside
        ''' MemoColumns a pair (1 when the original is NULL else 0, the original value). Delete: the key.
        ''' </summary>
        Private Sub InitAdapter()
            If (Me._connection Is Nothing) Then
                Me.InitConnection()
            End If
            Dim names() As String = JobListDataSet.JobListDataTable.ColumnNames
            Dim values() As String = names.Take(64).ToArray()
            Dim checked() As String = values.Where(Function(n) Array.IndexOf(MemoColumns, n) < 0).ToArray()
            Me._adapter = New SqliteDataAdapter("SELECT * FROM JobList ORDER BY rowid", Me._connection)

            Me._adapter.InsertCommand = New SqliteCommand("INSERT INTO JobList (" & String.Join(", ", names.Select(AddressOf Quote)) & _
                ") VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")", Me._connection)
            For Each n As String In names
                Me._adapter.InsertCommand.Parameters.Add(New SqliteParameter(DbType.String, n))
            Next

            Me._adapter.UpdateCommand = New SqliteCommand("UPDATE JobList SET " & String.Join(", ", values.Select(Function(n) Quote(n) & " = ?")) & _
                " WHERE ((""Код"" = ?)" & String.Concat(checked.Select(Function(n) " AND ((? = 1 AND " & Quote(n) & " IS NULL) OR (" & Quote(n) & " = ?))")) & ")", Me._connection)
            For Each n As String In values
                Me._adapter.UpdateCommand.Parameters.Add(New SqliteParameter(DbType.String, n))
            Next
            Me._adapter.UpdateCommand.Parameters.Add(New SqliteParameter(DbType.String, "Код", DataRowVersion.Original))
            For Each n As String In checked
                Dim isNull As New SqliteParameter(DbType.Int32, n, DataRowVersion.Original)
                isNull.SourceColumnNullMapping = True
                Me._adapter.UpdateCommand.Parameters.Add(isNull)
                Me._adapter.UpdateCommand.Parameters.Add(New SqliteParameter(DbType.String, n, DataRowVersion.Original))
            Next

            Me._adapter.DeleteCommand = New SqliteCommand("DELETE FROM JobList WHERE (""Код"" = ?)", Me._connection)
            Me._adapter.DeleteCommand.Parameters.Add(New SqliteParameter(DbType.String, "Код", DataRowVersion.Original))
        End Sub

        Private Shared Function Quote(ByVal name As String) As String
            Return """" & name & """"
        End Function

        Public Overridable Function Fill(ByVal dataTable As JobListDataSet.JobListDataTable) As Integer
            If (Me.ClearBeforeFill = True) Then
                dataTable.Clear()
            End If
            Return Me.Adapter.Fill(dataTable)
        End Function

        ''' <summary>Writes the table's added, changed and deleted rows; returns the number of rows written.</summary>
        Public Overridable Function Update(ByVal dataTable As JobListDataSet.JobListDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
    End Class

End Namespace
