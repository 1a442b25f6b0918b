Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbo_FSVersion = New System.Windows.Forms.ComboBox
        Me.btn_load_options = New HiFiSimControls.HiFiButton
        Me.btn_save = New HiFiSimControls.HiFiButton
        Me.btn_cancel = New HiFiSimControls.HiFiButton
        Me.btn_general_options = New HiFiSimControls.HiFiButton
        Me.btn_cloud_options = New HiFiSimControls.HiFiButton
        Me.btn_wind_options = New HiFiSimControls.HiFiButton
        Me.btn_visibility_options = New HiFiSimControls.HiFiButton
        Me.os_MaximumUpperVisibility = New HiFiSimControls.HiFiTrackBar
        Me.os_MinimumVisibility = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumVisibility = New HiFiSimControls.HiFiTrackBar
        Me.os_MinimumWindTurbulence = New HiFiSimControls.HiFiTrackBar
        Me.os_MinimumWindShear = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumWindShear = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumSurfaceWind = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumWindTurbulence = New HiFiSimControls.HiFiTrackBar
        Me.os_stratuscloudoccurrence = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumCloudIcing = New HiFiSimControls.HiFiTrackBar
        Me.os_MinimumCloudIcing = New HiFiSimControls.HiFiTrackBar
        Me.os_CAVOKCloudGeneration = New HiFiSimControls.HiFiTrackBar
        Me.os_NoDataCloudGeneration = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumCloudTurbulence = New HiFiSimControls.HiFiTrackBar
        Me.os_CirrusCloudGeneration = New HiFiSimControls.HiFiTrackBar
        Me.os_MinimumCloudTurbulence = New HiFiSimControls.HiFiTrackBar
        Me.os_MaximumCloudLayers = New HiFiSimControls.HiFiTrackBar
        Me.oc_ForceHighPriority = New System.Windows.Forms.CheckBox
        Me.os_AutomaticDownloadInterval = New HiFiSimControls.HiFiTrackBar
        Me.os_DynamicRateofChange = New HiFiSimControls.HiFiTrackBar
        Me.chk_Msgs = New System.Windows.Forms.CheckBox
        Me.cbo_options_files = New System.Windows.Forms.ComboBox
        Me.btn_Delete = New HiFiSimControls.HiFiButton
        Me.btn_create_new = New HiFiSimControls.HiFiButton
        Me.btn_station_edits = New HiFiSimControls.HiFiButton
        Me.cbo_station_edits = New System.Windows.Forms.ComboBox
        Me.btn_cancel_edit = New HiFiSimControls.HiFiButton
        Me.btn_save_edit = New HiFiSimControls.HiFiButton
        Me.os_suppressionRange = New HiFiSimControls.HiFiTrackBar
        Me.btn_deleteEditFile = New HiFiSimControls.HiFiButton
        Me.btn_updatefile = New HiFiSimControls.HiFiButton
        Me.btn_refresh = New HiFiSimControls.HiFiButton
        Me.btn_thermals = New HiFiSimControls.HiFiButton
        Me.btn_Clear_All_Thermals = New HiFiSimControls.HiFiButton
        Me.btn_Create_New_Thermal = New HiFiSimControls.HiFiButton
        Me.btn_Save_Thermal_Edits = New HiFiSimControls.HiFiButton
        Me.but_Cancel_Thermal_Edits = New HiFiSimControls.HiFiButton
        Me.btn_Delete_Selected_Thermals = New HiFiSimControls.HiFiButton
        Me.os_Thermal_Generation = New HiFiSimControls.HiFiTrackBar
        Me.os_Draft_Generation = New HiFiSimControls.HiFiTrackBar
        Me.os_Maximum_Updraft_Thermal_Rate = New HiFiSimControls.HiFiTrackBar
        Me.os_Maximum_Downdraft_Rate = New HiFiSimControls.HiFiTrackBar
        Me.os_WakeStrength = New HiFiSimControls.HiFiTrackBar
        Me.oc_CreateVirtualStations = New System.Windows.Forms.CheckBox
        Me.oc_EnhanceRouteCoverage = New System.Windows.Forms.CheckBox
        Me.oc_DepictHurricanes = New System.Windows.Forms.CheckBox
        Me.chk_enable_visibility_graduation = New System.Windows.Forms.CheckBox
        Me.chk_disable_haze_layer = New System.Windows.Forms.CheckBox
        Me.chk_fog_layer_generation = New System.Windows.Forms.CheckBox
        Me.chk_voice_atis = New System.Windows.Forms.CheckBox
        Me.chk_play_startup_sound = New System.Windows.Forms.CheckBox
        Me.chk_local_Range_Suppression = New System.Windows.Forms.CheckBox
        Me.chk_disable_ground_updates = New System.Windows.Forms.CheckBox
        Me.chk_Vatsim_Weather = New System.Windows.Forms.CheckBox
        Me.chk_automatic_downloads = New System.Windows.Forms.CheckBox
        Me.chk_disable_winds_aloft = New System.Windows.Forms.CheckBox
        Me.chk_force_destination_wx_zone = New System.Windows.Forms.CheckBox
        Me.chk_selSim = New System.Windows.Forms.CheckBox
        Me.cb_PreventCloudRedraws = New System.Windows.Forms.CheckBox
        Me.cb_Depict_Tstorms_with_CB = New System.Windows.Forms.CheckBox
        Me.radio_depict_standard = New System.Windows.Forms.RadioButton
        Me.radio_depict_smooth = New System.Windows.Forms.RadioButton
        Me.radio_depict_dwc = New System.Windows.Forms.RadioButton
        Me.txt_suppression_ceiling = New System.Windows.Forms.TextBox
        Me.txt_GraduationCeiling = New System.Windows.Forms.TextBox
        Me.oc_ForceWindLock = New System.Windows.Forms.CheckBox
        Me.btn_ExportLogs = New HiFiSimControls.HiFiButton
        Me.chk_AutoRefreshAI = New System.Windows.Forms.CheckBox
        Me.cb_UseStratusforFog = New System.Windows.Forms.CheckBox
        Me.btn_LoadDefaults = New HiFiSimControls.HiFiButton
        Me.cb_StratoCumulus = New System.Windows.Forms.CheckBox
        Me.oc_PostPlanGraphics = New System.Windows.Forms.CheckBox
        Me.oc_LocalWriteswithDWC = New System.Windows.Forms.CheckBox
        Me.chk_OvercastEnhancement = New System.Windows.Forms.CheckBox
        Me.chk_ReduceVisInCloud = New System.Windows.Forms.CheckBox
        Me.chk_HideProfileAtStart = New System.Windows.Forms.CheckBox
        Me.chk_enable_direct_wind_control = New System.Windows.Forms.CheckBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.pnl_visibility = New System.Windows.Forms.Panel
        Me.pic_vis = New System.Windows.Forms.PictureBox
        Me.gb_visibility = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ol_MaximumUpperVisibility = New System.Windows.Forms.Label
        Me.ol_MinimumVisibility = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.ol_MaximumVisibility = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.pnl_general = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ol_DynamicRateofChange = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ol_suppressionRange = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.gb_startup_and_general = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ol_AutomaticDownloadInterval = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnl_clouds = New System.Windows.Forms.Panel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.gb_clouds_and_precip = New System.Windows.Forms.GroupBox
        Me.ol_MaximumCloudLayers = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.ol_stratuscloudoccurrence = New System.Windows.Forms.Label
        Me.ol_MaximumCloudIcing = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ol_MinimumCloudIcing = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.ol_CAVOKCloudGeneration = New System.Windows.Forms.Label
        Me.ol_MaximumCloudTurbulence = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.ol_NoDataCloudGeneration = New System.Windows.Forms.Label
        Me.ol_MinimumCloudTurbulence = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.ol_CirrusCloudGeneration = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.pnl_wind = New System.Windows.Forms.Panel
        Me.gb_Thermals_VertAir = New System.Windows.Forms.GroupBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.ol_Maximum_Updraft_Thermal_Rate = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.ol_Maximum_Downdraft_Rate = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ol_draft_generation = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.ol_thermal_generation = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.gb_winds_and_turb = New System.Windows.Forms.GroupBox
        Me.ol_WakeStrength = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.ol_MinimumWindTurbulence = New System.Windows.Forms.Label
        Me.ol_MaximumWindTurbulence = New System.Windows.Forms.Label
        Me.ol_MinimumWindShear = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.ol_MaximumWindShear = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.ol_MaximumSurfaceWind = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.pnl_station_edits = New System.Windows.Forms.Panel
        Me.opt_none = New System.Windows.Forms.RadioButton
        Me.opt_all = New System.Windows.Forms.RadioButton
        Me.opt_ask = New System.Windows.Forms.RadioButton
        Me.Label71 = New System.Windows.Forms.Label
        Me.dg_station_edit = New System.Windows.Forms.DataGridView
        Me.lbl_wait_msg = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.pnl_thermals = New System.Windows.Forms.Panel
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.DataGridViewThermals = New System.Windows.Forms.DataGridView
        Me.pnl_visibility.SuspendLayout()
        CType(Me.pic_vis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_visibility.SuspendLayout()
        Me.pnl_general.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gb_startup_and_general.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnl_clouds.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_clouds_and_precip.SuspendLayout()
        Me.pnl_wind.SuspendLayout()
        Me.gb_Thermals_VertAir.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_winds_and_turb.SuspendLayout()
        Me.pnl_station_edits.SuspendLayout()
        CType(Me.dg_station_edit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_thermals.SuspendLayout()
        CType(Me.DataGridViewThermals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.ToolTip1.ForeColor = System.Drawing.Color.Black
        '
        'cbo_FSVersion
        '
        Me.cbo_FSVersion.BackColor = System.Drawing.Color.Black
        Me.cbo_FSVersion.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_FSVersion.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_FSVersion.FormattingEnabled = True
        Me.cbo_FSVersion.Items.AddRange(New Object() {g.av(1018828011), g.av(1018830512)})
        Me.cbo_FSVersion.Location = New System.Drawing.Point(7, 828)
        Me.cbo_FSVersion.Name = g.av(1018899881)
        Me.cbo_FSVersion.Size = New System.Drawing.Size(65, 21)
        Me.cbo_FSVersion.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cbo_FSVersion, g.av(1018899901))
        '
        'btn_load_options
        '
        Me.btn_load_options.BackColor = System.Drawing.Color.Transparent
        Me.btn_load_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_load_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_load_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_load_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_load_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_load_options.ButtonImageDisabled = CType(resources.GetObject(g.av(1018899864)), System.Drawing.Bitmap)
        Me.btn_load_options.ButtonImageDown = CType(resources.GetObject(g.av(1018899909)), System.Drawing.Bitmap)
        Me.btn_load_options.ButtonImageNormal = CType(resources.GetObject(g.av(1018899758)), System.Drawing.Bitmap)
        Me.btn_load_options.ButtonImageOver = CType(resources.GetObject(g.av(1018899733)), System.Drawing.Bitmap)
        Me.btn_load_options.ButtonShadowOffset = 0
        Me.btn_load_options.ButtonStyleIsImage = True
        Me.btn_load_options.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_load_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_load_options.IconImage = Nothing
        Me.btn_load_options.IconPaddingX = 0
        Me.btn_load_options.IconPaddingY = 0
        Me.btn_load_options.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_load_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_load_options.ImagePaddingX = 0
        Me.btn_load_options.ImagePaddingY = 0
        Me.btn_load_options.Location = New System.Drawing.Point(351, 870)
        Me.btn_load_options.Name = g.av(1018899838)
        Me.btn_load_options.Size = New System.Drawing.Size(116, 37)
        Me.btn_load_options.SizeToLabel = False
        Me.btn_load_options.TabIndex = 315
        Me.btn_load_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_load_options.TextColorDefault = System.Drawing.Color.Black
        Me.btn_load_options.TextColorDisabled = System.Drawing.Color.White
        Me.btn_load_options.TextColorHover = System.Drawing.Color.Gray
        Me.btn_load_options.TextColorNormal = System.Drawing.Color.Black
        Me.btn_load_options.TextPaddingX = 0
        Me.btn_load_options.TextPaddingY = 0
        Me.btn_load_options.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_load_options, g.av(1018899799))
        '
        'btn_save
        '
        Me.btn_save.BackColor = System.Drawing.Color.Transparent
        Me.btn_save.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_save.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_save.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_save.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_save.ButtonImageDisabled = CType(resources.GetObject(g.av(1018894233)), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageDown = CType(resources.GetObject(g.av(1018894334)), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageNormal = CType(resources.GetObject(g.av(1018894303)), System.Drawing.Bitmap)
        Me.btn_save.ButtonImageOver = CType(resources.GetObject(g.av(1018894142)), System.Drawing.Bitmap)
        Me.btn_save.ButtonShadowOffset = 0
        Me.btn_save.ButtonStyleIsImage = True
        Me.btn_save.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_save.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.IconImage = Nothing
        Me.btn_save.IconPaddingX = 0
        Me.btn_save.IconPaddingY = 0
        Me.btn_save.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_save.ImagePaddingX = 0
        Me.btn_save.ImagePaddingY = 0
        Me.btn_save.Location = New System.Drawing.Point(724, 550)
        Me.btn_save.Name = g.av(1018894111)
        Me.btn_save.Size = New System.Drawing.Size(116, 37)
        Me.btn_save.SizeToLabel = False
        Me.btn_save.TabIndex = 313
        Me.btn_save.Text = g.av(1018899642)
        Me.btn_save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_save.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_save.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_save.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_save.TextColorNormal = System.Drawing.Color.LightCyan
        Me.btn_save.TextPaddingX = 0
        Me.btn_save.TextPaddingY = 0
        Me.btn_save.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_save, g.av(1018899597))
        '
        'btn_cancel
        '
        Me.btn_cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_cancel.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_cancel.ButtonImageDisabled = CType(resources.GetObject(g.av(1018899703)), System.Drawing.Bitmap)
        Me.btn_cancel.ButtonImageDown = CType(resources.GetObject(g.av(1018899674)), System.Drawing.Bitmap)
        Me.btn_cancel.ButtonImageNormal = CType(resources.GetObject(g.av(1018899513)), System.Drawing.Bitmap)
        Me.btn_cancel.ButtonImageOver = CType(resources.GetObject(g.av(1018899486)), System.Drawing.Bitmap)
        Me.btn_cancel.ButtonShadowOffset = 0
        Me.btn_cancel.ButtonStyleIsImage = True
        Me.btn_cancel.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.IconImage = Nothing
        Me.btn_cancel.IconPaddingX = 0
        Me.btn_cancel.IconPaddingY = 0
        Me.btn_cancel.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.ImagePaddingX = 0
        Me.btn_cancel.ImagePaddingY = 0
        Me.btn_cancel.Location = New System.Drawing.Point(602, 550)
        Me.btn_cancel.Name = g.av(1018899581)
        Me.btn_cancel.Size = New System.Drawing.Size(116, 37)
        Me.btn_cancel.SizeToLabel = False
        Me.btn_cancel.TabIndex = 311
        Me.btn_cancel.Text = g.av(1018899532)
        Me.btn_cancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_cancel.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_cancel.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_cancel.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_cancel.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_cancel.TextPaddingX = 0
        Me.btn_cancel.TextPaddingY = 0
        Me.btn_cancel.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_cancel, g.av(1018900391))
        '
        'btn_general_options
        '
        Me.btn_general_options.BackColor = System.Drawing.Color.Black
        Me.btn_general_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_general_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_general_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_general_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_general_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_general_options.ButtonImageDisabled = CType(resources.GetObject(g.av(1018900353)), System.Drawing.Bitmap)
        Me.btn_general_options.ButtonImageDown = CType(resources.GetObject(g.av(1018900467)), System.Drawing.Bitmap)
        Me.btn_general_options.ButtonImageNormal = CType(resources.GetObject(g.av(1018900441)), System.Drawing.Bitmap)
        Me.btn_general_options.ButtonImageOver = CType(resources.GetObject(g.av(1018900229)), System.Drawing.Bitmap)
        Me.btn_general_options.ButtonShadowOffset = 0
        Me.btn_general_options.ButtonStyleIsImage = True
        Me.btn_general_options.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_general_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_general_options.IconImage = Nothing
        Me.btn_general_options.IconPaddingX = 0
        Me.btn_general_options.IconPaddingY = 0
        Me.btn_general_options.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_general_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_general_options.ImagePaddingX = 0
        Me.btn_general_options.ImagePaddingY = 0
        Me.btn_general_options.Location = New System.Drawing.Point(14, 11)
        Me.btn_general_options.Name = g.av(1018900339)
        Me.btn_general_options.Size = New System.Drawing.Size(105, 47)
        Me.btn_general_options.SizeToLabel = False
        Me.btn_general_options.TabIndex = 3
        Me.btn_general_options.Text = g.av(1018900297)
        Me.btn_general_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_general_options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_general_options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_general_options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_general_options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_general_options.TextPaddingX = 0
        Me.btn_general_options.TextPaddingY = 0
        Me.btn_general_options.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_general_options, g.av(1018900131))
        '
        'btn_cloud_options
        '
        Me.btn_cloud_options.BackColor = System.Drawing.Color.Black
        Me.btn_cloud_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_cloud_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_cloud_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_cloud_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_cloud_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_cloud_options.ButtonImageDisabled = CType(resources.GetObject(g.av(1018900109)), System.Drawing.Bitmap)
        Me.btn_cloud_options.ButtonImageDown = CType(resources.GetObject(g.av(1018900217)), System.Drawing.Bitmap)
        Me.btn_cloud_options.ButtonImageNormal = CType(resources.GetObject(g.av(1018900001)), System.Drawing.Bitmap)
        Me.btn_cloud_options.ButtonImageOver = CType(resources.GetObject(g.av(1018899983)), System.Drawing.Bitmap)
        Me.btn_cloud_options.ButtonShadowOffset = 0
        Me.btn_cloud_options.ButtonStyleIsImage = True
        Me.btn_cloud_options.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cloud_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cloud_options.IconImage = Nothing
        Me.btn_cloud_options.IconPaddingX = 0
        Me.btn_cloud_options.IconPaddingY = 0
        Me.btn_cloud_options.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_cloud_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cloud_options.ImagePaddingX = 0
        Me.btn_cloud_options.ImagePaddingY = 0
        Me.btn_cloud_options.Location = New System.Drawing.Point(115, 11)
        Me.btn_cloud_options.Name = g.av(1018900087)
        Me.btn_cloud_options.Size = New System.Drawing.Size(105, 47)
        Me.btn_cloud_options.SizeToLabel = False
        Me.btn_cloud_options.TabIndex = 4
        Me.btn_cloud_options.Text = g.av(1018900047)
        Me.btn_cloud_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_cloud_options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_cloud_options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_cloud_options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_cloud_options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_cloud_options.TextPaddingX = 0
        Me.btn_cloud_options.TextPaddingY = 0
        Me.btn_cloud_options.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_cloud_options, g.av(1018898851))
        '
        'btn_wind_options
        '
        Me.btn_wind_options.BackColor = System.Drawing.Color.Black
        Me.btn_wind_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wind_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_wind_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_wind_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_wind_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_wind_options.ButtonImageDisabled = CType(resources.GetObject(g.av(1018898831)), System.Drawing.Bitmap)
        Me.btn_wind_options.ButtonImageDown = CType(resources.GetObject(g.av(1018898932)), System.Drawing.Bitmap)
        Me.btn_wind_options.ButtonImageNormal = CType(resources.GetObject(g.av(1018898909)), System.Drawing.Bitmap)
        Me.btn_wind_options.ButtonImageOver = CType(resources.GetObject(g.av(1018898692)), System.Drawing.Bitmap)
        Me.btn_wind_options.ButtonShadowOffset = 0
        Me.btn_wind_options.ButtonStyleIsImage = True
        Me.btn_wind_options.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_wind_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wind_options.IconImage = Nothing
        Me.btn_wind_options.IconPaddingX = 0
        Me.btn_wind_options.IconPaddingY = 0
        Me.btn_wind_options.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_wind_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_wind_options.ImagePaddingX = 0
        Me.btn_wind_options.ImagePaddingY = 0
        Me.btn_wind_options.Location = New System.Drawing.Point(216, 11)
        Me.btn_wind_options.Name = g.av(1018898797)
        Me.btn_wind_options.Size = New System.Drawing.Size(105, 47)
        Me.btn_wind_options.SizeToLabel = False
        Me.btn_wind_options.TabIndex = 5
        Me.btn_wind_options.Text = g.av(1018898758)
        Me.btn_wind_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_wind_options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_wind_options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_wind_options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_wind_options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_wind_options.TextPaddingX = 0
        Me.btn_wind_options.TextPaddingY = 0
        Me.btn_wind_options.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_wind_options, g.av(1018898779))
        '
        'btn_visibility_options
        '
        Me.btn_visibility_options.BackColor = System.Drawing.Color.Black
        Me.btn_visibility_options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_visibility_options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_visibility_options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_visibility_options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_visibility_options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_visibility_options.ButtonImageDisabled = CType(resources.GetObject(g.av(1018898560)), System.Drawing.Bitmap)
        Me.btn_visibility_options.ButtonImageDown = CType(resources.GetObject(g.av(1018898679)), System.Drawing.Bitmap)
        Me.btn_visibility_options.ButtonImageNormal = CType(resources.GetObject(g.av(1018898466)), System.Drawing.Bitmap)
        Me.btn_visibility_options.ButtonImageOver = CType(resources.GetObject(g.av(1018898451)), System.Drawing.Bitmap)
        Me.btn_visibility_options.ButtonShadowOffset = 0
        Me.btn_visibility_options.ButtonStyleIsImage = True
        Me.btn_visibility_options.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_visibility_options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_visibility_options.IconImage = Nothing
        Me.btn_visibility_options.IconPaddingX = 0
        Me.btn_visibility_options.IconPaddingY = 0
        Me.btn_visibility_options.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_visibility_options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_visibility_options.ImagePaddingX = 0
        Me.btn_visibility_options.ImagePaddingY = 0
        Me.btn_visibility_options.Location = New System.Drawing.Point(316, 11)
        Me.btn_visibility_options.Name = g.av(1018898558)
        Me.btn_visibility_options.Size = New System.Drawing.Size(105, 47)
        Me.btn_visibility_options.SizeToLabel = False
        Me.btn_visibility_options.TabIndex = 6
        Me.btn_visibility_options.Text = g.av(1018898521)
        Me.btn_visibility_options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_visibility_options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_visibility_options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_visibility_options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_visibility_options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_visibility_options.TextPaddingX = 0
        Me.btn_visibility_options.TextPaddingY = 0
        Me.btn_visibility_options.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_visibility_options, g.av(1018899376))
        '
        'os_MaximumUpperVisibility
        '
        Me.os_MaximumUpperVisibility.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumUpperVisibility.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumUpperVisibility.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumUpperVisibility.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumUpperVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumUpperVisibility.IndentHeight = 6
        Me.os_MaximumUpperVisibility.IndentWidth = 6
        Me.os_MaximumUpperVisibility.LargeChange = 2
        Me.os_MaximumUpperVisibility.Location = New System.Drawing.Point(5, 247)
        Me.os_MaximumUpperVisibility.Maximum = 200
        Me.os_MaximumUpperVisibility.Minimum = 0
        Me.os_MaximumUpperVisibility.Name = g.av(1018899431)
        Me.os_MaximumUpperVisibility.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumUpperVisibility.Size = New System.Drawing.Size(396, 40)
        Me.os_MaximumUpperVisibility.SmallChange = 1
        Me.os_MaximumUpperVisibility.TabIndex = 87
        Me.os_MaximumUpperVisibility.Text = g.av(1018899399)
        Me.os_MaximumUpperVisibility.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumUpperVisibility.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumUpperVisibility.TickFrequency = 25
        Me.os_MaximumUpperVisibility.TickHeight = 4
        Me.os_MaximumUpperVisibility.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumUpperVisibility, g.av(1018899418))
        Me.os_MaximumUpperVisibility.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumUpperVisibility.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumUpperVisibility.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumUpperVisibility.TrackLineHeight = 3
        Me.os_MaximumUpperVisibility.Value = 5
        '
        'os_MinimumVisibility
        '
        Me.os_MinimumVisibility.BackColor = System.Drawing.Color.Transparent
        Me.os_MinimumVisibility.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MinimumVisibility.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MinimumVisibility.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MinimumVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumVisibility.IndentHeight = 6
        Me.os_MinimumVisibility.IndentWidth = 6
        Me.os_MinimumVisibility.LargeChange = 2
        Me.os_MinimumVisibility.Location = New System.Drawing.Point(5, 143)
        Me.os_MinimumVisibility.Maximum = 200
        Me.os_MinimumVisibility.Minimum = 0
        Me.os_MinimumVisibility.Name = g.av(1018899320)
        Me.os_MinimumVisibility.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MinimumVisibility.Size = New System.Drawing.Size(396, 40)
        Me.os_MinimumVisibility.SmallChange = 1
        Me.os_MinimumVisibility.TabIndex = 81
        Me.os_MinimumVisibility.Text = g.av(1018899285)
        Me.os_MinimumVisibility.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MinimumVisibility.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumVisibility.TickFrequency = 25
        Me.os_MinimumVisibility.TickHeight = 4
        Me.os_MinimumVisibility.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MinimumVisibility, g.av(1018899112))
        Me.os_MinimumVisibility.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MinimumVisibility.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MinimumVisibility.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MinimumVisibility.TrackLineHeight = 3
        Me.os_MinimumVisibility.Value = 5
        '
        'os_MaximumVisibility
        '
        Me.os_MaximumVisibility.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumVisibility.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumVisibility.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumVisibility.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumVisibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumVisibility.IndentHeight = 6
        Me.os_MaximumVisibility.IndentWidth = 6
        Me.os_MaximumVisibility.LargeChange = 2
        Me.os_MaximumVisibility.Location = New System.Drawing.Point(5, 196)
        Me.os_MaximumVisibility.Maximum = 200
        Me.os_MaximumVisibility.Minimum = 0
        Me.os_MaximumVisibility.Name = g.av(1018899103)
        Me.os_MaximumVisibility.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumVisibility.Size = New System.Drawing.Size(396, 40)
        Me.os_MaximumVisibility.SmallChange = 1
        Me.os_MaximumVisibility.TabIndex = 84
        Me.os_MaximumVisibility.Text = g.av(1018899399)
        Me.os_MaximumVisibility.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumVisibility.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumVisibility.TickFrequency = 25
        Me.os_MaximumVisibility.TickHeight = 4
        Me.os_MaximumVisibility.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumVisibility, g.av(1018899188))
        Me.os_MaximumVisibility.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumVisibility.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumVisibility.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumVisibility.TrackLineHeight = 3
        Me.os_MaximumVisibility.Value = 5
        '
        'os_MinimumWindTurbulence
        '
        Me.os_MinimumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.os_MinimumWindTurbulence.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MinimumWindTurbulence.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MinimumWindTurbulence.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MinimumWindTurbulence.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumWindTurbulence.IndentHeight = 6
        Me.os_MinimumWindTurbulence.IndentWidth = 6
        Me.os_MinimumWindTurbulence.LargeChange = 2
        Me.os_MinimumWindTurbulence.Location = New System.Drawing.Point(6, 210)
        Me.os_MinimumWindTurbulence.Maximum = 100
        Me.os_MinimumWindTurbulence.Minimum = 0
        Me.os_MinimumWindTurbulence.Name = g.av(1018898954)
        Me.os_MinimumWindTurbulence.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MinimumWindTurbulence.Size = New System.Drawing.Size(389, 38)
        Me.os_MinimumWindTurbulence.SmallChange = 1
        Me.os_MinimumWindTurbulence.TabIndex = 94
        Me.os_MinimumWindTurbulence.Text = g.av(1018899051)
        Me.os_MinimumWindTurbulence.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MinimumWindTurbulence.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumWindTurbulence.TickFrequency = 10
        Me.os_MinimumWindTurbulence.TickHeight = 2
        Me.os_MinimumWindTurbulence.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MinimumWindTurbulence, g.av(1018899070))
        Me.os_MinimumWindTurbulence.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MinimumWindTurbulence.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MinimumWindTurbulence.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MinimumWindTurbulence.TrackLineHeight = 3
        Me.os_MinimumWindTurbulence.Value = 5
        '
        'os_MinimumWindShear
        '
        Me.os_MinimumWindShear.BackColor = System.Drawing.Color.Transparent
        Me.os_MinimumWindShear.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MinimumWindShear.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MinimumWindShear.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MinimumWindShear.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumWindShear.IndentHeight = 6
        Me.os_MinimumWindShear.IndentWidth = 6
        Me.os_MinimumWindShear.LargeChange = 2
        Me.os_MinimumWindShear.Location = New System.Drawing.Point(6, 351)
        Me.os_MinimumWindShear.Maximum = 100
        Me.os_MinimumWindShear.Minimum = 0
        Me.os_MinimumWindShear.Name = g.av(1018910135)
        Me.os_MinimumWindShear.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MinimumWindShear.Size = New System.Drawing.Size(389, 38)
        Me.os_MinimumWindShear.SmallChange = 1
        Me.os_MinimumWindShear.TabIndex = 100
        Me.os_MinimumWindShear.Text = g.av(1018910093)
        Me.os_MinimumWindShear.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MinimumWindShear.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MinimumWindShear.TickFrequency = 10
        Me.os_MinimumWindShear.TickHeight = 2
        Me.os_MinimumWindShear.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MinimumWindShear, g.av(1018910176))
        Me.os_MinimumWindShear.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MinimumWindShear.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MinimumWindShear.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MinimumWindShear.TrackLineHeight = 3
        Me.os_MinimumWindShear.Value = 5
        '
        'os_MaximumWindShear
        '
        Me.os_MaximumWindShear.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumWindShear.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumWindShear.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumWindShear.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumWindShear.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumWindShear.IndentHeight = 6
        Me.os_MaximumWindShear.IndentWidth = 6
        Me.os_MaximumWindShear.LargeChange = 2
        Me.os_MaximumWindShear.Location = New System.Drawing.Point(6, 422)
        Me.os_MaximumWindShear.Maximum = 100
        Me.os_MaximumWindShear.Minimum = 0
        Me.os_MaximumWindShear.Name = g.av(1018910012)
        Me.os_MaximumWindShear.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumWindShear.Size = New System.Drawing.Size(389, 38)
        Me.os_MaximumWindShear.SmallChange = 1
        Me.os_MaximumWindShear.TabIndex = 103
        Me.os_MaximumWindShear.Text = g.av(1018909978)
        Me.os_MaximumWindShear.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumWindShear.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumWindShear.TickFrequency = 10
        Me.os_MaximumWindShear.TickHeight = 2
        Me.os_MaximumWindShear.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumWindShear, g.av(1018910061))
        Me.os_MaximumWindShear.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumWindShear.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumWindShear.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumWindShear.TrackLineHeight = 3
        Me.os_MaximumWindShear.Value = 5
        '
        'os_MaximumSurfaceWind
        '
        Me.os_MaximumSurfaceWind.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumSurfaceWind.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumSurfaceWind.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumSurfaceWind.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumSurfaceWind.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumSurfaceWind.IndentHeight = 6
        Me.os_MaximumSurfaceWind.IndentWidth = 6
        Me.os_MaximumSurfaceWind.LargeChange = 2
        Me.os_MaximumSurfaceWind.Location = New System.Drawing.Point(6, 141)
        Me.os_MaximumSurfaceWind.Maximum = 200
        Me.os_MaximumSurfaceWind.Minimum = 0
        Me.os_MaximumSurfaceWind.Name = g.av(1018909833)
        Me.os_MaximumSurfaceWind.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumSurfaceWind.Size = New System.Drawing.Size(389, 38)
        Me.os_MaximumSurfaceWind.SmallChange = 1
        Me.os_MaximumSurfaceWind.TabIndex = 106
        Me.os_MaximumSurfaceWind.Text = g.av(1018909925)
        Me.os_MaximumSurfaceWind.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumSurfaceWind.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumSurfaceWind.TickFrequency = 25
        Me.os_MaximumSurfaceWind.TickHeight = 2
        Me.os_MaximumSurfaceWind.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumSurfaceWind, g.av(1018909944))
        Me.os_MaximumSurfaceWind.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumSurfaceWind.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumSurfaceWind.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumSurfaceWind.TrackLineHeight = 3
        Me.os_MaximumSurfaceWind.Value = 5
        '
        'os_MaximumWindTurbulence
        '
        Me.os_MaximumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumWindTurbulence.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumWindTurbulence.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumWindTurbulence.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumWindTurbulence.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumWindTurbulence.IndentHeight = 6
        Me.os_MaximumWindTurbulence.IndentWidth = 6
        Me.os_MaximumWindTurbulence.LargeChange = 2
        Me.os_MaximumWindTurbulence.Location = New System.Drawing.Point(6, 279)
        Me.os_MaximumWindTurbulence.Maximum = 100
        Me.os_MaximumWindTurbulence.Minimum = 0
        Me.os_MaximumWindTurbulence.Name = g.av(1018909751)
        Me.os_MaximumWindTurbulence.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumWindTurbulence.Size = New System.Drawing.Size(389, 38)
        Me.os_MaximumWindTurbulence.SmallChange = 1
        Me.os_MaximumWindTurbulence.TabIndex = 97
        Me.os_MaximumWindTurbulence.Text = g.av(1018909712)
        Me.os_MaximumWindTurbulence.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumWindTurbulence.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumWindTurbulence.TickFrequency = 10
        Me.os_MaximumWindTurbulence.TickHeight = 2
        Me.os_MaximumWindTurbulence.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumWindTurbulence, g.av(1018909803))
        Me.os_MaximumWindTurbulence.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumWindTurbulence.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumWindTurbulence.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumWindTurbulence.TrackLineHeight = 3
        Me.os_MaximumWindTurbulence.Value = 5
        '
        'os_stratuscloudoccurrence
        '
        Me.os_stratuscloudoccurrence.BackColor = System.Drawing.Color.Transparent
        Me.os_stratuscloudoccurrence.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_stratuscloudoccurrence.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_stratuscloudoccurrence.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_stratuscloudoccurrence.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_stratuscloudoccurrence.IndentHeight = 6
        Me.os_stratuscloudoccurrence.IndentWidth = 6
        Me.os_stratuscloudoccurrence.LargeChange = 2
        Me.os_stratuscloudoccurrence.Location = New System.Drawing.Point(5, 417)
        Me.os_stratuscloudoccurrence.Maximum = 100
        Me.os_stratuscloudoccurrence.Minimum = 0
        Me.os_stratuscloudoccurrence.Name = g.av(1018910631)
        Me.os_stratuscloudoccurrence.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_stratuscloudoccurrence.Size = New System.Drawing.Size(390, 38)
        Me.os_stratuscloudoccurrence.SmallChange = 1
        Me.os_stratuscloudoccurrence.TabIndex = 108
        Me.os_stratuscloudoccurrence.Text = g.av(1018910599)
        Me.os_stratuscloudoccurrence.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_stratuscloudoccurrence.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_stratuscloudoccurrence.TickFrequency = 10
        Me.os_stratuscloudoccurrence.TickHeight = 2
        Me.os_stratuscloudoccurrence.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_stratuscloudoccurrence, g.av(1018910619))
        Me.os_stratuscloudoccurrence.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_stratuscloudoccurrence.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_stratuscloudoccurrence.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_stratuscloudoccurrence.TrackLineHeight = 3
        Me.os_stratuscloudoccurrence.Value = 25
        '
        'os_MaximumCloudIcing
        '
        Me.os_MaximumCloudIcing.BackColor = System.Drawing.Color.Transparent
        Me.os_MaximumCloudIcing.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_MaximumCloudIcing.BorderStyle = CType(0, HiFiSimControls.HiFiBorderStyle)
        Me.os_MaximumCloudIcing.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_MaximumCloudIcing.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumCloudIcing.IndentHeight = 6
        Me.os_MaximumCloudIcing.IndentWidth = 6
        Me.os_MaximumCloudIcing.LargeChange = 2
        Me.os_MaximumCloudIcing.Location = New System.Drawing.Point(5, 219)
        Me.os_MaximumCloudIcing.Maximum = 100
        Me.os_MaximumCloudIcing.Minimum = 0
        Me.os_MaximumCloudIcing.Name = g.av(1018910509)
        Me.os_MaximumCloudIcing.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_MaximumCloudIcing.Size = New System.Drawing.Size(390, 38)
        Me.os_MaximumCloudIcing.SmallChange = 1
        Me.os_MaximumCloudIcing.TabIndex = 99
        Me.os_MaximumCloudIcing.Text = g.av(1018910474)
        Me.os_MaximumCloudIcing.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_MaximumCloudIcing.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_MaximumCloudIcing.TickFrequency = 10
        Me.os_MaximumCloudIcing.TickHeight = 2
        Me.os_MaximumCloudIcing.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_MaximumCloudIcing, g.av(1018910494))
        Me.os_MaximumCloudIcing.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_MaximumCloudIcing.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_MaximumCloudIcing.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_MaximumCloudIcing.TrackLineHeight = 3
        Me.os_MaximumCloudIcing.Value = 5
        '
        'os_MinimumCloudIcing
        '
        Me.os_MinimumCloudIcing.BackColor = System.Drawing.Color.Transparent
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
