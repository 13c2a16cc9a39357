Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ExpComboItem3 As ExplorerControls.ExpComboItem
        Dim ExpComboItem4 As ExplorerControls.ExpComboItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        ExpComboItem3 = New ExplorerControls.ExpComboItem
        ExpComboItem4 = New ExplorerControls.ExpComboItem
        DataGridView1 = New System.Windows.Forms.DataGridView
        Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        FileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Decode = New System.Windows.Forms.DataGridViewTextBoxColumn
        ADecoder = New System.Windows.Forms.DataGridViewTextBoxColumn
        OutputFormat = New System.Windows.Forms.DataGridViewTextBoxColumn
        Resolution = New System.Windows.Forms.DataGridViewTextBoxColumn
        FrameRate = New System.Windows.Forms.DataGridViewTextBoxColumn
        OutFps = New System.Windows.Forms.DataGridViewTextBoxColumn
        InputSRate = New System.Windows.Forms.DataGridViewTextBoxColumn
        OutputSRate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Codec = New System.Windows.Forms.DataGridViewTextBoxColumn
        VBitrate = New System.Windows.Forms.DataGridViewTextBoxColumn
        CodecPreset = New System.Windows.Forms.DataGridViewTextBoxColumn
        ABitrate = New System.Windows.Forms.DataGridViewTextBoxColumn
        FileOut = New System.Windows.Forms.DataGridViewTextBoxColumn
        ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnEdit = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnMediaInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnStart = New System.Windows.Forms.ToolStripMenuItem
        Me.JobListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.JobListDataSet = New XviD4PSP.JobListDataSet
        ToolStrip1 = New System.Windows.Forms.ToolStrip
        btnAddFile = New System.Windows.Forms.ToolStripButton
        btnJoin = New System.Windows.Forms.ToolStripButton
        btnDVD = New System.Windows.Forms.ToolStripButton
        ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        btnStart = New System.Windows.Forms.ToolStripButton
        btnStop = New System.Windows.Forms.ToolStripButton
        ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        btnClear = New System.Windows.Forms.ToolStripButton
        ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        cbxProcessPriority = New System.Windows.Forms.ToolStripComboBox
        ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        cbxShutdown = New System.Windows.Forms.ToolStripComboBox
        ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        btnExit = New System.Windows.Forms.ToolStripButton
        MenuStrip1 = New System.Windows.Forms.MenuStrip
        mnFile = New System.Windows.Forms.ToolStripMenuItem
        mnAddFile = New System.Windows.Forms.ToolStripMenuItem
        mnJoin = New System.Windows.Forms.ToolStripMenuItem
        mnDVD = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        mnExit = New System.Windows.Forms.ToolStripMenuItem
        mnJobs = New System.Windows.Forms.ToolStripMenuItem
        mnStart = New System.Windows.Forms.ToolStripMenuItem
        mnStop = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        mnDelete = New System.Windows.Forms.ToolStripMenuItem
        mnApps = New System.Windows.Forms.ToolStripMenuItem
        DVDShrinkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        DGIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        mnAVIMuxerGUI = New System.Windows.Forms.ToolStripMenuItem
        mnSettings = New System.Windows.Forms.ToolStripMenuItem
        mnLanguage = New System.Windows.Forms.ToolStripMenuItem
        cbxLanguage = New System.Windows.Forms.ToolStripComboBox
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        mnEnablePopup = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        mnDontDeleteindexFolders = New System.Windows.Forms.ToolStripMenuItem
        mnDisableAVSCheck = New System.Windows.Forms.ToolStripMenuItem
        mnAutoAutocrop = New System.Windows.Forms.ToolStripMenuItem
        AutoDetectInterlaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        AutoCalculateSARToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        mnAddInputInfo = New System.Windows.Forms.ToolStripMenuItem
        mnAddJobInfo = New System.Windows.Forms.ToolStripMenuItem
        mnAddFullAVS = New System.Windows.Forms.ToolStripMenuItem
        mnAddAVSInfo = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        mnResetAllSettings = New System.Windows.Forms.ToolStripMenuItem
        mnTools = New System.Windows.Forms.ToolStripMenuItem
        mnMediaInfo = New System.Windows.Forms.ToolStripMenuItem
        mnCPUTest = New System.Windows.Forms.ToolStripMenuItem
        mnTHMCreator = New System.Windows.Forms.ToolStripMenuItem
        mnHelp = New System.Windows.Forms.ToolStripMenuItem
        mnHelpRead = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        mnChangesEN = New System.Windows.Forms.ToolStripMenuItem
        mnChangesRU = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        mnHomePage = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        mnSupport = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        mnDonate = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        mnCheckUpdates = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        mnAbout = New System.Windows.Forms.ToolStripMenuItem
        ProgressBar1 = New System.Windows.Forms.ProgressBar
        wrkJobs = New System.ComponentModel.BackgroundWorker
        lblProcess = New System.Windows.Forms.Label
        ContextMenuLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        mnClearLog = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnCopyLog = New System.Windows.Forms.ToolStripMenuItem
        mnCopyAllLog = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        mnSave = New System.Windows.Forms.ToolStripMenuItem
        mnSaveAs = New System.Windows.Forms.ToolStripMenuItem
        wrkAdd = New System.ComponentModel.BackgroundWorker
        ToolStrip2 = New System.Windows.Forms.ToolStrip
        mbtnEdit = New System.Windows.Forms.ToolStripButton
        mbtnDelete = New System.Windows.Forms.ToolStripButton
        SplitContainer1 = New System.Windows.Forms.SplitContainer
        tabWindow = New System.Windows.Forms.TabControl
        TabPage1 = New System.Windows.Forms.TabPage
        rtbxLog = New System.Windows.Forms.RichTextBox
        TabPage3 = New System.Windows.Forms.TabPage
        brOutput = New ExplorerControls.Browser
        ExpListColumn3 = New ExplorerControls.ExpListColumn
        ExpListColumn4 = New ExplorerControls.ExpListColumn
        cmnOutput = New System.Windows.Forms.ContextMenuStrip(Me.components)
        cmnPlayOut = New System.Windows.Forms.ToolStripMenuItem
        cmnMediaInfoOut = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        cmnDeleteOut = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        CopyToPSP = New System.Windows.Forms.ToolStripMenuItem
        cmnMoveToPSP = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        cmnRefreshOut = New System.Windows.Forms.ToolStripMenuItem
        TabPage4 = New System.Windows.Forms.TabPage
        brTemp = New ExplorerControls.Browser
        ExpListColumn5 = New ExplorerControls.ExpListColumn
        ExpListColumn6 = New ExplorerControls.ExpListColumn
        cmnTemp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        cmnDeleteTemp = New System.Windows.Forms.ToolStripMenuItem
        cmnClearTempFolder = New System.Windows.Forms.ToolStripMenuItem
        ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        cmnRefreshTemp = New System.Windows.Forms.ToolStripMenuItem
        wrkCopyMove = New System.ComponentModel.BackgroundWorker
        JobListTableAdapter = New XviD4PSP.JobListDataSetTableAdapters.JobListTableAdapter
        PopupNotifier1 = New PopupNotifier
        wrkCleaner = New System.ComponentModel.BackgroundWorker
        dvdAdder = New System.ComponentModel.BackgroundWorker
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.JobListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JobListDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        MenuStrip1.SuspendLayout()
        Me.ContextMenuLog.SuspendLayout()
        ToolStrip2.SuspendLayout()
        SplitContainer1.Panel1.SuspendLayout()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        tabWindow.SuspendLayout()
        TabPage1.SuspendLayout()
        TabPage3.SuspendLayout()
        Me.cmnOutput.SuspendLayout()
        TabPage4.SuspendLayout()
        Me.cmnTemp.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeight = 21
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Status, FileName, Time, Decode, ADecoder, OutputFormat, Resolution, FrameRate, OutFps, InputSRate, OutputSRate, Codec, VBitrate, CodecPreset, ABitrate, FileOut})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.DataSource = Me.JobListBindingSource
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(911, 174)
        Me.DataGridView1.TabIndex = 0
        '
        'Status
        '
        Me.Status.DataPropertyName = "Status"
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 63
        '
        'FileName
        '
        Me.FileName.DataPropertyName = "FileName"
        Me.FileName.HeaderText = "InFiles"
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Width = 63
        '
        'Time
        '
        Me.Time.DataPropertyName = "Time"
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        Me.Time.Width = 54
        '
        'Decode
        '
        Me.Decode.DataPropertyName = "Decode"
        Me.Decode.HeaderText = "VDecoder"
        Me.Decode.Name = "Decode"
        Me.Decode.ReadOnly = True
        Me.Decode.Width = 78
        '
        'ADecoder
        '
        Me.ADecoder.DataPropertyName = "ADecoder"
        Me.ADecoder.HeaderText = "ADecoder"
        Me.ADecoder.Name = "ADecoder"
        Me.ADecoder.ReadOnly = True
        Me.ADecoder.Width = 79
        '
        'OutputFormat
        '
        Me.OutputFormat.DataPropertyName = "OutputFormat"
        Me.OutputFormat.HeaderText = "OutFormat"
        Me.OutputFormat.Name = "OutputFormat"
        Me.OutputFormat.ReadOnly = True
        Me.OutputFormat.Width = 84
        '
        'Resolution
        '
        Me.Resolution.DataPropertyName = "Resolution"
        Me.Resolution.HeaderText = "Resolution"
        Me.Resolution.Name = "Resolution"
        Me.Resolution.ReadOnly = True
        Me.Resolution.Width = 82
        '
        'FrameRate
        '
        Me.FrameRate.DataPropertyName = "FrameRate"
        Me.FrameRate.HeaderText = "InFrameRate"
        Me.FrameRate.Name = "FrameRate"
        Me.FrameRate.ReadOnly = True
        Me.FrameRate.Width = 95
        '
        'OutFps
        '
        Me.OutFps.DataPropertyName = "OutFps"
        Me.OutFps.HeaderText = "OutFrameRate"
        Me.OutFps.Name = "OutFps"
        Me.OutFps.ReadOnly = True
        Me.OutFps.Width = 103
        '
        'InputSRate
        '
        Me.InputSRate.DataPropertyName = "InputSRate"
        Me.InputSRate.HeaderText = "InSampleRate"
        Me.InputSRate.Name = "InputSRate"
        Me.InputSRate.ReadOnly = True
        Me.InputSRate.Width = 99
        '
        'OutputSRate
        '
        Me.OutputSRate.DataPropertyName = "OutputSRate"
        Me.OutputSRate.HeaderText = "OutSampleRate"
        Me.OutputSRate.Name = "OutputSRate"
        Me.OutputSRate.ReadOnly = True
        Me.OutputSRate.Width = 107
        '
        'Codec
        '
        Me.Codec.DataPropertyName = "Codec"
        Me.Codec.HeaderText = "VCodec"
        Me.Codec.Name = "Codec"
        Me.Codec.ReadOnly = True
        Me.Codec.Width = 68
        '
        'VBitrate
        '
        Me.VBitrate.DataPropertyName = "VBitrate"
        Me.VBitrate.HeaderText = "VBitrate"
        Me.VBitrate.Name = "VBitrate"
        Me.VBitrate.ReadOnly = True
        Me.VBitrate.Width = 70
        '
        'CodecPreset
        '
        Me.CodecPreset.DataPropertyName = "CodecPreset"
        Me.CodecPreset.HeaderText = "CodecPreset"
        Me.CodecPreset.Name = "CodecPreset"
        Me.CodecPreset.ReadOnly = True
        Me.CodecPreset.Width = 93
        '
        'ABitrate
        '
        Me.ABitrate.DataPropertyName = "ABitrate"
        Me.ABitrate.HeaderText = "ABitrate"
        Me.ABitrate.Name = "ABitrate"
        Me.ABitrate.ReadOnly = True
        Me.ABitrate.Width = 71
        '
        'FileOut
        '
        Me.FileOut.DataPropertyName = "FileOut"
        Me.FileOut.HeaderText = "SavePath"
        Me.FileOut.Name = "FileOut"
        Me.FileOut.ReadOnly = True
        Me.FileOut.Width = 78
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnEdit, Me.cmnDelete, Me.ToolStripSeparator14, Me.cmnMediaInfo, Me.ToolStripSeparator17, Me.cmnStart})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(129, 104)
        '
        'cmnEdit
        '
        Me.cmnEdit.Enabled = False
        Me.cmnEdit.Image = My.Resources.Resources.infonames_16
        Me.cmnEdit.Name = "cmnEdit"
        Me.cmnEdit.Size = New System.Drawing.Size(128, 22)
        Me.cmnEdit.Text = "Edit"
        '
        'cmnDelete
        '
        Me.cmnDelete.Enabled = False
        Me.cmnDelete.Image = My.Resources.Resources.clear_16
        Me.cmnDelete.Name = "cmnDelete"
        Me.cmnDelete.Size = New System.Drawing.Size(128, 22)
        Me.cmnDelete.Text = "Delete"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(125, 6)
        '
        'cmnMediaInfo
        '
        Me.cmnMediaInfo.Enabled = False
        Me.cmnMediaInfo.Image = My.Resources.Resources.mediainfo_16
        Me.cmnMediaInfo.Name = "cmnMediaInfo"
        Me.cmnMediaInfo.Size = New System.Drawing.Size(128, 22)
        Me.cmnMediaInfo.Text = "MediaInfo"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(125, 6)
        '
        'cmnStart
        '
        Me.cmnStart.Enabled = False
        Me.cmnStart.Image = My.Resources.Resources.start_16
        Me.cmnStart.Name = "cmnStart"
        Me.cmnStart.Size = New System.Drawing.Size(128, 22)
        Me.cmnStart.Text = "Start"
        '
        'JobListBindingSource
        '
        Me.JobListBindingSource.DataMember = "JobList"
        Me.JobListBindingSource.DataSource = Me.JobListDataSet
        '
        'JobListDataSet
        '
        Me.JobListDataSet.DataSetName = "JobListDataSet"
        Me.JobListDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ToolStrip1
        '
        ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {btnAddFile, btnJoin, btnDVD, ToolStripSeparator4, btnStart, btnStop, ToolStripSeparator13, btnClear, ToolStripSeparator5, cbxProcessPriority, ToolStripSeparator10, cbxShutdown, ToolStripSeparator16, btnExit})
        ToolStrip1.Location = New System.Drawing.Point(0, 540)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New System.Drawing.Size(911, 43)
        ToolStrip1.TabIndex = 21
        ToolStrip1.Text = "ToolStrip1"
        '
        'btnAddFile
        '
        btnAddFile.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnAddFile.Image = My.Resources.Resources.video_32
        btnAddFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnAddFile.ImageTransparentColor = System.Drawing.Color.Magenta
        btnAddFile.Name = "btnAddFile"
        btnAddFile.Padding = New System.Windows.Forms.Padding(2)
        btnAddFile.Size = New System.Drawing.Size(78, 40)
        btnAddFile.Text = "Open"
        '
        'btnJoin
        '
        btnJoin.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnJoin.Image = My.Resources.Resources.join_32
        btnJoin.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnJoin.ImageTransparentColor = System.Drawing.Color.Magenta
        btnJoin.Name = "btnJoin"
        btnJoin.Padding = New System.Windows.Forms.Padding(2)
        btnJoin.Size = New System.Drawing.Size(70, 40)
        btnJoin.Text = "Join"
        '
        'btnDVD
        '
        btnDVD.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnDVD.Image = My.Resources.Resources.dvd_32
        btnDVD.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnDVD.ImageTransparentColor = System.Drawing.Color.Magenta
        btnDVD.Name = "btnDVD"
        btnDVD.Padding = New System.Windows.Forms.Padding(2)
        btnDVD.Size = New System.Drawing.Size(72, 40)
        btnDVD.Text = "DVD"
        '
        'ToolStripSeparator4
        '
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New System.Drawing.Size(6, 43)
        '
        'btnStart
        '
        btnStart.Enabled = False
        btnStart.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        btnStart.Image = My.Resources.Resources.start_32
        btnStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnStart.ImageTransparentColor = System.Drawing.Color.Magenta
        btnStart.Name = "btnStart"
        btnStart.Padding = New System.Windows.Forms.Padding(2)
        btnStart.Size = New System.Drawing.Size(76, 40)
        btnStart.Text = "Start"
        '
        'btnStop
        '
        btnStop.Enabled = False
        btnStop.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
        btnStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        btnStop.Name = "btnStop"
        btnStop.Padding = New System.Windows.Forms.Padding(2)
        btnStop.Size = New System.Drawing.Size(74, 40)
        btnStop.Text = "Stop"
        '
        'ToolStripSeparator13
        '
        ToolStripSeparator13.Name = "ToolStripSeparator13"
        ToolStripSeparator13.Size = New System.Drawing.Size(6, 43)
        '
        'btnClear
        '
        btnClear.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnClear.Image = My.Resources.Resources.clear_32_2
        btnClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        btnClear.Name = "btnClear"
        btnClear.Padding = New System.Windows.Forms.Padding(2)
        btnClear.Size = New System.Drawing.Size(80, 40)
        btnClear.Text = "Clean"
        btnClear.Visible = False
        '
        'ToolStripSeparator5
        '
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New System.Drawing.Size(6, 43)
        ToolStripSeparator5.Visible = False
        '
        'cbxProcessPriority
        '
        cbxProcessPriority.AutoSize = False
        cbxProcessPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxProcessPriority.FlatStyle = System.Windows.Forms.FlatStyle.System
        cbxProcessPriority.Font = New System.Drawing.Font("Tahoma", 9.75!)
        cbxProcessPriority.Items.AddRange(New Object() {"Realtime", "High", "Above Normal", "Normal", "Below Normal", "Idle"})
        cbxProcessPriority.Name = "cbxProcessPriority"
        cbxProcessPriority.Padding = New System.Windows.Forms.Padding(2)
        cbxProcessPriority.Size = New System.Drawing.Size(124, 24)
        cbxProcessPriority.ToolTipText = "Process priority"
        '
        'ToolStripSeparator10
        '
        ToolStripSeparator10.Name = "ToolStripSeparator10"
        ToolStripSeparator10.Size = New System.Drawing.Size(6, 43)
        '
        'cbxShutdown
        '
        cbxShutdown.AutoSize = False
        cbxShutdown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxShutdown.FlatStyle = System.Windows.Forms.FlatStyle.System
        cbxShutdown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        cbxShutdown.Items.AddRange(New Object() {"Nothing", "Exit", "Standby", "Hibernate", "Shutdown"})
        cbxShutdown.Name = "cbxShutdown"
        cbxShutdown.Padding = New System.Windows.Forms.Padding(2)
        cbxShutdown.Size = New System.Drawing.Size(124, 24)
        cbxShutdown.ToolTipText = "Action after finish encoding"
        '
        'ToolStripSeparator16
        '
        ToolStripSeparator16.Name = "ToolStripSeparator16"
        ToolStripSeparator16.Size = New System.Drawing.Size(6, 43)
        '
        'btnExit
        '
        btnExit.Font = New System.Drawing.Font("Tahoma", 9.75!)
        btnExit.Image = My.Resources.Resources.exit_32
        btnExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        btnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        btnExit.Name = "btnExit"
        btnExit.Padding = New System.Windows.Forms.Padding(2)
        btnExit.Size = New System.Drawing.Size(68, 40)
        btnExit.Text = "Exit"
        '
        'MenuStrip1
        '
        MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnFile, mnJobs, mnApps, mnSettings, mnTools, mnHelp})
        MenuStrip1.Location = New System.Drawing.Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Size = New System.Drawing.Size(911, 24)
        MenuStrip1.TabIndex = 22
        MenuStrip1.Text = "MenuStrip1"
        '
        'mnFile
        '
        mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnAddFile, mnJoin, mnDVD, ToolStripSeparator1, mnExit})
        mnFile.Image = My.Resources.Resources.file_16
        mnFile.Name = "mnFile"
        mnFile.Size = New System.Drawing.Size(53, 20)
        mnFile.Text = "File"
        '
        'mnAddFile
        '
        mnAddFile.Image = My.Resources.Resources.video_16
        mnAddFile.Name = "mnAddFile"
        mnAddFile.Size = New System.Drawing.Size(103, 22)
        mnAddFile.Text = "Open"
        '
        'mnJoin
        '
        mnJoin.Image = My.Resources.Resources.join_16
        mnJoin.Name = "mnJoin"
        mnJoin.Size = New System.Drawing.Size(103, 22)
        mnJoin.Text = "Join"
        '
        'mnDVD
        '
        mnDVD.Image = My.Resources.Resources.dvd_16
        mnDVD.Name = "mnDVD"
        mnDVD.Size = New System.Drawing.Size(103, 22)
        mnDVD.Text = "DVD"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(100, 6)
        '
        'mnExit
        '
        mnExit.Image = My.Resources.Resources.exit_16
        mnExit.Name = "mnExit"
        mnExit.Size = New System.Drawing.Size(103, 22)
        mnExit.Text = "Exit"
        '
        'mnJobs
        '
        mnJobs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnStart, mnStop, ToolStripSeparator8, mnDelete})
        mnJobs.Image = My.Resources.Resources.jobs_16
        mnJobs.Name = "mnJobs"
        mnJobs.Size = New System.Drawing.Size(58, 20)
        mnJobs.Text = "Jobs"
        '
        'mnStart
        '
        mnStart.Enabled = False
        mnStart.Image = My.Resources.Resources.start_16
        mnStart.Name = "mnStart"
        mnStart.Size = New System.Drawing.Size(107, 22)
        mnStart.Text = "Start"
        '
        'mnStop
        '
        mnStop.Enabled = False
        mnStop.Image = My.Resources.Resources.stop_16
        mnStop.Name = "mnStop"
        mnStop.Size = New System.Drawing.Size(107, 22)
        mnStop.Text = "Stop"
        '
        'ToolStripSeparator8
        '
        ToolStripSeparator8.Name = "ToolStripSeparator8"
        ToolStripSeparator8.Size = New System.Drawing.Size(104, 6)
        '
        'mnDelete
        '
        mnDelete.Enabled = False
        mnDelete.Image = My.Resources.Resources.clear_16
        mnDelete.Name = "mnDelete"
        mnDelete.Size = New System.Drawing.Size(107, 22)
        mnDelete.Text = "Delete"
        '
        'mnApps
        '
        mnApps.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {DVDShrinkToolStripMenuItem, DGIndexToolStripMenuItem, mnAVIMuxerGUI})
        mnApps.Image = My.Resources.Resources.apps_16
        mnApps.Name = "mnApps"
        mnApps.Size = New System.Drawing.Size(62, 20)
        mnApps.Text = "Apps"
        '
        'DVDShrinkToolStripMenuItem
        '
        DVDShrinkToolStripMenuItem.Image = My.Resources.Resources.dvd_16
        DVDShrinkToolStripMenuItem.Name = "DVDShrinkToolStripMenuItem"
        DVDShrinkToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        DVDShrinkToolStripMenuItem.Text = "DVD Shrink"
        '
        'DGIndexToolStripMenuItem
        '
        DGIndexToolStripMenuItem.Image = My.Resources.Resources.dgindex_16
        DGIndexToolStripMenuItem.Name = "DGIndexToolStripMenuItem"
        DGIndexToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        DGIndexToolStripMenuItem.Text = "DGIndex"
        '
        'mnAVIMuxerGUI
        '
        mnAVIMuxerGUI.Image = My.Resources.Resources.avimux
        mnAVIMuxerGUI.Name = "mnAVIMuxerGUI"
        mnAVIMuxerGUI.Size = New System.Drawing.Size(137, 22)
        mnAVIMuxerGUI.Text = "AVIMux GUI"
        '
        'mnSettings
        '
        mnSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnLanguage, ToolStripSeparator2, mnEnablePopup, ToolStripSeparator30, mnDontDeleteindexFolders, mnDisableAVSCheck, mnAutoAutocrop, AutoDetectInterlaceToolStripMenuItem, AutoCalculateSARToolStripMenuItem, ToolStripSeparator25, mnAddInputInfo, mnAddJobInfo, mnAddFullAVS, mnAddAVSInfo, ToolStripSeparator28, mnResetAllSettings})
        mnSettings.Image = My.Resources.Resources.settings_16
        mnSettings.Name = "mnSettings"
        mnSettings.Size = New System.Drawing.Size(77, 20)
        mnSettings.Text = "Settings"
        '
        'mnLanguage
        '
        mnLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {cbxLanguage})
        mnLanguage.Image = My.Resources.Resources.lang_16
        mnLanguage.Name = "mnLanguage"
        mnLanguage.Size = New System.Drawing.Size(211, 22)
        mnLanguage.Text = "Language"
        '
        'cbxLanguage
        '
        cbxLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbxLanguage.Items.AddRange(New Object() {"Russian", "English", "German", "French", "Spanish", "Portuguese"})
        cbxLanguage.Name = "cbxLanguage"
        cbxLanguage.Size = New System.Drawing.Size(121, 23)
        '
        'ToolStripSeparator2
        '
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(208, 6)
        '
        'mnEnablePopup
        '
        mnEnablePopup.Checked = True
        mnEnablePopup.CheckOnClick = True
        mnEnablePopup.CheckState = System.Windows.Forms.CheckState.Checked
        mnEnablePopup.Name = "mnEnablePopup"
        mnEnablePopup.Size = New System.Drawing.Size(211, 22)
        mnEnablePopup.Text = "Enable Popup Fader"
        '
        'ToolStripSeparator30
        '
        ToolStripSeparator30.Name = "ToolStripSeparator30"
        ToolStripSeparator30.Size = New System.Drawing.Size(208, 6)
        '
        'mnDontDeleteindexFolders
        '
        mnDontDeleteindexFolders.CheckOnClick = True
        mnDontDeleteindexFolders.Name = "mnDontDeleteindexFolders"
        mnDontDeleteindexFolders.Size = New System.Drawing.Size(211, 22)
        mnDontDeleteindexFolders.Text = "Don`t delete .index folders"
        '
        'mnDisableAVSCheck
        '
        mnDisableAVSCheck.CheckOnClick = True
        mnDisableAVSCheck.Name = "mnDisableAVSCheck"
        mnDisableAVSCheck.Size = New System.Drawing.Size(211, 22)
        mnDisableAVSCheck.Text = "Disable AVS check"
        '
        'mnAutoAutocrop
        '
        mnAutoAutocrop.Checked = True
        mnAutoAutocrop.CheckOnClick = True
        mnAutoAutocrop.CheckState = System.Windows.Forms.CheckState.Checked
        mnAutoAutocrop.Name = "mnAutoAutocrop"
        mnAutoAutocrop.Size = New System.Drawing.Size(211, 22)
        mnAutoAutocrop.Text = "Auto autocrop for MPEGs"
        '
        'AutoDetectInterlaceToolStripMenuItem
        '
        AutoDetectInterlaceToolStripMenuItem.CheckOnClick = True
        AutoDetectInterlaceToolStripMenuItem.Name = "AutoDetectInterlaceToolStripMenuItem"
        AutoDetectInterlaceToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        AutoDetectInterlaceToolStripMenuItem.Text = "Auto detect interlace"
        '
        'AutoCalculateSARToolStripMenuItem
        '
        AutoCalculateSARToolStripMenuItem.Checked = True
        AutoCalculateSARToolStripMenuItem.CheckOnClick = True
        AutoCalculateSARToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        AutoCalculateSARToolStripMenuItem.Name = "AutoCalculateSARToolStripMenuItem"
        AutoCalculateSARToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        AutoCalculateSARToolStripMenuItem.Text = "Auto calculate SAR"
        '
        'ToolStripSeparator25
        '
        ToolStripSeparator25.Name = "ToolStripSeparator25"
        ToolStripSeparator25.Size = New System.Drawing.Size(208, 6)
        '
        'mnAddInputInfo
        '
        mnAddInputInfo.CheckOnClick = True
        mnAddInputInfo.Name = "mnAddInputInfo"
        mnAddInputInfo.Size = New System.Drawing.Size(211, 22)
        mnAddInputInfo.Text = "Add input file info to log"
        '
        'mnAddJobInfo
        '
        mnAddJobInfo.CheckOnClick = True
        mnAddJobInfo.Name = "mnAddJobInfo"
        mnAddJobInfo.Size = New System.Drawing.Size(211, 22)
        mnAddJobInfo.Text = "Add job info to log"
        '
        'mnAddFullAVS
        '
        mnAddFullAVS.CheckOnClick = True
        mnAddFullAVS.Name = "mnAddFullAVS"
        mnAddFullAVS.Size = New System.Drawing.Size(211, 22)
        mnAddFullAVS.Text = "Add full AVS to log"
        '
        'mnAddAVSInfo
        '
        mnAddAVSInfo.CheckOnClick = True
        mnAddAVSInfo.Name = "mnAddAVSInfo"
        mnAddAVSInfo.Size = New System.Drawing.Size(211, 22)
        mnAddAVSInfo.Text = "Add AVS info to log"
        '
        'ToolStripSeparator28
        '
        ToolStripSeparator28.Name = "ToolStripSeparator28"
        ToolStripSeparator28.Size = New System.Drawing.Size(208, 6)
        '
        'mnResetAllSettings
        '
        mnResetAllSettings.Image = My.Resources.Resources.clear2_16
        mnResetAllSettings.Name = "mnResetAllSettings"
        mnResetAllSettings.Size = New System.Drawing.Size(211, 22)
        mnResetAllSettings.Text = "Reset all settings"
        '
        'mnTools
        '
        mnTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnMediaInfo, mnCPUTest, mnTHMCreator})
        mnTools.Image = My.Resources.Resources.tools_16
        mnTools.Name = "mnTools"
        mnTools.Size = New System.Drawing.Size(64, 20)
        mnTools.Text = "Tools"
        '
        'mnMediaInfo
        '
        mnMediaInfo.Image = My.Resources.Resources.mediainfo_16
        mnMediaInfo.Name = "mnMediaInfo"
        mnMediaInfo.Size = New System.Drawing.Size(179, 22)
        mnMediaInfo.Text = "MediaInfo"
        '
        'mnCPUTest
        '
        mnCPUTest.Image = My.Resources.Resources.cpu_16
        mnCPUTest.Name = "mnCPUTest"
        mnCPUTest.Size = New System.Drawing.Size(179, 22)
        mnCPUTest.Text = "CPU Tester"
        '
        'mnTHMCreator
        '
        mnTHMCreator.Image = My.Resources.Resources.video_16
        mnTHMCreator.Name = "mnTHMCreator"
        mnTHMCreator.Size = New System.Drawing.Size(179, 22)
        mnTHMCreator.Text = "Thumbnails Creator"
        '
        'mnHelp
        '
        mnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {mnHelpRead, ToolStripSeparator15, mnChangesEN, mnChangesRU, ToolStripSeparator3, mnHomePage, ToolStripSeparator12, mnSupport, ToolStripSeparator6, mnDonate, ToolStripSeparator26, mnCheckUpdates, ToolStripSeparator27, mnAbout})
        mnHelp.Image = My.Resources.Resources.help_16
        mnHelp.Name = "mnHelp"
        mnHelp.Size = New System.Drawing.Size(60, 20)
        mnHelp.Text = "Help"
        '
        'mnHelpRead
        '
        mnHelpRead.Image = My.Resources.Resources.help_16
        mnHelpRead.Name = "mnHelpRead"
        mnHelpRead.ShortcutKeys = System.Windows.Forms.Keys.F1
        mnHelpRead.Size = New System.Drawing.Size(152, 22)
        mnHelpRead.Text = "Help"
        '
        'ToolStripSeparator15
        '
        ToolStripSeparator15.Name = "ToolStripSeparator15"
        ToolStripSeparator15.Size = New System.Drawing.Size(149, 6)
        '
        'mnChangesEN
        '
        mnChangesEN.Image = My.Resources.Resources.infonames_16
        mnChangesEN.Name = "mnChangesEN"
        mnChangesEN.Size = New System.Drawing.Size(152, 22)
        mnChangesEN.Text = "Changes EN"
        '
        'mnChangesRU
        '
        mnChangesRU.Image = My.Resources.Resources.infonames_16
        mnChangesRU.Name = "mnChangesRU"
        mnChangesRU.Size = New System.Drawing.Size(152, 22)
        mnChangesRU.Text = "Changes RU"
        '
        'ToolStripSeparator3
        '
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New System.Drawing.Size(149, 6)
        '
        'mnHomePage
        '
        mnHomePage.Image = My.Resources.Resources.forum_16
        mnHomePage.Name = "mnHomePage"
        mnHomePage.Size = New System.Drawing.Size(152, 22)
        mnHomePage.Text = "Home Page"
        '
        'ToolStripSeparator12
        '
        ToolStripSeparator12.Name = "ToolStripSeparator12"
        ToolStripSeparator12.Size = New System.Drawing.Size(149, 6)
        '
        'mnSupport
        '
        mnSupport.Image = My.Resources.Resources.support_16
        mnSupport.Name = "mnSupport"
        mnSupport.Size = New System.Drawing.Size(152, 22)
        mnSupport.Text = "Support"
        '
        'ToolStripSeparator6
        '
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'mnDonate
        '
        mnDonate.Image = My.Resources.Resources.donate_16
        mnDonate.Name = "mnDonate"
        mnDonate.Size = New System.Drawing.Size(152, 22)
        mnDonate.Text = "Donate"
        '
        'ToolStripSeparator26
        '
        ToolStripSeparator26.Name = "ToolStripSeparator26"
        ToolStripSeparator26.Size = New System.Drawing.Size(149, 6)
        '
        'mnCheckUpdates
        '
        mnCheckUpdates.Image = My.Resources.Resources.join_16
        mnCheckUpdates.Name = "mnCheckUpdates"
        mnCheckUpdates.Size = New System.Drawing.Size(152, 22)
        mnCheckUpdates.Text = "Check updates"
        '
        'ToolStripSeparator27
        '
        ToolStripSeparator27.Name = "ToolStripSeparator27"
        ToolStripSeparator27.Size = New System.Drawing.Size(149, 6)
        '
        'mnAbout
        '
        mnAbout.Image = CType(resources.GetObject("mnAbout.Image"), System.Drawing.Image)
        mnAbout.Name = "mnAbout"
        mnAbout.Size = New System.Drawing.Size(152, 22)
        mnAbout.Text = "About"
        '
        'ProgressBar1
        '
        ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ProgressBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        ProgressBar1.Location = New System.Drawing.Point(5, 288)
        ProgressBar1.Name = "ProgressBar1"
        ProgressBar1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        ProgressBar1.Size = New System.Drawing.Size(901, 18)
        ProgressBar1.TabIndex = 21
        '
        'wrkJobs
        '
        wrkJobs.WorkerSupportsCancellation = True
        '
        'lblProcess
        '
        lblProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblProcess.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        lblProcess.Location = New System.Drawing.Point(11, 271)
        lblProcess.Name = "lblProcess"
        lblProcess.Size = New System.Drawing.Size(887, 14)
        lblProcess.TabIndex = 23
        lblProcess.Text = "..."
        lblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenuLog
        '
        Me.ContextMenuLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mnClearLog, ToolStripSeparator7, Me.mnCopyLog, mnCopyAllLog, ToolStripSeparator24, mnSave, mnSaveAs})
        Me.ContextMenuLog.Name = "ContextMenuLog"
        Me.ContextMenuLog.Size = New System.Drawing.Size(120, 126)
        '
        'mnClearLog
        '
        mnClearLog.Image = My.Resources.Resources.clear2_16
        mnClearLog.Name = "mnClearLog"
        mnClearLog.Size = New System.Drawing.Size(119, 22)
        mnClearLog.Text = "Clear"
        '
        'ToolStripSeparator7
        '
        ToolStripSeparator7.Name = "ToolStripSeparator7"
        ToolStripSeparator7.Size = New System.Drawing.Size(116, 6)
        '
        'mnCopyLog
        '
        Me.mnCopyLog.Image = My.Resources.Resources.base64_16
        Me.mnCopyLog.Name = "mnCopyLog"
        Me.mnCopyLog.Size = New System.Drawing.Size(119, 22)
        Me.mnCopyLog.Text = "Copy"
        '
        'mnCopyAllLog
        '
        mnCopyAllLog.Image = My.Resources.Resources.base64_16
        mnCopyAllLog.Name = "mnCopyAllLog"
        mnCopyAllLog.Size = New System.Drawing.Size(119, 22)
        mnCopyAllLog.Text = "Copy All"
        '
        'ToolStripSeparator24
        '
        ToolStripSeparator24.Name = "ToolStripSeparator24"
        ToolStripSeparator24.Size = New System.Drawing.Size(116, 6)
        '
        'mnSave
        '
        mnSave.Image = My.Resources.Resources.save_16
        mnSave.Name = "mnSave"
        mnSave.Size = New System.Drawing.Size(119, 22)
        mnSave.Text = "Save"
        '
        'mnSaveAs
        '
        mnSaveAs.Image = My.Resources.Resources.save_16
        mnSaveAs.Name = "mnSaveAs"
        mnSaveAs.Size = New System.Drawing.Size(119, 22)
        mnSaveAs.Text = "Save As"
        '
        'ToolStrip2
        '
        ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {mbtnEdit, mbtnDelete})
        ToolStrip2.Location = New System.Drawing.Point(0, 24)
        ToolStrip2.Name = "ToolStrip2"
        ToolStrip2.Size = New System.Drawing.Size(911, 25)
        ToolStrip2.TabIndex = 24
        ToolStrip2.Text = "ToolStrip2"
        '
        'mbtnEdit
        '
        mbtnEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        mbtnEdit.Enabled = False
        mbtnEdit.Image = My.Resources.Resources.infonames_16
        mbtnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        mbtnEdit.Name = "mbtnEdit"
        mbtnEdit.Size = New System.Drawing.Size(23, 22)
        mbtnEdit.Text = "Edit"
        '
        'mbtnDelete
        '
        mbtnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        mbtnDelete.Enabled = False
        mbtnDelete.Image = My.Resources.Resources.exit_16
        mbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        mbtnDelete.Name = "mbtnDelete"
        mbtnDelete.Size = New System.Drawing.Size(23, 22)
        mbtnDelete.Text = "Delete"
        '
        'SplitContainer1
        '
        SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        SplitContainer1.Location = New System.Drawing.Point(0, 49)
        SplitContainer1.Name = "SplitContainer1"
        SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        SplitContainer1.Panel1.Controls.Add(DataGridView1)
        '
        'SplitContainer1.Panel2
        '
        SplitContainer1.Panel2.Controls.Add(lblProcess)
        SplitContainer1.Panel2.Controls.Add(ProgressBar1)
        SplitContainer1.Panel2.Controls.Add(tabWindow)
        SplitContainer1.Size = New System.Drawing.Size(911, 491)
        SplitContainer1.SplitterDistance = 174
        SplitContainer1.TabIndex = 25
        '
        'tabWindow
        '
        tabWindow.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        tabWindow.Controls.Add(TabPage1)
        tabWindow.Controls.Add(TabPage3)
        tabWindow.Controls.Add(TabPage4)
        tabWindow.Font = New System.Drawing.Font("Tahoma", 9.0!)
        tabWindow.Location = New System.Drawing.Point(0, 0)
        tabWindow.Name = "tabWindow"
        tabWindow.SelectedIndex = 0
        tabWindow.Size = New System.Drawing.Size(910, 267)
        tabWindow.TabIndex = 24
        '
        'TabPage1
        '
        TabPage1.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        TabPage1.Controls.Add(rtbxLog)
        TabPage1.Location = New System.Drawing.Point(4, 23)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New System.Windows.Forms.Padding(3)
        TabPage1.Size = New System.Drawing.Size(902, 240)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Log"
        TabPage1.UseVisualStyleBackColor = True
        '
        'rtbxLog
        '
        rtbxLog.BackColor = System.Drawing.Color.White
        rtbxLog.ContextMenuStrip = ContextMenuLog
        rtbxLog.Dock = System.Windows.Forms.DockStyle.Fill
        rtbxLog.ForeColor = System.Drawing.Color.Black
        rtbxLog.Location = New System.Drawing.Point(3, 3)
        rtbxLog.Name = "rtbxLog"
        rtbxLog.ReadOnly = True
        rtbxLog.Size = New System.Drawing.Size(896, 234)
        rtbxLog.TabIndex = 0
        rtbxLog.Text = ""
        '
        'TabPage3
        '
        TabPage3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabPage3.Controls.Add(brOutput)
        TabPage3.Location = New System.Drawing.Point(4, 23)
        TabPage3.Name = "TabPage3"
        TabPage3.Padding = New System.Windows.Forms.Padding(3)
        TabPage3.Size = New System.Drawing.Size(902, 240)
        TabPage3.TabIndex = 2
        TabPage3.Text = "Output folder"
        TabPage3.UseVisualStyleBackColor = True
        '
        'brOutput
        '
        brOutput.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        brOutput.Columns.AddRange(New ExplorerControls.ExpListColumn() {ExpListColumn3, ExpListColumn4})
        brOutput.ContextMenuStrip = Me.cmnOutput
        brOutput.DisplayPath = True
        brOutput.Dock = System.Windows.Forms.DockStyle.Fill
        brOutput.Filter = New String() {"*.avi", "*.mp4", "*.pmp", "*.mpg", "*.m2v", "*.ac3", "*.flv"}
        brOutput.Location = New System.Drawing.Point(3, 3)
        brOutput.Name = "brOutput"
        brOutput.RootDirectory = ExplorerControls.ExpTree.StartDir.Desktop
        brOutput.SelectedComboIndex = 1
        brOutput.SelectedComboItem = ExpComboItem3
        brOutput.ShowHiddenFiles = False
        brOutput.Size = New System.Drawing.Size(896, 234)
        brOutput.StartUpDirectory = ExplorerControls.ExpTree.StartDir.MyDocuments
        brOutput.TabIndex = 0
        brOutput.TileSize = New System.Drawing.Size(200, 80)
        brOutput.View = ExplorerControls.ExpListView.Detail
        '
        'ExpListColumn3
        '
        ExpListColumn3.ColumnType = ExplorerControls.ExpListColumnType.FileName
        ExpListColumn3.Text = "Name"
        ExpListColumn3.Width = 796
        '
        'ExpListColumn4
        '
        ExpListColumn4.ColumnType = ExplorerControls.ExpListColumnType.FileSize
        ExpListColumn4.Text = "Size"
        ExpListColumn4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ExpListColumn4.Width = 70
        '
        'cmnOutput
        '
        Me.cmnOutput.Items.AddRange(New System.Windows.Forms.ToolStripItem() {cmnPlayOut, cmnMediaInfoOut, ToolStripSeparator23, cmnDeleteOut, ToolStripSeparator21, CopyToPSP, cmnMoveToPSP, ToolStripSeparator22, cmnRefreshOut})
        Me.cmnOutput.Name = "cmnOutput"
        Me.cmnOutput.Size = New System.Drawing.Size(189, 154)
        '
        'cmnPlayOut
        '
        cmnPlayOut.Image = My.Resources.Resources.mediainfo_16
        cmnPlayOut.Name = "cmnPlayOut"
        cmnPlayOut.Size = New System.Drawing.Size(188, 22)
        cmnPlayOut.Text = "Play in Preview Player"
        '
        'cmnMediaInfoOut
        '
        cmnMediaInfoOut.Image = My.Resources.Resources.mediainfo_16
        cmnMediaInfoOut.Name = "cmnMediaInfoOut"
        cmnMediaInfoOut.Size = New System.Drawing.Size(188, 22)
        cmnMediaInfoOut.Text = "MediaInfo"
        '
        'ToolStripSeparator23
        '
        ToolStripSeparator23.Name = "ToolStripSeparator23"
        ToolStripSeparator23.Size = New System.Drawing.Size(185, 6)
        '
        'cmnDeleteOut
        '
        cmnDeleteOut.Image = My.Resources.Resources.exit_16
        cmnDeleteOut.Name = "cmnDeleteOut"
        cmnDeleteOut.Size = New System.Drawing.Size(188, 22)
        cmnDeleteOut.Text = "Delete"
        '
        'ToolStripSeparator21
        '
        ToolStripSeparator21.Name = "ToolStripSeparator21"
        ToolStripSeparator21.Size = New System.Drawing.Size(185, 6)
        '
        'CopyToPSP
        '
        CopyToPSP.Image = My.Resources.Resources.video_16
        CopyToPSP.Name = "CopyToPSP"
        CopyToPSP.Size = New System.Drawing.Size(188, 22)
        CopyToPSP.Text = "Copy to PSP"
        '
        'cmnMoveToPSP
        '
        cmnMoveToPSP.Image = My.Resources.Resources.video_16
        cmnMoveToPSP.Name = "cmnMoveToPSP"
        cmnMoveToPSP.Size = New System.Drawing.Size(188, 22)
        cmnMoveToPSP.Text = "Move to PSP"
        '
        'ToolStripSeparator22
        '
        ToolStripSeparator22.Name = "ToolStripSeparator22"
        ToolStripSeparator22.Size = New System.Drawing.Size(185, 6)
        '
        'cmnRefreshOut
        '
        cmnRefreshOut.Image = My.Resources.Resources.join_16
        cmnRefreshOut.Name = "cmnRefreshOut"
        cmnRefreshOut.Size = New System.Drawing.Size(188, 22)
        cmnRefreshOut.Text = "Refresh"
        '
        'TabPage4
        '
        TabPage4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabPage4.Controls.Add(brTemp)
        TabPage4.Location = New System.Drawing.Point(4, 23)
        TabPage4.Name = "TabPage4"
        TabPage4.Padding = New System.Windows.Forms.Padding(3)
        TabPage4.Size = New System.Drawing.Size(902, 240)
        TabPage4.TabIndex = 3
        TabPage4.Text = "Temp folder"
        TabPage4.UseVisualStyleBackColor = True
        '
        'brTemp
        '
        brTemp.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        brTemp.Columns.AddRange(New ExplorerControls.ExpListColumn() {ExpListColumn5, ExpListColumn6})
        brTemp.ContextMenuStrip = Me.cmnTemp
        brTemp.DisplayPath = True
        brTemp.Dock = System.Windows.Forms.DockStyle.Fill
        brTemp.Location = New System.Drawing.Point(3, 3)
        brTemp.Name = "brTemp"
        brTemp.RootDirectory = ExplorerControls.ExpTree.StartDir.Desktop
        brTemp.SelectedComboIndex = 1
        brTemp.SelectedComboItem = ExpComboItem4
        brTemp.ShowHiddenFiles = False
        brTemp.Size = New System.Drawing.Size(896, 234)
        brTemp.StartUpDirectory = ExplorerControls.ExpTree.StartDir.MyDocuments
        brTemp.TabIndex = 0
        brTemp.TileSize = New System.Drawing.Size(200, 80)
        brTemp.View = ExplorerControls.ExpListView.Detail
        '
        'ExpListColumn5
        '
        ExpListColumn5.ColumnType = ExplorerControls.ExpListColumnType.FileName
        ExpListColumn5.Text = "Name"
        ExpListColumn5.Width = 796
        '
        'ExpListColumn6
        '
        ExpListColumn6.ColumnType = ExplorerControls.ExpListColumnType.FileSize
        ExpListColumn6.Text = "Size"
        ExpListColumn6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ExpListColumn6.Width = 70
        '
        'cmnTemp
        '
        Me.cmnTemp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {cmnDeleteTemp, cmnClearTempFolder, ToolStripSeparator20, cmnRefreshTemp})
        Me.cmnTemp.Name = "ContextMenuStrip2"
        Me.cmnTemp.Size = New System.Drawing.Size(170, 76)
        '
        'cmnDeleteTemp
        '
        cmnDeleteTemp.Image = My.Resources.Resources.exit_16
        cmnDeleteTemp.Name = "cmnDeleteTemp"
        cmnDeleteTemp.Size = New System.Drawing.Size(169, 22)
        cmnDeleteTemp.Text = "Delete"
        '
        'cmnClearTempFolder
        '
        cmnClearTempFolder.Image = My.Resources.Resources.clear_16
        cmnClearTempFolder.Name = "cmnClearTempFolder"
        cmnClearTempFolder.Size = New System.Drawing.Size(169, 22)
        cmnClearTempFolder.Text = "Clean temp folder"
        '
        'ToolStripSeparator20
        '
        ToolStripSeparator20.Name = "ToolStripSeparator20"
        ToolStripSeparator20.Size = New System.Drawing.Size(166, 6)
        '
        'cmnRefreshTemp
        '
        cmnRefreshTemp.Image = My.Resources.Resources.join_16
        cmnRefreshTemp.Name = "cmnRefreshTemp"
        cmnRefreshTemp.Size = New System.Drawing.Size(169, 22)
        cmnRefreshTemp.Text = "Refresh"
        '
        'wrkCopyMove
        '
        wrkCopyMove.WorkerSupportsCancellation = True
        '
        'JobListTableAdapter
        '
        Me.JobListTableAdapter.ClearBeforeFill = True
        '
        'PopupNotifier1
        '
        PopupNotifier1.BodyColor = System.Drawing.SystemColors.GradientInactiveCaption
        PopupNotifier1.ContentFont = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        PopupNotifier1.ContentText = Nothing
        PopupNotifier1.HeaderColor = System.Drawing.SystemColors.GradientActiveCaption
        PopupNotifier1.Image = Nothing
        PopupNotifier1.ImagePosition = New System.Drawing.Point(0, 0)
        PopupNotifier1.ImageSize = New System.Drawing.Size(72, 72)
        PopupNotifier1.OptionsMenu = Nothing
        PopupNotifier1.Size = New System.Drawing.Size(260, 90)
        PopupNotifier1.TextPadding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        PopupNotifier1.TitleColor = System.Drawing.SystemColors.GradientActiveCaption
        PopupNotifier1.TitleFont = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        PopupNotifier1.TitleText = Nothing
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(911, 583)
        Me.Controls.Add(SplitContainer1)
        Me.Controls.Add(ToolStrip2)
        Me.Controls.Add(MenuStrip1)
        Me.Controls.Add(ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.Text = "XviD4PSP"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.JobListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JobListDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        Me.ContextMenuLog.ResumeLayout(False)
        ToolStrip2.ResumeLayout(False)
        ToolStrip2.PerformLayout()
        SplitContainer1.Panel1.ResumeLayout(False)
        SplitContainer1.Panel2.ResumeLayout(False)
        SplitContainer1.ResumeLayout(False)
        tabWindow.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage3.ResumeLayout(False)
        Me.cmnOutput.ResumeLayout(False)
        TabPage4.ResumeLayout(False)
        Me.cmnTemp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
