Partial Class Preview
    Inherits System.Windows.Forms.Form

    'REQUIRED BY WINDOWS FORM DESIGNER
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preview))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.tbxVideoCLI = New System.Windows.Forms.TextBox
        Me.cbxFormat = New System.Windows.Forms.ComboBox
        Me.lblFormat = New System.Windows.Forms.Label
        Me.gbFilters = New System.Windows.Forms.GroupBox
        Me.lblADecode = New System.Windows.Forms.Label
        Me.lblVDecode = New System.Windows.Forms.Label
        Me.cbxVDecode = New System.Windows.Forms.ComboBox
        Me.cbxADecode = New System.Windows.Forms.ComboBox
        Me.chbxEnhancePAL = New System.Windows.Forms.CheckBox
        Me.chbxColorMatrix = New System.Windows.Forms.CheckBox
        Me.chbxDeInterlace = New System.Windows.Forms.CheckBox
        Me.cbxDeInterlaceType = New System.Windows.Forms.ComboBox
        Me.cbxSharpenString = New System.Windows.Forms.ComboBox
        Me.lblSaturation = New System.Windows.Forms.Label
        Me.lblBrightness = New System.Windows.Forms.Label
        Me.lblContrast = New System.Windows.Forms.Label
        Me.lblVolume = New System.Windows.Forms.Label
        Me.lblSampleRate = New System.Windows.Forms.Label
        Me.cbxSampleRate = New System.Windows.Forms.ComboBox
        Me.lblFps = New System.Windows.Forms.Label
        Me.chbxNormPreview = New System.Windows.Forms.CheckBox
        Me.cbxFps = New System.Windows.Forms.ComboBox
        Me.chbxSharpen = New System.Windows.Forms.CheckBox
        Me.chbxDeNoise = New System.Windows.Forms.CheckBox
        Me.cbxSharpenType = New System.Windows.Forms.ComboBox
        Me.cbxDenoiseType = New System.Windows.Forms.ComboBox
        Me.cbxDeNoiseString = New System.Windows.Forms.ComboBox
        Me.gbSize = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxAspectFix = New System.Windows.Forms.ComboBox
        Me.cbxAspect = New System.Windows.Forms.ComboBox
        Me.cbxResolution = New System.Windows.Forms.ComboBox
        Me.lblResolution = New System.Windows.Forms.Label
        Me.lblFilter = New System.Windows.Forms.Label
        Me.lblBlackH = New System.Windows.Forms.Label
        Me.lblBlackW = New System.Windows.Forms.Label
        Me.cbxFilterResize = New System.Windows.Forms.ComboBox
        Me.numBlackH = New System.Windows.Forms.NumericUpDown
        Me.numBlackW = New System.Windows.Forms.NumericUpDown
        Me.cbxABitrate = New System.Windows.Forms.ComboBox
        Me.lblACodec = New System.Windows.Forms.Label
        Me.cbxACodec = New System.Windows.Forms.ComboBox
        Me.lblABitrate = New System.Windows.Forms.Label
        Me.gbVideo = New System.Windows.Forms.GroupBox
        Me.cbxCodec = New System.Windows.Forms.ComboBox
        Me.lblBitrate = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.cbxVBitrate = New System.Windows.Forms.ComboBox
        Me.numSize = New System.Windows.Forms.NumericUpDown
        Me.lblCodec = New System.Windows.Forms.Label
        Me.cbxCodecPreset2 = New System.Windows.Forms.ComboBox
        Me.lblx264mode = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnOk = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnPreview = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnEditAVS = New System.Windows.Forms.ToolStripButton
        Me.btnSaveAVS = New System.Windows.Forms.ToolStripButton
        Me.wrkGenD2V = New System.ComponentModel.BackgroundWorker
        Me.wrkExtractSound = New System.ComponentModel.BackgroundWorker
        Me.wrkGain = New System.ComponentModel.BackgroundWorker
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.gbCLI = New System.Windows.Forms.GroupBox
        Me.tbxVideoCLI3 = New System.Windows.Forms.TextBox
        Me.tbxVideoCLI2 = New System.Windows.Forms.TextBox
        Me.grBlack = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.cbxNormalize = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.chbxCodecPresetName = New System.Windows.Forms.CheckBox
        Me.chbxSBCName = New System.Windows.Forms.CheckBox
        Me.chbxRemasteringName = New System.Windows.Forms.CheckBox
        Me.btnSavePath = New System.Windows.Forms.Button
        Me.tbxSavePath = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.gbPresets = New System.Windows.Forms.GroupBox
        Me.cbxSBCPreset = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbxMasteringPreset = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.gbMatrix = New System.Windows.Forms.GroupBox
        Me.cbxMatrix = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.gbEnhance = New System.Windows.Forms.GroupBox
        Me.gbResize = New System.Windows.Forms.GroupBox
        Me.gbRate = New System.Windows.Forms.GroupBox
        Me.gbSBC = New System.Windows.Forms.GroupBox
        Me.cbxContrast = New System.Windows.Forms.ComboBox
        Me.cbxBrightness = New System.Windows.Forms.ComboBox
        Me.cbxSaturation = New System.Windows.Forms.ComboBox
        Me.gbSubtitles = New System.Windows.Forms.GroupBox
        Me.btnSubtitles = New System.Windows.Forms.Button
        Me.chbxAutoLoadSubs = New System.Windows.Forms.CheckBox
        Me.tbxSubtitles = New System.Windows.Forms.TextBox
        Me.gbRemastering = New System.Windows.Forms.GroupBox
        Me.cbxDeNoiseT = New System.Windows.Forms.ComboBox
        Me.cbxSharpenS = New System.Windows.Forms.ComboBox
        Me.cbxSharpenT = New System.Windows.Forms.ComboBox
        Me.cbxDeNoiseS = New System.Windows.Forms.ComboBox
        Me.gbAudio = New System.Windows.Forms.GroupBox
        Me.btnAudioPath = New System.Windows.Forms.Button
        Me.tbxAudioPath = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.rtbxGeneral = New System.Windows.Forms.RichTextBox
        Me.gbFilters.SuspendLayout()
        Me.gbSize.SuspendLayout()
        CType(Me.numBlackH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numBlackW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbVideo.SuspendLayout()
        CType(Me.numSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.gbCLI.SuspendLayout()
        Me.grBlack.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gbPresets.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.gbMatrix.SuspendLayout()
        Me.gbEnhance.SuspendLayout()
        Me.gbResize.SuspendLayout()
        Me.gbRate.SuspendLayout()
        Me.gbSBC.SuspendLayout()
        Me.gbSubtitles.SuspendLayout()
        Me.gbRemastering.SuspendLayout()
        Me.gbAudio.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 420)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(629, 12)
        Me.ProgressBar1.TabIndex = 1
        '
        'tbxVideoCLI
        '
        Me.tbxVideoCLI.Location = New System.Drawing.Point(8, 19)
        Me.tbxVideoCLI.Name = "tbxVideoCLI"
        Me.tbxVideoCLI.Size = New System.Drawing.Size(586, 21)
        Me.tbxVideoCLI.TabIndex = 3
        '
        'cbxFormat
        '
        Me.cbxFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFormat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxFormat.FormattingEnabled = True
        Me.cbxFormat.Items.AddRange(New Object() {"PMP AVC", "MP4", "MP4 PSP 3.30", "MP4 PS3", "MP4 iPod", "MP4 iPod 640", "MP4 BlackBerry 8100", "MP4 BlackBerry 8800", "AVI", "AVI DV PAL", "AVI DV NTSC", "MPG", "MPEG-2 PAL", "MPEG-2 NTSC", "FLV"})
        Me.cbxFormat.Location = New System.Drawing.Point(10, 33)
        Me.cbxFormat.Name = "cbxFormat"
        Me.cbxFormat.Size = New System.Drawing.Size(135, 21)
        Me.cbxFormat.TabIndex = 50
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFormat.Location = New System.Drawing.Point(10, 18)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(45, 13)
        Me.lblFormat.TabIndex = 82
        Me.lblFormat.Text = "Format:"
        '
        'gbFilters
        '
        Me.gbFilters.Controls.Add(Me.lblADecode)
        Me.gbFilters.Controls.Add(Me.lblVDecode)
        Me.gbFilters.Controls.Add(Me.cbxVDecode)
        Me.gbFilters.Controls.Add(Me.cbxADecode)
        Me.gbFilters.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbFilters.Location = New System.Drawing.Point(5, 6)
        Me.gbFilters.Name = "gbFilters"
        Me.gbFilters.Size = New System.Drawing.Size(134, 105)
        Me.gbFilters.TabIndex = 81
        Me.gbFilters.TabStop = False
        Me.gbFilters.Text = "Decoding"
        '
        'lblADecode
        '
        Me.lblADecode.AutoSize = True
        Me.lblADecode.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblADecode.Location = New System.Drawing.Point(9, 59)
        Me.lblADecode.Name = "lblADecode"
        Me.lblADecode.Size = New System.Drawing.Size(80, 13)
        Me.lblADecode.TabIndex = 107
        Me.lblADecode.Text = "Audio decoder:"
        '
        'lblVDecode
        '
        Me.lblVDecode.AutoSize = True
        Me.lblVDecode.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVDecode.Location = New System.Drawing.Point(9, 20)
        Me.lblVDecode.Name = "lblVDecode"
        Me.lblVDecode.Size = New System.Drawing.Size(79, 13)
        Me.lblVDecode.TabIndex = 86
        Me.lblVDecode.Text = "Video decoder:"
        '
        'cbxVDecode
        '
        Me.cbxVDecode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVDecode.FormattingEnabled = True
        Me.cbxVDecode.Location = New System.Drawing.Point(10, 36)
        Me.cbxVDecode.Name = "cbxVDecode"
        Me.cbxVDecode.Size = New System.Drawing.Size(115, 21)
        Me.cbxVDecode.TabIndex = 85
        '
        'cbxADecode
        '
        Me.cbxADecode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxADecode.FormattingEnabled = True
        Me.cbxADecode.Location = New System.Drawing.Point(10, 75)
        Me.cbxADecode.Name = "cbxADecode"
        Me.cbxADecode.Size = New System.Drawing.Size(115, 21)
        Me.cbxADecode.TabIndex = 106
        '
        'chbxEnhancePAL
        '
        Me.chbxEnhancePAL.AutoSize = True
        Me.chbxEnhancePAL.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxEnhancePAL.Location = New System.Drawing.Point(9, 66)
        Me.chbxEnhancePAL.Name = "chbxEnhancePAL"
        Me.chbxEnhancePAL.Size = New System.Drawing.Size(88, 17)
        Me.chbxEnhancePAL.TabIndex = 92
        Me.chbxEnhancePAL.Text = "Enhance PAL"
        Me.chbxEnhancePAL.UseVisualStyleBackColor = True
        '
        'chbxColorMatrix
        '
        Me.chbxColorMatrix.AutoSize = True
        Me.chbxColorMatrix.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxColorMatrix.Location = New System.Drawing.Point(9, 86)
        Me.chbxColorMatrix.Name = "chbxColorMatrix"
        Me.chbxColorMatrix.Size = New System.Drawing.Size(84, 17)
        Me.chbxColorMatrix.TabIndex = 91
        Me.chbxColorMatrix.Text = "Color Matrix"
        Me.chbxColorMatrix.UseVisualStyleBackColor = True
        '
        'chbxDeInterlace
        '
        Me.chbxDeInterlace.AutoSize = True
        Me.chbxDeInterlace.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxDeInterlace.Location = New System.Drawing.Point(9, 19)
        Me.chbxDeInterlace.Name = "chbxDeInterlace"
        Me.chbxDeInterlace.Size = New System.Drawing.Size(86, 17)
        Me.chbxDeInterlace.TabIndex = 82
        Me.chbxDeInterlace.Text = "DeInterlace:"
        Me.chbxDeInterlace.UseVisualStyleBackColor = True
        '
        'cbxDeInterlaceType
        '
        Me.cbxDeInterlaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDeInterlaceType.FormattingEnabled = True
        Me.cbxDeInterlaceType.Items.AddRange(New Object() {"TomsMoComp", "Decomb"})
        Me.cbxDeInterlaceType.Location = New System.Drawing.Point(9, 36)
        Me.cbxDeInterlaceType.Name = "cbxDeInterlaceType"
        Me.cbxDeInterlaceType.Size = New System.Drawing.Size(100, 21)
        Me.cbxDeInterlaceType.TabIndex = 66
        '
        'cbxSharpenString
        '
        Me.cbxSharpenString.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSharpenString.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSharpenString.FormattingEnabled = True
        Me.cbxSharpenString.Items.AddRange(New Object() {"preset 1", "preset 2", "preset 3", "preset 4"})
        Me.cbxSharpenString.Location = New System.Drawing.Point(123, 60)
        Me.cbxSharpenString.Name = "cbxSharpenString"
        Me.cbxSharpenString.Size = New System.Drawing.Size(106, 21)
        Me.cbxSharpenString.TabIndex = 104
        Me.cbxSharpenString.Visible = False
        '
        'lblSaturation
        '
        Me.lblSaturation.AutoSize = True
        Me.lblSaturation.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSaturation.Location = New System.Drawing.Point(9, 15)
        Me.lblSaturation.Name = "lblSaturation"
        Me.lblSaturation.Size = New System.Drawing.Size(61, 13)
        Me.lblSaturation.TabIndex = 102
        Me.lblSaturation.Text = "Saturation:"
        '
        'lblBrightness
        '
        Me.lblBrightness.AutoSize = True
        Me.lblBrightness.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBrightness.Location = New System.Drawing.Point(79, 15)
        Me.lblBrightness.Name = "lblBrightness"
        Me.lblBrightness.Size = New System.Drawing.Size(61, 13)
        Me.lblBrightness.TabIndex = 100
        Me.lblBrightness.Text = "Brightness:"
        '
        'lblContrast
        '
        Me.lblContrast.AutoSize = True
        Me.lblContrast.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblContrast.Location = New System.Drawing.Point(149, 15)
        Me.lblContrast.Name = "lblContrast"
        Me.lblContrast.Size = New System.Drawing.Size(53, 13)
        Me.lblContrast.TabIndex = 98
        Me.lblContrast.Text = "Contrast:"
        '
        'lblVolume
        '
        Me.lblVolume.AutoSize = True
        Me.lblVolume.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVolume.Location = New System.Drawing.Point(9, 97)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(57, 13)
        Me.lblVolume.TabIndex = 81
        Me.lblVolume.Text = "Normalize:"
        '
        'lblSampleRate
        '
        Me.lblSampleRate.AutoSize = True
        Me.lblSampleRate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSampleRate.Location = New System.Drawing.Point(8, 17)
        Me.lblSampleRate.Name = "lblSampleRate"
        Me.lblSampleRate.Size = New System.Drawing.Size(65, 13)
        Me.lblSampleRate.TabIndex = 95
        Me.lblSampleRate.Text = "Samplerate:"
        '
        'cbxSampleRate
        '
        Me.cbxSampleRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSampleRate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSampleRate.FormattingEnabled = True
        Me.cbxSampleRate.Items.AddRange(New Object() {"44100", "48000"})
        Me.cbxSampleRate.Location = New System.Drawing.Point(9, 33)
        Me.cbxSampleRate.Name = "cbxSampleRate"
        Me.cbxSampleRate.Size = New System.Drawing.Size(69, 21)
        Me.cbxSampleRate.TabIndex = 94
        '
        'lblFps
        '
        Me.lblFps.AutoSize = True
        Me.lblFps.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFps.Location = New System.Drawing.Point(9, 56)
        Me.lblFps.Name = "lblFps"
        Me.lblFps.Size = New System.Drawing.Size(61, 13)
        Me.lblFps.TabIndex = 88
        Me.lblFps.Text = "Framerate:"
        '
        'chbxNormPreview
        '
        Me.chbxNormPreview.AutoSize = True
        Me.chbxNormPreview.Checked = True
        Me.chbxNormPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbxNormPreview.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxNormPreview.Location = New System.Drawing.Point(15, 75)
        Me.chbxNormPreview.Name = "chbxNormPreview"
        Me.chbxNormPreview.Size = New System.Drawing.Size(88, 17)
        Me.chbxNormPreview.TabIndex = 93
        Me.chbxNormPreview.Text = "Fast preview"
        Me.chbxNormPreview.UseVisualStyleBackColor = True
        '
        'cbxFps
        '
        Me.cbxFps.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFps.FormattingEnabled = True
        Me.cbxFps.Items.AddRange(New Object() {"23.976", "24.000", "25.000", "29.970"})
        Me.cbxFps.Location = New System.Drawing.Point(9, 72)
        Me.cbxFps.Name = "cbxFps"
        Me.cbxFps.Size = New System.Drawing.Size(69, 21)
        Me.cbxFps.TabIndex = 87
        '
        'chbxSharpen
        '
        Me.chbxSharpen.AutoSize = True
        Me.chbxSharpen.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxSharpen.Location = New System.Drawing.Point(123, 19)
        Me.chbxSharpen.Name = "chbxSharpen"
        Me.chbxSharpen.Size = New System.Drawing.Size(70, 17)
        Me.chbxSharpen.TabIndex = 84
        Me.chbxSharpen.Text = "Sharpen:"
        Me.chbxSharpen.UseVisualStyleBackColor = True
        '
        'chbxDeNoise
        '
        Me.chbxDeNoise.AutoSize = True
        Me.chbxDeNoise.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxDeNoise.Location = New System.Drawing.Point(10, 19)
        Me.chbxDeNoise.Name = "chbxDeNoise"
        Me.chbxDeNoise.Size = New System.Drawing.Size(69, 17)
        Me.chbxDeNoise.TabIndex = 83
        Me.chbxDeNoise.Text = "DeNoise:"
        Me.chbxDeNoise.UseVisualStyleBackColor = True
        '
        'cbxSharpenType
        '
        Me.cbxSharpenType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSharpenType.FormattingEnabled = True
        Me.cbxSharpenType.Items.AddRange(New Object() {"AviSynth", "MSharpen", "WarpSharp", "FFT3DFilter", "FFT3DGPU", "LimitedSharpen", "SeeSaw"})
        Me.cbxSharpenType.Location = New System.Drawing.Point(123, 36)
        Me.cbxSharpenType.Name = "cbxSharpenType"
        Me.cbxSharpenType.Size = New System.Drawing.Size(106, 21)
        Me.cbxSharpenType.TabIndex = 62
        '
        'cbxDenoiseType
        '
        Me.cbxDenoiseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDenoiseType.FormattingEnabled = True
        Me.cbxDenoiseType.Items.AddRange(New Object() {"TemporalCleaner", "FluxSmooth", "Convolution3D", "FFT3DFilter", "FFT3DGPU"})
        Me.cbxDenoiseType.Location = New System.Drawing.Point(10, 36)
        Me.cbxDenoiseType.Name = "cbxDenoiseType"
        Me.cbxDenoiseType.Size = New System.Drawing.Size(106, 21)
        Me.cbxDenoiseType.TabIndex = 58
        '
        'cbxDeNoiseString
        '
        Me.cbxDeNoiseString.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDeNoiseString.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxDeNoiseString.FormattingEnabled = True
        Me.cbxDeNoiseString.Items.AddRange(New Object() {"movieHQ", "movieLQ", "animeHQ", "animeLQ", "animeBQ", "vhsBQ"})
        Me.cbxDeNoiseString.Location = New System.Drawing.Point(10, 60)
        Me.cbxDeNoiseString.Name = "cbxDeNoiseString"
        Me.cbxDeNoiseString.Size = New System.Drawing.Size(106, 21)
        Me.cbxDeNoiseString.TabIndex = 72
        Me.cbxDeNoiseString.Visible = False
        '
        'gbSize
        '
        Me.gbSize.Controls.Add(Me.Label5)
        Me.gbSize.Controls.Add(Me.Label2)
        Me.gbSize.Controls.Add(Me.cbxAspectFix)
        Me.gbSize.Controls.Add(Me.cbxAspect)
        Me.gbSize.Controls.Add(Me.cbxResolution)
        Me.gbSize.Controls.Add(Me.lblResolution)
        Me.gbSize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbSize.Location = New System.Drawing.Point(508, 6)
        Me.gbSize.Name = "gbSize"
        Me.gbSize.Size = New System.Drawing.Size(103, 142)
        Me.gbSize.TabIndex = 80
        Me.gbSize.TabStop = False
        Me.gbSize.Text = "Resize"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(9, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 108
        Me.Label5.Text = "AspectFix:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(9, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "Aspect:"
        '
        'cbxAspectFix
        '
        Me.cbxAspectFix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAspectFix.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxAspectFix.FormattingEnabled = True
        Me.cbxAspectFix.Items.AddRange(New Object() {"Disabled", "Crop", "Black"})
        Me.cbxAspectFix.Location = New System.Drawing.Point(10, 112)
        Me.cbxAspectFix.Name = "cbxAspectFix"
        Me.cbxAspectFix.Size = New System.Drawing.Size(85, 21)
        Me.cbxAspectFix.TabIndex = 106
        '
        'cbxAspect
        '
        Me.cbxAspect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxAspect.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxAspect.FormattingEnabled = True
        Me.cbxAspect.Location = New System.Drawing.Point(10, 72)
        Me.cbxAspect.Name = "cbxAspect"
        Me.cbxAspect.Size = New System.Drawing.Size(85, 21)
        Me.cbxAspect.TabIndex = 105
        '
        'cbxResolution
        '
        Me.cbxResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxResolution.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxResolution.FormattingEnabled = True
        Me.cbxResolution.Location = New System.Drawing.Point(10, 32)
        Me.cbxResolution.Name = "cbxResolution"
        Me.cbxResolution.Size = New System.Drawing.Size(85, 21)
        Me.cbxResolution.TabIndex = 104
        '
        'lblResolution
        '
        Me.lblResolution.AutoSize = True
        Me.lblResolution.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblResolution.Location = New System.Drawing.Point(9, 17)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(61, 13)
        Me.lblResolution.TabIndex = 82
        Me.lblResolution.Text = "Resolution:"
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblFilter.Location = New System.Drawing.Point(10, 16)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(49, 13)
        Me.lblFilter.TabIndex = 92
        Me.lblFilter.Text = "Filtering:"
        '
        'lblBlackH
        '
        Me.lblBlackH.AutoSize = True
        Me.lblBlackH.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBlackH.Location = New System.Drawing.Point(67, 17)
        Me.lblBlackH.Name = "lblBlackH"
        Me.lblBlackH.Size = New System.Drawing.Size(42, 13)
        Me.lblBlackH.TabIndex = 90
        Me.lblBlackH.Text = "Height:"
        '
        'lblBlackW
        '
        Me.lblBlackW.AutoSize = True
        Me.lblBlackW.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBlackW.Location = New System.Drawing.Point(8, 17)
        Me.lblBlackW.Name = "lblBlackW"
        Me.lblBlackW.Size = New System.Drawing.Size(39, 13)
        Me.lblBlackW.TabIndex = 89
        Me.lblBlackW.Text = "Width:"
        '
        'cbxFilterResize
        '
        Me.cbxFilterResize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFilterResize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxFilterResize.FormattingEnabled = True
        Me.cbxFilterResize.Items.AddRange(New Object() {"BicubicResize", "BicubicResize+", "BilinearResize", "LanczosResize", "Lanczos4Resize", "Spline16Resize", "Spline36Resize", "GaussResize", "PointResize"})
        Me.cbxFilterResize.Location = New System.Drawing.Point(10, 32)
        Me.cbxFilterResize.Name = "cbxFilterResize"
        Me.cbxFilterResize.Size = New System.Drawing.Size(100, 21)
        Me.cbxFilterResize.TabIndex = 91
        '
        'numBlackH
        '
        Me.numBlackH.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numBlackH.Location = New System.Drawing.Point(67, 33)
        Me.numBlackH.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numBlackH.Name = "numBlackH"
        Me.numBlackH.Size = New System.Drawing.Size(53, 21)
        Me.numBlackH.TabIndex = 86
        '
        'numBlackW
        '
        Me.numBlackW.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numBlackW.Location = New System.Drawing.Point(9, 33)
        Me.numBlackW.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numBlackW.Name = "numBlackW"
        Me.numBlackW.Size = New System.Drawing.Size(53, 21)
        Me.numBlackW.TabIndex = 85
        '
        'cbxABitrate
        '
        Me.cbxABitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxABitrate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxABitrate.FormattingEnabled = True
        Me.cbxABitrate.Location = New System.Drawing.Point(10, 72)
        Me.cbxABitrate.Name = "cbxABitrate"
        Me.cbxABitrate.Size = New System.Drawing.Size(68, 21)
        Me.cbxABitrate.TabIndex = 85
        '
        'lblACodec
        '
        Me.lblACodec.AutoSize = True
        Me.lblACodec.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblACodec.Location = New System.Drawing.Point(9, 17)
        Me.lblACodec.Name = "lblACodec"
        Me.lblACodec.Size = New System.Drawing.Size(41, 13)
        Me.lblACodec.TabIndex = 82
        Me.lblACodec.Text = "Codeс:"
        '
        'cbxACodec
        '
        Me.cbxACodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxACodec.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxACodec.FormattingEnabled = True
        Me.cbxACodec.Items.AddRange(New Object() {"MP3 ABR", "AAC LC", "AAC HE", "AAC HEv2", "AC3"})
        Me.cbxACodec.Location = New System.Drawing.Point(10, 32)
        Me.cbxACodec.Name = "cbxACodec"
        Me.cbxACodec.Size = New System.Drawing.Size(68, 21)
        Me.cbxACodec.TabIndex = 81
        '
        'lblABitrate
        '
        Me.lblABitrate.AutoSize = True
        Me.lblABitrate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblABitrate.Location = New System.Drawing.Point(9, 57)
        Me.lblABitrate.Name = "lblABitrate"
        Me.lblABitrate.Size = New System.Drawing.Size(43, 13)
        Me.lblABitrate.TabIndex = 80
        Me.lblABitrate.Text = "Bitrate:"
        '
        'gbVideo
        '
        Me.gbVideo.Controls.Add(Me.cbxCodec)
        Me.gbVideo.Controls.Add(Me.lblBitrate)
        Me.gbVideo.Controls.Add(Me.lblSize)
        Me.gbVideo.Controls.Add(Me.cbxVBitrate)
        Me.gbVideo.Controls.Add(Me.numSize)
        Me.gbVideo.Controls.Add(Me.lblCodec)
        Me.gbVideo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbVideo.Location = New System.Drawing.Point(325, 6)
        Me.gbVideo.Name = "gbVideo"
        Me.gbVideo.Size = New System.Drawing.Size(84, 142)
        Me.gbVideo.TabIndex = 78
        Me.gbVideo.TabStop = False
        Me.gbVideo.Text = "Video"
        '
        'cbxCodec
        '
        Me.cbxCodec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCodec.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxCodec.FormattingEnabled = True
        Me.cbxCodec.Items.AddRange(New Object() {"DivX", "XviD"})
        Me.cbxCodec.Location = New System.Drawing.Point(10, 33)
        Me.cbxCodec.Name = "cbxCodec"
        Me.cbxCodec.Size = New System.Drawing.Size(64, 21)
        Me.cbxCodec.TabIndex = 89
        '
        'lblBitrate
        '
        Me.lblBitrate.AutoSize = True
        Me.lblBitrate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBitrate.Location = New System.Drawing.Point(9, 57)
        Me.lblBitrate.Name = "lblBitrate"
        Me.lblBitrate.Size = New System.Drawing.Size(43, 13)
        Me.lblBitrate.TabIndex = 85
        Me.lblBitrate.Text = "Bitrate:"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblSize.Location = New System.Drawing.Point(9, 97)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(30, 13)
        Me.lblSize.TabIndex = 81
        Me.lblSize.Text = "Size:"
        '
        'cbxVBitrate
        '
        Me.cbxVBitrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVBitrate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxVBitrate.FormattingEnabled = True
        Me.cbxVBitrate.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8"})
        Me.cbxVBitrate.Location = New System.Drawing.Point(10, 72)
        Me.cbxVBitrate.Name = "cbxVBitrate"
        Me.cbxVBitrate.Size = New System.Drawing.Size(64, 21)
        Me.cbxVBitrate.TabIndex = 84
        '
        'numSize
        '
        Me.numSize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.numSize.Location = New System.Drawing.Point(10, 112)
        Me.numSize.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSize.Name = "numSize"
        Me.numSize.Size = New System.Drawing.Size(64, 21)
        Me.numSize.TabIndex = 80
        Me.numSize.Value = New Decimal(New Integer() {700, 0, 0, 0})
        '
        'lblCodec
        '
        Me.lblCodec.AutoSize = True
        Me.lblCodec.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCodec.Location = New System.Drawing.Point(9, 18)
        Me.lblCodec.Name = "lblCodec"
        Me.lblCodec.Size = New System.Drawing.Size(41, 13)
        Me.lblCodec.TabIndex = 71
        Me.lblCodec.Text = "Codeс:"
        '
        'cbxCodecPreset2
        '
        Me.cbxCodecPreset2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCodecPreset2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxCodecPreset2.FormattingEnabled = True
        Me.cbxCodecPreset2.Location = New System.Drawing.Point(10, 112)
        Me.cbxCodecPreset2.Name = "cbxCodecPreset2"
        Me.cbxCodecPreset2.Size = New System.Drawing.Size(134, 21)
        Me.cbxCodecPreset2.TabIndex = 87
        '
        'lblx264mode
        '
        Me.lblx264mode.AutoSize = True
        Me.lblx264mode.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblx264mode.Location = New System.Drawing.Point(9, 96)
        Me.lblx264mode.Name = "lblx264mode"
        Me.lblx264mode.Size = New System.Drawing.Size(41, 13)
        Me.lblx264mode.TabIndex = 88
        Me.lblx264mode.Text = "Codec:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOk, Me.btnCancel, Me.ToolStripSeparator1, Me.btnPreview, Me.ToolStripSeparator4, Me.btnEditAVS, Me.btnSaveAVS})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 435)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(637, 43)
        Me.ToolStrip1.TabIndex = 58
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnOk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Padding = New System.Windows.Forms.Padding(2)
        Me.btnOk.Size = New System.Drawing.Size(63, 40)
        Me.btnOk.Text = "Ok"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Size = New System.Drawing.Size(86, 40)
        Me.btnCancel.Text = "Cancel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 43)
        '
        'btnPreview
        '
        Me.btnPreview.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPreview.Image = CType(resources.GetObject("btnPreview.Image"), System.Drawing.Image)
        Me.btnPreview.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Padding = New System.Windows.Forms.Padding(2)
        Me.btnPreview.Size = New System.Drawing.Size(93, 40)
        Me.btnPreview.Text = "Preview"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 43)
        '
        'btnEditAVS
        '
        Me.btnEditAVS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnEditAVS.Image = CType(resources.GetObject("btnEditAVS.Image"), System.Drawing.Image)
        Me.btnEditAVS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditAVS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditAVS.Name = "btnEditAVS"
        Me.btnEditAVS.Padding = New System.Windows.Forms.Padding(2)
        Me.btnEditAVS.Size = New System.Drawing.Size(97, 40)
        Me.btnEditAVS.Text = "Edit AVS"
        '
        'btnSaveAVS
        '
        Me.btnSaveAVS.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSaveAVS.Image = CType(resources.GetObject("btnSaveAVS.Image"), System.Drawing.Image)
        Me.btnSaveAVS.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSaveAVS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSaveAVS.Name = "btnSaveAVS"
        Me.btnSaveAVS.Padding = New System.Windows.Forms.Padding(2)
        Me.btnSaveAVS.Size = New System.Drawing.Size(104, 40)
        Me.btnSaveAVS.Text = "Save AVS"
        '
        'wrkGenD2V
        '
        Me.wrkGenD2V.WorkerSupportsCancellation = True
        '
        'wrkExtractSound
        '
        Me.wrkExtractSound.WorkerSupportsCancellation = True
        '
        'wrkGain
        '
        Me.wrkGain.WorkerSupportsCancellation = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.TabControl1.Location = New System.Drawing.Point(3, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(632, 418)
        Me.TabControl1.TabIndex = 85
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.gbCLI)
        Me.TabPage1.Controls.Add(Me.grBlack)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.chbxNormPreview)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.gbPresets)
        Me.TabPage1.Controls.Add(Me.gbSize)
        Me.TabPage1.Controls.Add(Me.gbVideo)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(624, 391)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Main"
        '
        'gbCLI
        '
        Me.gbCLI.Controls.Add(Me.tbxVideoCLI3)
        Me.gbCLI.Controls.Add(Me.tbxVideoCLI2)
        Me.gbCLI.Controls.Add(Me.tbxVideoCLI)
        Me.gbCLI.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbCLI.Location = New System.Drawing.Point(6, 218)
        Me.gbCLI.Name = "gbCLI"
        Me.gbCLI.Size = New System.Drawing.Size(605, 102)
        Me.gbCLI.TabIndex = 89
        Me.gbCLI.TabStop = False
        Me.gbCLI.Text = "CLI"
        '
        'tbxVideoCLI3
        '
        Me.tbxVideoCLI3.Location = New System.Drawing.Point(8, 73)
        Me.tbxVideoCLI3.Name = "tbxVideoCLI3"
        Me.tbxVideoCLI3.Size = New System.Drawing.Size(586, 21)
        Me.tbxVideoCLI3.TabIndex = 94
        '
        'tbxVideoCLI2
        '
        Me.tbxVideoCLI2.Location = New System.Drawing.Point(8, 46)
        Me.tbxVideoCLI2.Name = "tbxVideoCLI2"
        Me.tbxVideoCLI2.Size = New System.Drawing.Size(586, 21)
        Me.tbxVideoCLI2.TabIndex = 4
        '
        'grBlack
        '
        Me.grBlack.Controls.Add(Me.numBlackW)
        Me.grBlack.Controls.Add(Me.numBlackH)
        Me.grBlack.Controls.Add(Me.lblBlackW)
        Me.grBlack.Controls.Add(Me.lblBlackH)
        Me.grBlack.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grBlack.Location = New System.Drawing.Point(480, 154)
        Me.grBlack.Name = "grBlack"
        Me.grBlack.Size = New System.Drawing.Size(130, 63)
        Me.grBlack.TabIndex = 91
        Me.grBlack.TabStop = False
        Me.grBlack.Text = "Black"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cbxNormalize)
        Me.GroupBox8.Controls.Add(Me.cbxABitrate)
        Me.GroupBox8.Controls.Add(Me.lblACodec)
        Me.GroupBox8.Controls.Add(Me.lblVolume)
        Me.GroupBox8.Controls.Add(Me.cbxACodec)
        Me.GroupBox8.Controls.Add(Me.lblABitrate)
        Me.GroupBox8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox8.Location = New System.Drawing.Point(415, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(88, 142)
        Me.GroupBox8.TabIndex = 89
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Audio"
        '
        'cbxNormalize
        '
        Me.cbxNormalize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNormalize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxNormalize.FormattingEnabled = True
        Me.cbxNormalize.Items.AddRange(New Object() {"Disabled", "90%", "91%", "92%", "93%", "94%", "95%", "96%", "97%", "98%", "99%", "100%", "101%", "102%", "103%", "104%", "105%", "106%", "107%", "108%", "109%", "110%", "120%", "130%", "140%", "150%", "160%", "170%", "180%", "190%", "200%", "210%", "220%", "230%", "240%", "250%", "260%", "270%", "280%", "290%", "300%", "310%", "320%", "330%", "340%", "350%", "360%", "370%", "380%", "390%", "400%"})
        Me.cbxNormalize.Location = New System.Drawing.Point(10, 112)
        Me.cbxNormalize.Name = "cbxNormalize"
        Me.cbxNormalize.Size = New System.Drawing.Size(68, 21)
        Me.cbxNormalize.TabIndex = 91
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chbxCodecPresetName)
        Me.GroupBox6.Controls.Add(Me.chbxSBCName)
        Me.GroupBox6.Controls.Add(Me.chbxRemasteringName)
        Me.GroupBox6.Controls.Add(Me.btnSavePath)
        Me.GroupBox6.Controls.Add(Me.tbxSavePath)
        Me.GroupBox6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox6.Location = New System.Drawing.Point(5, 324)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(605, 64)
        Me.GroupBox6.TabIndex = 87
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Save path"
        '
        'chbxCodecPresetName
        '
        Me.chbxCodecPresetName.AutoSize = True
        Me.chbxCodecPresetName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbxCodecPresetName.Location = New System.Drawing.Point(223, 13)
        Me.chbxCodecPresetName.Name = "chbxCodecPresetName"
        Me.chbxCodecPresetName.Size = New System.Drawing.Size(56, 17)
        Me.chbxCodecPresetName.TabIndex = 91
        Me.chbxCodecPresetName.Text = "Codec"
        Me.chbxCodecPresetName.UseVisualStyleBackColor = True
        '
        'chbxSBCName
        '
        Me.chbxSBCName.AutoSize = True
        Me.chbxSBCName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbxSBCName.Location = New System.Drawing.Point(172, 13)
        Me.chbxSBCName.Name = "chbxSBCName"
        Me.chbxSBCName.Size = New System.Drawing.Size(45, 17)
        Me.chbxSBCName.TabIndex = 90
        Me.chbxSBCName.Text = "SBC"
        Me.chbxSBCName.UseVisualStyleBackColor = True
        '
        'chbxRemasteringName
        '
        Me.chbxRemasteringName.AutoSize = True
        Me.chbxRemasteringName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbxRemasteringName.Location = New System.Drawing.Point(80, 13)
        Me.chbxRemasteringName.Name = "chbxRemasteringName"
        Me.chbxRemasteringName.Size = New System.Drawing.Size(86, 17)
        Me.chbxRemasteringName.TabIndex = 89
        Me.chbxRemasteringName.Text = "Remastering"
        Me.chbxRemasteringName.UseVisualStyleBackColor = True
        '
        'btnSavePath
        '
        Me.btnSavePath.Location = New System.Drawing.Point(568, 32)
        Me.btnSavePath.Name = "btnSavePath"
        Me.btnSavePath.Size = New System.Drawing.Size(27, 23)
        Me.btnSavePath.TabIndex = 88
        Me.btnSavePath.Text = "..."
        Me.btnSavePath.UseVisualStyleBackColor = True
        '
        'tbxSavePath
        '
        Me.tbxSavePath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxSavePath.Location = New System.Drawing.Point(6, 33)
        Me.tbxSavePath.Name = "tbxSavePath"
        Me.tbxSavePath.Size = New System.Drawing.Size(557, 21)
        Me.tbxSavePath.TabIndex = 88
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbxFormat)
        Me.GroupBox5.Controls.Add(Me.lblFormat)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(155, 63)
        Me.GroupBox5.TabIndex = 86
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Core"
        '
        'gbPresets
        '
        Me.gbPresets.Controls.Add(Me.cbxSBCPreset)
        Me.gbPresets.Controls.Add(Me.cbxCodecPreset2)
        Me.gbPresets.Controls.Add(Me.lblx264mode)
        Me.gbPresets.Controls.Add(Me.Label4)
        Me.gbPresets.Controls.Add(Me.cbxMasteringPreset)
        Me.gbPresets.Controls.Add(Me.Label3)
        Me.gbPresets.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbPresets.Location = New System.Drawing.Point(166, 6)
        Me.gbPresets.Name = "gbPresets"
        Me.gbPresets.Size = New System.Drawing.Size(153, 142)
        Me.gbPresets.TabIndex = 85
        Me.gbPresets.TabStop = False
        Me.gbPresets.Text = "Presets"
        '
        'cbxSBCPreset
        '
        Me.cbxSBCPreset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSBCPreset.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSBCPreset.FormattingEnabled = True
        Me.cbxSBCPreset.Items.AddRange(New Object() {"Disabled", "Vivid", "GhostBuster", "Manual"})
        Me.cbxSBCPreset.Location = New System.Drawing.Point(10, 72)
        Me.cbxSBCPreset.Name = "cbxSBCPreset"
        Me.cbxSBCPreset.Size = New System.Drawing.Size(134, 21)
        Me.cbxSBCPreset.TabIndex = 89
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(9, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 90
        Me.Label4.Text = "SBC:"
        '
        'cbxMasteringPreset
        '
        Me.cbxMasteringPreset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMasteringPreset.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxMasteringPreset.FormattingEnabled = True
        Me.cbxMasteringPreset.Items.AddRange(New Object() {"Disabled", "LimitedSharpen", "SeeSaw", "TemporalSharp", "TemporalLimited", "3D Sharp", "3D DeNoiseSharp", "3D GPU Sharp", "3D GPU DeNoiseSharp", "Manual"})
        Me.cbxMasteringPreset.Location = New System.Drawing.Point(10, 33)
        Me.cbxMasteringPreset.Name = "cbxMasteringPreset"
        Me.cbxMasteringPreset.Size = New System.Drawing.Size(134, 21)
        Me.cbxMasteringPreset.TabIndex = 87
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(9, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Remastering:"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.gbMatrix)
        Me.TabPage2.Controls.Add(Me.gbEnhance)
        Me.TabPage2.Controls.Add(Me.gbResize)
        Me.TabPage2.Controls.Add(Me.gbRate)
        Me.TabPage2.Controls.Add(Me.gbSBC)
        Me.TabPage2.Controls.Add(Me.gbSubtitles)
        Me.TabPage2.Controls.Add(Me.gbRemastering)
        Me.TabPage2.Controls.Add(Me.gbAudio)
        Me.TabPage2.Controls.Add(Me.gbFilters)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(624, 391)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Advanced"
        '
        'gbMatrix
        '
        Me.gbMatrix.Controls.Add(Me.cbxMatrix)
        Me.gbMatrix.Controls.Add(Me.Label6)
        Me.gbMatrix.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbMatrix.Location = New System.Drawing.Point(5, 117)
        Me.gbMatrix.Name = "gbMatrix"
        Me.gbMatrix.Size = New System.Drawing.Size(142, 61)
        Me.gbMatrix.TabIndex = 108
        Me.gbMatrix.TabStop = False
        Me.gbMatrix.Text = "Custom matrix"
        '
        'cbxMatrix
        '
        Me.cbxMatrix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMatrix.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxMatrix.FormattingEnabled = True
        Me.cbxMatrix.Location = New System.Drawing.Point(10, 32)
        Me.cbxMatrix.Name = "cbxMatrix"
        Me.cbxMatrix.Size = New System.Drawing.Size(124, 21)
        Me.cbxMatrix.TabIndex = 91
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(10, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "Matrix:"
        '
        'gbEnhance
        '
        Me.gbEnhance.Controls.Add(Me.chbxDeInterlace)
        Me.gbEnhance.Controls.Add(Me.chbxEnhancePAL)
        Me.gbEnhance.Controls.Add(Me.cbxDeInterlaceType)
        Me.gbEnhance.Controls.Add(Me.chbxColorMatrix)
        Me.gbEnhance.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbEnhance.Location = New System.Drawing.Point(145, 6)
        Me.gbEnhance.Name = "gbEnhance"
        Me.gbEnhance.Size = New System.Drawing.Size(118, 108)
        Me.gbEnhance.TabIndex = 107
        Me.gbEnhance.TabStop = False
        Me.gbEnhance.Text = "Enhance"
        '
        'gbResize
        '
        Me.gbResize.Controls.Add(Me.cbxFilterResize)
        Me.gbResize.Controls.Add(Me.lblFilter)
        Me.gbResize.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbResize.Location = New System.Drawing.Point(5, 184)
        Me.gbResize.Name = "gbResize"
        Me.gbResize.Size = New System.Drawing.Size(118, 61)
        Me.gbResize.TabIndex = 93
        Me.gbResize.TabStop = False
        Me.gbResize.Text = "Resize"
        '
        'gbRate
        '
        Me.gbRate.Controls.Add(Me.cbxSampleRate)
        Me.gbRate.Controls.Add(Me.lblSampleRate)
        Me.gbRate.Controls.Add(Me.cbxFps)
        Me.gbRate.Controls.Add(Me.lblFps)
        Me.gbRate.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbRate.Location = New System.Drawing.Point(515, 6)
        Me.gbRate.Name = "gbRate"
        Me.gbRate.Size = New System.Drawing.Size(87, 102)
        Me.gbRate.TabIndex = 106
        Me.gbRate.TabStop = False
        Me.gbRate.Text = "Rate"
        '
        'gbSBC
        '
        Me.gbSBC.Controls.Add(Me.cbxContrast)
        Me.gbSBC.Controls.Add(Me.cbxBrightness)
        Me.gbSBC.Controls.Add(Me.cbxSaturation)
        Me.gbSBC.Controls.Add(Me.lblSaturation)
        Me.gbSBC.Controls.Add(Me.lblBrightness)
        Me.gbSBC.Controls.Add(Me.lblContrast)
        Me.gbSBC.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbSBC.Location = New System.Drawing.Point(269, 102)
        Me.gbSBC.Name = "gbSBC"
        Me.gbSBC.Size = New System.Drawing.Size(224, 60)
        Me.gbSBC.TabIndex = 82
        Me.gbSBC.TabStop = False
        Me.gbSBC.Text = "SBC"
        '
        'cbxContrast
        '
        Me.cbxContrast.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContrast.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxContrast.FormattingEnabled = True
        Me.cbxContrast.Location = New System.Drawing.Point(150, 31)
        Me.cbxContrast.Name = "cbxContrast"
        Me.cbxContrast.Size = New System.Drawing.Size(64, 21)
        Me.cbxContrast.TabIndex = 109
        '
        'cbxBrightness
        '
        Me.cbxBrightness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBrightness.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxBrightness.FormattingEnabled = True
        Me.cbxBrightness.Location = New System.Drawing.Point(80, 31)
        Me.cbxBrightness.Name = "cbxBrightness"
        Me.cbxBrightness.Size = New System.Drawing.Size(64, 21)
        Me.cbxBrightness.TabIndex = 108
        '
        'cbxSaturation
        '
        Me.cbxSaturation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSaturation.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSaturation.FormattingEnabled = True
        Me.cbxSaturation.Location = New System.Drawing.Point(10, 31)
        Me.cbxSaturation.Name = "cbxSaturation"
        Me.cbxSaturation.Size = New System.Drawing.Size(64, 21)
        Me.cbxSaturation.TabIndex = 107
        '
        'gbSubtitles
        '
        Me.gbSubtitles.Controls.Add(Me.btnSubtitles)
        Me.gbSubtitles.Controls.Add(Me.chbxAutoLoadSubs)
        Me.gbSubtitles.Controls.Add(Me.tbxSubtitles)
        Me.gbSubtitles.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbSubtitles.Location = New System.Drawing.Point(4, 320)
        Me.gbSubtitles.Name = "gbSubtitles"
        Me.gbSubtitles.Size = New System.Drawing.Size(598, 63)
        Me.gbSubtitles.TabIndex = 88
        Me.gbSubtitles.TabStop = False
        Me.gbSubtitles.Text = "Subtitles"
        '
        'btnSubtitles
        '
        Me.btnSubtitles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSubtitles.Location = New System.Drawing.Point(563, 30)
        Me.btnSubtitles.Name = "btnSubtitles"
        Me.btnSubtitles.Size = New System.Drawing.Size(27, 23)
        Me.btnSubtitles.TabIndex = 88
        Me.btnSubtitles.Text = "..."
        Me.btnSubtitles.UseVisualStyleBackColor = True
        '
        'chbxAutoLoadSubs
        '
        Me.chbxAutoLoadSubs.AutoSize = True
        Me.chbxAutoLoadSubs.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.chbxAutoLoadSubs.Location = New System.Drawing.Point(80, 12)
        Me.chbxAutoLoadSubs.Name = "chbxAutoLoadSubs"
        Me.chbxAutoLoadSubs.Size = New System.Drawing.Size(115, 17)
        Me.chbxAutoLoadSubs.TabIndex = 107
        Me.chbxAutoLoadSubs.Text = "Auto load subtitles"
        Me.chbxAutoLoadSubs.UseVisualStyleBackColor = True
        '
        'tbxSubtitles
        '
        Me.tbxSubtitles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxSubtitles.Location = New System.Drawing.Point(6, 31)
        Me.tbxSubtitles.Name = "tbxSubtitles"
        Me.tbxSubtitles.Size = New System.Drawing.Size(550, 21)
        Me.tbxSubtitles.TabIndex = 88
        '
        'gbRemastering
        '
        Me.gbRemastering.Controls.Add(Me.cbxDeNoiseString)
        Me.gbRemastering.Controls.Add(Me.cbxDeNoiseT)
        Me.gbRemastering.Controls.Add(Me.cbxDenoiseType)
        Me.gbRemastering.Controls.Add(Me.cbxSharpenString)
        Me.gbRemastering.Controls.Add(Me.cbxSharpenType)
        Me.gbRemastering.Controls.Add(Me.chbxDeNoise)
        Me.gbRemastering.Controls.Add(Me.chbxSharpen)
        Me.gbRemastering.Controls.Add(Me.cbxSharpenS)
        Me.gbRemastering.Controls.Add(Me.cbxSharpenT)
        Me.gbRemastering.Controls.Add(Me.cbxDeNoiseS)
        Me.gbRemastering.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbRemastering.Location = New System.Drawing.Point(269, 6)
        Me.gbRemastering.Name = "gbRemastering"
        Me.gbRemastering.Size = New System.Drawing.Size(240, 90)
        Me.gbRemastering.TabIndex = 89
        Me.gbRemastering.TabStop = False
        Me.gbRemastering.Text = "Remastering"
        '
        'cbxDeNoiseT
        '
        Me.cbxDeNoiseT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDeNoiseT.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxDeNoiseT.FormattingEnabled = True
        Me.cbxDeNoiseT.Location = New System.Drawing.Point(10, 60)
        Me.cbxDeNoiseT.Name = "cbxDeNoiseT"
        Me.cbxDeNoiseT.Size = New System.Drawing.Size(52, 21)
        Me.cbxDeNoiseT.TabIndex = 110
        Me.cbxDeNoiseT.Visible = False
        '
        'cbxSharpenS
        '
        Me.cbxSharpenS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSharpenS.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSharpenS.FormattingEnabled = True
        Me.cbxSharpenS.Location = New System.Drawing.Point(177, 60)
        Me.cbxSharpenS.Name = "cbxSharpenS"
        Me.cbxSharpenS.Size = New System.Drawing.Size(52, 21)
        Me.cbxSharpenS.TabIndex = 107
        Me.cbxSharpenS.Visible = False
        '
        'cbxSharpenT
        '
        Me.cbxSharpenT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSharpenT.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxSharpenT.FormattingEnabled = True
        Me.cbxSharpenT.Location = New System.Drawing.Point(123, 60)
        Me.cbxSharpenT.Name = "cbxSharpenT"
        Me.cbxSharpenT.Size = New System.Drawing.Size(52, 21)
        Me.cbxSharpenT.TabIndex = 108
        Me.cbxSharpenT.Visible = False
        '
        'cbxDeNoiseS
        '
        Me.cbxDeNoiseS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDeNoiseS.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cbxDeNoiseS.FormattingEnabled = True
        Me.cbxDeNoiseS.Location = New System.Drawing.Point(64, 60)
        Me.cbxDeNoiseS.Name = "cbxDeNoiseS"
        Me.cbxDeNoiseS.Size = New System.Drawing.Size(52, 21)
        Me.cbxDeNoiseS.TabIndex = 109
        Me.cbxDeNoiseS.Visible = False
        '
        'gbAudio
        '
        Me.gbAudio.Controls.Add(Me.btnAudioPath)
        Me.gbAudio.Controls.Add(Me.tbxAudioPath)
        Me.gbAudio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.gbAudio.Location = New System.Drawing.Point(5, 266)
        Me.gbAudio.Name = "gbAudio"
        Me.gbAudio.Size = New System.Drawing.Size(597, 50)
        Me.gbAudio.TabIndex = 90
        Me.gbAudio.TabStop = False
        Me.gbAudio.Text = "Audio"
        '
        'btnAudioPath
        '
        Me.btnAudioPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAudioPath.Location = New System.Drawing.Point(562, 18)
        Me.btnAudioPath.Name = "btnAudioPath"
        Me.btnAudioPath.Size = New System.Drawing.Size(27, 23)
        Me.btnAudioPath.TabIndex = 88
        Me.btnAudioPath.Text = "..."
        Me.btnAudioPath.UseVisualStyleBackColor = True
        '
        'tbxAudioPath
        '
        Me.tbxAudioPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbxAudioPath.Location = New System.Drawing.Point(6, 19)
        Me.tbxAudioPath.Name = "tbxAudioPath"
        Me.tbxAudioPath.Size = New System.Drawing.Size(549, 21)
        Me.tbxAudioPath.TabIndex = 88
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.rtbxGeneral)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(624, 391)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Info"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'rtbxGeneral
        '
        Me.rtbxGeneral.BackColor = System.Drawing.Color.White
        Me.rtbxGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbxGeneral.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rtbxGeneral.ForeColor = System.Drawing.Color.Black
        Me.rtbxGeneral.Location = New System.Drawing.Point(3, 3)
        Me.rtbxGeneral.Name = "rtbxGeneral"
        Me.rtbxGeneral.ReadOnly = True
        Me.rtbxGeneral.Size = New System.Drawing.Size(618, 385)
        Me.rtbxGeneral.TabIndex = 85
        Me.rtbxGeneral.Text = ""
        '
        'Preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(637, 478)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import:"
        Me.gbFilters.ResumeLayout(False)
        Me.gbFilters.PerformLayout()
        Me.gbSize.ResumeLayout(False)
        Me.gbSize.PerformLayout()
        CType(Me.numBlackH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numBlackW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbVideo.ResumeLayout(False)
        Me.gbVideo.PerformLayout()
        CType(Me.numSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.gbCLI.ResumeLayout(False)
        Me.gbCLI.PerformLayout()
        Me.grBlack.ResumeLayout(False)
        Me.grBlack.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gbPresets.ResumeLayout(False)
        Me.gbPresets.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.gbMatrix.ResumeLayout(False)
        Me.gbMatrix.PerformLayout()
        Me.gbEnhance.ResumeLayout(False)
        Me.gbEnhance.PerformLayout()
        Me.gbResize.ResumeLayout(False)
        Me.gbResize.PerformLayout()
        Me.gbRate.ResumeLayout(False)
        Me.gbRate.PerformLayout()
        Me.gbSBC.ResumeLayout(False)
        Me.gbSBC.PerformLayout()
        Me.gbSubtitles.ResumeLayout(False)
        Me.gbSubtitles.PerformLayout()
        Me.gbRemastering.ResumeLayout(False)
        Me.gbRemastering.PerformLayout()
        Me.gbAudio.ResumeLayout(False)
        Me.gbAudio.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
