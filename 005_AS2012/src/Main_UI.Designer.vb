<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_UI
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_UI))
        Me.btn_options = New HiFiSimControls.HiFiButton()
        Me.btn_minimise = New HiFiSimControls.HiFiButton()
        Me.btn_exit = New HiFiSimControls.HiFiButton()
        Me.btn_help = New HiFiSimControls.HiFiButton()
        Me.btn_fsx_start = New HiFiSimControls.HiFiButton()
        Me.btn_quick_start = New HiFiSimControls.HiFiButton()
        Me.lbl_build = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btn_briefing = New HiFiSimControls.HiFiButton()
        Me.btn_map = New HiFiSimControls.HiFiButton()
        Me.btn_report = New HiFiSimControls.HiFiButton()
        Me.lbl_debug = New System.Windows.Forms.Label()
        Me.btn_Send_To_Tooltray = New HiFiSimControls.HiFiButton()
        Me.ASANotify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitXHangerToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetScreenLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_wx_config = New HiFiSimControls.HiFiButton()
        Me.btn_save = New HiFiSimControls.HiFiButton()
        Me.btn_download = New HiFiSimControls.HiFiButton()
        Me.btn_refresh = New HiFiSimControls.HiFiButton()
        Me.btn_open = New HiFiSimControls.HiFiButton()
        Me.btn_wx_finder = New HiFiSimControls.HiFiButton()
        Me.Label_Date = New System.Windows.Forms.Label()
        Me.Label_Time = New System.Windows.Forms.Label()
        Me.lbl_download_prog = New System.Windows.Forms.Label()
        Me.lbl_depict_prog = New System.Windows.Forms.Label()
        Me.lbl_synth_prog = New System.Windows.Forms.Label()
        Me.btn_Sigmet = New HiFiSimControls.HiFiButton()
        Me.btn_Graphics_App = New HiFiSimControls.HiFiButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.opt_SyncSimTime = New System.Windows.Forms.CheckBox()
        Me.opt_SyncReal = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbl_FSMode = New System.Windows.Forms.Label()
        Me.lbl_queueitems = New System.Windows.Forms.Label()
        Me.lbl_ConnectedStatus = New System.Windows.Forms.Label()
        Me.Timer_GraphicsCheck = New System.Windows.Forms.Timer(Me.components)
        Me.btn_Graphics_Capture = New HiFiSimControls.HiFiButton()
        Me.txt_incloud = New System.Windows.Forms.Label()
        Me.NotifyMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_options
        '
        Me.btn_options.BackColor = System.Drawing.Color.Transparent
        Me.btn_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_options.ButtonImageDisabled = CType(resources.GetObject("btn_options.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageDown = CType(resources.GetObject("btn_options.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageNormal = CType(resources.GetObject("btn_options.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_options.ButtonImageOver = CType(resources.GetObject("btn_options.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_options.ButtonShadowOffset = 0
        Me.btn_options.ButtonStyleIsImage = True
        Me.btn_options.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_options.IconImage = Nothing
        Me.btn_options.IconPaddingX = 0
        Me.btn_options.IconPaddingY = 0
        Me.btn_options.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_options.ImagePaddingX = 0
        Me.btn_options.ImagePaddingY = 0
        Me.btn_options.Location = New System.Drawing.Point(10, 435)
        Me.btn_options.Name = "btn_options"
        Me.btn_options.Size = New System.Drawing.Size(116, 37)
        Me.btn_options.SizeToLabel = False
        Me.btn_options.TabIndex = 122
        Me.btn_options.Text = "Settings"
        Me.btn_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_options.TextPaddingX = 0
        Me.btn_options.TextPaddingY = 0
        Me.btn_options.TextShadowOffset = 0
        '
        'btn_minimise
        '
        Me.btn_minimise.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimise.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_minimise.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_minimise.ButtonImageDisabled = CType(resources.GetObject("btn_minimise.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageDown = CType(resources.GetObject("btn_minimise.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageNormal = CType(resources.GetObject("btn_minimise.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageOver = CType(resources.GetObject("btn_minimise.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonShadowOffset = 0
        Me.btn_minimise.ButtonStyleIsImage = True
        Me.btn_minimise.Font = New System.Drawing.Font("Eurostile LT Std", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_minimise.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.IconImage = Nothing
        Me.btn_minimise.IconPaddingX = 0
        Me.btn_minimise.IconPaddingY = 0
        Me.btn_minimise.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_minimise.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.ImagePaddingX = 0
        Me.btn_minimise.ImagePaddingY = 0
        Me.btn_minimise.Location = New System.Drawing.Point(942, 14)
        Me.btn_minimise.Name = "btn_minimise"
        Me.btn_minimise.Size = New System.Drawing.Size(26, 26)
        Me.btn_minimise.SizeToLabel = False
        Me.btn_minimise.TabIndex = 129
        Me.btn_minimise.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_minimise.TextColorDefault = System.Drawing.Color.Gold
        Me.btn_minimise.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_minimise.TextColorHover = System.Drawing.Color.Yellow
        Me.btn_minimise.TextColorNormal = System.Drawing.Color.Gold
        Me.btn_minimise.TextPaddingX = 0
        Me.btn_minimise.TextPaddingY = -6
        Me.btn_minimise.TextShadowOffset = 0
        '
        'btn_exit
        '
        Me.btn_exit.BackColor = System.Drawing.Color.Transparent
        Me.btn_exit.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_exit.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_exit.ButtonImageDisabled = CType(resources.GetObject("btn_exit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageDown = CType(resources.GetObject("btn_exit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageNormal = CType(resources.GetObject("btn_exit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageOver = CType(resources.GetObject("btn_exit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonShadowOffset = 0
        Me.btn_exit.ButtonStyleIsImage = True
        Me.btn_exit.Font = New System.Drawing.Font("Eurostile LT Std", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_exit.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.IconImage = Nothing
        Me.btn_exit.IconPaddingX = 0
        Me.btn_exit.IconPaddingY = 0
        Me.btn_exit.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.ImagePaddingX = 0
        Me.btn_exit.ImagePaddingY = 0
        Me.btn_exit.Location = New System.Drawing.Point(973, 14)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(26, 26)
        Me.btn_exit.SizeToLabel = False
        Me.btn_exit.TabIndex = 128
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_exit.TextColorDefault = System.Drawing.Color.DarkRed
        Me.btn_exit.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_exit.TextColorHover = System.Drawing.Color.Red
        Me.btn_exit.TextColorNormal = System.Drawing.Color.DarkRed
        Me.btn_exit.TextPaddingX = 0
        Me.btn_exit.TextPaddingY = 0
        Me.btn_exit.TextShadowOffset = 0
        '
        'btn_help
        '
        Me.btn_help.BackColor = System.Drawing.Color.Transparent
        Me.btn_help.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_help.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_help.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_help.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_help.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_help.ButtonImageDisabled = CType(resources.GetObject("btn_help.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageDown = CType(resources.GetObject("btn_help.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageNormal = CType(resources.GetObject("btn_help.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_help.ButtonImageOver = CType(resources.GetObject("btn_help.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_help.ButtonShadowOffset = 0
        Me.btn_help.ButtonStyleIsImage = True
        Me.btn_help.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_help.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_help.IconImage = Nothing
        Me.btn_help.IconPaddingX = 0
        Me.btn_help.IconPaddingY = 0
        Me.btn_help.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_help.ImagePaddingX = 0
        Me.btn_help.ImagePaddingY = 0
        Me.btn_help.Location = New System.Drawing.Point(10, 587)
        Me.btn_help.Name = "btn_help"
        Me.btn_help.Size = New System.Drawing.Size(116, 37)
        Me.btn_help.SizeToLabel = False
        Me.btn_help.TabIndex = 162
        Me.btn_help.Text = "Help"
        Me.btn_help.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_help.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_help.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_help.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_help.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_help.TextPaddingX = 0
        Me.btn_help.TextPaddingY = 0
        Me.btn_help.TextShadowOffset = 0
        '
        'btn_fsx_start
        '
        Me.btn_fsx_start.BackColor = System.Drawing.Color.Transparent
        Me.btn_fsx_start.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_fsx_start.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_fsx_start.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_fsx_start.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_fsx_start.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_fsx_start.ButtonImageDisabled = CType(resources.GetObject("btn_fsx_start.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageDown = CType(resources.GetObject("btn_fsx_start.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageNormal = CType(resources.GetObject("btn_fsx_start.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonImageOver = CType(resources.GetObject("btn_fsx_start.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_fsx_start.ButtonShadowOffset = 0
        Me.btn_fsx_start.ButtonStyleIsImage = True
        Me.btn_fsx_start.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fsx_start.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_fsx_start.IconImage = Nothing
        Me.btn_fsx_start.IconPaddingX = 0
        Me.btn_fsx_start.IconPaddingY = 0
        Me.btn_fsx_start.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_fsx_start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_fsx_start.ImagePaddingX = 0
        Me.btn_fsx_start.ImagePaddingY = 0
        Me.btn_fsx_start.Location = New System.Drawing.Point(10, 625)
        Me.btn_fsx_start.Name = "btn_fsx_start"
        Me.btn_fsx_start.Size = New System.Drawing.Size(116, 37)
        Me.btn_fsx_start.SizeToLabel = False
        Me.btn_fsx_start.TabIndex = 164
        Me.btn_fsx_start.Text = "Launch FS"
        Me.btn_fsx_start.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_fsx_start.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_fsx_start.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_fsx_start.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_fsx_start.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_fsx_start.TextPaddingX = 0
        Me.btn_fsx_start.TextPaddingY = 0
        Me.btn_fsx_start.TextShadowOffset = 0
        '
        'btn_quick_start
        '
        Me.btn_quick_start.BackColor = System.Drawing.Color.Transparent
        Me.btn_quick_start.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_quick_start.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_quick_start.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_quick_start.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_quick_start.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_quick_start.ButtonImageDisabled = CType(resources.GetObject("btn_quick_start.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageDown = CType(resources.GetObject("btn_quick_start.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageNormal = CType(resources.GetObject("btn_quick_start.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonImageOver = CType(resources.GetObject("btn_quick_start.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_quick_start.ButtonShadowOffset = 0
        Me.btn_quick_start.ButtonStyleIsImage = True
        Me.btn_quick_start.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_quick_start.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_quick_start.IconImage = Nothing
        Me.btn_quick_start.IconPaddingX = 0
        Me.btn_quick_start.IconPaddingY = 0
        Me.btn_quick_start.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_quick_start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_quick_start.ImagePaddingX = 0
        Me.btn_quick_start.ImagePaddingY = 0
        Me.btn_quick_start.Location = New System.Drawing.Point(10, 55)
        Me.btn_quick_start.Name = "btn_quick_start"
        Me.btn_quick_start.Size = New System.Drawing.Size(116, 37)
        Me.btn_quick_start.SizeToLabel = False
        Me.btn_quick_start.TabIndex = 168
        Me.btn_quick_start.Text = "My Flight"
        Me.btn_quick_start.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_quick_start.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_quick_start.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_quick_start.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_quick_start.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_quick_start.TextPaddingX = 0
        Me.btn_quick_start.TextPaddingY = 0
        Me.btn_quick_start.TextShadowOffset = 0
        '
        'lbl_build
        '
        Me.lbl_build.BackColor = System.Drawing.Color.Transparent
        Me.lbl_build.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_build.ForeColor = System.Drawing.Color.Silver
        Me.lbl_build.Location = New System.Drawing.Point(10, 670)
        Me.lbl_build.Name = "lbl_build"
        Me.lbl_build.Size = New System.Drawing.Size(116, 22)
        Me.lbl_build.TabIndex = 172
        Me.lbl_build.Text = "Build"
        Me.lbl_build.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        '
        'btn_briefing
        '
        Me.btn_briefing.BackColor = System.Drawing.Color.Transparent
        Me.btn_briefing.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_briefing.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_briefing.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_briefing.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_briefing.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_briefing.ButtonImageDisabled = CType(resources.GetObject("btn_briefing.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageDown = CType(resources.GetObject("btn_briefing.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageNormal = CType(resources.GetObject("btn_briefing.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonImageOver = CType(resources.GetObject("btn_briefing.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_briefing.ButtonShadowOffset = 0
        Me.btn_briefing.ButtonStyleIsImage = True
        Me.btn_briefing.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_briefing.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_briefing.IconImage = Nothing
        Me.btn_briefing.IconPaddingX = 0
        Me.btn_briefing.IconPaddingY = 0
        Me.btn_briefing.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_briefing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_briefing.ImagePaddingX = 0
        Me.btn_briefing.ImagePaddingY = 0
        Me.btn_briefing.Location = New System.Drawing.Point(10, 131)
        Me.btn_briefing.Name = "btn_briefing"
        Me.btn_briefing.Size = New System.Drawing.Size(116, 37)
        Me.btn_briefing.SizeToLabel = False
        Me.btn_briefing.TabIndex = 241
        Me.btn_briefing.Text = "Briefing"
        Me.btn_briefing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_briefing.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_briefing.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_briefing.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_briefing.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_briefing.TextPaddingX = 0
        Me.btn_briefing.TextPaddingY = 0
        Me.btn_briefing.TextShadowOffset = 0
        '
        'btn_map
        '
        Me.btn_map.BackColor = System.Drawing.Color.Transparent
        Me.btn_map.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_map.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_map.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_map.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_map.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_map.ButtonImageDisabled = CType(resources.GetObject("btn_map.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageDown = CType(resources.GetObject("btn_map.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageNormal = CType(resources.GetObject("btn_map.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_map.ButtonImageOver = CType(resources.GetObject("btn_map.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_map.ButtonShadowOffset = 0
        Me.btn_map.ButtonStyleIsImage = True
        Me.btn_map.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_map.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_map.IconImage = Nothing
        Me.btn_map.IconPaddingX = 0
        Me.btn_map.IconPaddingY = 0
        Me.btn_map.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_map.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_map.ImagePaddingX = 0
        Me.btn_map.ImagePaddingY = 0
        Me.btn_map.Location = New System.Drawing.Point(10, 93)
        Me.btn_map.Name = "btn_map"
        Me.btn_map.Size = New System.Drawing.Size(116, 37)
        Me.btn_map.SizeToLabel = False
        Me.btn_map.TabIndex = 243
        Me.btn_map.Text = "Map"
        Me.btn_map.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_map.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_map.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_map.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_map.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_map.TextPaddingX = 0
        Me.btn_map.TextPaddingY = 0
        Me.btn_map.TextShadowOffset = 0
        '
        'btn_report
        '
        Me.btn_report.BackColor = System.Drawing.Color.Transparent
        Me.btn_report.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_report.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_report.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_report.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_report.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_report.ButtonImageDisabled = CType(resources.GetObject("btn_report.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageDown = CType(resources.GetObject("btn_report.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageNormal = CType(resources.GetObject("btn_report.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_report.ButtonImageOver = CType(resources.GetObject("btn_report.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_report.ButtonShadowOffset = 0
        Me.btn_report.ButtonStyleIsImage = True
        Me.btn_report.Enabled = False
        Me.btn_report.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_report.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_report.IconImage = Nothing
        Me.btn_report.IconPaddingX = 0
        Me.btn_report.IconPaddingY = 0
        Me.btn_report.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_report.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_report.ImagePaddingX = 0
        Me.btn_report.ImagePaddingY = 0
        Me.btn_report.Location = New System.Drawing.Point(10, 245)
        Me.btn_report.Name = "btn_report"
        Me.btn_report.Size = New System.Drawing.Size(116, 37)
        Me.btn_report.SizeToLabel = False
        Me.btn_report.TabIndex = 249
        Me.btn_report.Text = "Metar"
        Me.btn_report.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_report.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_report.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_report.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_report.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_report.TextPaddingX = 0
        Me.btn_report.TextPaddingY = 0
        Me.btn_report.TextShadowOffset = 0
        '
        'lbl_debug
        '
        Me.lbl_debug.BackColor = System.Drawing.Color.Transparent
        Me.lbl_debug.Font = New System.Drawing.Font("Eurostile LT Std", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_debug.ForeColor = System.Drawing.Color.Silver
        Me.lbl_debug.Location = New System.Drawing.Point(308, 695)
        Me.lbl_debug.Name = "lbl_debug"
        Me.lbl_debug.Size = New System.Drawing.Size(501, 16)
        Me.lbl_debug.TabIndex = 255
        '
        'btn_Send_To_Tooltray
        '
        Me.btn_Send_To_Tooltray.BackColor = System.Drawing.Color.Transparent
        Me.btn_Send_To_Tooltray.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Send_To_Tooltray.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Send_To_Tooltray.ButtonImageDisabled = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageDown = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageNormal = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonImageOver = CType(resources.GetObject("btn_Send_To_Tooltray.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Send_To_Tooltray.ButtonShadowOffset = 0
        Me.btn_Send_To_Tooltray.ButtonStyleIsImage = True
        Me.btn_Send_To_Tooltray.Font = New System.Drawing.Font("Eurostile LT Std", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Send_To_Tooltray.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Send_To_Tooltray.IconImage = Nothing
        Me.btn_Send_To_Tooltray.IconPaddingX = 0
        Me.btn_Send_To_Tooltray.IconPaddingY = 0
        Me.btn_Send_To_Tooltray.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_Send_To_Tooltray.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Send_To_Tooltray.ImagePaddingX = 0
        Me.btn_Send_To_Tooltray.ImagePaddingY = 0
        Me.btn_Send_To_Tooltray.Location = New System.Drawing.Point(911, 14)
        Me.btn_Send_To_Tooltray.Name = "btn_Send_To_Tooltray"
        Me.btn_Send_To_Tooltray.Size = New System.Drawing.Size(26, 26)
        Me.btn_Send_To_Tooltray.SizeToLabel = False
        Me.btn_Send_To_Tooltray.TabIndex = 256
        Me.btn_Send_To_Tooltray.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Send_To_Tooltray.TextColorDefault = System.Drawing.Color.Gold
        Me.btn_Send_To_Tooltray.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_Send_To_Tooltray.TextColorHover = System.Drawing.Color.Yellow
        Me.btn_Send_To_Tooltray.TextColorNormal = System.Drawing.Color.Gold
        Me.btn_Send_To_Tooltray.TextPaddingX = 0
        Me.btn_Send_To_Tooltray.TextPaddingY = -6
        Me.btn_Send_To_Tooltray.TextShadowOffset = 0
        '
        'ASANotify
        '
        Me.ASANotify.ContextMenuStrip = Me.NotifyMenu
        Me.ASANotify.Icon = CType(resources.GetObject("ASANotify.Icon"), System.Drawing.Icon)
        Me.ASANotify.Text = "ASX Main Screen"
        '
        'NotifyMenu
        '
        Me.NotifyMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ExitXHangerToolStripMenuItem, Me.ResetScreenLocationToolStripMenuItem, Me.CloseToolStripMenuItem})
        Me.NotifyMenu.Name = "NotifyMenu"
        Me.NotifyMenu.Size = New System.Drawing.Size(190, 76)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OpenToolStripMenuItem.Text = "Open ASX Main Screen"
        '
        'ExitXHangerToolStripMenuItem
        '
        Me.ExitXHangerToolStripMenuItem.Name = "ExitXHangerToolStripMenuItem"
        Me.ExitXHangerToolStripMenuItem.Size = New System.Drawing.Size(186, 6)
        '
        'ResetScreenLocationToolStripMenuItem
        '
        Me.ResetScreenLocationToolStripMenuItem.Name = "ResetScreenLocationToolStripMenuItem"
        Me.ResetScreenLocationToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.ResetScreenLocationToolStripMenuItem.Text = "Reset Screen Location"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CloseToolStripMenuItem.Text = "Close ASX Screen"
        '
        'btn_wx_config
        '
        Me.btn_wx_config.BackColor = System.Drawing.Color.Transparent
        Me.btn_wx_config.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_config.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_wx_config.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_wx_config.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_config.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_wx_config.ButtonImageDisabled = CType(resources.GetObject("btn_wx_config.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageDown = CType(resources.GetObject("btn_wx_config.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageNormal = CType(resources.GetObject("btn_wx_config.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonImageOver = CType(resources.GetObject("btn_wx_config.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_wx_config.ButtonShadowOffset = 0
        Me.btn_wx_config.ButtonStyleIsImage = True
        Me.btn_wx_config.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_wx_config.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_config.IconImage = Nothing
        Me.btn_wx_config.IconPaddingX = 0
        Me.btn_wx_config.IconPaddingY = 0
        Me.btn_wx_config.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_wx_config.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_config.ImagePaddingX = 0
        Me.btn_wx_config.ImagePaddingY = 0
        Me.btn_wx_config.Location = New System.Drawing.Point(10, 359)
        Me.btn_wx_config.Name = "btn_wx_config"
        Me.btn_wx_config.Size = New System.Drawing.Size(116, 37)
        Me.btn_wx_config.SizeToLabel = False
        Me.btn_wx_config.TabIndex = 257
        Me.btn_wx_config.Text = "Wx Config"
        Me.btn_wx_config.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_wx_config.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_wx_config.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_wx_config.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_wx_config.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_wx_config.TextPaddingX = 0
        Me.btn_wx_config.TextPaddingY = 0
        Me.btn_wx_config.TextShadowOffset = 0
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.Color.Transparent
        Me.btn_save.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_save.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_save.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_save.ButtonImageDisabled = CType(resources.GetObject("btn_save.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageDown = CType(resources.GetObject("btn_save.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageNormal = CType(resources.GetObject("btn_save.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageOver = CType(resources.GetObject("btn_save.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_save.ButtonShadowOffset = 0
        Me.btn_save.ButtonStyleIsImage = True
        Me.btn_save.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.IconImage = Nothing
        Me.btn_save.IconPaddingX = 0
        Me.btn_save.IconPaddingY = 0
        Me.btn_save.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.ImagePaddingX = 0
        Me.btn_save.ImagePaddingY = 0
        Me.btn_save.Location = New System.Drawing.Point(10, 473)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(116, 37)
        Me.btn_save.SizeToLabel = False
        Me.btn_save.TabIndex = 259
        Me.btn_save.Text = "Save File"
        Me.btn_save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_save.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_save.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_save.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_save.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_save.TextPaddingX = 0
        Me.btn_save.TextPaddingY = 0
        Me.btn_save.TextShadowOffset = 0
        '
        'btn_download
        '
        Me.btn_download.BackColor = System.Drawing.Color.Transparent
        Me.btn_download.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_download.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_download.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_download.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_download.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_download.ButtonImageDisabled = CType(resources.GetObject("btn_download.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageDown = CType(resources.GetObject("btn_download.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageNormal = CType(resources.GetObject("btn_download.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_download.ButtonImageOver = CType(resources.GetObject("btn_download.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_download.ButtonShadowOffset = 0
        Me.btn_download.ButtonStyleIsImage = True
        Me.btn_download.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_download.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_download.IconImage = Nothing
        Me.btn_download.IconPaddingX = 0
        Me.btn_download.IconPaddingY = 0
        Me.btn_download.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_download.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_download.ImagePaddingX = 0
        Me.btn_download.ImagePaddingY = 0
        Me.btn_download.Location = New System.Drawing.Point(10, 321)
        Me.btn_download.Name = "btn_download"
        Me.btn_download.Size = New System.Drawing.Size(116, 37)
        Me.btn_download.SizeToLabel = False
        Me.btn_download.TabIndex = 260
        Me.btn_download.Text = "Download"
        Me.btn_download.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_download.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_download.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_download.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_download.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_download.TextPaddingX = 0
        Me.btn_download.TextPaddingY = 0
        Me.btn_download.TextShadowOffset = 0
        '
        'btn_refresh
        '
        Me.btn_refresh.BackColor = System.Drawing.Color.Transparent
        Me.btn_refresh.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_refresh.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_refresh.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_refresh.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_refresh.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_refresh.ButtonImageDisabled = CType(resources.GetObject("btn_refresh.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageDown = CType(resources.GetObject("btn_refresh.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageNormal = CType(resources.GetObject("btn_refresh.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonImageOver = CType(resources.GetObject("btn_refresh.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_refresh.ButtonShadowOffset = 0
        Me.btn_refresh.ButtonStyleIsImage = True
        Me.btn_refresh.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_refresh.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.IconImage = Nothing
        Me.btn_refresh.IconPaddingX = 0
        Me.btn_refresh.IconPaddingY = 0
        Me.btn_refresh.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_refresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.ImagePaddingX = 0
        Me.btn_refresh.ImagePaddingY = 0
        Me.btn_refresh.Location = New System.Drawing.Point(10, 549)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(116, 37)
        Me.btn_refresh.SizeToLabel = False
        Me.btn_refresh.TabIndex = 261
        Me.btn_refresh.Text = "Refresh"
        Me.btn_refresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_refresh.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_refresh.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_refresh.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_refresh.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_refresh.TextPaddingX = 0
        Me.btn_refresh.TextPaddingY = 0
        Me.btn_refresh.TextShadowOffset = 0
        '
        'btn_open
        '
        Me.btn_open.BackColor = System.Drawing.Color.Transparent
        Me.btn_open.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_open.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_open.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_open.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_open.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_open.ButtonImageDisabled = CType(resources.GetObject("btn_open.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageDown = CType(resources.GetObject("btn_open.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageNormal = CType(resources.GetObject("btn_open.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_open.ButtonImageOver = CType(resources.GetObject("btn_open.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_open.ButtonShadowOffset = 0
        Me.btn_open.ButtonStyleIsImage = True
        Me.btn_open.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_open.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_open.IconImage = Nothing
        Me.btn_open.IconPaddingX = 0
        Me.btn_open.IconPaddingY = 0
        Me.btn_open.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_open.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_open.ImagePaddingX = 0
        Me.btn_open.ImagePaddingY = 0
        Me.btn_open.Location = New System.Drawing.Point(10, 511)
        Me.btn_open.Name = "btn_open"
        Me.btn_open.Size = New System.Drawing.Size(116, 37)
        Me.btn_open.SizeToLabel = False
        Me.btn_open.TabIndex = 262
        Me.btn_open.Text = "Open File"
        Me.btn_open.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_open.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_open.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_open.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_open.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_open.TextPaddingX = 0
        Me.btn_open.TextPaddingY = 0
        Me.btn_open.TextShadowOffset = 0
        '
        'btn_wx_finder
        '
        Me.btn_wx_finder.BackColor = System.Drawing.Color.Transparent
        Me.btn_wx_finder.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_finder.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_wx_finder.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_wx_finder.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wx_finder.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_wx_finder.ButtonImageDisabled = CType(resources.GetObject("btn_wx_finder.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageDown = CType(resources.GetObject("btn_wx_finder.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageNormal = CType(resources.GetObject("btn_wx_finder.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonImageOver = CType(resources.GetObject("btn_wx_finder.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_wx_finder.ButtonShadowOffset = 0
        Me.btn_wx_finder.ButtonStyleIsImage = True
        Me.btn_wx_finder.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_wx_finder.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_finder.IconImage = Nothing
        Me.btn_wx_finder.IconPaddingX = 0
        Me.btn_wx_finder.IconPaddingY = 0
        Me.btn_wx_finder.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_wx_finder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wx_finder.ImagePaddingX = 0
        Me.btn_wx_finder.ImagePaddingY = 0
        Me.btn_wx_finder.Location = New System.Drawing.Point(10, 397)
        Me.btn_wx_finder.Name = "btn_wx_finder"
        Me.btn_wx_finder.Size = New System.Drawing.Size(116, 37)
        Me.btn_wx_finder.SizeToLabel = False
        Me.btn_wx_finder.TabIndex = 267
        Me.btn_wx_finder.Text = "Wx Search"
        Me.btn_wx_finder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_wx_finder.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_wx_finder.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_wx_finder.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_wx_finder.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_wx_finder.TextPaddingX = 0
        Me.btn_wx_finder.TextPaddingY = 0
        Me.btn_wx_finder.TextShadowOffset = 0
        '
        'Label_Date
        '
        Me.Label_Date.BackColor = System.Drawing.Color.Transparent
        Me.Label_Date.Font = New System.Drawing.Font("Eurostile LT Std", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Date.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Date.Location = New System.Drawing.Point(522, 18)
        Me.Label_Date.Name = "Label_Date"
        Me.Label_Date.Size = New System.Drawing.Size(78, 19)
        Me.Label_Date.TabIndex = 270
        Me.Label_Date.Text = "02-02-2007"
        Me.Label_Date.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Time
        '
        Me.Label_Time.BackColor = System.Drawing.Color.Transparent
        Me.Label_Time.Font = New System.Drawing.Font("Eurostile LT Std", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Time.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Time.Location = New System.Drawing.Point(595, 19)
        Me.Label_Time.Name = "Label_Time"
        Me.Label_Time.Size = New System.Drawing.Size(125, 16)
        Me.Label_Time.TabIndex = 271
        Me.Label_Time.Text = "1609Z - ZULU"
        Me.Label_Time.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_download_prog
        '
        Me.lbl_download_prog.AutoSize = True
        Me.lbl_download_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_download_prog.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_download_prog.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_download_prog.Location = New System.Drawing.Point(902, 675)
        Me.lbl_download_prog.Name = "lbl_download_prog"
        Me.lbl_download_prog.Size = New System.Drawing.Size(86, 15)
        Me.lbl_download_prog.TabIndex = 278
        Me.lbl_download_prog.Text = "Download 0%"
        Me.lbl_download_prog.Visible = False
        '
        'lbl_depict_prog
        '
        Me.lbl_depict_prog.AutoSize = True
        Me.lbl_depict_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_depict_prog.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_depict_prog.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_depict_prog.Location = New System.Drawing.Point(490, 675)
        Me.lbl_depict_prog.Name = "lbl_depict_prog"
        Me.lbl_depict_prog.Size = New System.Drawing.Size(124, 15)
        Me.lbl_depict_prog.TabIndex = 277
        Me.lbl_depict_prog.Text = "Rendering Map 0%"
        Me.lbl_depict_prog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl_depict_prog.Visible = False
        '
        'lbl_synth_prog
        '
        Me.lbl_synth_prog.AutoSize = True
        Me.lbl_synth_prog.BackColor = System.Drawing.Color.Transparent
        Me.lbl_synth_prog.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_synth_prog.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_synth_prog.Location = New System.Drawing.Point(145, 675)
        Me.lbl_synth_prog.Name = "lbl_synth_prog"
        Me.lbl_synth_prog.Size = New System.Drawing.Size(86, 15)
        Me.lbl_synth_prog.TabIndex = 276
        Me.lbl_synth_prog.Text = "Synthesis 0%"
        Me.lbl_synth_prog.Visible = False
        '
        'btn_Sigmet
        '
        Me.btn_Sigmet.BackColor = System.Drawing.Color.Transparent
        Me.btn_Sigmet.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Sigmet.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Sigmet.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Sigmet.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Sigmet.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Sigmet.ButtonImageDisabled = CType(resources.GetObject("btn_Sigmet.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageDown = CType(resources.GetObject("btn_Sigmet.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageNormal = CType(resources.GetObject("btn_Sigmet.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonImageOver = CType(resources.GetObject("btn_Sigmet.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Sigmet.ButtonShadowOffset = 0
        Me.btn_Sigmet.ButtonStyleIsImage = True
        Me.btn_Sigmet.Enabled = False
        Me.btn_Sigmet.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Sigmet.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sigmet.IconImage = Nothing
        Me.btn_Sigmet.IconPaddingX = 0
        Me.btn_Sigmet.IconPaddingY = 0
        Me.btn_Sigmet.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_Sigmet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Sigmet.ImagePaddingX = 0
        Me.btn_Sigmet.ImagePaddingY = 0
        Me.btn_Sigmet.Location = New System.Drawing.Point(10, 283)
        Me.btn_Sigmet.Name = "btn_Sigmet"
        Me.btn_Sigmet.Size = New System.Drawing.Size(116, 37)
        Me.btn_Sigmet.SizeToLabel = False
        Me.btn_Sigmet.TabIndex = 279
        Me.btn_Sigmet.Text = "Sigmet"
        Me.btn_Sigmet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Sigmet.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Sigmet.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Sigmet.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Sigmet.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Sigmet.TextPaddingX = 0
        Me.btn_Sigmet.TextPaddingY = 0
        Me.btn_Sigmet.TextShadowOffset = 0
        '
        'btn_Graphics_App
        '
        Me.btn_Graphics_App.BackColor = System.Drawing.Color.Transparent
        Me.btn_Graphics_App.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_App.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Graphics_App.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Graphics_App.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_App.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Graphics_App.ButtonImageDisabled = CType(resources.GetObject("btn_Graphics_App.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Graphics_App.ButtonImageDown = CType(resources.GetObject("btn_Graphics_App.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Graphics_App.ButtonImageNormal = CType(resources.GetObject("btn_Graphics_App.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Graphics_App.ButtonImageOver = CType(resources.GetObject("btn_Graphics_App.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Graphics_App.ButtonShadowOffset = 0
        Me.btn_Graphics_App.ButtonStyleIsImage = True
        Me.btn_Graphics_App.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Graphics_App.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_App.IconImage = Nothing
        Me.btn_Graphics_App.IconPaddingX = 0
        Me.btn_Graphics_App.IconPaddingY = 0
        Me.btn_Graphics_App.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_Graphics_App.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_App.ImagePaddingX = 0
        Me.btn_Graphics_App.ImagePaddingY = 0
        Me.btn_Graphics_App.Location = New System.Drawing.Point(10, 169)
        Me.btn_Graphics_App.Name = "btn_Graphics_App"
        Me.btn_Graphics_App.Size = New System.Drawing.Size(116, 37)
        Me.btn_Graphics_App.SizeToLabel = False
        Me.btn_Graphics_App.TabIndex = 281
        Me.btn_Graphics_App.Text = "Activate"
        Me.btn_Graphics_App.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Graphics_App.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Graphics_App.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Graphics_App.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Graphics_App.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Graphics_App.TextPaddingX = 0
        Me.btn_Graphics_App.TextPaddingY = 0
        Me.btn_Graphics_App.TextShadowOffset = 0
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.ForeColor = System.Drawing.Color.White
        Me.RadioButton2.Location = New System.Drawing.Point(722, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(55, 19)
        Me.RadioButton2.TabIndex = 275
        Me.RadioButton2.Text = "ZULU"
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.ForeColor = System.Drawing.Color.White
        Me.RadioButton1.Location = New System.Drawing.Point(722, 27)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(50, 19)
        Me.RadioButton1.TabIndex = 274
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "LOC"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'opt_SyncSimTime
        '
        Me.opt_SyncSimTime.AutoSize = True
        Me.opt_SyncSimTime.BackColor = System.Drawing.Color.Transparent
        Me.opt_SyncSimTime.ForeColor = System.Drawing.Color.White
        Me.opt_SyncSimTime.Location = New System.Drawing.Point(792, 11)
        Me.opt_SyncSimTime.Name = "opt_SyncSimTime"
        Me.opt_SyncSimTime.Size = New System.Drawing.Size(79, 19)
        Me.opt_SyncSimTime.TabIndex = 279
        Me.opt_SyncSimTime.Text = "Use Sim"
        Me.opt_SyncSimTime.UseVisualStyleBackColor = False
        '
        'opt_SyncReal
        '
        Me.opt_SyncReal.AutoSize = True
        Me.opt_SyncReal.BackColor = System.Drawing.Color.Transparent
        Me.opt_SyncReal.Checked = True
        Me.opt_SyncReal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opt_SyncReal.ForeColor = System.Drawing.Color.White
        Me.opt_SyncReal.Location = New System.Drawing.Point(792, 27)
        Me.opt_SyncReal.Name = "opt_SyncReal"
        Me.opt_SyncReal.Size = New System.Drawing.Size(83, 19)
        Me.opt_SyncReal.TabIndex = 278
        Me.opt_SyncReal.Text = "Use Real"
        Me.opt_SyncReal.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Location = New System.Drawing.Point(33, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 285
        Me.Button1.Text = "Show Debugger"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button1.Visible = False
        '
        'lbl_FSMode
        '
        Me.lbl_FSMode.BackColor = System.Drawing.Color.Transparent
        Me.lbl_FSMode.Font = New System.Drawing.Font("Eurostile LT Std", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FSMode.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_FSMode.Location = New System.Drawing.Point(373, 18)
        Me.lbl_FSMode.Name = "lbl_FSMode"
        Me.lbl_FSMode.Size = New System.Drawing.Size(39, 19)
        Me.lbl_FSMode.TabIndex = 287
        Me.lbl_FSMode.Text = "FSX"
        Me.lbl_FSMode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_queueitems
        '
        Me.lbl_queueitems.AutoSize = True
        Me.lbl_queueitems.BackColor = System.Drawing.Color.Transparent
        Me.lbl_queueitems.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_queueitems.ForeColor = System.Drawing.Color.Silver
        Me.lbl_queueitems.Location = New System.Drawing.Point(886, 699)
        Me.lbl_queueitems.Name = "lbl_queueitems"
        Me.lbl_queueitems.Size = New System.Drawing.Size(118, 15)
        Me.lbl_queueitems.TabIndex = 288
        Me.lbl_queueitems.Text = "Queue Items In Use"
        Me.lbl_queueitems.Visible = False
        '
        'lbl_ConnectedStatus
        '
        Me.lbl_ConnectedStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ConnectedStatus.Font = New System.Drawing.Font("Eurostile LT Std", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ConnectedStatus.ForeColor = System.Drawing.Color.White
        Me.lbl_ConnectedStatus.Location = New System.Drawing.Point(407, 18)
        Me.lbl_ConnectedStatus.Name = "lbl_ConnectedStatus"
        Me.lbl_ConnectedStatus.Size = New System.Drawing.Size(94, 19)
        Me.lbl_ConnectedStatus.TabIndex = 289
        Me.lbl_ConnectedStatus.Text = "Local Mode"
        Me.lbl_ConnectedStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer_GraphicsCheck
        '
        Me.Timer_GraphicsCheck.Interval = 500
        '
        'btn_Graphics_Capture
        '
        Me.btn_Graphics_Capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_Graphics_Capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Graphics_Capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Graphics_Capture.ButtonImageDisabled = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageDown = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageNormal = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonImageOver = CType(resources.GetObject("btn_Graphics_Capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Graphics_Capture.ButtonShadowOffset = 0
        Me.btn_Graphics_Capture.ButtonStyleIsImage = True
        Me.btn_Graphics_Capture.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Graphics_Capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_Capture.IconImage = Nothing
        Me.btn_Graphics_Capture.IconPaddingX = 0
        Me.btn_Graphics_Capture.IconPaddingY = 0
        Me.btn_Graphics_Capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.btn_Graphics_Capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Graphics_Capture.ImagePaddingX = 0
        Me.btn_Graphics_Capture.ImagePaddingY = 0
        Me.btn_Graphics_Capture.Location = New System.Drawing.Point(10, 207)
        Me.btn_Graphics_Capture.Name = "btn_Graphics_Capture"
        Me.btn_Graphics_Capture.Size = New System.Drawing.Size(116, 37)
        Me.btn_Graphics_Capture.SizeToLabel = False
        Me.btn_Graphics_Capture.TabIndex = 290
        Me.btn_Graphics_Capture.Text = "Capture"
        Me.btn_Graphics_Capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Graphics_Capture.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Graphics_Capture.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Graphics_Capture.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Graphics_Capture.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Graphics_Capture.TextPaddingX = 0
        Me.btn_Graphics_Capture.TextPaddingY = 0
        Me.btn_Graphics_Capture.TextShadowOffset = 0
        '
        'txt_incloud
        '
        Me.txt_incloud.BackColor = System.Drawing.Color.Transparent
        Me.txt_incloud.Font = New System.Drawing.Font("Eurostile LT Std", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_incloud.ForeColor = System.Drawing.Color.White
        Me.txt_incloud.Location = New System.Drawing.Point(372, 37)
        Me.txt_incloud.Name = "txt_incloud"
        Me.txt_incloud.Size = New System.Drawing.Size(270, 19)
        Me.txt_incloud.TabIndex = 291
        Me.txt_incloud.Text = "Inside Cloud Layer above 619 FT MSL"
        Me.txt_incloud.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txt_incloud.Visible = False
        '
        'Main_UI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1023, 717)
        Me.Controls.Add(Me.txt_incloud)
        Me.Controls.Add(Me.lbl_ConnectedStatus)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.opt_SyncSimTime)
        Me.Controls.Add(Me.btn_Graphics_Capture)
        Me.Controls.Add(Me.lbl_FSMode)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.opt_SyncReal)
        Me.Controls.Add(Me.lbl_download_prog)
        Me.Controls.Add(Me.lbl_depict_prog)
        Me.Controls.Add(Me.lbl_queueitems)
        Me.Controls.Add(Me.Label_Date)
        Me.Controls.Add(Me.Label_Time)
        Me.Controls.Add(Me.lbl_synth_prog)
        Me.Controls.Add(Me.lbl_debug)
        Me.Controls.Add(Me.btn_Send_To_Tooltray)
        Me.Controls.Add(Me.btn_Graphics_App)
        Me.Controls.Add(Me.btn_Sigmet)
        Me.Controls.Add(Me.btn_wx_finder)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.btn_open)
        Me.Controls.Add(Me.btn_minimise)
        Me.Controls.Add(Me.lbl_build)
        Me.Controls.Add(Me.btn_download)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.btn_quick_start)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_report)
        Me.Controls.Add(Me.btn_map)
        Me.Controls.Add(Me.btn_wx_config)
        Me.Controls.Add(Me.btn_help)
        Me.Controls.Add(Me.btn_briefing)
        Me.Controls.Add(Me.btn_fsx_start)
        Me.Controls.Add(Me.btn_options)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Eurostile LT Std", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main_UI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ASX Main Screen"
        Me.NotifyMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_options As HiFiSimControls.HiFiButton
    Friend WithEvents btn_minimise As HiFiSimControls.HiFiButton
    Friend WithEvents btn_exit As HiFiSimControls.HiFiButton
    Friend WithEvents btn_help As HiFiSimControls.HiFiButton
    Friend WithEvents btn_fsx_start As HiFiSimControls.HiFiButton
    Friend WithEvents btn_quick_start As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_build As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btn_briefing As HiFiSimControls.HiFiButton
    Friend WithEvents btn_map As HiFiSimControls.HiFiButton
    Friend WithEvents btn_report As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_debug As System.Windows.Forms.Label
    Friend WithEvents btn_Send_To_Tooltray As HiFiSimControls.HiFiButton
    Friend WithEvents ASANotify As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitXHangerToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_wx_config As HiFiSimControls.HiFiButton
    Friend WithEvents btn_save As HiFiSimControls.HiFiButton
    Friend WithEvents btn_download As HiFiSimControls.HiFiButton
    Friend WithEvents btn_refresh As HiFiSimControls.HiFiButton
    Friend WithEvents btn_open As HiFiSimControls.HiFiButton
    Friend WithEvents btn_wx_finder As HiFiSimControls.HiFiButton
    Friend WithEvents Label_Date As System.Windows.Forms.Label
    Friend WithEvents Label_Time As System.Windows.Forms.Label
    Friend WithEvents lbl_download_prog As System.Windows.Forms.Label
    Friend WithEvents lbl_depict_prog As System.Windows.Forms.Label
    Friend WithEvents lbl_synth_prog As System.Windows.Forms.Label
    Friend WithEvents btn_Sigmet As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Graphics_App As HiFiSimControls.HiFiButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents opt_SyncSimTime As System.Windows.Forms.CheckBox
    Friend WithEvents opt_SyncReal As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_FSMode As System.Windows.Forms.Label
    Friend WithEvents ResetScreenLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_queueitems As System.Windows.Forms.Label
    Friend WithEvents lbl_ConnectedStatus As System.Windows.Forms.Label
    Public WithEvents Timer_GraphicsCheck As System.Windows.Forms.Timer
    Friend WithEvents btn_Graphics_Capture As HiFiSimControls.HiFiButton
    Friend WithEvents txt_incloud As System.Windows.Forms.Label
End Class
