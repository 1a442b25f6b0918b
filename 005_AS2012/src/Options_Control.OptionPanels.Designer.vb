Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        '
        'chk_enable_direct_wind_control
        '
        chk_enable_direct_wind_control.Text = "Enable Direct Wind Control (Menu & Shift Key)"
        ToolTip1.SetToolTip(chk_enable_direct_wind_control, "(Set in AS2012Main.xml of ProgramData\DraroFen\data    ""_direct_wind_down_"" is false.)" &
                    "")
        chk_enable_direct_wind_control.UseVisualStyleBackColor = False
        chk_enable_direct_wind_control.Visible = False
        '
        'Label77
        '
        Label77.AutoSize = True
        Label77.BackColor = System.Drawing.Color.Transparent
        Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.Location = New System.Drawing.Point(8, 20)
        Label77.Name = "Label77"
        Label77.Size = New System.Drawing.Size(165, 14)
        Label77.TabIndex = 113
        Label77.Text = "Surface Wind in Thermals. (NOT WX_AI)"
        '
        'pnl_visibility
        '
        pnl_visibility.BackColor = System.Drawing.Color.Transparent
        pnl_visibility.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        pnl_visibility.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_visibility.Controls.Add(pic_vis)
        pnl_visibility.Controls.Add(gb_visibility)
        pnl_visibility.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_visibility.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_visibility.Location = New System.Drawing.Point(14, 58)
        pnl_visibility.Name = "pnl_visibility"
        pnl_visibility.Size = New System.Drawing.Size(822, 476)
        pnl_visibility.TabIndex = 0
        '
        'pic_vis
        '
        pic_vis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pic_vis.Image = CType(resources.GetObject("pic_vis.Image"), System.Drawing.Image)
        pic_vis.Location = New System.Drawing.Point(439, 83)
        pic_vis.Name = "pic_vis"
        pic_vis.Size = New System.Drawing.Size(366, 293)
        pic_vis.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        pic_vis.TabIndex = 19
        pic_vis.TabStop = False
        '
        'gb_visibility
        '
        gb_visibility.BackColor = System.Drawing.Color.Transparent
        gb_visibility.Controls.Add(chk_ReduceVisInCloud)
        gb_visibility.Controls.Add(cb_UseStratusforFog)
        gb_visibility.Controls.Add(Label5)
        gb_visibility.Controls.Add(txt_GraduationCeiling)
        gb_visibility.Controls.Add(Label9)
        gb_visibility.Controls.Add(ol_MaximumUpperVisibility)
        gb_visibility.Controls.Add(os_MaximumUpperVisibility)
        gb_visibility.Controls.Add(ol_MinimumVisibility)
        gb_visibility.Controls.Add(Label65)
        gb_visibility.Controls.Add(ol_MaximumVisibility)
        gb_visibility.Controls.Add(Label67)
        gb_visibility.Controls.Add(os_MinimumVisibility)
        gb_visibility.Controls.Add(os_MaximumVisibility)
        gb_visibility.Controls.Add(chk_enable_visibility_graduation)
        gb_visibility.Controls.Add(chk_disable_haze_layer)
        gb_visibility.Controls.Add(chk_fog_layer_generation)
        gb_visibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gb_visibility.ForeColor = System.Drawing.Color.LightSkyBlue
        gb_visibility.Location = New System.Drawing.Point(11, 76)
        gb_visibility.Name = "gb_visibility"
        gb_visibility.Size = New System.Drawing.Size(407, 300)
        gb_visibility.TabIndex = 18
        gb_visibility.TabStop = False
        gb_visibility.Text = "Visibility"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.BackColor = System.Drawing.Color.Transparent
        Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label5.Location = New System.Drawing.Point(265, 51)
        Label5.Name = "Label5"
        Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label5.Size = New System.Drawing.Size(136, 14)
        Label5.TabIndex = 91
        Label5.Text = "Section height (in FL)"
        Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.BackColor = System.Drawing.Color.Transparent
        Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label9.Location = New System.Drawing.Point(7, 239)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(125, 14)
        Label9.TabIndex = 88
        Label9.Text = "Maximum Upper (sm)"
        '
        'ol_MaximumUpperVisibility
        '
        ol_MaximumUpperVisibility.AutoSize = True
        ol_MaximumUpperVisibility.BackColor = System.Drawing.Color.Transparent
        ol_MaximumUpperVisibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumUpperVisibility.ForeColor = System.Drawing.Color.White
        ol_MaximumUpperVisibility.Location = New System.Drawing.Point(370, 239)
        ol_MaximumUpperVisibility.Name = "ol_MaximumUpperVisibility"
        ol_MaximumUpperVisibility.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumUpperVisibility.Size = New System.Drawing.Size(31, 14)
        ol_MaximumUpperVisibility.TabIndex = 89
        ol_MaximumUpperVisibility.Text = "3000"
        ol_MaximumUpperVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ol_MinimumVisibility
        '
        ol_MinimumVisibility.AutoSize = True
        ol_MinimumVisibility.BackColor = System.Drawing.Color.Transparent
        ol_MinimumVisibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MinimumVisibility.ForeColor = System.Drawing.Color.White
        ol_MinimumVisibility.Location = New System.Drawing.Point(370, 135)
        ol_MinimumVisibility.Name = "ol_MinimumVisibility"
        ol_MinimumVisibility.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MinimumVisibility.Size = New System.Drawing.Size(31, 14)
        ol_MinimumVisibility.TabIndex = 83
        ol_MinimumVisibility.Text = "3000"
        ol_MinimumVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Label65.AutoSize = True
        Label65.BackColor = System.Drawing.Color.Transparent
        Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label65.Location = New System.Drawing.Point(7, 188)
        Label65.Name = "Label65"
        Label65.Size = New System.Drawing.Size(135, 14)
        Label65.TabIndex = 85
        Label65.Text = "Maximum Visibility (sm)"
        '
        'ol_MaximumVisibility
        '
        ol_MaximumVisibility.AutoSize = True
        ol_MaximumVisibility.BackColor = System.Drawing.Color.Transparent
        ol_MaximumVisibility.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumVisibility.ForeColor = System.Drawing.Color.White
        ol_MaximumVisibility.Location = New System.Drawing.Point(370, 188)
        ol_MaximumVisibility.Name = "ol_MaximumVisibility"
        ol_MaximumVisibility.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumVisibility.Size = New System.Drawing.Size(31, 14)
        ol_MaximumVisibility.TabIndex = 86
        ol_MaximumVisibility.Text = "3000"
        ol_MaximumVisibility.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Label67.AutoSize = True
        Label67.BackColor = System.Drawing.Color.Transparent
        Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label67.Location = New System.Drawing.Point(7, 135)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(131, 14)
        Label67.TabIndex = 82
        Label67.Text = "Minimum Visibility  (sm)"
        '
        'pnl_general
        '
        pnl_general.BackColor = System.Drawing.Color.Black
        pnl_general.BackgroundImage = CType(resources.GetObject("pnl_general.BackgroundImage"), System.Drawing.Image)
        pnl_general.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        pnl_general.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_general.Controls.Add(GroupBox1)
        pnl_general.Controls.Add(GroupBox3)
        pnl_general.Controls.Add(gb_startup_and_general)
        pnl_general.Controls.Add(GroupBox2)
        pnl_general.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_general.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_general.Location = New System.Drawing.Point(14, 58)
        pnl_general.Name = "pnl_general"
        pnl_general.Size = New System.Drawing.Size(822, 476)
        pnl_general.TabIndex = 1
        '
        'GroupBox1
        '
        GroupBox1.BackColor = System.Drawing.Color.Transparent
        GroupBox1.Controls.Add(oc_LocalWriteswithDWC)
        GroupBox1.Controls.Add(oc_CreateVirtualStations)
        GroupBox1.Controls.Add(radio_depict_dwc)
        GroupBox1.Controls.Add(radio_depict_smooth)
        GroupBox1.Controls.Add(radio_depict_standard)
        GroupBox1.Controls.Add(ol_DynamicRateofChange)
        GroupBox1.Controls.Add(Label41)
        GroupBox1.Controls.Add(oc_DepictHurricanes)
        GroupBox1.Controls.Add(os_DynamicRateofChange)
        GroupBox1.Controls.Add(oc_EnhanceRouteCoverage)
        GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox1.ForeColor = System.Drawing.Color.LightSkyBlue
        GroupBox1.Location = New System.Drawing.Point(407, 25)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(389, 194)
        GroupBox1.TabIndex = 123
        GroupBox1.TabStop = False
        GroupBox1.Text = "Rendering"
        '
        'ol_DynamicRateofChange
        '
        ol_DynamicRateofChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ol_DynamicRateofChange.AutoSize = True
        ol_DynamicRateofChange.BackColor = System.Drawing.Color.Transparent
        ol_DynamicRateofChange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_DynamicRateofChange.ForeColor = System.Drawing.Color.White
        ol_DynamicRateofChange.Location = New System.Drawing.Point(335, 132)
        ol_DynamicRateofChange.Name = "ol_DynamicRateofChange"
        ol_DynamicRateofChange.Size = New System.Drawing.Size(26, 14)
        ol_DynamicRateofChange.TabIndex = 73
        ol_DynamicRateofChange.Text = "100"
        ol_DynamicRateofChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Label41.AutoSize = True
        Label41.BackColor = System.Drawing.Color.Transparent
        Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label41.Location = New System.Drawing.Point(24, 132)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(126, 14)
        Label41.TabIndex = 72
        Label41.Text = "Dynamic (snapshot) %"
        '
        'GroupBox3
        '
        GroupBox3.BackColor = System.Drawing.Color.Transparent
        GroupBox3.Controls.Add(Label1)
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(txt_suppression_ceiling)
        GroupBox3.Controls.Add(Label2)
        GroupBox3.Controls.Add(ol_suppressionRange)
        GroupBox3.Controls.Add(os_suppressionRange)
        GroupBox3.Controls.Add(chk_disable_ground_updates)
        GroupBox3.Controls.Add(chk_local_Range_Suppression)
        GroupBox3.Controls.Add(Label50)
        GroupBox3.Controls.Add(Label51)
        GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox3.ForeColor = System.Drawing.Color.LightSkyBlue
        GroupBox3.Location = New System.Drawing.Point(407, 252)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(389, 187)
        GroupBox3.TabIndex = 124
        GroupBox3.TabStop = False
        GroupBox3.Text = "Suppression"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.Color.Transparent
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.Color.Silver
        Label1.Location = New System.Drawing.Point(12, 29)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(303, 14)
        Label1.TabIndex = 126
        Label1.Text = "Name or module name or partial module name(s) ex. FART,ear*.dll,"
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.Location = New System.Drawing.Point(221, 60)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(144, 14)
        Label4.TabIndex = 127
        Label4.Text = "feet (0.0 disables rule)"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.BackColor = System.Drawing.Color.Transparent
        Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(17, 118)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(131, 14)
        Label2.TabIndex = 78
        Label2.Text = "Suppression Range (nm)"
        '
        'ol_suppressionRange
        '
        ol_suppressionRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ol_suppressionRange.AutoSize = True
        ol_suppressionRange.BackColor = System.Drawing.Color.Transparent
        ol_suppressionRange.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_suppressionRange.ForeColor = System.Drawing.Color.White
        ol_suppressionRange.Location = New System.Drawing.Point(321, 119)
        ol_suppressionRange.Name = "ol_suppressionRange"
        ol_suppressionRange.Size = New System.Drawing.Size(40, 14)
        ol_suppressionRange.TabIndex = 79
        ol_suppressionRange.Text = "40.0 nm"
        ol_suppressionRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Label50.AutoSize = True
        Label50.BackColor = System.Drawing.Color.Transparent
        Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label50.Location = New System.Drawing.Point(234, 87)
        Label50.Name = "Label50"
        Label50.Size = New System.Drawing.Size(0, 14)
        Label50.TabIndex = 119
        '
        'Label51
        '
        Label51.AutoSize = True
        Label51.BackColor = System.Drawing.Color.Transparent
        Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label51.Location = New System.Drawing.Point(234, 86)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(0, 14)
        Label51.TabIndex = 118
        '
        'gb_startup_and_general
        '
        gb_startup_and_general.BackColor = System.Drawing.Color.Transparent
        gb_startup_and_general.Controls.Add(chk_HideProfileAtStart)
        gb_startup_and_general.Controls.Add(oc_PostPlanGraphics)
        gb_startup_and_general.Controls.Add(chk_AutoRefreshAI)
        gb_startup_and_general.Controls.Add(oc_ForceWindLock)
        gb_startup_and_general.Controls.Add(chk_force_destination_wx_zone)
        gb_startup_and_general.Controls.Add(oc_ForceHighPriority)
        gb_startup_and_general.Controls.Add(chk_Msgs)
        gb_startup_and_general.Controls.Add(chk_voice_atis)
        gb_startup_and_general.Controls.Add(chk_play_startup_sound)
        gb_startup_and_general.Controls.Add(chk_selSim)
        gb_startup_and_general.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gb_startup_and_general.ForeColor = System.Drawing.Color.LightSkyBlue
        gb_startup_and_general.Location = New System.Drawing.Point(6, 27)
        gb_startup_and_general.Name = "gb_startup_and_general"
        gb_startup_and_general.Size = New System.Drawing.Size(389, 192)
        gb_startup_and_general.TabIndex = 0
        gb_startup_and_general.TabStop = False
        gb_startup_and_general.Text = "Startup and general"
        '
        'GroupBox2
        '
        GroupBox2.BackColor = System.Drawing.Color.Transparent
        GroupBox2.Controls.Add(ol_AutomaticDownloadInterval)
        GroupBox2.Controls.Add(chk_Vatsim_Weather)
        GroupBox2.Controls.Add(Label3)
        GroupBox2.Controls.Add(os_AutomaticDownloadInterval)
        GroupBox2.Controls.Add(chk_automatic_downloads)
        GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox2.ForeColor = System.Drawing.Color.LightSkyBlue
        GroupBox2.Location = New System.Drawing.Point(6, 252)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(389, 187)
        GroupBox2.TabIndex = 74
        GroupBox2.TabStop = False
        GroupBox2.Text = "Automatic downloads"
        '
        'ol_AutomaticDownloadInterval
        '
        ol_AutomaticDownloadInterval.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ol_AutomaticDownloadInterval.AutoSize = True
        ol_AutomaticDownloadInterval.BackColor = System.Drawing.Color.Transparent
        ol_AutomaticDownloadInterval.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_AutomaticDownloadInterval.ForeColor = System.Drawing.Color.White
        ol_AutomaticDownloadInterval.Location = New System.Drawing.Point(306, 80)
        ol_AutomaticDownloadInterval.Name = "ol_AutomaticDownloadInterval"
        ol_AutomaticDownloadInterval.Size = New System.Drawing.Size(53, 14)
        ol_AutomaticDownloadInterval.TabIndex = 30
        ol_AutomaticDownloadInterval.Text = "30 mins"
        ol_AutomaticDownloadInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.Color.Transparent
        Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.Location = New System.Drawing.Point(17, 81)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(94, 14)
        Label3.TabIndex = 29
        Label3.Text = "Download every"
        '
        'pnl_clouds
        '
        pnl_clouds.BackColor = System.Drawing.Color.Transparent
        pnl_clouds.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        pnl_clouds.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_clouds.Controls.Add(GroupBox4)
        pnl_clouds.Controls.Add(PictureBox1)
        pnl_clouds.Controls.Add(gb_clouds_and_precip)
        pnl_clouds.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_clouds.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_clouds.Location = New System.Drawing.Point(14, 58)
        pnl_clouds.Name = "pnl_clouds"
        pnl_clouds.Size = New System.Drawing.Size(822, 476)
        pnl_clouds.TabIndex = 0
        '
        'GroupBox4
        '
        GroupBox4.Controls.Add(chk_OvercastEnhancement)
        GroupBox4.Controls.Add(cb_StratoCumulus)
        GroupBox4.Controls.Add(cb_Depict_Tstorms_with_CB)
        GroupBox4.Controls.Add(cb_PreventCloudRedraws)
        GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        GroupBox4.ForeColor = System.Drawing.Color.LightSkyBlue
        GroupBox4.Location = New System.Drawing.Point(437, 270)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New System.Drawing.Size(366, 195)
        GroupBox4.TabIndex = 21
        GroupBox4.TabStop = False
        GroupBox4.Text = "Cloud Generation Enhancement"
        '
        'PictureBox1
        '
        PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        PictureBox1.Location = New System.Drawing.Point(437, 12)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New System.Drawing.Size(366, 247)
        PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox1.TabIndex = 20
        PictureBox1.TabStop = False
        '
        'gb_clouds_and_precip
        '
        gb_clouds_and_precip.BackColor = System.Drawing.Color.Transparent
        gb_clouds_and_precip.Controls.Add(ol_MaximumCloudLayers)
        gb_clouds_and_precip.Controls.Add(Label13)
        gb_clouds_and_precip.Controls.Add(ol_stratuscloudoccurrence)
        gb_clouds_and_precip.Controls.Add(os_stratuscloudoccurrence)
        gb_clouds_and_precip.Controls.Add(ol_MaximumCloudIcing)
        gb_clouds_and_precip.Controls.Add(Label14)
        gb_clouds_and_precip.Controls.Add(ol_MinimumCloudIcing)
        gb_clouds_and_precip.Controls.Add(Label15)
        gb_clouds_and_precip.Controls.Add(Label29)
        gb_clouds_and_precip.Controls.Add(ol_CAVOKCloudGeneration)
        gb_clouds_and_precip.Controls.Add(ol_MaximumCloudTurbulence)
        gb_clouds_and_precip.Controls.Add(Label16)
        gb_clouds_and_precip.Controls.Add(Label23)
        gb_clouds_and_precip.Controls.Add(ol_NoDataCloudGeneration)
        gb_clouds_and_precip.Controls.Add(ol_MinimumCloudTurbulence)
        gb_clouds_and_precip.Controls.Add(Label17)
        gb_clouds_and_precip.Controls.Add(Label18)
        gb_clouds_and_precip.Controls.Add(ol_CirrusCloudGeneration)
        gb_clouds_and_precip.Controls.Add(Label22)
        gb_clouds_and_precip.Controls.Add(Label59)
        gb_clouds_and_precip.Controls.Add(Label60)
        gb_clouds_and_precip.Controls.Add(Label61)
        gb_clouds_and_precip.Controls.Add(Label24)
        gb_clouds_and_precip.Controls.Add(Label62)
        gb_clouds_and_precip.Controls.Add(Label63)
        gb_clouds_and_precip.Controls.Add(os_MaximumCloudIcing)
        gb_clouds_and_precip.Controls.Add(os_MinimumCloudIcing)
        gb_clouds_and_precip.Controls.Add(os_CAVOKCloudGeneration)
        gb_clouds_and_precip.Controls.Add(Label28)
        gb_clouds_and_precip.Controls.Add(Label27)
        gb_clouds_and_precip.Controls.Add(os_NoDataCloudGeneration)
        gb_clouds_and_precip.Controls.Add(Label30)
        gb_clouds_and_precip.Controls.Add(Label38)
        gb_clouds_and_precip.Controls.Add(os_MaximumCloudTurbulence)
        gb_clouds_and_precip.Controls.Add(os_CirrusCloudGeneration)
        gb_clouds_and_precip.Controls.Add(Label39)
        gb_clouds_and_precip.Controls.Add(Label42)
        gb_clouds_and_precip.Controls.Add(os_MinimumCloudTurbulence)
        gb_clouds_and_precip.Controls.Add(Label45)
        gb_clouds_and_precip.Controls.Add(os_MaximumCloudLayers)
        gb_clouds_and_precip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gb_clouds_and_precip.ForeColor = System.Drawing.Color.LightSkyBlue
        gb_clouds_and_precip.Location = New System.Drawing.Point(14, 5)
        gb_clouds_and_precip.Name = "gb_clouds_and_precip"
        gb_clouds_and_precip.Size = New System.Drawing.Size(407, 460)
        gb_clouds_and_precip.TabIndex = 0
        gb_clouds_and_precip.TabStop = False
        gb_clouds_and_precip.Text = "Cloud amount"
        '
        'ol_MaximumCloudLayers
        '
        ol_MaximumCloudLayers.AutoSize = True
        ol_MaximumCloudLayers.BackColor = System.Drawing.Color.Transparent
        ol_MaximumCloudLayers.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumCloudLayers.ForeColor = System.Drawing.Color.White
        ol_MaximumCloudLayers.Location = New System.Drawing.Point(379, 22)
        ol_MaximumCloudLayers.Name = "ol_MaximumCloudLayers"
        ol_MaximumCloudLayers.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumCloudLayers.Size = New System.Drawing.Size(13, 14)
        ol_MaximumCloudLayers.TabIndex = 86
        ol_MaximumCloudLayers.Text = "24"
        ol_MaximumCloudLayers.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Label13.AutoSize = True
        Label13.BackColor = System.Drawing.Color.Transparent
        Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.Location = New System.Drawing.Point(7, 408)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(133, 14)
        Label13.TabIndex = 109
        Label13.Text = "Stratus Cloud Occurrence"
        '
        'ol_stratuscloudoccurrence
        '
        ol_stratuscloudoccurrence.AutoSize = True
        ol_stratuscloudoccurrence.BackColor = System.Drawing.Color.Transparent
        ol_stratuscloudoccurrence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_stratuscloudoccurrence.ForeColor = System.Drawing.Color.White
        ol_stratuscloudoccurrence.Location = New System.Drawing.Point(369, 408)
        ol_stratuscloudoccurrence.Name = "ol_stratuscloudoccurrence"
        ol_stratuscloudoccurrence.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_stratuscloudoccurrence.Size = New System.Drawing.Size(26, 14)
        ol_stratuscloudoccurrence.TabIndex = 110
        ol_stratuscloudoccurrence.Text = "100"
        ol_stratuscloudoccurrence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MaximumCloudIcing
        '
        ol_MaximumCloudIcing.AutoSize = True
        ol_MaximumCloudIcing.BackColor = System.Drawing.Color.Transparent
        ol_MaximumCloudIcing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumCloudIcing.ForeColor = System.Drawing.Color.White
        ol_MaximumCloudIcing.Location = New System.Drawing.Point(369, 211)
        ol_MaximumCloudIcing.Name = "ol_MaximumCloudIcing"
        ol_MaximumCloudIcing.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumCloudIcing.Size = New System.Drawing.Size(26, 14)
        ol_MaximumCloudIcing.TabIndex = 102
        ol_MaximumCloudIcing.Text = "100"
        ol_MaximumCloudIcing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Label14.AutoSize = True
        Label14.BackColor = System.Drawing.Color.Transparent
        Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label14.Location = New System.Drawing.Point(7, 211)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(106, 14)
        Label14.TabIndex = 100
        Label14.Text = "Maximum Icing (%)"
        '
        'ol_MinimumCloudIcing
        '
        ol_MinimumCloudIcing.AutoSize = True
        ol_MinimumCloudIcing.BackColor = System.Drawing.Color.Transparent
        ol_MinimumCloudIcing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MinimumCloudIcing.ForeColor = System.Drawing.Color.White
        ol_MinimumCloudIcing.Location = New System.Drawing.Point(369, 161)
        ol_MinimumCloudIcing.Name = "ol_MinimumCloudIcing"
        ol_MinimumCloudIcing.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MinimumCloudIcing.Size = New System.Drawing.Size(26, 14)
        ol_MinimumCloudIcing.TabIndex = 98
        ol_MinimumCloudIcing.Text = "100"
        ol_MinimumCloudIcing.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Label15.AutoSize = True
        Label15.BackColor = System.Drawing.Color.Transparent
        Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.Location = New System.Drawing.Point(7, 261)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(130, 14)
        Label15.TabIndex = 72
        Label15.Text = "CAVOK Cloud Generation"
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.BackColor = System.Drawing.Color.Transparent
        Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.Location = New System.Drawing.Point(7, 161)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(102, 14)
        Label29.TabIndex = 96
        Label29.Text = "Minimum Icing (%)"
        '
        'ol_CAVOKCloudGeneration
        '
        ol_CAVOKCloudGeneration.AutoSize = True
        ol_CAVOKCloudGeneration.BackColor = System.Drawing.Color.Transparent
        ol_CAVOKCloudGeneration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_CAVOKCloudGeneration.ForeColor = System.Drawing.Color.White
        ol_CAVOKCloudGeneration.Location = New System.Drawing.Point(369, 261)
        ol_CAVOKCloudGeneration.Name = "ol_CAVOKCloudGeneration"
        ol_CAVOKCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_CAVOKCloudGeneration.Size = New System.Drawing.Size(26, 14)
        ol_CAVOKCloudGeneration.TabIndex = 74
        ol_CAVOKCloudGeneration.Text = "100"
        ol_CAVOKCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MaximumCloudTurbulence
        '
        ol_MaximumCloudTurbulence.AutoSize = True
        ol_MaximumCloudTurbulence.BackColor = System.Drawing.Color.Transparent
        ol_MaximumCloudTurbulence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumCloudTurbulence.ForeColor = System.Drawing.Color.White
        ol_MaximumCloudTurbulence.Location = New System.Drawing.Point(369, 113)
        ol_MaximumCloudTurbulence.Name = "ol_MaximumCloudTurbulence"
        ol_MaximumCloudTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumCloudTurbulence.Size = New System.Drawing.Size(26, 14)
        ol_MaximumCloudTurbulence.TabIndex = 94
        ol_MaximumCloudTurbulence.Text = "100"
        ol_MaximumCloudTurbulence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Label16.AutoSize = True
        Label16.BackColor = System.Drawing.Color.Transparent
        Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label16.Location = New System.Drawing.Point(7, 310)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(131, 14)
        Label16.TabIndex = 76
        Label16.Text = "No-Data Cloud Generation"
        '
        'Label23
        '
        Label23.AutoSize = True
        Label23.BackColor = System.Drawing.Color.Transparent
        Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label23.Location = New System.Drawing.Point(7, 113)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(138, 14)
        Label23.TabIndex = 92
        Label23.Text = "Maximum Turbulence (%)"
        '
        'ol_NoDataCloudGeneration
        '
        ol_NoDataCloudGeneration.AutoSize = True
        ol_NoDataCloudGeneration.BackColor = System.Drawing.Color.Transparent
        ol_NoDataCloudGeneration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_NoDataCloudGeneration.ForeColor = System.Drawing.Color.White
        ol_NoDataCloudGeneration.Location = New System.Drawing.Point(369, 310)
        ol_NoDataCloudGeneration.Name = "ol_NoDataCloudGeneration"
        ol_NoDataCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_NoDataCloudGeneration.Size = New System.Drawing.Size(26, 14)
        ol_NoDataCloudGeneration.TabIndex = 78
        ol_NoDataCloudGeneration.Text = "100"
        ol_NoDataCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ol_MinimumCloudTurbulence
        '
        ol_MinimumCloudTurbulence.AutoSize = True
        ol_MinimumCloudTurbulence.BackColor = System.Drawing.Color.Transparent
        ol_MinimumCloudTurbulence.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MinimumCloudTurbulence.ForeColor = System.Drawing.Color.White
        ol_MinimumCloudTurbulence.Location = New System.Drawing.Point(369, 67)
        ol_MinimumCloudTurbulence.Name = "ol_MinimumCloudTurbulence"
        ol_MinimumCloudTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MinimumCloudTurbulence.Size = New System.Drawing.Size(26, 14)
        ol_MinimumCloudTurbulence.TabIndex = 90
        ol_MinimumCloudTurbulence.Text = "100"
        ol_MinimumCloudTurbulence.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label17
        '
        Label17.AutoSize = True
        Label17.BackColor = System.Drawing.Color.Transparent
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.Location = New System.Drawing.Point(7, 359)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(122, 14)
        Label17.TabIndex = 80
        Label17.Text = "Cirrus Cloud Generation"
        '
        'Label18
        '
        Label18.AutoSize = True
        Label18.BackColor = System.Drawing.Color.Transparent
        Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label18.Location = New System.Drawing.Point(7, 67)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(134, 14)
        Label18.TabIndex = 88
        Label18.Text = "Minimum Turbulence (%)"
        '
        'ol_CirrusCloudGeneration
        '
        ol_CirrusCloudGeneration.AutoSize = True
        ol_CirrusCloudGeneration.BackColor = System.Drawing.Color.Transparent
        ol_CirrusCloudGeneration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_CirrusCloudGeneration.ForeColor = System.Drawing.Color.White
        ol_CirrusCloudGeneration.Location = New System.Drawing.Point(369, 359)
        ol_CirrusCloudGeneration.Name = "ol_CirrusCloudGeneration"
        ol_CirrusCloudGeneration.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_CirrusCloudGeneration.Size = New System.Drawing.Size(26, 14)
        ol_CirrusCloudGeneration.TabIndex = 82
        ol_CirrusCloudGeneration.Text = "100"
        ol_CirrusCloudGeneration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Label22.AutoSize = True
        Label22.BackColor = System.Drawing.Color.Transparent
        Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label22.Location = New System.Drawing.Point(7, 21)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(118, 14)
        Label22.TabIndex = 84
        Label22.Text = "Maximum Layers (#)"
        '
        'Label59
        '
        Label59.AutoSize = True
        Label59.BackColor = System.Drawing.Color.Transparent
        Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label59.Location = New System.Drawing.Point(17, 54)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(0, 14)
        Label59.TabIndex = 107
        '
        'Label60
        '
        Label60.AutoSize = True
        Label60.BackColor = System.Drawing.Color.Transparent
        Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label60.Location = New System.Drawing.Point(17, 106)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(0, 14)
        Label60.TabIndex = 103
        '
        'Label61
        '
        Label61.AutoSize = True
        Label61.BackColor = System.Drawing.Color.Transparent
        Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label61.Location = New System.Drawing.Point(17, 250)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(0, 14)
        Label61.TabIndex = 106
        '
        'Label24
        '
        Label24.AutoSize = True
        Label24.BackColor = System.Drawing.Color.Transparent
        Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label24.Location = New System.Drawing.Point(17, 247)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(0, 14)
        Label24.TabIndex = 101
        '
        'Label62
        '
        Label62.AutoSize = True
        Label62.BackColor = System.Drawing.Color.Transparent
        Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label62.Location = New System.Drawing.Point(17, 148)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(0, 14)
        Label62.TabIndex = 104
        '
        'Label63
        '
        Label63.AutoSize = True
        Label63.BackColor = System.Drawing.Color.Transparent
        Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label63.Location = New System.Drawing.Point(17, 200)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(0, 14)
        Label63.TabIndex = 105
        '
        'Label28
        '
        Label28.AutoSize = True
        Label28.BackColor = System.Drawing.Color.Transparent
        Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label28.Location = New System.Drawing.Point(17, 197)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(0, 14)
        Label28.TabIndex = 97
        '
        'Label27
        '
        Label27.AutoSize = True
        Label27.BackColor = System.Drawing.Color.Transparent
        Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label27.Location = New System.Drawing.Point(17, 297)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(0, 14)
        Label27.TabIndex = 73
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.BackColor = System.Drawing.Color.Transparent
        Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label30.Location = New System.Drawing.Point(17, 145)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(0, 14)
        Label30.TabIndex = 93
        '
        'Label38
        '
        Label38.AutoSize = True
        Label38.BackColor = System.Drawing.Color.Transparent
        Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label38.Location = New System.Drawing.Point(17, 346)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(0, 14)
        Label38.TabIndex = 77
        '
        'Label39
        '
        Label39.AutoSize = True
        Label39.BackColor = System.Drawing.Color.Transparent
        Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label39.Location = New System.Drawing.Point(17, 103)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(0, 14)
        Label39.TabIndex = 89
        '
        'Label42
        '
        Label42.AutoSize = True
        Label42.BackColor = System.Drawing.Color.Transparent
        Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label42.Location = New System.Drawing.Point(17, 392)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(0, 14)
        Label42.TabIndex = 81
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.BackColor = System.Drawing.Color.Transparent
        Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label45.Location = New System.Drawing.Point(17, 63)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(0, 14)
        Label45.TabIndex = 85
        '
        'pnl_wind
        '
        pnl_wind.BackColor = System.Drawing.Color.Transparent
        pnl_wind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        pnl_wind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_wind.Controls.Add(gb_Thermals_VertAir)
        pnl_wind.Controls.Add(Label43)
        pnl_wind.Controls.Add(Label10)
        pnl_wind.Controls.Add(PictureBox2)
        pnl_wind.Controls.Add(gb_winds_and_turb)
        pnl_wind.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_wind.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_wind.Location = New System.Drawing.Point(14, 58)
        pnl_wind.Name = "pnl_wind"
        pnl_wind.Size = New System.Drawing.Size(822, 476)
        pnl_wind.TabIndex = 0
        '
        'gb_Thermals_VertAir
        '
        gb_Thermals_VertAir.Controls.Add(Label78)
        gb_Thermals_VertAir.Controls.Add(ol_Maximum_Updraft_Thermal_Rate)
        gb_Thermals_VertAir.Controls.Add(os_Maximum_Updraft_Thermal_Rate)
        gb_Thermals_VertAir.Controls.Add(Label85)
        gb_Thermals_VertAir.Controls.Add(Label86)
        gb_Thermals_VertAir.Controls.Add(Label87)
        gb_Thermals_VertAir.Controls.Add(ol_Maximum_Downdraft_Rate)
        gb_Thermals_VertAir.Controls.Add(os_Maximum_Downdraft_Rate)
        gb_Thermals_VertAir.Controls.Add(Label89)
        gb_Thermals_VertAir.Controls.Add(Label90)
        gb_Thermals_VertAir.Controls.Add(Label11)
        gb_Thermals_VertAir.Controls.Add(ol_draft_generation)
        gb_Thermals_VertAir.Controls.Add(os_Draft_Generation)
        gb_Thermals_VertAir.Controls.Add(Label83)
        gb_Thermals_VertAir.Controls.Add(Label84)
        gb_Thermals_VertAir.Controls.Add(Label77)
        gb_Thermals_VertAir.Controls.Add(ol_thermal_generation)
        gb_Thermals_VertAir.Controls.Add(os_Thermal_Generation)
        gb_Thermals_VertAir.Controls.Add(Label31)
        gb_Thermals_VertAir.Controls.Add(Label12)
        gb_Thermals_VertAir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gb_Thermals_VertAir.ForeColor = System.Drawing.Color.LightSkyBlue
        gb_Thermals_VertAir.Location = New System.Drawing.Point(413, 261)
        gb_Thermals_VertAir.Name = "gb_Thermals_VertAir"
        gb_Thermals_VertAir.Size = New System.Drawing.Size(402, 210)
        gb_Thermals_VertAir.TabIndex = 93
        gb_Thermals_VertAir.TabStop = False
        gb_Thermals_VertAir.Text = "Notes"
        '
        'Label78
        '
        Label78.AutoSize = True
        Label78.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class
