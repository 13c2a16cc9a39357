<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VideoPlayer
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VideoPlayer))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnOk = New System.Windows.Forms.ToolStripButton()
        Me.btnExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPlay = New System.Windows.Forms.ToolStripButton()
        Me.btnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnLeft = New System.Windows.Forms.ToolStripButton()
        Me.btnRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSetStart = New System.Windows.Forms.ToolStripButton()
        Me.btnSetEnd = New System.Windows.Forms.ToolStripButton()
        Me.PlayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cbxTitles = New System.Windows.Forms.ComboBox()
        Me.cbxTracks = New System.Windows.Forms.ComboBox()
        Me.lblTrack = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.gbDVD = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxSubtitles = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxAspect = New System.Windows.Forms.ComboBox()
        Me.gbAspect = New System.Windows.Forms.GroupBox()
        Me.gbCrop = New System.Windows.Forms.GroupBox()
        Me.numCropT = New System.Windows.Forms.NumericUpDown()
        Me.numCropB = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAutocrop = New System.Windows.Forms.Button()
        Me.numCropL = New System.Windows.Forms.NumericUpDown()
        Me.numCropR = New System.Windows.Forms.NumericUpDown()
        Me.lblCropW = New System.Windows.Forms.Label()
        Me.lblCropH = New System.Windows.Forms.Label()
        Me.wrkAutocrop = New System.ComponentModel.BackgroundWorker()
        Me.wrkInfoScan = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.wrkGenD2V = New System.ComponentModel.BackgroundWorker()
        Me.CBottom = New System.Windows.Forms.PictureBox()
        Me.CTop = New System.Windows.Forms.PictureBox()
        Me.CRight = New System.Windows.Forms.PictureBox()
        Me.CLeft = New System.Windows.Forms.PictureBox()
        Me.wrkExtractSound = New System.ComponentModel.BackgroundWorker()
        Me.VideoPlayer1 = New DSVideoPlayer.VideoPlayer()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.wrkExtractSubs = New System.ComponentModel.BackgroundWorker()
        Me.chbxInterlaced = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1.SuspendLayout()
        Me.gbDVD.SuspendLayout()
        Me.gbAspect.SuspendLayout()
        Me.gbCrop.SuspendLayout()
        CType(Me.numCropT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCropB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCropL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCropR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOk, Me.btnExit, Me.ToolStripSeparator2, Me.btnPlay, Me.btnStop, Me.ToolStripSeparator1, Me.btnLeft, Me.btnRight, Me.ToolStripSeparator3, Me.btnSetStart, Me.btnSetEnd})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 404)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(685, 43)
        Me.ToolStrip1.TabIndex = 97
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnOk.Image = My.Resources.Resources.apply
        Me.btnOk.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnOk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Padding = New System.Windows.Forms.Padding(2)
        Me.btnOk.Size = New System.Drawing.Size(63, 40)
        Me.btnOk.Text = "Ok"
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnExit.Image = My.Resources.Resources.delete
        Me.btnExit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Padding = New System.Windows.Forms.Padding(2)
        Me.btnExit.Size = New System.Drawing.Size(86, 40)
        Me.btnExit.Text = "Cancel"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 43)
        '
        'btnPlay
        '
        Me.btnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPlay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPlay.Image = My.Resources.Resources.bt_play
        Me.btnPlay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Padding = New System.Windows.Forms.Padding(2)
        Me.btnPlay.Size = New System.Drawing.Size(40, 40)
        Me.btnPlay.Text = "Pause"
        '
        'btnStop
        '
        Me.btnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStop.Image = My.Resources.Resources.bt_stop
        Me.btnStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Padding = New System.Windows.Forms.Padding(2)
        Me.btnStop.Size = New System.Drawing.Size(40, 40)
        Me.btnStop.Text = "Stop"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 43)
        '
        'btnLeft
        '
        Me.btnLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLeft.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnLeft.Image = My.Resources.Resources.bt_skip_bk
        Me.btnLeft.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Padding = New System.Windows.Forms.Padding(2)
        Me.btnLeft.Size = New System.Drawing.Size(40, 40)
        Me.btnLeft.Text = "Frame Backward"
        '
        'btnRight
        '
        Me.btnRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRight.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnRight.Image = My.Resources.Resources.bt_skip_sw
        Me.btnRight.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Padding = New System.Windows.Forms.Padding(2)
        Me.btnRight.Size = New System.Drawing.Size(40, 40)
        Me.btnRight.Text = "Frame Forward"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 43)
        '
        'btnSetStart
        '
        Me.btnSetStart.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSetStart.Image = My.Resources.Resources.go
        Me.btnSetStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSetStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSetStart.Name = "btnSetStart"
        Me.btnSetStart.Padding = New System.Windows.Forms.Padding(2)
        Me.btnSetStart.Size = New System.Drawing.Size(99, 40)
        Me.btnSetStart.Text = "Set Start"
        '
        'btnSetEnd
        '
        Me.btnSetEnd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSetEnd.Image = My.Resources.Resources.back
        Me.btnSetEnd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSetEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSetEnd.Name = "btnSetEnd"
        Me.btnSetEnd.Padding = New System.Windows.Forms.Padding(2)
        Me.btnSetEnd.Size = New System.Drawing.Size(92, 40)
        Me.btnSetEnd.Text = "Set End"
        '
        'cbxTitles
        '
        Me.cbxTitles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTitles.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxTitles.FormattingEnabled = True
        Me.cbxTitles.Location = New System.Drawing.Point(9, 31)
        Me.cbxTitles.Name = "cbxTitles"
        Me.cbxTitles.Size = New System.Drawing.Size(137, 21)
        Me.cbxTitles.TabIndex = 104
        '
        'cbxTracks
        '
        Me.cbxTracks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxTracks.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxTracks.FormattingEnabled = True
        Me.cbxTracks.Location = New System.Drawing.Point(9, 69)
        Me.cbxTracks.Name = "cbxTracks"
        Me.cbxTracks.Size = New System.Drawing.Size(137, 21)
        Me.cbxTracks.TabIndex = 102
        '
        'lblTrack
        '
        Me.lblTrack.AutoSize = True
        Me.lblTrack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTrack.Location = New System.Drawing.Point(8, 54)
        Me.lblTrack.Name = "lblTrack"
        Me.lblTrack.Size = New System.Drawing.Size(42, 13)
        Me.lblTrack.TabIndex = 103
        Me.lblTrack.Text = "Tracks:"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblTitle.Location = New System.Drawing.Point(8, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(36, 13)
        Me.lblTitle.TabIndex = 105
        Me.lblTitle.Text = "Titles:"
        '
        'gbDVD
        '
        Me.gbDVD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDVD.Controls.Add(Me.Label4)
        Me.gbDVD.Controls.Add(Me.cbxSubtitles)
        Me.gbDVD.Controls.Add(Me.cbxTitles)
        Me.gbDVD.Controls.Add(Me.lblTitle)
        Me.gbDVD.Controls.Add(Me.lblTrack)
        Me.gbDVD.Controls.Add(Me.cbxTracks)
        Me.gbDVD.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbDVD.Location = New System.Drawing.Point(523, 2)
        Me.gbDVD.Name = "gbDVD"
        Me.gbDVD.Size = New System.Drawing.Size(156, 138)
        Me.gbDVD.TabIndex = 107
        Me.gbDVD.TabStop = False
        Me.gbDVD.Text = "Streams:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(8, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "Subtitles:"
        '
        'cbxSubtitles
        '
        Me.cbxSubtitles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSubtitles.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSubtitles.FormattingEnabled = True
        Me.cbxSubtitles.Location = New System.Drawing.Point(9, 107)
        Me.cbxSubtitles.Name = "cbxSubtitles"
        Me.cbxSubtitles.Size = New System.Drawing.Size(137, 21)
        Me.cbxSubtitles.TabIndex = 106
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(36, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "Input aspect:"
        '
        'cbxAspect
        '
        Me.cbxAspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAspect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxAspect.FormattingEnabled = True
        Me.cbxAspect.Location = New System.Drawing.Point(34, 31)
        Me.cbxAspect.Name = "cbxAspect"
        Me.cbxAspect.Size = New System.Drawing.Size(86, 21)
        Me.cbxAspect.TabIndex = 108
        '
        'gbAspect
        '
        Me.gbAspect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAspect.Controls.Add(Me.cbxAspect)
        Me.gbAspect.Controls.Add(Me.Label2)
        Me.gbAspect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbAspect.Location = New System.Drawing.Point(523, 144)
        Me.gbAspect.Name = "gbAspect"
        Me.gbAspect.Size = New System.Drawing.Size(156, 62)
        Me.gbAspect.TabIndex = 110
        Me.gbAspect.TabStop = False
        Me.gbAspect.Text = "Aspect:"
        '
        'gbCrop
        '
        Me.gbCrop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCrop.Controls.Add(Me.numCropT)
        Me.gbCrop.Controls.Add(Me.numCropB)
        Me.gbCrop.Controls.Add(Me.Label1)
        Me.gbCrop.Controls.Add(Me.Label3)
        Me.gbCrop.Controls.Add(Me.btnAutocrop)
        Me.gbCrop.Controls.Add(Me.numCropL)
        Me.gbCrop.Controls.Add(Me.numCropR)
        Me.gbCrop.Controls.Add(Me.lblCropW)
        Me.gbCrop.Controls.Add(Me.lblCropH)
        Me.gbCrop.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbCrop.Location = New System.Drawing.Point(523, 227)
        Me.gbCrop.Name = "gbCrop"
        Me.gbCrop.Size = New System.Drawing.Size(156, 170)
        Me.gbCrop.TabIndex = 110
        Me.gbCrop.TabStop = False
        Me.gbCrop.Text = "Crop"
        '
        'numCropT
        '
        Me.numCropT.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numCropT.Location = New System.Drawing.Point(50, 30)
        Me.numCropT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numCropT.Name = "numCropT"
        Me.numCropT.Size = New System.Drawing.Size(48, 21)
        Me.numCropT.TabIndex = 92
        '
        'numCropB
        '
        Me.numCropB.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numCropB.Location = New System.Drawing.Point(50, 107)
        Me.numCropB.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numCropB.Name = "numCropB"
        Me.numCropB.Size = New System.Drawing.Size(48, 21)
        Me.numCropB.TabIndex = 93
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(49, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Top:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(49, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "Bottom:"
        '
        'btnAutocrop
        '
        Me.btnAutocrop.Location = New System.Drawing.Point(44, 137)
        Me.btnAutocrop.Name = "btnAutocrop"
        Me.btnAutocrop.Size = New System.Drawing.Size(62, 23)
        Me.btnAutocrop.TabIndex = 91
        Me.btnAutocrop.Text = "Auto"
        Me.btnAutocrop.UseVisualStyleBackColor = True
        '
        'numCropL
        '
        Me.numCropL.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numCropL.Location = New System.Drawing.Point(10, 67)
        Me.numCropL.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numCropL.Name = "numCropL"
        Me.numCropL.Size = New System.Drawing.Size(47, 21)
        Me.numCropL.TabIndex = 83
        '
        'numCropR
        '
        Me.numCropR.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numCropR.Location = New System.Drawing.Point(98, 67)
        Me.numCropR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numCropR.Name = "numCropR"
        Me.numCropR.Size = New System.Drawing.Size(48, 21)
        Me.numCropR.TabIndex = 84
        '
        'lblCropW
        '
        Me.lblCropW.AutoSize = True
        Me.lblCropW.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCropW.Location = New System.Drawing.Point(9, 51)
        Me.lblCropW.Name = "lblCropW"
        Me.lblCropW.Size = New System.Drawing.Size(30, 13)
        Me.lblCropW.TabIndex = 87
        Me.lblCropW.Text = "Left:"
        '
        'lblCropH
        '
        Me.lblCropH.AutoSize = True
        Me.lblCropH.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCropH.Location = New System.Drawing.Point(97, 51)
        Me.lblCropH.Name = "lblCropH"
        Me.lblCropH.Size = New System.Drawing.Size(36, 13)
        Me.lblCropH.TabIndex = 88
        Me.lblCropH.Text = "Right:"
        '
        'wrkAutocrop
        '
        Me.wrkAutocrop.WorkerSupportsCancellation = True
        '
        'wrkInfoScan
        '
        Me.wrkInfoScan.WorkerSupportsCancellation = True
        '
        'wrkGenD2V
        '
        Me.wrkGenD2V.WorkerSupportsCancellation = True
        '
        'CBottom
        '
        Me.CBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBottom.BackColor = System.Drawing.Color.SteelBlue
        Me.CBottom.Location = New System.Drawing.Point(0, 360)
        Me.CBottom.Name = "CBottom"
        Me.CBottom.Size = New System.Drawing.Size(515, 22)
        Me.CBottom.TabIndex = 115
        Me.CBottom.TabStop = False
        Me.CBottom.Visible = False
        '
        'CTop
        '
        Me.CTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CTop.BackColor = System.Drawing.Color.SteelBlue
        Me.CTop.Location = New System.Drawing.Point(0, 0)
        Me.CTop.Name = "CTop"
        Me.CTop.Size = New System.Drawing.Size(515, 22)
        Me.CTop.TabIndex = 114
        Me.CTop.TabStop = False
        Me.CTop.Visible = False
        '
        'CRight
        '
        Me.CRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CRight.BackColor = System.Drawing.Color.SteelBlue
        Me.CRight.Location = New System.Drawing.Point(493, 0)
        Me.CRight.Name = "CRight"
        Me.CRight.Size = New System.Drawing.Size(22, 380)
        Me.CRight.TabIndex = 113
        Me.CRight.TabStop = False
        Me.CRight.Visible = False
        '
        'CLeft
        '
        Me.CLeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CLeft.BackColor = System.Drawing.Color.SteelBlue
        Me.CLeft.Location = New System.Drawing.Point(0, 0)
        Me.CLeft.Name = "CLeft"
        Me.CLeft.Size = New System.Drawing.Size(22, 381)
        Me.CLeft.TabIndex = 112
        Me.CLeft.TabStop = False
        Me.CLeft.Visible = False
        '
        'wrkExtractSound
        '
        Me.wrkExtractSound.WorkerSupportsCancellation = True
        '
        'VideoPlayer1
        '
        Me.VideoPlayer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VideoPlayer1.Location = New System.Drawing.Point(0, 0)
        Me.VideoPlayer1.Name = "VideoPlayer1"
        Me.VideoPlayer1.Size = New System.Drawing.Size(517, 382)
        Me.VideoPlayer1.TabIndex = 117
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.Location = New System.Drawing.Point(0, 380)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(517, 25)
        Me.TrackBar1.TabIndex = 120
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'wrkExtractSubs
        '
        Me.wrkExtractSubs.WorkerSupportsCancellation = True
        '
        'chbxInterlaced
        '
        Me.chbxInterlaced.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chbxInterlaced.AutoSize = True
        Me.chbxInterlaced.Location = New System.Drawing.Point(563, 212)
        Me.chbxInterlaced.Name = "chbxInterlaced"
        Me.chbxInterlaced.Size = New System.Drawing.Size(73, 17)
        Me.chbxInterlaced.TabIndex = 121
        Me.chbxInterlaced.Text = "Interlaced"
        Me.chbxInterlaced.UseVisualStyleBackColor = True
        '
        'VideoPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 447)
        Me.Controls.Add(Me.chbxInterlaced)
        Me.Controls.Add(Me.CBottom)
        Me.Controls.Add(Me.CTop)
        Me.Controls.Add(Me.CRight)
        Me.Controls.Add(Me.CLeft)
        Me.Controls.Add(Me.gbCrop)
        Me.Controls.Add(Me.gbAspect)
        Me.Controls.Add(Me.gbDVD)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.VideoPlayer1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "VideoPlayer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VideoPlayer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gbDVD.ResumeLayout(False)
        Me.gbDVD.PerformLayout()
        Me.gbAspect.ResumeLayout(False)
        Me.gbAspect.PerformLayout()
        Me.gbCrop.ResumeLayout(False)
        Me.gbCrop.PerformLayout()
        CType(Me.numCropT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCropB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCropL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numCropR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOk As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents PlayTimer As System.Windows.Forms.Timer
    Friend WithEvents cbxTitles As System.Windows.Forms.ComboBox
    Friend WithEvents cbxTracks As System.Windows.Forms.ComboBox
    Friend WithEvents lblTrack As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents gbDVD As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxAspect As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gbAspect As System.Windows.Forms.GroupBox
    Friend WithEvents btnPlay As ToolStripButton
    Friend WithEvents btnStop As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnSetStart As ToolStripButton
    Friend WithEvents btnSetEnd As ToolStripButton
    Friend WithEvents gbCrop As GroupBox
    Friend WithEvents btnAutocrop As Button
    Friend WithEvents numCropL As NumericUpDown
    Friend WithEvents numCropR As NumericUpDown
    Friend WithEvents lblCropW As Label
    Friend WithEvents lblCropH As Label
    Friend WithEvents wrkAutocrop As System.ComponentModel.BackgroundWorker
    Friend WithEvents wrkInfoScan As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CLeft As PictureBox
    Friend WithEvents CRight As PictureBox
    Friend WithEvents CTop As PictureBox
    Friend WithEvents CBottom As PictureBox
    Friend WithEvents numCropT As NumericUpDown
    Friend WithEvents numCropB As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents wrkGenD2V As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnLeft As ToolStripButton
    Friend WithEvents btnRight As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents wrkExtractSound As System.ComponentModel.BackgroundWorker
    Friend WithEvents VideoPlayer1 As DSVideoPlayer.VideoPlayer
    Friend WithEvents TrackBar1 As TrackBar
    Friend WithEvents Label4 As Label
    Friend WithEvents cbxSubtitles As ComboBox
    Friend WithEvents wrkExtractSubs As System.ComponentModel.BackgroundWorker
    Friend WithEvents chbxInterlaced As CheckBox
End Class
