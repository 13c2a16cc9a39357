''' <summary>
''' The job list: one table "JobList" of text columns, one row per job, keyed by the String
''' column Код (a GUID). Every column defaults to "" and every getter gives "" for a NULL, because
''' the jobs are read back column by column without null checks.
''' </summary>
Partial Public Class JobListDataSet
    Inherits Global.System.Data.DataSet

    ''' <summary>
    ''' The set's single table. It is created once in the constructor and returned by JobList, so
    ''' every caller shares this instance.
    ''' </summary>
    Private tableJobList As JobListDataTable

    Public Sub New()
        MyBase.New()
        ' DataSetName becomes the root element name when the set is written with WriteXml.
        Me.DataSetName = "JobListDataSet"
        ' The table builds its 65 columns and its key in its own constructor, before it joins the
        ' set.
        Me.tableJobList = New JobListDataTable
        ' Adding the table to Tables makes set-wide calls such as WriteXml, ReadXml, Clear and
        ' AcceptChanges cover the job list.
        Me.Tables.Add(Me.tableJobList)
    End Sub

    ''' <summary>
    ''' Returns the same table on each call, so rows added through it belong to this set.
    ''' </summary>
    Public ReadOnly Property JobList() As JobListDataTable
        Get
            Return Me.tableJobList
        End Get
    End Property

    Partial Public Class JobListDataTable
        Inherits Global.System.Data.DataTable

        ''' <summary>Column names in the order of the adapter's Insert parameters; the key comes last.</summary>
        Friend Shared ReadOnly ColumnNames() As String = { _
            "FileName", "Subtitles", "Codec", "FileOut", "VBitrate", "ABitrate", "Volume", _
            "DenoiseChecked", "DenoiseType", "DenoiseNumT", "DenoiseNumS", "DenoiseString", _
            "SharpenChecked", "SharpenType", "SharpenNumT", "SharpenNumS", "DeInterlaceChecked", _
            "DeInterlaceType", "OutputFormat", "Time", "Resolution", "Decode", "Crop", "FrameRate", _
            "Frames", "FilesList", "InputResolution", "OutFps", "Trim", "InputACodec", _
            "ColorMatrix", "EnhancePAL", "Seconds", "AChannels", "InputSRate", "ACodec", _
            "Brightness", "Contrast", "Saturation", "FilterResize", "Info", "Status", _
            "InputAspect", "OutputAspect", "FilePath", "OutputSRate", "SharpenString", _
            "ForceAspect", "AudioTrack", "Gain", "Delay", "ForceFilm", "ADecoder", "audio", _
            "VideoCLI", "CodecPreset", "InputAspectString", "VideoCLI2", "VideoCLI3", "Black", _
            "CropOld", "index", "Matrix", "Interlace", "Код"}

        Public Sub New()
            ' The table name "JobList" names each row element in XML written from the set.
            MyBase.New("JobList")
            ' Columns are added in ColumnNames order, so a column's ordinal equals its index
            ' there: 65 columns, with FileName at 0 and Код at 64.
            For Each name As String In ColumnNames
                ' DefaultValue fills rows made with NewRow, so a new job reads "" in every column
                ' until it is set. A name listed twice in ColumnNames throws
                ' DuplicateNameException here.
                Me.Columns.Add(name, GetType(String)).DefaultValue = ""
            Next
            ' As primary key, Код becomes unique and non-null, and Rows.Find can look a job up by
            ' its GUID. Because Код also defaults to "", two rows added without a key clash, and
            ' the second Add throws ConstraintException.
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.Columns("Код")}
        End Sub

        ''' <summary>
        ''' Makes NewRow and row loading build JobListRow objects, so rows of this table can be cast
        ''' to JobListRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New JobListRow(builder)
        End Function

        ''' <summary>
        ''' Tells the table which row class it holds, matching the rows that NewRowFromBuilder
        ''' makes.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(JobListRow)
        End Function
    End Class

    Partial Public Class JobListRow
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Friend, so rows come into being only through the table's row builder.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Private Function GetText(ByVal column As String) As String
            ' IsNull is true for DBNull, which DefaultValue does not rule out once a value is
            ' stored explicitly. Any other value is cast straight to String, which the column type
            ' allows.
            If Me.IsNull(column) Then Return ""
            Return CType(Me(column), String)
        End Function

        ''' <summary>
        ''' Each property follows this pattern: the getter reads through GetText, and the setter
        ''' writes by column name. That name must match its ColumnNames entry, or the write throws
        ''' ArgumentException at run time.
        ''' </summary>
        Public Property FileName() As String
            Get
                Return Me.GetText("FileName")
            End Get
            Set(ByVal value As String)
                ' Writing to a row already in the table raises ColumnChanging and ColumnChanged
                ' and turns an Unchanged row into Modified.
                Me("FileName") = value
            End Set
        End Property

        Public Property Subtitles() As String
            Get
                Return Me.GetText("Subtitles")
            End Get
            Set(ByVal value As String)
                Me("Subtitles") = value
            End Set
        End Property

        Public Property Codec() As String
            Get
                Return Me.GetText("Codec")
            End Get
            Set(ByVal value As String)
                Me("Codec") = value
            End Set
        End Property

        Public Property FileOut() As String
            Get
                Return Me.GetText("FileOut")
            End Get
            Set(ByVal value As String)
                Me("FileOut") = value
            End Set
        End Property

        ''' <summary>
        ''' Numbers such as bitrates are kept as text. Read through Calculate.ConvertToDecimal,
        ''' "1,5" and "1.5" both give 1.5, and the default "" gives 0.
        ''' </summary>
        Public Property VBitrate() As String
            Get
                Return Me.GetText("VBitrate")
            End Get
            Set(ByVal value As String)
                Me("VBitrate") = value
            End Set
        End Property

        Public Property ABitrate() As String
            Get
                Return Me.GetText("ABitrate")
            End Get
            Set(ByVal value As String)
                Me("ABitrate") = value
            End Set
        End Property

        Public Property Volume() As String
            Get
                Return Me.GetText("Volume")
            End Get
            Set(ByVal value As String)
                Me("Volume") = value
            End Set
        End Property

        Public Property DenoiseChecked() As String
            Get
                Return Me.GetText("DenoiseChecked")
            End Get
            Set(ByVal value As String)
                Me("DenoiseChecked") = value
            End Set
        End Property

        Public Property DenoiseType() As String
            Get
                Return Me.GetText("DenoiseType")
            End Get
            Set(ByVal value As String)
                Me("DenoiseType") = value
            End Set
        End Property

        Public Property DenoiseNumT() As String
            Get
                Return Me.GetText("DenoiseNumT")
            End Get
            Set(ByVal value As String)
                Me("DenoiseNumT") = value
            End Set
        End Property

        Public Property DenoiseNumS() As String
            Get
                Return Me.GetText("DenoiseNumS")
            End Get
            Set(ByVal value As String)
                Me("DenoiseNumS") = value
            End Set
        End Property

        Public Property DenoiseString() As String
            Get
                Return Me.GetText("DenoiseString")
            End Get
            Set(ByVal value As String)
                Me("DenoiseString") = value
            End Set
        End Property

        Public Property SharpenChecked() As String
            Get
                Return Me.GetText("SharpenChecked")
            End Get
            Set(ByVal value As String)
                Me("SharpenChecked") = value
            End Set
        End Property

        Public Property SharpenType() As String
            Get
                Return Me.GetText("SharpenType")
            End Get
            Set(ByVal value As String)
                Me("SharpenType") = value
            End Set
        End Property

        Public Property SharpenNumT() As String
            Get
                Return Me.GetText("SharpenNumT")
            End Get
            Set(ByVal value As String)
                Me("SharpenNumT") = value
            End Set
        End Property

        Public Property SharpenNumS() As String
            Get
                Return Me.GetText("SharpenNumS")
            End Get
            Set(ByVal value As String)
                Me("SharpenNumS") = value
            End Set
        End Property

        Public Property DeInterlaceChecked() As String
            Get
                Return Me.GetText("DeInterlaceChecked")
            End Get
            Set(ByVal value As String)
                Me("DeInterlaceChecked") = value
            End Set
        End Property

        Public Property DeInterlaceType() As String
            Get
                Return Me.GetText("DeInterlaceType")
            End Get
            Set(ByVal value As String)
                Me("DeInterlaceType") = value
            End Set
        End Property

        Public Property OutputFormat() As String
            Get
                Return Me.GetText("OutputFormat")
            End Get
            Set(ByVal value As String)
                Me("OutputFormat") = value
            End Set
        End Property

        Public Property Time() As String
            Get
                Return Me.GetText("Time")
            End Get
            Set(ByVal value As String)
                Me("Time") = value
            End Set
        End Property

        ''' <summary>
        ''' Calculate.GetW and GetH on the default "" both give 0, because Field returns 0 for a
        ''' blank part.
        ''' </summary>
        Public Property Resolution() As String
            Get
                Return Me.GetText("Resolution")
            End Get
            Set(ByVal value As String)
                Me("Resolution") = value
            End Set
        End Property

        Public Property Decode() As String
            Get
                Return Me.GetText("Decode")
            End Get
            Set(ByVal value As String)
                Me("Decode") = value
            End Set
        End Property

        ''' <summary>
        ''' Calculate's GetW, GetH, GetBW and GetBH read parts 0 to 3 of a separated value; for the
        ''' default "" each gives 0.
        ''' </summary>
        Public Property Crop() As String
            Get
                Return Me.GetText("Crop")
            End Get
            Set(ByVal value As String)
                Me("Crop") = value
            End Set
        End Property

        Public Property FrameRate() As String
            Get
                Return Me.GetText("FrameRate")
            End Get
            Set(ByVal value As String)
                Me("FrameRate") = value
            End Set
        End Property

        Public Property Frames() As String
            Get
                Return Me.GetText("Frames")
            End Get
            Set(ByVal value As String)
                Me("Frames") = value
            End Set
        End Property

        ''' <summary>
        ''' Calculate.ListToArray turns the default "" into a one-item list of the path passed with
        ''' it, and a "|"-joined value into its non-empty items.
        ''' </summary>
        Public Property FilesList() As String
            Get
                Return Me.GetText("FilesList")
            End Get
            Set(ByVal value As String)
                Me("FilesList") = value
            End Set
        End Property

        Public Property InputResolution() As String
            Get
                Return Me.GetText("InputResolution")
            End Get
            Set(ByVal value As String)
                Me("InputResolution") = value
            End Set
        End Property

        Public Property OutFps() As String
            Get
                Return Me.GetText("OutFps")
            End Get
            Set(ByVal value As String)
                Me("OutFps") = value
            End Set
        End Property

        Public Property Trim() As String
            Get
                Return Me.GetText("Trim")
            End Get
            Set(ByVal value As String)
                Me("Trim") = value
            End Set
        End Property

        Public Property InputACodec() As String
            Get
                Return Me.GetText("InputACodec")
            End Get
            Set(ByVal value As String)
                Me("InputACodec") = value
            End Set
        End Property

        Public Property ColorMatrix() As String
            Get
                Return Me.GetText("ColorMatrix")
            End Get
            Set(ByVal value As String)
                Me("ColorMatrix") = value
            End Set
        End Property

        Public Property EnhancePAL() As String
            Get
                Return Me.GetText("EnhancePAL")
            End Get
            Set(ByVal value As String)
                Me("EnhancePAL") = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as text: CDbl on the default "" throws InvalidCastException, while
        ''' Calculate.ConvertToDecimal gives 0.
        ''' </summary>
        Public Property Seconds() As String
            Get
                Return Me.GetText("Seconds")
            End Get
            Set(ByVal value As String)
                Me("Seconds") = value
            End Set
        End Property

        Public Property AChannels() As String
            Get
                Return Me.GetText("AChannels")
            End Get
            Set(ByVal value As String)
                Me("AChannels") = value
            End Set
        End Property

        Public Property InputSRate() As String
            Get
                Return Me.GetText("InputSRate")
            End Get
            Set(ByVal value As String)
                Me("InputSRate") = value
            End Set
        End Property

        Public Property ACodec() As String
            Get
                Return Me.GetText("ACodec")
            End Get
            Set(ByVal value As String)
                Me("ACodec") = value
            End Set
        End Property

        Public Property Brightness() As String
            Get
                Return Me.GetText("Brightness")
            End Get
            Set(ByVal value As String)
                Me("Brightness") = value
            End Set
        End Property

        Public Property Contrast() As String
            Get
                Return Me.GetText("Contrast")
            End Get
            Set(ByVal value As String)
                Me("Contrast") = value
            End Set
        End Property

        Public Property Saturation() As String
            Get
                Return Me.GetText("Saturation")
            End Get
            Set(ByVal value As String)
                Me("Saturation") = value
            End Set
        End Property

        Public Property FilterResize() As String
            Get
                Return Me.GetText("FilterResize")
            End Get
            Set(ByVal value As String)
                Me("FilterResize") = value
            End Set
        End Property

        Public Property Info() As String
            Get
                Return Me.GetText("Info")
            End Get
            Set(ByVal value As String)
                Me("Info") = value
            End Set
        End Property

        ''' <summary>
        ''' On a row that has been deleted, reading this or any other property throws
        ''' DeletedRowInaccessibleException until the changes are accepted or rejected.
        ''' </summary>
        Public Property Status() As String
            Get
                Return Me.GetText("Status")
            End Get
            Set(ByVal value As String)
                Me("Status") = value
            End Set
        End Property

        Public Property InputAspect() As String
            Get
                Return Me.GetText("InputAspect")
            End Get
            Set(ByVal value As String)
                Me("InputAspect") = value
            End Set
        End Property

        Public Property OutputAspect() As String
            Get
                Return Me.GetText("OutputAspect")
            End Get
            Set(ByVal value As String)
                Me("OutputAspect") = value
            End Set
        End Property

        Public Property FilePath() As String
            Get
                Return Me.GetText("FilePath")
            End Get
            Set(ByVal value As String)
                Me("FilePath") = value
            End Set
        End Property

        Public Property OutputSRate() As String
            Get
                Return Me.GetText("OutputSRate")
            End Get
            Set(ByVal value As String)
                Me("OutputSRate") = value
            End Set
        End Property

        Public Property SharpenString() As String
            Get
                Return Me.GetText("SharpenString")
            End Get
            Set(ByVal value As String)
                Me("SharpenString") = value
            End Set
        End Property

        Public Property ForceAspect() As String
            Get
                Return Me.GetText("ForceAspect")
            End Get
            Set(ByVal value As String)
                Me("ForceAspect") = value
            End Set
        End Property

        Public Property AudioTrack() As String
            Get
                Return Me.GetText("AudioTrack")
            End Get
            Set(ByVal value As String)
                Me("AudioTrack") = value
            End Set
        End Property

        Public Property Gain() As String
            Get
                Return Me.GetText("Gain")
            End Get
            Set(ByVal value As String)
                Me("Gain") = value
            End Set
        End Property

        Public Property Delay() As String
            Get
                Return Me.GetText("Delay")
            End Get
            Set(ByVal value As String)
                Me("Delay") = value
            End Set
        End Property

        Public Property ForceFilm() As String
            Get
                Return Me.GetText("ForceFilm")
            End Get
            Set(ByVal value As String)
                Me("ForceFilm") = value
            End Set
        End Property

        Public Property ADecoder() As String
            Get
                Return Me.GetText("ADecoder")
            End Get
            Set(ByVal value As String)
                Me("ADecoder") = value
            End Set
        End Property

        ''' <summary>
        ''' The lower-case name matches its column exactly, because the getter and setter look the
        ''' column up by this string; index below works the same way.
        ''' </summary>
        Public Property audio() As String
            Get
                Return Me.GetText("audio")
            End Get
            Set(ByVal value As String)
                Me("audio") = value
            End Set
        End Property

        Public Property VideoCLI() As String
            Get
                Return Me.GetText("VideoCLI")
            End Get
            Set(ByVal value As String)
                Me("VideoCLI") = value
            End Set
        End Property

        Public Property CodecPreset() As String
            Get
                Return Me.GetText("CodecPreset")
            End Get
            Set(ByVal value As String)
                Me("CodecPreset") = value
            End Set
        End Property

        Public Property InputAspectString() As String
            Get
                Return Me.GetText("InputAspectString")
            End Get
            Set(ByVal value As String)
                Me("InputAspectString") = value
            End Set
        End Property

        Public Property VideoCLI2() As String
            Get
                Return Me.GetText("VideoCLI2")
            End Get
            Set(ByVal value As String)
                Me("VideoCLI2") = value
            End Set
        End Property

        Public Property VideoCLI3() As String
            Get
                Return Me.GetText("VideoCLI3")
            End Get
            Set(ByVal value As String)
                Me("VideoCLI3") = value
            End Set
        End Property

        Public Property Black() As String
            Get
                Return Me.GetText("Black")
            End Get
            Set(ByVal value As String)
                Me("Black") = value
            End Set
        End Property

        Public Property CropOld() As String
            Get
                Return Me.GetText("CropOld")
            End Get
            Set(ByVal value As String)
                Me("CropOld") = value
            End Set
        End Property

        Public Property index() As String
            Get
                Return Me.GetText("index")
            End Get
            Set(ByVal value As String)
                Me("index") = value
            End Set
        End Property

        Public Property Matrix() As String
            Get
                Return Me.GetText("Matrix")
            End Get
            Set(ByVal value As String)
                Me("Matrix") = value
            End Set
        End Property

        Public Property Interlace() As String
            Get
                Return Me.GetText("Interlace")
            End Get
            Set(ByVal value As String)
                Me("Interlace") = value
            End Set
        End Property

        ''' <summary>
        ''' The key column: on a row already in the table, setting a value that another row holds
        ''' throws ConstraintException.
        ''' </summary>
        Public Property Код() As String
            Get
                Return Me.GetText("Код")
            End Get
            Set(ByVal value As String)
                Me("Код") = value
            End Set
        End Property
    End Class
End Class
