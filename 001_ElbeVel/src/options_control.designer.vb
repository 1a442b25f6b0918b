Partial Class options_control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(options_control))
        Me.pnl_optionsTab = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.option_dxtrunwayfeatures = New System.Windows.Forms.RadioButton()
        Me.option_32bitrunwayfeatures = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.option_1024waterwaves = New System.Windows.Forms.RadioButton()
        Me.option_512waterwaves = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.option_1024watercolor = New System.Windows.Forms.RadioButton()
        Me.option_512watercolor = New System.Windows.Forms.RadioButton()
        Me.option_256watercolor = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.option_2048cirrus = New System.Windows.Forms.RadioButton()
        Me.option_1024cirrus = New System.Windows.Forms.RadioButton()
        Me.option_512cirrus = New System.Windows.Forms.RadioButton()
        Me.gb_general = New System.Windows.Forms.GroupBox()
        Me.chk_LaunchFSXAfterThemeInstall = New System.Windows.Forms.CheckBox()
        Me.chk_ignoreSave = New System.Windows.Forms.CheckBox()
        Me.btn_Crypt = New HiFiSimControls.HiFiButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.option_DXTwaves = New System.Windows.Forms.RadioButton()
        Me.option_32bitwaves = New System.Windows.Forms.RadioButton()
        Me.gb_backup = New System.Windows.Forms.GroupBox()
        Me.btn_create_backup = New HiFiSimControls.HiFiButton()
        Me.btn_restore_backup = New HiFiSimControls.HiFiButton()
        Me.cbo_backup = New System.Windows.Forms.ComboBox()
        Me.gb_logging = New System.Windows.Forms.GroupBox()
        Me.btn_viewLog = New HiFiSimControls.HiFiButton()
        Me.btn_ValidateFiles = New HiFiSimControls.HiFiButton()
        Me.cbo_logs = New System.Windows.Forms.ComboBox()
        Me.gb_image_mode = New System.Windows.Forms.GroupBox()
        Me.option_dxt5 = New System.Windows.Forms.RadioButton()
        Me.option_32bit = New System.Windows.Forms.RadioButton()
        Me.gb_bitmap_size = New System.Windows.Forms.GroupBox()
        Me.option_4096 = New System.Windows.Forms.RadioButton()
        Me.option_2048 = New System.Windows.Forms.RadioButton()
        Me.option_1024 = New System.Windows.Forms.RadioButton()
        Me.option_512 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_InstallWxInfluenced = New HiFiSimControls.HiFiButton()
        Me.btn_optionsTab = New HiFiSimControls.HiFiButton()
        Me.pnl_AdvancedSaveTab = New System.Windows.Forms.Panel()
        Me.btn_SelectAll = New HiFiSimControls.HiFiButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_DeslectAll = New HiFiSimControls.HiFiButton()
        Me.chk_SkyNight = New System.Windows.Forms.CheckBox()
        Me.lbl_Clouds = New System.Windows.Forms.Label()
        Me.chk_SkyDusk = New System.Windows.Forms.CheckBox()
        Me.chk_Cirrus = New System.Windows.Forms.CheckBox()
        Me.chk_SkyDay = New System.Windows.Forms.CheckBox()
        Me.chk_Clouds3D = New System.Windows.Forms.CheckBox()
        Me.chk_Concrete_Features = New System.Windows.Forms.CheckBox()
        Me.chk_SkyDawn = New System.Windows.Forms.CheckBox()
        Me.chk_Asphalt_Features = New System.Windows.Forms.CheckBox()
        Me.lbl_Sky = New System.Windows.Forms.Label()
        Me.chk_Flare = New System.Windows.Forms.CheckBox()
        Me.chk_Water_Waves = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Water = New System.Windows.Forms.Label()
        Me.chk_Lightning = New System.Windows.Forms.CheckBox()
        Me.chk_Water_Color_Inland_blue = New System.Windows.Forms.CheckBox()
        Me.chk_Water_Color_Tropical = New System.Windows.Forms.CheckBox()
        Me.chk_Sun = New System.Windows.Forms.CheckBox()
        Me.chk_Water_Color_Ocean = New System.Windows.Forms.CheckBox()
        Me.lbl_SunMoon = New System.Windows.Forms.Label()
        Me.chk_Water_Color_Inland_brown = New System.Windows.Forms.CheckBox()
        Me.chk_Moon = New System.Windows.Forms.CheckBox()
        Me.chk_Rail = New System.Windows.Forms.CheckBox()
        Me.chk_Asphalt_Rwy = New System.Windows.Forms.CheckBox()
        Me.chk_Roads_Hw = New System.Windows.Forms.CheckBox()
        Me.lbl_AirportTextures = New System.Windows.Forms.Label()
        Me.lbl_Roads = New System.Windows.Forms.Label()
        Me.chk_Asphalt_Rwy_HW = New System.Windows.Forms.CheckBox()
        Me.chk_Roads = New System.Windows.Forms.CheckBox()
        Me.chk_Concrete_Rwy = New System.Windows.Forms.CheckBox()
        Me.chk_thunderstorms = New System.Windows.Forms.CheckBox()
        Me.chk_Concrete_Rwy_HW = New System.Windows.Forms.CheckBox()
        Me.chk_external_precip = New System.Windows.Forms.CheckBox()
        Me.chk_Rwy_Markings = New System.Windows.Forms.CheckBox()
        Me.chk_cockpit_precip = New System.Windows.Forms.CheckBox()
        Me.chk_Rwy_Bump = New System.Windows.Forms.CheckBox()
        Me.chk_spot = New System.Windows.Forms.CheckBox()
        Me.chk_Asphalt_Twy = New System.Windows.Forms.CheckBox()
        Me.chk_strobe = New System.Windows.Forms.CheckBox()
        Me.chk_Concrete_Twy = New System.Windows.Forms.CheckBox()
        Me.lbl_lights = New System.Windows.Forms.Label()
        Me.chk_Taxiway_Markings = New System.Windows.Forms.CheckBox()
        Me.chk_halo = New System.Windows.Forms.CheckBox()
        Me.chk_Airport_Signs = New System.Windows.Forms.CheckBox()
        Me.chk_Parking = New System.Windows.Forms.CheckBox()
        Me.btn_AdvancedSaveTab = New HiFiSimControls.HiFiButton()
        Me.pnl_optionsTab.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gb_general.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_backup.SuspendLayout()
        Me.gb_logging.SuspendLayout()
        Me.gb_image_mode.SuspendLayout()
        Me.gb_bitmap_size.SuspendLayout()
        Me.pnl_AdvancedSaveTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_optionsTab
        '
        Me.pnl_optionsTab.BackColor = System.Drawing.Color.Transparent
        Me.pnl_optionsTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnl_optionsTab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_optionsTab.Controls.Add(Me.GroupBox5)
        Me.pnl_optionsTab.Controls.Add(Me.GroupBox4)
        Me.pnl_optionsTab.Controls.Add(Me.GroupBox3)
        Me.pnl_optionsTab.Controls.Add(Me.GroupBox2)
        Me.pnl_optionsTab.Controls.Add(Me.gb_general)
        Me.pnl_optionsTab.Controls.Add(Me.btn_Crypt)
        Me.pnl_optionsTab.Controls.Add(Me.GroupBox1)
        Me.pnl_optionsTab.Controls.Add(Me.gb_backup)
        Me.pnl_optionsTab.Controls.Add(Me.gb_logging)
        Me.pnl_optionsTab.Controls.Add(Me.gb_image_mode)
        Me.pnl_optionsTab.Controls.Add(Me.gb_bitmap_size)
        Me.pnl_optionsTab.Controls.Add(Me.Label9)
        Me.pnl_optionsTab.Location = New System.Drawing.Point(38, 62)
        Me.pnl_optionsTab.Name = "pnl_optionsTab"
        Me.pnl_optionsTab.Size = New System.Drawing.Size(777, 450)
        Me.pnl_optionsTab.TabIndex = 162
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.option_dxtrunwayfeatures)
        Me.GroupBox5.Controls.Add(Me.option_32bitrunwayfeatures)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox5.Location = New System.Drawing.Point(207, 187)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(163, 115)
        Me.GroupBox5.TabIndex = 89
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Runway Features Quality"
        '
        'option_dxtrunwayfeatures
        '
        Me.option_dxtrunwayfeatures.AutoSize = True
        Me.option_dxtrunwayfeatures.Checked = True
        Me.option_dxtrunwayfeatures.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_dxtrunwayfeatures.ForeColor = System.Drawing.Color.White
        Me.option_dxtrunwayfeatures.Location = New System.Drawing.Point(29, 21)
        Me.option_dxtrunwayfeatures.Name = "option_dxtrunwayfeatures"
        Me.option_dxtrunwayfeatures.Size = New System.Drawing.Size(123, 18)
        Me.option_dxtrunwayfeatures.TabIndex = 87
        Me.option_dxtrunwayfeatures.TabStop = True
        Me.option_dxtrunwayfeatures.Text = "DXT1 (Compressed)"
        Me.option_dxtrunwayfeatures.UseVisualStyleBackColor = True
        '
        'option_32bitrunwayfeatures
        '
        Me.option_32bitrunwayfeatures.AutoSize = True
        Me.option_32bitrunwayfeatures.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_32bitrunwayfeatures.ForeColor = System.Drawing.Color.White
        Me.option_32bitrunwayfeatures.Location = New System.Drawing.Point(29, 41)
        Me.option_32bitrunwayfeatures.Name = "option_32bitrunwayfeatures"
        Me.option_32bitrunwayfeatures.Size = New System.Drawing.Size(77, 18)
        Me.option_32bitrunwayfeatures.TabIndex = 86
        Me.option_32bitrunwayfeatures.Text = "32 Bit (HD)"
        Me.option_32bitrunwayfeatures.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.option_1024waterwaves)
        Me.GroupBox4.Controls.Add(Me.option_512waterwaves)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox4.Location = New System.Drawing.Point(601, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(163, 111)
        Me.GroupBox4.TabIndex = 90
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Water Waves Resolution"
        '
        'option_1024waterwaves
        '
        Me.option_1024waterwaves.AutoSize = True
        Me.option_1024waterwaves.Checked = True
        Me.option_1024waterwaves.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_1024waterwaves.ForeColor = System.Drawing.Color.White
        Me.option_1024waterwaves.Location = New System.Drawing.Point(31, 41)
        Me.option_1024waterwaves.Name = "option_1024waterwaves"
        Me.option_1024waterwaves.Size = New System.Drawing.Size(85, 18)
        Me.option_1024waterwaves.TabIndex = 88
        Me.option_1024waterwaves.TabStop = True
        Me.option_1024waterwaves.Text = "1024 x 1024"
        Me.option_1024waterwaves.UseVisualStyleBackColor = True
        '
        'option_512waterwaves
        '
        Me.option_512waterwaves.AutoSize = True
        Me.option_512waterwaves.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_512waterwaves.ForeColor = System.Drawing.Color.White
        Me.option_512waterwaves.Location = New System.Drawing.Point(31, 21)
        Me.option_512waterwaves.Name = "option_512waterwaves"
        Me.option_512waterwaves.Size = New System.Drawing.Size(73, 18)
        Me.option_512waterwaves.TabIndex = 87
        Me.option_512waterwaves.Text = "512 x 512"
        Me.option_512waterwaves.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.option_1024watercolor)
        Me.GroupBox3.Controls.Add(Me.option_512watercolor)
        Me.GroupBox3.Controls.Add(Me.option_256watercolor)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox3.Location = New System.Drawing.Point(404, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(163, 111)
        Me.GroupBox3.TabIndex = 89
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Water Color Resolution"
        '
        'option_1024watercolor
        '
        Me.option_1024watercolor.AutoSize = True
        Me.option_1024watercolor.Checked = True
        Me.option_1024watercolor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_1024watercolor.ForeColor = System.Drawing.Color.White
        Me.option_1024watercolor.Location = New System.Drawing.Point(29, 61)
        Me.option_1024watercolor.Name = "option_1024watercolor"
        Me.option_1024watercolor.Size = New System.Drawing.Size(85, 18)
        Me.option_1024watercolor.TabIndex = 88
        Me.option_1024watercolor.TabStop = True
        Me.option_1024watercolor.Text = "1024 x 1024"
        Me.option_1024watercolor.UseVisualStyleBackColor = True
        '
        'option_512watercolor
        '
        Me.option_512watercolor.AutoSize = True
        Me.option_512watercolor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_512watercolor.ForeColor = System.Drawing.Color.White
        Me.option_512watercolor.Location = New System.Drawing.Point(29, 41)
        Me.option_512watercolor.Name = "option_512watercolor"
        Me.option_512watercolor.Size = New System.Drawing.Size(73, 18)
        Me.option_512watercolor.TabIndex = 87
        Me.option_512watercolor.Text = "512 x 512"
        Me.option_512watercolor.UseVisualStyleBackColor = True
        '
        'option_256watercolor
        '
        Me.option_256watercolor.AutoSize = True
        Me.option_256watercolor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_256watercolor.ForeColor = System.Drawing.Color.White
        Me.option_256watercolor.Location = New System.Drawing.Point(29, 21)
        Me.option_256watercolor.Name = "option_256watercolor"
        Me.option_256watercolor.Size = New System.Drawing.Size(73, 18)
        Me.option_256watercolor.TabIndex = 86
        Me.option_256watercolor.Text = "256 x 256"
        Me.option_256watercolor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.option_2048cirrus)
        Me.GroupBox2.Controls.Add(Me.option_1024cirrus)
        Me.GroupBox2.Controls.Add(Me.option_512cirrus)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox2.Location = New System.Drawing.Point(207, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(163, 111)
        Me.GroupBox2.TabIndex = 89
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cirrus Resolution"
        '
        'option_2048cirrus
        '
        Me.option_2048cirrus.AutoSize = True
        Me.option_2048cirrus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_2048cirrus.ForeColor = System.Drawing.Color.White
        Me.option_2048cirrus.Location = New System.Drawing.Point(29, 61)
        Me.option_2048cirrus.Name = "option_2048cirrus"
        Me.option_2048cirrus.Size = New System.Drawing.Size(85, 18)
        Me.option_2048cirrus.TabIndex = 87
        Me.option_2048cirrus.Text = "2048 x 2048"
        Me.option_2048cirrus.UseVisualStyleBackColor = True
        '
        'option_1024cirrus
        '
        Me.option_1024cirrus.AutoSize = True
        Me.option_1024cirrus.Checked = True
        Me.option_1024cirrus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_1024cirrus.ForeColor = System.Drawing.Color.White
        Me.option_1024cirrus.Location = New System.Drawing.Point(29, 41)
        Me.option_1024cirrus.Name = "option_1024cirrus"
        Me.option_1024cirrus.Size = New System.Drawing.Size(85, 18)
        Me.option_1024cirrus.TabIndex = 86
        Me.option_1024cirrus.TabStop = True
        Me.option_1024cirrus.Text = "1024 x 1024"
        Me.option_1024cirrus.UseVisualStyleBackColor = True
        '
        'option_512cirrus
        '
        Me.option_512cirrus.AutoSize = True
        Me.option_512cirrus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_512cirrus.ForeColor = System.Drawing.Color.White
        Me.option_512cirrus.Location = New System.Drawing.Point(29, 21)
        Me.option_512cirrus.Name = "option_512cirrus"
        Me.option_512cirrus.Size = New System.Drawing.Size(73, 18)
        Me.option_512cirrus.TabIndex = 83
        Me.option_512cirrus.Text = "512 x 512"
        Me.option_512cirrus.UseVisualStyleBackColor = True
        '
        'gb_general
        '
        Me.gb_general.Controls.Add(Me.chk_LaunchFSXAfterThemeInstall)
        Me.gb_general.Controls.Add(Me.chk_ignoreSave)
        Me.gb_general.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_general.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.gb_general.Location = New System.Drawing.Point(601, 187)
        Me.gb_general.Name = "gb_general"
        Me.gb_general.Size = New System.Drawing.Size(163, 115)
        Me.gb_general.TabIndex = 83
        Me.gb_general.TabStop = False
        Me.gb_general.Text = "General Options"
        '
        'chk_LaunchFSXAfterThemeInstall
        '
        Me.chk_LaunchFSXAfterThemeInstall.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_LaunchFSXAfterThemeInstall.ForeColor = System.Drawing.Color.White
        Me.chk_LaunchFSXAfterThemeInstall.Location = New System.Drawing.Point(27, 54)
        Me.chk_LaunchFSXAfterThemeInstall.Name = "chk_LaunchFSXAfterThemeInstall"
        Me.chk_LaunchFSXAfterThemeInstall.Size = New System.Drawing.Size(116, 37)
        Me.chk_LaunchFSXAfterThemeInstall.TabIndex = 87
        Me.chk_LaunchFSXAfterThemeInstall.Text = "Launch FSX After Theme Install"
        Me.chk_LaunchFSXAfterThemeInstall.UseVisualStyleBackColor = True
        '
        'chk_ignoreSave
        '
        Me.chk_ignoreSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_ignoreSave.ForeColor = System.Drawing.Color.White
        Me.chk_ignoreSave.Location = New System.Drawing.Point(27, 12)
        Me.chk_ignoreSave.Name = "chk_ignoreSave"
        Me.chk_ignoreSave.Size = New System.Drawing.Size(114, 39)
        Me.chk_ignoreSave.TabIndex = 85
        Me.chk_ignoreSave.Text = "Don't remind me to save changes"
        Me.chk_ignoreSave.UseVisualStyleBackColor = True
        '
        'btn_Crypt
        '
        Me.btn_Crypt.BackColor = System.Drawing.Color.Transparent
        Me.btn_Crypt.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Crypt.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Crypt.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Crypt.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Crypt.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Crypt.ButtonImageDisabled = CType(resources.GetObject("btn_Crypt.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Crypt.ButtonImageDown = CType(resources.GetObject("btn_Crypt.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Crypt.ButtonImageNormal = CType(resources.GetObject("btn_Crypt.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Crypt.ButtonImageOver = CType(resources.GetObject("btn_Crypt.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Crypt.ButtonShadowOffset = 0
        Me.btn_Crypt.ButtonStyleIsImage = True
        Me.btn_Crypt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Crypt.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Crypt.IconImage = Nothing
        Me.btn_Crypt.IconPaddingX = 0
        Me.btn_Crypt.IconPaddingY = 0
        Me.btn_Crypt.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_Crypt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Crypt.ImagePaddingX = 0
        Me.btn_Crypt.ImagePaddingY = 0
        Me.btn_Crypt.Location = New System.Drawing.Point(598, 6)
        Me.btn_Crypt.Name = "btn_Crypt"
        Me.btn_Crypt.Size = New System.Drawing.Size(116, 37)
        Me.btn_Crypt.SizeToLabel = False
        Me.btn_Crypt.TabIndex = 335
        Me.btn_Crypt.Text = "Crypt All"
        Me.btn_Crypt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Crypt.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Crypt.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Crypt.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Crypt.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Crypt.TextPaddingX = 0
        Me.btn_Crypt.TextPaddingY = 0
        Me.btn_Crypt.TextShadowOffset = 0
        Me.btn_Crypt.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.option_DXTwaves)
        Me.GroupBox1.Controls.Add(Me.option_32bitwaves)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox1.Location = New System.Drawing.Point(404, 187)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(163, 115)
        Me.GroupBox1.TabIndex = 88
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Water Waves Image Quality"
        '
        'option_DXTwaves
        '
        Me.option_DXTwaves.AutoSize = True
        Me.option_DXTwaves.Checked = True
        Me.option_DXTwaves.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_DXTwaves.ForeColor = System.Drawing.Color.White
        Me.option_DXTwaves.Location = New System.Drawing.Point(29, 21)
        Me.option_DXTwaves.Name = "option_DXTwaves"
        Me.option_DXTwaves.Size = New System.Drawing.Size(123, 18)
        Me.option_DXTwaves.TabIndex = 87
        Me.option_DXTwaves.TabStop = True
        Me.option_DXTwaves.Text = "DXT1 (Compressed)"
        Me.option_DXTwaves.UseVisualStyleBackColor = True
        '
        'option_32bitwaves
        '
        Me.option_32bitwaves.AutoSize = True
        Me.option_32bitwaves.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_32bitwaves.ForeColor = System.Drawing.Color.White
        Me.option_32bitwaves.Location = New System.Drawing.Point(29, 41)
        Me.option_32bitwaves.Name = "option_32bitwaves"
        Me.option_32bitwaves.Size = New System.Drawing.Size(77, 18)
        Me.option_32bitwaves.TabIndex = 86
        Me.option_32bitwaves.Text = "32 Bit (HD)"
        Me.option_32bitwaves.UseVisualStyleBackColor = True
        '
        'gb_backup
        '
        Me.gb_backup.Controls.Add(Me.btn_create_backup)
        Me.gb_backup.Controls.Add(Me.btn_restore_backup)
        Me.gb_backup.Controls.Add(Me.cbo_backup)
        Me.gb_backup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_backup.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.gb_backup.Location = New System.Drawing.Point(11, 330)
        Me.gb_backup.Name = "gb_backup"
        Me.gb_backup.Size = New System.Drawing.Size(359, 100)
        Me.gb_backup.TabIndex = 84
        Me.gb_backup.TabStop = False
        Me.gb_backup.Text = "Backup Options"
        '
        'btn_create_backup
        '
        Me.btn_create_backup.BackColor = System.Drawing.Color.Transparent
        Me.btn_create_backup.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_create_backup.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_create_backup.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_create_backup.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_create_backup.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_create_backup.ButtonImageDisabled = CType(resources.GetObject("btn_create_backup.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_create_backup.ButtonImageDown = CType(resources.GetObject("btn_create_backup.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_create_backup.ButtonImageNormal = CType(resources.GetObject("btn_create_backup.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_create_backup.ButtonImageOver = CType(resources.GetObject("btn_create_backup.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_create_backup.ButtonShadowOffset = 0
        Me.btn_create_backup.ButtonStyleIsImage = True
        Me.btn_create_backup.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_create_backup.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_create_backup.IconImage = Nothing
        Me.btn_create_backup.IconPaddingX = 0
        Me.btn_create_backup.IconPaddingY = 0
        Me.btn_create_backup.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_create_backup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_create_backup.ImagePaddingX = 0
        Me.btn_create_backup.ImagePaddingY = 0
        Me.btn_create_backup.Location = New System.Drawing.Point(194, 54)
        Me.btn_create_backup.Name = "btn_create_backup"
        Me.btn_create_backup.Size = New System.Drawing.Size(116, 37)
        Me.btn_create_backup.SizeToLabel = False
        Me.btn_create_backup.TabIndex = 333
        Me.btn_create_backup.Text = "Create Backup"
        Me.btn_create_backup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_create_backup.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_create_backup.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_create_backup.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_create_backup.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_create_backup.TextPaddingX = 0
        Me.btn_create_backup.TextPaddingY = 0
        Me.btn_create_backup.TextShadowOffset = 0
        '
        'btn_restore_backup
        '
        Me.btn_restore_backup.BackColor = System.Drawing.Color.Transparent
        Me.btn_restore_backup.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_restore_backup.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_restore_backup.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_restore_backup.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_restore_backup.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_restore_backup.ButtonImageDisabled = CType(resources.GetObject("btn_restore_backup.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_restore_backup.ButtonImageDown = CType(resources.GetObject("btn_restore_backup.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_restore_backup.ButtonImageNormal = CType(resources.GetObject("btn_restore_backup.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_restore_backup.ButtonImageOver = CType(resources.GetObject("btn_restore_backup.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_restore_backup.ButtonShadowOffset = 0
        Me.btn_restore_backup.ButtonStyleIsImage = True
        Me.btn_restore_backup.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_restore_backup.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_restore_backup.IconImage = Nothing
        Me.btn_restore_backup.IconPaddingX = 0
        Me.btn_restore_backup.IconPaddingY = 0
        Me.btn_restore_backup.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_restore_backup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_restore_backup.ImagePaddingX = 0
        Me.btn_restore_backup.ImagePaddingY = 0
        Me.btn_restore_backup.Location = New System.Drawing.Point(50, 54)
        Me.btn_restore_backup.Name = "btn_restore_backup"
        Me.btn_restore_backup.Size = New System.Drawing.Size(116, 37)
        Me.btn_restore_backup.SizeToLabel = False
        Me.btn_restore_backup.TabIndex = 332
        Me.btn_restore_backup.Text = "Restore Backup"
        Me.btn_restore_backup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_restore_backup.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_restore_backup.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_restore_backup.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_restore_backup.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_restore_backup.TextPaddingX = 0
        Me.btn_restore_backup.TextPaddingY = 0
        Me.btn_restore_backup.TextShadowOffset = 0
        '
        'cbo_backup
        '
        Me.cbo_backup.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_backup.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbo_backup.FormattingEnabled = True
        Me.cbo_backup.Location = New System.Drawing.Point(20, 27)
        Me.cbo_backup.Name = "cbo_backup"
        Me.cbo_backup.Size = New System.Drawing.Size(321, 21)
        Me.cbo_backup.TabIndex = 1
        '
        'gb_logging
        '
        Me.gb_logging.Controls.Add(Me.btn_viewLog)
        Me.gb_logging.Controls.Add(Me.btn_ValidateFiles)
        Me.gb_logging.Controls.Add(Me.cbo_logs)
        Me.gb_logging.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_logging.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.gb_logging.Location = New System.Drawing.Point(404, 330)
        Me.gb_logging.Name = "gb_logging"
        Me.gb_logging.Size = New System.Drawing.Size(360, 100)
        Me.gb_logging.TabIndex = 85
        Me.gb_logging.TabStop = False
        Me.gb_logging.Text = "View Graphics Logs"
        '
        'btn_viewLog
        '
        Me.btn_viewLog.BackColor = System.Drawing.Color.Transparent
        Me.btn_viewLog.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_viewLog.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_viewLog.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_viewLog.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_viewLog.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_viewLog.ButtonImageDisabled = CType(resources.GetObject("btn_viewLog.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_viewLog.ButtonImageDown = CType(resources.GetObject("btn_viewLog.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_viewLog.ButtonImageNormal = CType(resources.GetObject("btn_viewLog.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_viewLog.ButtonImageOver = CType(resources.GetObject("btn_viewLog.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_viewLog.ButtonShadowOffset = 0
        Me.btn_viewLog.ButtonStyleIsImage = True
        Me.btn_viewLog.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_viewLog.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_viewLog.IconImage = Nothing
        Me.btn_viewLog.IconPaddingX = 0
        Me.btn_viewLog.IconPaddingY = 0
        Me.btn_viewLog.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_viewLog.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_viewLog.ImagePaddingX = 0
        Me.btn_viewLog.ImagePaddingY = 0
        Me.btn_viewLog.Location = New System.Drawing.Point(194, 54)
        Me.btn_viewLog.Name = "btn_viewLog"
        Me.btn_viewLog.Size = New System.Drawing.Size(116, 37)
        Me.btn_viewLog.SizeToLabel = False
        Me.btn_viewLog.TabIndex = 334
        Me.btn_viewLog.Text = "View Log"
        Me.btn_viewLog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_viewLog.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_viewLog.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_viewLog.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_viewLog.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_viewLog.TextPaddingX = 0
        Me.btn_viewLog.TextPaddingY = 0
        Me.btn_viewLog.TextShadowOffset = 0
        '
        'btn_ValidateFiles
        '
        Me.btn_ValidateFiles.BackColor = System.Drawing.Color.Transparent
        Me.btn_ValidateFiles.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ValidateFiles.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_ValidateFiles.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_ValidateFiles.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ValidateFiles.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_ValidateFiles.ButtonImageDisabled = CType(resources.GetObject("btn_ValidateFiles.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_ValidateFiles.ButtonImageDown = CType(resources.GetObject("btn_ValidateFiles.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_ValidateFiles.ButtonImageNormal = CType(resources.GetObject("btn_ValidateFiles.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_ValidateFiles.ButtonImageOver = CType(resources.GetObject("btn_ValidateFiles.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_ValidateFiles.ButtonShadowOffset = 0
        Me.btn_ValidateFiles.ButtonStyleIsImage = True
        Me.btn_ValidateFiles.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ValidateFiles.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ValidateFiles.IconImage = Nothing
        Me.btn_ValidateFiles.IconPaddingX = 0
        Me.btn_ValidateFiles.IconPaddingY = 0
        Me.btn_ValidateFiles.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_ValidateFiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ValidateFiles.ImagePaddingX = 0
        Me.btn_ValidateFiles.ImagePaddingY = 0
        Me.btn_ValidateFiles.Location = New System.Drawing.Point(47, 54)
        Me.btn_ValidateFiles.Name = "btn_ValidateFiles"
        Me.btn_ValidateFiles.Size = New System.Drawing.Size(116, 37)
        Me.btn_ValidateFiles.SizeToLabel = False
        Me.btn_ValidateFiles.TabIndex = 333
        Me.btn_ValidateFiles.Text = "Check Files"
        Me.btn_ValidateFiles.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_ValidateFiles.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_ValidateFiles.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_ValidateFiles.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_ValidateFiles.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_ValidateFiles.TextPaddingX = 0
        Me.btn_ValidateFiles.TextPaddingY = 0
        Me.btn_ValidateFiles.TextShadowOffset = 0
        '
        'cbo_logs
        '
        Me.cbo_logs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_logs.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbo_logs.FormattingEnabled = True
        Me.cbo_logs.Location = New System.Drawing.Point(20, 27)
        Me.cbo_logs.Name = "cbo_logs"
        Me.cbo_logs.Size = New System.Drawing.Size(320, 21)
        Me.cbo_logs.TabIndex = 1
        '
        'gb_image_mode
        '
        Me.gb_image_mode.Controls.Add(Me.option_dxt5)
        Me.gb_image_mode.Controls.Add(Me.option_32bit)
        Me.gb_image_mode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_image_mode.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.gb_image_mode.Location = New System.Drawing.Point(10, 187)
        Me.gb_image_mode.Name = "gb_image_mode"
        Me.gb_image_mode.Size = New System.Drawing.Size(163, 115)
        Me.gb_image_mode.TabIndex = 81
        Me.gb_image_mode.TabStop = False
        Me.gb_image_mode.Text = "3D Cloud Image Quality"
        '
        'option_dxt5
        '
        Me.option_dxt5.AutoSize = True
        Me.option_dxt5.Checked = True
        Me.option_dxt5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_dxt5.ForeColor = System.Drawing.Color.White
        Me.option_dxt5.Location = New System.Drawing.Point(30, 21)
        Me.option_dxt5.Name = "option_dxt5"
        Me.option_dxt5.Size = New System.Drawing.Size(123, 18)
        Me.option_dxt5.TabIndex = 85
        Me.option_dxt5.TabStop = True
        Me.option_dxt5.Text = "DXT5 (Compressed)"
        Me.option_dxt5.UseVisualStyleBackColor = True
        '
        'option_32bit
        '
        Me.option_32bit.AutoSize = True
        Me.option_32bit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_32bit.ForeColor = System.Drawing.Color.White
        Me.option_32bit.Location = New System.Drawing.Point(30, 41)
        Me.option_32bit.Name = "option_32bit"
        Me.option_32bit.Size = New System.Drawing.Size(77, 18)
        Me.option_32bit.TabIndex = 84
        Me.option_32bit.Text = "32 Bit (HD)"
        Me.option_32bit.UseVisualStyleBackColor = True
        '
        'gb_bitmap_size
        '
        Me.gb_bitmap_size.Controls.Add(Me.option_4096)
        Me.gb_bitmap_size.Controls.Add(Me.option_2048)
        Me.gb_bitmap_size.Controls.Add(Me.option_1024)
        Me.gb_bitmap_size.Controls.Add(Me.option_512)
        Me.gb_bitmap_size.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gb_bitmap_size.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.gb_bitmap_size.Location = New System.Drawing.Point(10, 47)
        Me.gb_bitmap_size.Name = "gb_bitmap_size"
        Me.gb_bitmap_size.Size = New System.Drawing.Size(163, 111)
        Me.gb_bitmap_size.TabIndex = 80
        Me.gb_bitmap_size.TabStop = False
        Me.gb_bitmap_size.Text = "3D Cloud Resolution"
        '
        'option_4096
        '
        Me.option_4096.AutoSize = True
        Me.option_4096.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_4096.ForeColor = System.Drawing.Color.White
        Me.option_4096.Location = New System.Drawing.Point(30, 80)
        Me.option_4096.Name = "option_4096"
        Me.option_4096.Size = New System.Drawing.Size(85, 18)
        Me.option_4096.TabIndex = 88
        Me.option_4096.Text = "4096 x 4096"
        Me.option_4096.UseVisualStyleBackColor = True
        '
        'option_2048
        '
        Me.option_2048.AutoSize = True
        Me.option_2048.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_2048.ForeColor = System.Drawing.Color.White
        Me.option_2048.Location = New System.Drawing.Point(30, 61)
        Me.option_2048.Name = "option_2048"
        Me.option_2048.Size = New System.Drawing.Size(85, 18)
        Me.option_2048.TabIndex = 87
        Me.option_2048.Text = "2048 x 2048"
        Me.option_2048.UseVisualStyleBackColor = True
        '
        'option_1024
        '
        Me.option_1024.AutoSize = True
        Me.option_1024.Checked = True
        Me.option_1024.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_1024.ForeColor = System.Drawing.Color.White
        Me.option_1024.Location = New System.Drawing.Point(30, 41)
        Me.option_1024.Name = "option_1024"
        Me.option_1024.Size = New System.Drawing.Size(85, 18)
        Me.option_1024.TabIndex = 86
        Me.option_1024.TabStop = True
        Me.option_1024.Text = "1024 x 1024"
        Me.option_1024.UseVisualStyleBackColor = True
        '
        'option_512
        '
        Me.option_512.AutoSize = True
        Me.option_512.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option_512.ForeColor = System.Drawing.Color.White
        Me.option_512.Location = New System.Drawing.Point(30, 21)
        Me.option_512.Name = "option_512"
        Me.option_512.Size = New System.Drawing.Size(73, 18)
        Me.option_512.TabIndex = 83
        Me.option_512.Text = "512 x 512"
        Me.option_512.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label9.Location = New System.Drawing.Point(7, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(176, 22)
        Me.Label9.TabIndex = 77
        Me.Label9.Text = "Graphics Settings"
        '
        'btn_InstallWxInfluenced
        '
        Me.btn_InstallWxInfluenced.BackColor = System.Drawing.Color.Transparent
        Me.btn_InstallWxInfluenced.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallWxInfluenced.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_InstallWxInfluenced.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallWxInfluenced.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallWxInfluenced.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_InstallWxInfluenced.ButtonImageDisabled = CType(resources.GetObject("btn_InstallWxInfluenced.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_InstallWxInfluenced.ButtonImageDown = CType(resources.GetObject("btn_InstallWxInfluenced.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_InstallWxInfluenced.ButtonImageNormal = CType(resources.GetObject("btn_InstallWxInfluenced.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_InstallWxInfluenced.ButtonImageOver = CType(resources.GetObject("btn_InstallWxInfluenced.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_InstallWxInfluenced.ButtonShadowOffset = 0
        Me.btn_InstallWxInfluenced.ButtonStyleIsImage = True
        Me.btn_InstallWxInfluenced.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_InstallWxInfluenced.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallWxInfluenced.IconImage = CType(resources.GetObject("btn_InstallWxInfluenced.IconImage"), System.Drawing.Icon)
        Me.btn_InstallWxInfluenced.IconPaddingX = 6
        Me.btn_InstallWxInfluenced.IconPaddingY = 1
        Me.btn_InstallWxInfluenced.IconSize = HiFiSimControls.HiFiButton.IconSizes._32x32
        Me.btn_InstallWxInfluenced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallWxInfluenced.ImagePaddingX = 0
        Me.btn_InstallWxInfluenced.ImagePaddingY = 0
        Me.btn_InstallWxInfluenced.Location = New System.Drawing.Point(670, 709)
        Me.btn_InstallWxInfluenced.Name = "btn_InstallWxInfluenced"
        Me.btn_InstallWxInfluenced.Size = New System.Drawing.Size(148, 25)
        Me.btn_InstallWxInfluenced.SizeToLabel = False
        Me.btn_InstallWxInfluenced.TabIndex = 140
        Me.btn_InstallWxInfluenced.Text = "Install Wx Influenced"
        Me.btn_InstallWxInfluenced.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btn_InstallWxInfluenced.TextColorDefault = System.Drawing.Color.White
        Me.btn_InstallWxInfluenced.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_InstallWxInfluenced.TextColorHover = System.Drawing.Color.White
        Me.btn_InstallWxInfluenced.TextColorNormal = System.Drawing.Color.White
        Me.btn_InstallWxInfluenced.TextPaddingX = 10
        Me.btn_InstallWxInfluenced.TextPaddingY = 4
        Me.btn_InstallWxInfluenced.TextShadowOffset = 0
        Me.btn_InstallWxInfluenced.Visible = False
        '
        'btn_optionsTab
        '
        Me.btn_optionsTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_optionsTab.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_optionsTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_optionsTab.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_optionsTab.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_optionsTab.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_optionsTab.ButtonImageDisabled = CType(resources.GetObject("btn_optionsTab.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_optionsTab.ButtonImageDown = CType(resources.GetObject("btn_optionsTab.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_optionsTab.ButtonImageNormal = CType(resources.GetObject("btn_optionsTab.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_optionsTab.ButtonImageOver = CType(resources.GetObject("btn_optionsTab.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_optionsTab.ButtonShadowOffset = 0
        Me.btn_optionsTab.ButtonStyleIsImage = True
        Me.btn_optionsTab.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_optionsTab.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_optionsTab.IconImage = Nothing
        Me.btn_optionsTab.IconPaddingX = 0
        Me.btn_optionsTab.IconPaddingY = 0
        Me.btn_optionsTab.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_optionsTab.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_optionsTab.ImagePaddingX = 0
        Me.btn_optionsTab.ImagePaddingY = 0
        Me.btn_optionsTab.Location = New System.Drawing.Point(36, 14)
        Me.btn_optionsTab.Name = "btn_optionsTab"
        Me.btn_optionsTab.Size = New System.Drawing.Size(133, 48)
        Me.btn_optionsTab.SizeToLabel = False
        Me.btn_optionsTab.TabIndex = 163
        Me.btn_optionsTab.Text = "Graphics Settings"
        Me.btn_optionsTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_optionsTab.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_optionsTab.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_optionsTab.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_optionsTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_optionsTab.TextPaddingX = 0
        Me.btn_optionsTab.TextPaddingY = 0
        Me.btn_optionsTab.TextShadowOffset = 0
        '
        'pnl_AdvancedSaveTab
        '
        Me.pnl_AdvancedSaveTab.BackColor = System.Drawing.Color.Transparent
        Me.pnl_AdvancedSaveTab.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnl_AdvancedSaveTab.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.btn_SelectAll)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.Label2)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.btn_DeslectAll)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_SkyNight)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_Clouds)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_SkyDusk)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Cirrus)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_SkyDay)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Clouds3D)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Concrete_Features)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_SkyDawn)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Asphalt_Features)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_Sky)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Flare)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Water_Waves)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.Label1)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_Water)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Lightning)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Water_Color_Inland_blue)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Water_Color_Tropical)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Sun)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Water_Color_Ocean)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_SunMoon)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Water_Color_Inland_brown)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Moon)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Rail)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Asphalt_Rwy)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Roads_Hw)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_AirportTextures)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_Roads)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Asphalt_Rwy_HW)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Roads)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Concrete_Rwy)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_thunderstorms)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Concrete_Rwy_HW)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_external_precip)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Rwy_Markings)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_cockpit_precip)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Rwy_Bump)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_spot)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Asphalt_Twy)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_strobe)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Concrete_Twy)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.lbl_lights)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Taxiway_Markings)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_halo)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Airport_Signs)
        Me.pnl_AdvancedSaveTab.Controls.Add(Me.chk_Parking)
        Me.pnl_AdvancedSaveTab.Location = New System.Drawing.Point(38, 62)
        Me.pnl_AdvancedSaveTab.Name = "pnl_AdvancedSaveTab"
        Me.pnl_AdvancedSaveTab.Size = New System.Drawing.Size(777, 450)
        Me.pnl_AdvancedSaveTab.TabIndex = 164
        '
        'btn_SelectAll
        '
        Me.btn_SelectAll.BackColor = System.Drawing.Color.Transparent
        Me.btn_SelectAll.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_SelectAll.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_SelectAll.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_SelectAll.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_SelectAll.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_SelectAll.ButtonImageDisabled = CType(resources.GetObject("btn_SelectAll.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_SelectAll.ButtonImageDown = CType(resources.GetObject("btn_SelectAll.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_SelectAll.ButtonImageNormal = CType(resources.GetObject("btn_SelectAll.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_SelectAll.ButtonImageOver = CType(resources.GetObject("btn_SelectAll.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_SelectAll.ButtonShadowOffset = 0
        Me.btn_SelectAll.ButtonStyleIsImage = True
        Me.btn_SelectAll.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SelectAll.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SelectAll.IconImage = Nothing
        Me.btn_SelectAll.IconPaddingX = 0
        Me.btn_SelectAll.IconPaddingY = 0
        Me.btn_SelectAll.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_SelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_SelectAll.ImagePaddingX = 0
        Me.btn_SelectAll.ImagePaddingY = 0
        Me.btn_SelectAll.Location = New System.Drawing.Point(642, 394)
        Me.btn_SelectAll.Name = "btn_SelectAll"
        Me.btn_SelectAll.Size = New System.Drawing.Size(116, 37)
        Me.btn_SelectAll.SizeToLabel = False
        Me.btn_SelectAll.TabIndex = 335
        Me.btn_SelectAll.Text = "Select All"
        Me.btn_SelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_SelectAll.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_SelectAll.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_SelectAll.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_SelectAll.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_SelectAll.TextPaddingX = 0
        Me.btn_SelectAll.TextPaddingY = 0
        Me.btn_SelectAll.TextShadowOffset = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label2.Location = New System.Drawing.Point(12, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 22)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Install Options"
        '
        'btn_DeslectAll
        '
        Me.btn_DeslectAll.BackColor = System.Drawing.Color.Transparent
        Me.btn_DeslectAll.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_DeslectAll.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_DeslectAll.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_DeslectAll.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_DeslectAll.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_DeslectAll.ButtonImageDisabled = CType(resources.GetObject("btn_DeslectAll.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_DeslectAll.ButtonImageDown = CType(resources.GetObject("btn_DeslectAll.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_DeslectAll.ButtonImageNormal = CType(resources.GetObject("btn_DeslectAll.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_DeslectAll.ButtonImageOver = CType(resources.GetObject("btn_DeslectAll.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_DeslectAll.ButtonShadowOffset = 0
        Me.btn_DeslectAll.ButtonStyleIsImage = True
        Me.btn_DeslectAll.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_DeslectAll.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DeslectAll.IconImage = Nothing
        Me.btn_DeslectAll.IconPaddingX = 0
        Me.btn_DeslectAll.IconPaddingY = 0
        Me.btn_DeslectAll.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_DeslectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_DeslectAll.ImagePaddingX = 0
        Me.btn_DeslectAll.ImagePaddingY = 0
        Me.btn_DeslectAll.Location = New System.Drawing.Point(520, 394)
        Me.btn_DeslectAll.Name = "btn_DeslectAll"
        Me.btn_DeslectAll.Size = New System.Drawing.Size(116, 37)
        Me.btn_DeslectAll.SizeToLabel = False
        Me.btn_DeslectAll.TabIndex = 334
        Me.btn_DeslectAll.Text = "Deselect All"
        Me.btn_DeslectAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_DeslectAll.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_DeslectAll.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_DeslectAll.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_DeslectAll.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_DeslectAll.TextPaddingX = 0
        Me.btn_DeslectAll.TextPaddingY = 0
        Me.btn_DeslectAll.TextShadowOffset = 0
        '
        'chk_SkyNight
        '
        Me.chk_SkyNight.AutoSize = True
        Me.chk_SkyNight.Checked = True
        Me.chk_SkyNight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SkyNight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SkyNight.ForeColor = System.Drawing.Color.White
        Me.chk_SkyNight.Location = New System.Drawing.Point(65, 206)
        Me.chk_SkyNight.Name = "chk_SkyNight"
        Me.chk_SkyNight.Size = New System.Drawing.Size(71, 18)
        Me.chk_SkyNight.TabIndex = 144
        Me.chk_SkyNight.Text = "Sky Night"
        Me.chk_SkyNight.UseVisualStyleBackColor = True
        '
        'lbl_Clouds
        '
        Me.lbl_Clouds.AutoSize = True
        Me.lbl_Clouds.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_Clouds.Location = New System.Drawing.Point(56, 35)
        Me.lbl_Clouds.Name = "lbl_Clouds"
        Me.lbl_Clouds.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Clouds.TabIndex = 86
        Me.lbl_Clouds.Text = "Clouds"
        '
        'chk_SkyDusk
        '
        Me.chk_SkyDusk.AutoSize = True
        Me.chk_SkyDusk.Checked = True
        Me.chk_SkyDusk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SkyDusk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SkyDusk.ForeColor = System.Drawing.Color.White
        Me.chk_SkyDusk.Location = New System.Drawing.Point(65, 182)
        Me.chk_SkyDusk.Name = "chk_SkyDusk"
        Me.chk_SkyDusk.Size = New System.Drawing.Size(71, 18)
        Me.chk_SkyDusk.TabIndex = 143
        Me.chk_SkyDusk.Text = "Sky Dusk"
        Me.chk_SkyDusk.UseVisualStyleBackColor = True
        '
        'chk_Cirrus
        '
        Me.chk_Cirrus.AutoSize = True
        Me.chk_Cirrus.Checked = True
        Me.chk_Cirrus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Cirrus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Cirrus.ForeColor = System.Drawing.Color.White
        Me.chk_Cirrus.Location = New System.Drawing.Point(65, 56)
        Me.chk_Cirrus.Name = "chk_Cirrus"
        Me.chk_Cirrus.Size = New System.Drawing.Size(91, 18)
        Me.chk_Cirrus.TabIndex = 85
        Me.chk_Cirrus.Text = "Cirrus Clouds"
        Me.chk_Cirrus.UseVisualStyleBackColor = True
        '
        'chk_SkyDay
        '
        Me.chk_SkyDay.AutoSize = True
        Me.chk_SkyDay.Checked = True
        Me.chk_SkyDay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SkyDay.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SkyDay.ForeColor = System.Drawing.Color.White
        Me.chk_SkyDay.Location = New System.Drawing.Point(65, 159)
        Me.chk_SkyDay.Name = "chk_SkyDay"
        Me.chk_SkyDay.Size = New System.Drawing.Size(66, 18)
        Me.chk_SkyDay.TabIndex = 142
        Me.chk_SkyDay.Text = "Sky Day"
        Me.chk_SkyDay.UseVisualStyleBackColor = True
        '
        'chk_Clouds3D
        '
        Me.chk_Clouds3D.AutoSize = True
        Me.chk_Clouds3D.Checked = True
        Me.chk_Clouds3D.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Clouds3D.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Clouds3D.ForeColor = System.Drawing.Color.White
        Me.chk_Clouds3D.Location = New System.Drawing.Point(65, 79)
        Me.chk_Clouds3D.Name = "chk_Clouds3D"
        Me.chk_Clouds3D.Size = New System.Drawing.Size(75, 18)
        Me.chk_Clouds3D.TabIndex = 90
        Me.chk_Clouds3D.Text = "3D Clouds"
        Me.chk_Clouds3D.UseVisualStyleBackColor = True
        '
        'chk_Concrete_Features
        '
        Me.chk_Concrete_Features.AutoSize = True
        Me.chk_Concrete_Features.Checked = True
        Me.chk_Concrete_Features.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Concrete_Features.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Concrete_Features.ForeColor = System.Drawing.Color.White
        Me.chk_Concrete_Features.Location = New System.Drawing.Point(529, 148)
        Me.chk_Concrete_Features.Name = "chk_Concrete_Features"
        Me.chk_Concrete_Features.Size = New System.Drawing.Size(131, 18)
        Me.chk_Concrete_Features.TabIndex = 141
        Me.chk_Concrete_Features.Text = "Concrete Rwy Details"
        Me.chk_Concrete_Features.UseVisualStyleBackColor = True
        '
        'chk_SkyDawn
        '
        Me.chk_SkyDawn.AutoSize = True
        Me.chk_SkyDawn.Checked = True
        Me.chk_SkyDawn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_SkyDawn.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_SkyDawn.ForeColor = System.Drawing.Color.White
        Me.chk_SkyDawn.Location = New System.Drawing.Point(65, 136)
        Me.chk_SkyDawn.Name = "chk_SkyDawn"
        Me.chk_SkyDawn.Size = New System.Drawing.Size(76, 18)
        Me.chk_SkyDawn.TabIndex = 91
        Me.chk_SkyDawn.Text = "Sky Dawn"
        Me.chk_SkyDawn.UseVisualStyleBackColor = True
        '
        'chk_Asphalt_Features
        '
        Me.chk_Asphalt_Features.AutoSize = True
        Me.chk_Asphalt_Features.Checked = True
        Me.chk_Asphalt_Features.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Asphalt_Features.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Asphalt_Features.ForeColor = System.Drawing.Color.White
        Me.chk_Asphalt_Features.Location = New System.Drawing.Point(529, 79)
        Me.chk_Asphalt_Features.Name = "chk_Asphalt_Features"
        Me.chk_Asphalt_Features.Size = New System.Drawing.Size(124, 18)
        Me.chk_Asphalt_Features.TabIndex = 140
        Me.chk_Asphalt_Features.Text = "Asphalt Rwy Details"
        Me.chk_Asphalt_Features.UseVisualStyleBackColor = True
        '
        'lbl_Sky
        '
        Me.lbl_Sky.AutoSize = True
        Me.lbl_Sky.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_Sky.Location = New System.Drawing.Point(56, 114)
        Me.lbl_Sky.Name = "lbl_Sky"
        Me.lbl_Sky.Size = New System.Drawing.Size(25, 13)
        Me.lbl_Sky.TabIndex = 92
        Me.lbl_Sky.Text = "Sky"
        '
        'chk_Flare
        '
        Me.chk_Flare.AutoSize = True
        Me.chk_Flare.Checked = True
        Me.chk_Flare.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Flare.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Flare.ForeColor = System.Drawing.Color.White
        Me.chk_Flare.Location = New System.Drawing.Point(282, 394)
        Me.chk_Flare.Name = "chk_Flare"
        Me.chk_Flare.Size = New System.Drawing.Size(83, 18)
        Me.chk_Flare.TabIndex = 139
        Me.chk_Flare.Text = "Lense Flare"
        Me.chk_Flare.UseVisualStyleBackColor = True
        '
        'chk_Water_Waves
        '
        Me.chk_Water_Waves.AutoSize = True
        Me.chk_Water_Waves.Checked = True
        Me.chk_Water_Waves.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Water_Waves.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Water_Waves.ForeColor = System.Drawing.Color.White
        Me.chk_Water_Waves.Location = New System.Drawing.Point(281, 56)
        Me.chk_Water_Waves.Name = "chk_Water_Waves"
        Me.chk_Water_Waves.Size = New System.Drawing.Size(92, 18)
        Me.chk_Water_Waves.TabIndex = 96
        Me.chk_Water_Waves.Text = "Water Waves"
        Me.chk_Water_Waves.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(273, 349)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Lightning And Flare"
        '
        'lbl_Water
        '
        Me.lbl_Water.AutoSize = True
        Me.lbl_Water.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_Water.Location = New System.Drawing.Point(273, 35)
        Me.lbl_Water.Name = "lbl_Water"
        Me.lbl_Water.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Water.TabIndex = 97
        Me.lbl_Water.Text = "Water"
        '
        'chk_Lightning
        '
        Me.chk_Lightning.AutoSize = True
        Me.chk_Lightning.Checked = True
        Me.chk_Lightning.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Lightning.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Lightning.ForeColor = System.Drawing.Color.White
        Me.chk_Lightning.Location = New System.Drawing.Point(282, 371)
        Me.chk_Lightning.Name = "chk_Lightning"
        Me.chk_Lightning.Size = New System.Drawing.Size(69, 18)
        Me.chk_Lightning.TabIndex = 137
        Me.chk_Lightning.Text = "Lightning"
        Me.chk_Lightning.UseVisualStyleBackColor = True
        '
        'chk_Water_Color_Inland_blue
        '
        Me.chk_Water_Color_Inland_blue.AutoSize = True
        Me.chk_Water_Color_Inland_blue.Checked = True
        Me.chk_Water_Color_Inland_blue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Water_Color_Inland_blue.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Water_Color_Inland_blue.ForeColor = System.Drawing.Color.White
        Me.chk_Water_Color_Inland_blue.Location = New System.Drawing.Point(281, 79)
        Me.chk_Water_Color_Inland_blue.Name = "chk_Water_Color_Inland_blue"
        Me.chk_Water_Color_Inland_blue.Size = New System.Drawing.Size(145, 18)
        Me.chk_Water_Color_Inland_blue.TabIndex = 98
        Me.chk_Water_Color_Inland_blue.Text = "Water Color - Inland Blue"
        Me.chk_Water_Color_Inland_blue.UseVisualStyleBackColor = True
        '
        'chk_Water_Color_Tropical
        '
        Me.chk_Water_Color_Tropical.AutoSize = True
        Me.chk_Water_Color_Tropical.Checked = True
        Me.chk_Water_Color_Tropical.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Water_Color_Tropical.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Water_Color_Tropical.ForeColor = System.Drawing.Color.White
        Me.chk_Water_Color_Tropical.Location = New System.Drawing.Point(281, 148)
        Me.chk_Water_Color_Tropical.Name = "chk_Water_Color_Tropical"
        Me.chk_Water_Color_Tropical.Size = New System.Drawing.Size(131, 18)
        Me.chk_Water_Color_Tropical.TabIndex = 132
        Me.chk_Water_Color_Tropical.Text = "Water Color - Tropical"
        Me.chk_Water_Color_Tropical.UseVisualStyleBackColor = True
        '
        'chk_Sun
        '
        Me.chk_Sun.AutoSize = True
        Me.chk_Sun.Checked = True
        Me.chk_Sun.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Sun.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Sun.ForeColor = System.Drawing.Color.White
        Me.chk_Sun.Location = New System.Drawing.Point(65, 261)
        Me.chk_Sun.Name = "chk_Sun"
        Me.chk_Sun.Size = New System.Drawing.Size(45, 18)
        Me.chk_Sun.TabIndex = 100
        Me.chk_Sun.Text = "Sun"
        Me.chk_Sun.UseVisualStyleBackColor = True
        '
        'chk_Water_Color_Ocean
        '
        Me.chk_Water_Color_Ocean.AutoSize = True
        Me.chk_Water_Color_Ocean.Checked = True
        Me.chk_Water_Color_Ocean.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Water_Color_Ocean.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Water_Color_Ocean.ForeColor = System.Drawing.Color.White
        Me.chk_Water_Color_Ocean.Location = New System.Drawing.Point(281, 124)
        Me.chk_Water_Color_Ocean.Name = "chk_Water_Color_Ocean"
        Me.chk_Water_Color_Ocean.Size = New System.Drawing.Size(125, 18)
        Me.chk_Water_Color_Ocean.TabIndex = 129
        Me.chk_Water_Color_Ocean.Text = "Water Color - Ocean"
        Me.chk_Water_Color_Ocean.UseVisualStyleBackColor = True
        '
        'lbl_SunMoon
        '
        Me.lbl_SunMoon.AutoSize = True
        Me.lbl_SunMoon.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_SunMoon.Location = New System.Drawing.Point(56, 242)
        Me.lbl_SunMoon.Name = "lbl_SunMoon"
        Me.lbl_SunMoon.Size = New System.Drawing.Size(78, 13)
        Me.lbl_SunMoon.TabIndex = 101
        Me.lbl_SunMoon.Text = "Sun And Moon"
        '
        'chk_Water_Color_Inland_brown
        '
        Me.chk_Water_Color_Inland_brown.AutoSize = True
        Me.chk_Water_Color_Inland_brown.Checked = True
        Me.chk_Water_Color_Inland_brown.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Water_Color_Inland_brown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Water_Color_Inland_brown.ForeColor = System.Drawing.Color.White
        Me.chk_Water_Color_Inland_brown.Location = New System.Drawing.Point(281, 102)
        Me.chk_Water_Color_Inland_brown.Name = "chk_Water_Color_Inland_brown"
        Me.chk_Water_Color_Inland_brown.Size = New System.Drawing.Size(157, 18)
        Me.chk_Water_Color_Inland_brown.TabIndex = 128
        Me.chk_Water_Color_Inland_brown.Text = "Water Color - Inland Brown"
        Me.chk_Water_Color_Inland_brown.UseVisualStyleBackColor = True
        '
        'chk_Moon
        '
        Me.chk_Moon.AutoSize = True
        Me.chk_Moon.Checked = True
        Me.chk_Moon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Moon.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Moon.ForeColor = System.Drawing.Color.White
        Me.chk_Moon.Location = New System.Drawing.Point(65, 284)
        Me.chk_Moon.Name = "chk_Moon"
        Me.chk_Moon.Size = New System.Drawing.Size(52, 18)
        Me.chk_Moon.TabIndex = 102
        Me.chk_Moon.Text = "Moon"
        Me.chk_Moon.UseVisualStyleBackColor = True
        '
        'chk_Rail
        '
        Me.chk_Rail.AutoSize = True
        Me.chk_Rail.Checked = True
        Me.chk_Rail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Rail.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Rail.ForeColor = System.Drawing.Color.White
        Me.chk_Rail.Location = New System.Drawing.Point(65, 390)
        Me.chk_Rail.Name = "chk_Rail"
        Me.chk_Rail.Size = New System.Drawing.Size(43, 18)
        Me.chk_Rail.TabIndex = 127
        Me.chk_Rail.Text = "Rail"
        Me.chk_Rail.UseVisualStyleBackColor = True
        '
        'chk_Asphalt_Rwy
        '
        Me.chk_Asphalt_Rwy.AutoSize = True
        Me.chk_Asphalt_Rwy.Checked = True
        Me.chk_Asphalt_Rwy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Asphalt_Rwy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Asphalt_Rwy.ForeColor = System.Drawing.Color.White
        Me.chk_Asphalt_Rwy.Location = New System.Drawing.Point(529, 56)
        Me.chk_Asphalt_Rwy.Name = "chk_Asphalt_Rwy"
        Me.chk_Asphalt_Rwy.Size = New System.Drawing.Size(131, 18)
        Me.chk_Asphalt_Rwy.TabIndex = 103
        Me.chk_Asphalt_Rwy.Text = "Asphalt Rwy Surface"
        Me.chk_Asphalt_Rwy.UseVisualStyleBackColor = True
        '
        'chk_Roads_Hw
        '
        Me.chk_Roads_Hw.AutoSize = True
        Me.chk_Roads_Hw.Checked = True
        Me.chk_Roads_Hw.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Roads_Hw.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Roads_Hw.ForeColor = System.Drawing.Color.White
        Me.chk_Roads_Hw.Location = New System.Drawing.Point(65, 367)
        Me.chk_Roads_Hw.Name = "chk_Roads_Hw"
        Me.chk_Roads_Hw.Size = New System.Drawing.Size(91, 18)
        Me.chk_Roads_Hw.TabIndex = 126
        Me.chk_Roads_Hw.Text = "Roads Winter"
        Me.chk_Roads_Hw.UseVisualStyleBackColor = True
        '
        'lbl_AirportTextures
        '
        Me.lbl_AirportTextures.AutoSize = True
        Me.lbl_AirportTextures.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_AirportTextures.Location = New System.Drawing.Point(520, 35)
        Me.lbl_AirportTextures.Name = "lbl_AirportTextures"
        Me.lbl_AirportTextures.Size = New System.Drawing.Size(81, 13)
        Me.lbl_AirportTextures.TabIndex = 104
        Me.lbl_AirportTextures.Text = "Airport Textures"
        '
        'lbl_Roads
        '
        Me.lbl_Roads.AutoSize = True
        Me.lbl_Roads.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_Roads.Location = New System.Drawing.Point(56, 325)
        Me.lbl_Roads.Name = "lbl_Roads"
        Me.lbl_Roads.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Roads.TabIndex = 125
        Me.lbl_Roads.Text = "Roads And Rail"
        '
        'chk_Asphalt_Rwy_HW
        '
        Me.chk_Asphalt_Rwy_HW.AutoSize = True
        Me.chk_Asphalt_Rwy_HW.Checked = True
        Me.chk_Asphalt_Rwy_HW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Asphalt_Rwy_HW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Asphalt_Rwy_HW.ForeColor = System.Drawing.Color.White
        Me.chk_Asphalt_Rwy_HW.Location = New System.Drawing.Point(529, 102)
        Me.chk_Asphalt_Rwy_HW.Name = "chk_Asphalt_Rwy_HW"
        Me.chk_Asphalt_Rwy_HW.Size = New System.Drawing.Size(123, 18)
        Me.chk_Asphalt_Rwy_HW.TabIndex = 105
        Me.chk_Asphalt_Rwy_HW.Text = "Asphalt Rwy Winter"
        Me.chk_Asphalt_Rwy_HW.UseVisualStyleBackColor = True
        '
        'chk_Roads
        '
        Me.chk_Roads.AutoSize = True
        Me.chk_Roads.Checked = True
        Me.chk_Roads.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Roads.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Roads.ForeColor = System.Drawing.Color.White
        Me.chk_Roads.Location = New System.Drawing.Point(65, 344)
        Me.chk_Roads.Name = "chk_Roads"
        Me.chk_Roads.Size = New System.Drawing.Size(57, 18)
        Me.chk_Roads.TabIndex = 124
        Me.chk_Roads.Text = "Roads"
        Me.chk_Roads.UseVisualStyleBackColor = True
        '
        'chk_Concrete_Rwy
        '
        Me.chk_Concrete_Rwy.AutoSize = True
        Me.chk_Concrete_Rwy.Checked = True
        Me.chk_Concrete_Rwy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Concrete_Rwy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Concrete_Rwy.ForeColor = System.Drawing.Color.White
        Me.chk_Concrete_Rwy.Location = New System.Drawing.Point(529, 125)
        Me.chk_Concrete_Rwy.Name = "chk_Concrete_Rwy"
        Me.chk_Concrete_Rwy.Size = New System.Drawing.Size(138, 18)
        Me.chk_Concrete_Rwy.TabIndex = 106
        Me.chk_Concrete_Rwy.Text = "Concrete Rwy Surface"
        Me.chk_Concrete_Rwy.UseVisualStyleBackColor = True
        '
        'chk_thunderstorms
        '
        Me.chk_thunderstorms.AutoSize = True
        Me.chk_thunderstorms.Checked = True
        Me.chk_thunderstorms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_thunderstorms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_thunderstorms.ForeColor = System.Drawing.Color.White
        Me.chk_thunderstorms.Location = New System.Drawing.Point(282, 312)
        Me.chk_thunderstorms.Name = "chk_thunderstorms"
        Me.chk_thunderstorms.Size = New System.Drawing.Size(106, 18)
        Me.chk_thunderstorms.TabIndex = 123
        Me.chk_thunderstorms.Text = "Thunder Sounds"
        Me.chk_thunderstorms.UseVisualStyleBackColor = True
        '
        'chk_Concrete_Rwy_HW
        '
        Me.chk_Concrete_Rwy_HW.AutoSize = True
        Me.chk_Concrete_Rwy_HW.Checked = True
        Me.chk_Concrete_Rwy_HW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Concrete_Rwy_HW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Concrete_Rwy_HW.ForeColor = System.Drawing.Color.White
        Me.chk_Concrete_Rwy_HW.Location = New System.Drawing.Point(529, 171)
        Me.chk_Concrete_Rwy_HW.Name = "chk_Concrete_Rwy_HW"
        Me.chk_Concrete_Rwy_HW.Size = New System.Drawing.Size(130, 18)
        Me.chk_Concrete_Rwy_HW.TabIndex = 107
        Me.chk_Concrete_Rwy_HW.Text = "Concrete Rwy Winter"
        Me.chk_Concrete_Rwy_HW.UseVisualStyleBackColor = True
        '
        'chk_external_precip
        '
        Me.chk_external_precip.AutoSize = True
        Me.chk_external_precip.Checked = True
        Me.chk_external_precip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_external_precip.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_external_precip.ForeColor = System.Drawing.Color.White
        Me.chk_external_precip.Location = New System.Drawing.Point(282, 291)
        Me.chk_external_precip.Name = "chk_external_precip"
        Me.chk_external_precip.Size = New System.Drawing.Size(166, 18)
        Me.chk_external_precip.TabIndex = 122
        Me.chk_external_precip.Text = "External Precipitation Sounds"
        Me.chk_external_precip.UseVisualStyleBackColor = True
        '
        'chk_Rwy_Markings
        '
        Me.chk_Rwy_Markings.AutoSize = True
        Me.chk_Rwy_Markings.Checked = True
        Me.chk_Rwy_Markings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Rwy_Markings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Rwy_Markings.ForeColor = System.Drawing.Color.White
        Me.chk_Rwy_Markings.Location = New System.Drawing.Point(529, 194)
        Me.chk_Rwy_Markings.Name = "chk_Rwy_Markings"
        Me.chk_Rwy_Markings.Size = New System.Drawing.Size(113, 18)
        Me.chk_Rwy_Markings.TabIndex = 108
        Me.chk_Rwy_Markings.Text = "Runway Markings"
        Me.chk_Rwy_Markings.UseVisualStyleBackColor = True
        '
        'chk_cockpit_precip
        '
        Me.chk_cockpit_precip.AutoSize = True
        Me.chk_cockpit_precip.Checked = True
        Me.chk_cockpit_precip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_cockpit_precip.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_cockpit_precip.ForeColor = System.Drawing.Color.White
        Me.chk_cockpit_precip.Location = New System.Drawing.Point(282, 270)
        Me.chk_cockpit_precip.Name = "chk_cockpit_precip"
        Me.chk_cockpit_precip.Size = New System.Drawing.Size(122, 18)
        Me.chk_cockpit_precip.TabIndex = 120
        Me.chk_cockpit_precip.Text = "Cockpit Precipitation"
        Me.chk_cockpit_precip.UseVisualStyleBackColor = True
        '
        'chk_Rwy_Bump
        '
        Me.chk_Rwy_Bump.AutoSize = True
        Me.chk_Rwy_Bump.Checked = True
        Me.chk_Rwy_Bump.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Rwy_Bump.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Rwy_Bump.ForeColor = System.Drawing.Color.White
        Me.chk_Rwy_Bump.Location = New System.Drawing.Point(529, 217)
        Me.chk_Rwy_Bump.Name = "chk_Rwy_Bump"
        Me.chk_Rwy_Bump.Size = New System.Drawing.Size(122, 18)
        Me.chk_Rwy_Bump.TabIndex = 109
        Me.chk_Rwy_Bump.Text = "Surface Reflections"
        Me.chk_Rwy_Bump.UseVisualStyleBackColor = True
        '
        'chk_spot
        '
        Me.chk_spot.AutoSize = True
        Me.chk_spot.Checked = True
        Me.chk_spot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_spot.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_spot.ForeColor = System.Drawing.Color.White
        Me.chk_spot.Location = New System.Drawing.Point(282, 249)
        Me.chk_spot.Name = "chk_spot"
        Me.chk_spot.Size = New System.Drawing.Size(67, 18)
        Me.chk_spot.TabIndex = 119
        Me.chk_spot.Text = "Spotlight"
        Me.chk_spot.UseVisualStyleBackColor = True
        '
        'chk_Asphalt_Twy
        '
        Me.chk_Asphalt_Twy.AutoSize = True
        Me.chk_Asphalt_Twy.Checked = True
        Me.chk_Asphalt_Twy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Asphalt_Twy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Asphalt_Twy.ForeColor = System.Drawing.Color.White
        Me.chk_Asphalt_Twy.Location = New System.Drawing.Point(529, 240)
        Me.chk_Asphalt_Twy.Name = "chk_Asphalt_Twy"
        Me.chk_Asphalt_Twy.Size = New System.Drawing.Size(107, 18)
        Me.chk_Asphalt_Twy.TabIndex = 110
        Me.chk_Asphalt_Twy.Text = "Asphalt Taxiway"
        Me.chk_Asphalt_Twy.UseVisualStyleBackColor = True
        '
        'chk_strobe
        '
        Me.chk_strobe.AutoSize = True
        Me.chk_strobe.Checked = True
        Me.chk_strobe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_strobe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_strobe.ForeColor = System.Drawing.Color.White
        Me.chk_strobe.Location = New System.Drawing.Point(282, 228)
        Me.chk_strobe.Name = "chk_strobe"
        Me.chk_strobe.Size = New System.Drawing.Size(98, 18)
        Me.chk_strobe.TabIndex = 118
        Me.chk_strobe.Text = "Aircraft Strobe"
        Me.chk_strobe.UseVisualStyleBackColor = True
        '
        'chk_Concrete_Twy
        '
        Me.chk_Concrete_Twy.AutoSize = True
        Me.chk_Concrete_Twy.Checked = True
        Me.chk_Concrete_Twy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Concrete_Twy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Concrete_Twy.ForeColor = System.Drawing.Color.White
        Me.chk_Concrete_Twy.Location = New System.Drawing.Point(529, 263)
        Me.chk_Concrete_Twy.Name = "chk_Concrete_Twy"
        Me.chk_Concrete_Twy.Size = New System.Drawing.Size(114, 18)
        Me.chk_Concrete_Twy.TabIndex = 111
        Me.chk_Concrete_Twy.Text = "Concrete Taxiway"
        Me.chk_Concrete_Twy.UseVisualStyleBackColor = True
        '
        'lbl_lights
        '
        Me.lbl_lights.AutoSize = True
        Me.lbl_lights.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_lights.Location = New System.Drawing.Point(273, 186)
        Me.lbl_lights.Name = "lbl_lights"
        Me.lbl_lights.Size = New System.Drawing.Size(95, 13)
        Me.lbl_lights.TabIndex = 117
        Me.lbl_lights.Text = "Lights and Sounds"
        '
        'chk_Taxiway_Markings
        '
        Me.chk_Taxiway_Markings.AutoSize = True
        Me.chk_Taxiway_Markings.Checked = True
        Me.chk_Taxiway_Markings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Taxiway_Markings.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Taxiway_Markings.ForeColor = System.Drawing.Color.White
        Me.chk_Taxiway_Markings.Location = New System.Drawing.Point(529, 286)
        Me.chk_Taxiway_Markings.Name = "chk_Taxiway_Markings"
        Me.chk_Taxiway_Markings.Size = New System.Drawing.Size(113, 18)
        Me.chk_Taxiway_Markings.TabIndex = 112
        Me.chk_Taxiway_Markings.Text = "Taxiway Markings"
        Me.chk_Taxiway_Markings.UseVisualStyleBackColor = True
        '
        'chk_halo
        '
        Me.chk_halo.AutoSize = True
        Me.chk_halo.Checked = True
        Me.chk_halo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_halo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_halo.ForeColor = System.Drawing.Color.White
        Me.chk_halo.Location = New System.Drawing.Point(282, 208)
        Me.chk_halo.Name = "chk_halo"
        Me.chk_halo.Size = New System.Drawing.Size(99, 18)
        Me.chk_halo.TabIndex = 116
        Me.chk_halo.Text = "Runway Lights"
        Me.chk_halo.UseVisualStyleBackColor = True
        '
        'chk_Airport_Signs
        '
        Me.chk_Airport_Signs.AutoSize = True
        Me.chk_Airport_Signs.Checked = True
        Me.chk_Airport_Signs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Airport_Signs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Airport_Signs.ForeColor = System.Drawing.Color.White
        Me.chk_Airport_Signs.Location = New System.Drawing.Point(529, 309)
        Me.chk_Airport_Signs.Name = "chk_Airport_Signs"
        Me.chk_Airport_Signs.Size = New System.Drawing.Size(89, 18)
        Me.chk_Airport_Signs.TabIndex = 113
        Me.chk_Airport_Signs.Text = "Airport Signs"
        Me.chk_Airport_Signs.UseVisualStyleBackColor = True
        '
        'chk_Parking
        '
        Me.chk_Parking.AutoSize = True
        Me.chk_Parking.Checked = True
        Me.chk_Parking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Parking.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Parking.ForeColor = System.Drawing.Color.White
        Me.chk_Parking.Location = New System.Drawing.Point(529, 332)
        Me.chk_Parking.Name = "chk_Parking"
        Me.chk_Parking.Size = New System.Drawing.Size(61, 18)
        Me.chk_Parking.TabIndex = 114
        Me.chk_Parking.Text = "Parking"
        Me.chk_Parking.UseVisualStyleBackColor = True
        '
        'btn_AdvancedSaveTab
        '
        Me.btn_AdvancedSaveTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_AdvancedSaveTab.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AdvancedSaveTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_AdvancedSaveTab.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_AdvancedSaveTab.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_AdvancedSaveTab.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_AdvancedSaveTab.ButtonImageDisabled = CType(resources.GetObject("btn_AdvancedSaveTab.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_AdvancedSaveTab.ButtonImageDown = CType(resources.GetObject("btn_AdvancedSaveTab.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_AdvancedSaveTab.ButtonImageNormal = CType(resources.GetObject("btn_AdvancedSaveTab.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_AdvancedSaveTab.ButtonImageOver = CType(resources.GetObject("btn_AdvancedSaveTab.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_AdvancedSaveTab.ButtonShadowOffset = 0
        Me.btn_AdvancedSaveTab.ButtonStyleIsImage = True
        Me.btn_AdvancedSaveTab.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_AdvancedSaveTab.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AdvancedSaveTab.IconImage = Nothing
        Me.btn_AdvancedSaveTab.IconPaddingX = 0
        Me.btn_AdvancedSaveTab.IconPaddingY = 0
        Me.btn_AdvancedSaveTab.IconSize = HiFiSimControls.HiFiButton.IconSizes._24x24
        Me.btn_AdvancedSaveTab.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_AdvancedSaveTab.ImagePaddingX = 0
        Me.btn_AdvancedSaveTab.ImagePaddingY = 0
        Me.btn_AdvancedSaveTab.Location = New System.Drawing.Point(165, 14)
        Me.btn_AdvancedSaveTab.Name = "btn_AdvancedSaveTab"
        Me.btn_AdvancedSaveTab.Size = New System.Drawing.Size(158, 48)
        Me.btn_AdvancedSaveTab.SizeToLabel = False
        Me.btn_AdvancedSaveTab.TabIndex = 165
        Me.btn_AdvancedSaveTab.Text = "Install Options"
        Me.btn_AdvancedSaveTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_AdvancedSaveTab.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_AdvancedSaveTab.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_AdvancedSaveTab.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_AdvancedSaveTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_AdvancedSaveTab.TextPaddingX = 0
        Me.btn_AdvancedSaveTab.TextPaddingY = 0
        Me.btn_AdvancedSaveTab.TextShadowOffset = 0
        '
        'options_control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btn_optionsTab)
        Me.Controls.Add(Me.btn_AdvancedSaveTab)
        Me.Controls.Add(Me.btn_InstallWxInfluenced)
        Me.Controls.Add(Me.pnl_optionsTab)
        Me.Controls.Add(Me.pnl_AdvancedSaveTab)
        Me.Name = "options_control"
        Me.Size = New System.Drawing.Size(835, 518)
        Me.pnl_optionsTab.ResumeLayout(False)
        Me.pnl_optionsTab.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gb_general.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_backup.ResumeLayout(False)
        Me.gb_logging.ResumeLayout(False)
        Me.gb_image_mode.ResumeLayout(False)
        Me.gb_image_mode.PerformLayout()
        Me.gb_bitmap_size.ResumeLayout(False)
        Me.gb_bitmap_size.PerformLayout()
        Me.pnl_AdvancedSaveTab.ResumeLayout(False)
        Me.pnl_AdvancedSaveTab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
