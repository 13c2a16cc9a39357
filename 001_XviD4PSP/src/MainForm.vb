' Holds the main window's controls and helper objects, and sets them up when the form is built.
' The designer-declared menu items, tab pages, file browsers, background workers and grid columns
' are WithEvents fields, so any Handles clauses bound to them follow whichever instance the field
' currently holds. The constructor builds the designer controls first, then creates a new instance
' of each helper and tool wrapper. Dispose releases the designer's component container before the
' base form is disposed.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports ExplorerControls
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers with Handles clauses bind to these items. Assigning a different
    ''' object to a field detaches those handlers from the old object and attaches them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents mnDisableAVSCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnAddInputInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAddAVSInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnCPUTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnTHMCreator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnResetAllSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnClearTempFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabWindow As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents rtbxLog As System.Windows.Forms.RichTextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents brOutput As ExplorerControls.Browser
    Friend WithEvents ExpListColumn3 As ExplorerControls.ExpListColumn
    Friend WithEvents ExpListColumn4 As ExplorerControls.ExpListColumn
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents brTemp As ExplorerControls.Browser
    Friend WithEvents ExpListColumn5 As ExplorerControls.ExpListColumn
    Friend WithEvents ExpListColumn6 As ExplorerControls.ExpListColumn
    ''' <summary>
    ''' DoWork code for this worker and for dvdAdder below must not touch controls directly.
    ''' ProgressChanged and RunWorkerCompleted are where UI updates belong when a worker is started
    ''' from the UI thread.
    ''' </summary>
    Friend WithEvents wrkCleaner As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' These DataGridView column objects are kept as fields so code can refer to a column by object
    ''' rather than by index.
    ''' </summary>
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Decode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ADecoder As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OutputFormat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Resolution As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrameRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OutFps As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputSRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OutputSRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Codec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VBitrate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodecPreset As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ABitrate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileOut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dvdAdder As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnAVIMuxerGUI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnDontDeleteindexFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoDetectInterlaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCalculateSARToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAutoAutocrop As System.Windows.Forms.ToolStripMenuItem

#Region "Объявления"

    ''' <summary>
    ''' Because the tool wrappers are WithEvents, their events reach this form's Handles-based
    ''' handlers only once an instance is assigned to the field.
    ''' </summary>
    Private WithEvents p As Preview
    Private WithEvents x264 As x264
    Private WithEvents mencoder As mencoder
    Private WithEvents pmpmuxer As pmpmuxer
    Private WithEvents mp4box As mp4box
    Private WithEvents atom As atom
    Private WithEvents dgindex As dgindex
    Private wh As WindowHandle
    ''' <summary>
    ''' The designer code fills this container with its non-control components; Dispose checks it
    ''' for Nothing in case none were added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' InitializeComponent runs first, so the designer controls exist before the rest of the
    ''' constructor runs. Each later New assigned to a WithEvents field hooks up its handlers at the
    ''' moment of assignment.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Job = New Job
        Lang = New Language
        Calc = New Calculate
        dvd = New DVD
        Settings = New Settings
        enc = New Encode
        avs = New AviSynthFullWrapper.AviSynth
        normalize = New normalize
        avimux = New avimux
        x264 = New x264
        mencoder = New mencoder
        pmpmuxer = New pmpmuxer
        mp4box = New mp4box
        atom = New atom
        dgindex = New dgindex
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on a call through Dispose(), not during finalization, so the
        ' managed components are released only then.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call runs last and releases the form's own window and its child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
