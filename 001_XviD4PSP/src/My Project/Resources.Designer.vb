Namespace My.Resources

    ''' <summary>Images in My Project/Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private ReadOnly Manager As New Global.System.Resources.ResourceManager("XviD4PSP.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property apply() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("apply"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apps_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("apps_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property avimux() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("avimux"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property back() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("back"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property base64_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("base64_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bt_pause() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("bt_pause"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bt_play() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("bt_play"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bt_skip_bk() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("bt_skip_bk"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bt_skip_sw() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("bt_skip_sw"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bt_stop() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("bt_stop"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear2_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("clear2_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("clear_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear_32_2() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("clear_32_2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cpu_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("cpu_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("delete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dgindex_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("dgindex_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property donate_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("donate_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dvd_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("dvd_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dvd_32() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("dvd_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exit_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("exit_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property exit_32() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("exit_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property file_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("file_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property forum_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("forum_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property go() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("go"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("help_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property infonames_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("infonames_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property jobs_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("jobs_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property join_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("join_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property join_32() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("join_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lang_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("lang_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mediainfo_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("mediainfo_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("save_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property settings_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("settings_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property start_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("start_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property start_32() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("start_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("stop_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property support_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("support_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tools_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("tools_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property video_16() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("video_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property video_32() As System.Drawing.Bitmap
            Get
                Return CType(Manager.GetObject("video_32"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
