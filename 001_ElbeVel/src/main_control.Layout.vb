Partial Class main_control

    ''' <summary>
    ''' Layout of the texture overview: five tab buttons over five panels (sky, water, airport,
    ''' roads and rail, lights and sound), each showing a captioned thumbnail and variant name per
    ''' texture. LoadImages fills the thumbnails and names.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_CurrSet = New System.Windows.Forms.Label()
        Me.btn_create_backup_xml = New System.Windows.Forms.Button()
        Me.picCumulus = New System.Windows.Forms.PictureBox()
        Me.picWispy = New System.Windows.Forms.PictureBox()
        Me.picStratus = New System.Windows.Forms.PictureBox()
        Me.picCirrus = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.picSkyDay = New System.Windows.Forms.PictureBox()
        Me.picSkyDusk = New System.Windows.Forms.PictureBox()
        Me.picSkyDawn = New System.Windows.Forms.PictureBox()
        Me.picSkyNight = New System.Windows.Forms.PictureBox()
        Me.lbl_skyDawn = New System.Windows.Forms.Label()
        Me.lbl_skyDay = New System.Windows.Forms.Label()
        Me.lbl_skyDusk = New System.Windows.Forms.Label()
        Me.lbl_skyNight = New System.Windows.Forms.Label()
        Me.lbl_cirrus = New System.Windows.Forms.Label()
        Me.lbl_cumulus = New System.Windows.Forms.Label()
        Me.lbl_stratus = New System.Windows.Forms.Label()
        Me.lbl_wispy = New System.Windows.Forms.Label()
        Me.pnl_skyTab = New System.Windows.Forms.Panel()
        Me.btn_SkyTab = New HiFiSimControls.HiFiButton()
        Me.btn_RoadsTab = New HiFiSimControls.HiFiButton()
        Me.pnl_otherTab = New System.Windows.Forms.Panel()
        Me.btn_OtherTab = New HiFiSimControls.HiFiButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_thunderstorms = New System.Windows.Forms.Label()
        Me.lbl_externalPrecip = New System.Windows.Forms.Label()
        Me.lbl_cockpitPrecip = New System.Windows.Forms.Label()
        Me.lbl_spot = New System.Windows.Forms.Label()
        Me.lbl_strobe = New System.Windows.Forms.Label()
        Me.lbl_halo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.picThunderstorm = New System.Windows.Forms.PictureBox()
        Me.picExternalPrecip = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.picCockpitPrecip = New System.Windows.Forms.PictureBox()
        Me.picHalo = New System.Windows.Forms.PictureBox()
        Me.picStrobe = New System.Windows.Forms.PictureBox()
        Me.picSpotlight = New System.Windows.Forms.PictureBox()
        Me.pnl_RoadsandRail = New System.Windows.Forms.Panel()
        Me.lbl_rail = New System.Windows.Forms.Label()
        Me.lbl_roadsHw = New System.Windows.Forms.Label()
        Me.lbl_roads = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.picRoadHw = New System.Windows.Forms.PictureBox()
        Me.picRail = New System.Windows.Forms.PictureBox()
        Me.picRoad = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pnl_waterTab = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lbl_OceanMed = New System.Windows.Forms.Label()
        Me.lbl_OceanLow = New System.Windows.Forms.Label()
        Me.lbl_InlandBrown = New System.Windows.Forms.Label()
        Me.lbl_InlandBlue = New System.Windows.Forms.Label()
        Me.lbl_TropicalOceanHigh = New System.Windows.Forms.Label()
        Me.lbl_TropicalOceanMed = New System.Windows.Forms.Label()
        Me.lbl_TropicalOceanLow = New System.Windows.Forms.Label()
        Me.lbl_OceanHigh = New System.Windows.Forms.Label()
        Me.lbl_Waves = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.picWaves = New System.Windows.Forms.PictureBox()
        Me.picTropicalOceanHigh = New System.Windows.Forms.PictureBox()
        Me.picOceanHigh = New System.Windows.Forms.PictureBox()
        Me.picTropicalOceanMed = New System.Windows.Forms.PictureBox()
        Me.picTropicalOceanLow = New System.Windows.Forms.PictureBox()
        Me.picInlandBlue = New System.Windows.Forms.PictureBox()
        Me.picInlandBrown = New System.Windows.Forms.PictureBox()
        Me.picOceanMed = New System.Windows.Forms.PictureBox()
        Me.picOceanLow = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_moon = New System.Windows.Forms.Label()
        Me.lbl_sun = New System.Windows.Forms.Label()
        Me.picMoon = New System.Windows.Forms.PictureBox()
        Me.picSun = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_WaterTab = New HiFiSimControls.HiFiButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lbl_flare = New System.Windows.Forms.Label()
        Me.lbl_lightning = New System.Windows.Forms.Label()
        Me.picFlare = New System.Windows.Forms.PictureBox()
        Me.picLightning = New System.Windows.Forms.PictureBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.pnl_Airport = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.lbl_parking = New System.Windows.Forms.Label()
        Me.lbl_aptsigns = New System.Windows.Forms.Label()
        Me.lbl_rwybump = New System.Windows.Forms.Label()
        Me.lbl_rwymarkings = New System.Windows.Forms.Label()
        Me.picParking = New System.Windows.Forms.PictureBox()
        Me.picRwyBump = New System.Windows.Forms.PictureBox()
        Me.picAptSigns = New System.Windows.Forms.PictureBox()
        Me.picRwyMarkings = New System.Windows.Forms.PictureBox()
        Me.lbl_concretetwy = New System.Windows.Forms.Label()
        Me.lbl_concreterwy = New System.Windows.Forms.Label()
        Me.lbl_asphalttwy = New System.Windows.Forms.Label()
        Me.lbl_asphaltrwy = New System.Windows.Forms.Label()
        Me.picTaxiConcrete = New System.Windows.Forms.PictureBox()
        Me.picTaxiAsphalt = New System.Windows.Forms.PictureBox()
        Me.picRwyConcrete = New System.Windows.Forms.PictureBox()
        Me.picRwyAsphalt = New System.Windows.Forms.PictureBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.btn_RoadsandRailTab = New HiFiSimControls.HiFiButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_asphaltrwyfeatures = New System.Windows.Forms.Label()
        Me.picRwyAsphaltFeatures = New System.Windows.Forms.PictureBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbl_concreterwyfeatures = New System.Windows.Forms.Label()
        Me.picRwyConcreteFeatures = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'lbl_CurrSet
        '
        Me.lbl_CurrSet.BackColor = System.Drawing.Color.Transparent
        Me.lbl_CurrSet.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_CurrSet.Location = New System.Drawing.Point(12, 10)
        Me.lbl_CurrSet.Name = "lbl_CurrSet"
        Me.lbl_CurrSet.Size = New System.Drawing.Size(560, 20)
        Me.lbl_CurrSet.Text = "Current Installed Set:"
        '
        'btn_SkyTab
        '
        Me.btn_SkyTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_SkyTab.ButtonColorNormal = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_SkyTab.ButtonColorDefault = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_SkyTab.ButtonColorHover = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_SkyTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_SkyTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_SkyTab.TextColorDisabled = System.Drawing.Color.White
        Me.btn_SkyTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_SkyTab.Location = New System.Drawing.Point(12, 38)
        Me.btn_SkyTab.Name = "btn_SkyTab"
        Me.btn_SkyTab.Size = New System.Drawing.Size(118, 28)
        Me.btn_SkyTab.Text = "Sky"
        '
        'btn_WaterTab
        '
        Me.btn_WaterTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_WaterTab.ButtonColorNormal = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_WaterTab.ButtonColorDefault = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_WaterTab.ButtonColorHover = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_WaterTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_WaterTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_WaterTab.TextColorDisabled = System.Drawing.Color.White
        Me.btn_WaterTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_WaterTab.Location = New System.Drawing.Point(134, 38)
        Me.btn_WaterTab.Name = "btn_WaterTab"
        Me.btn_WaterTab.Size = New System.Drawing.Size(118, 28)
        Me.btn_WaterTab.Text = "Water"
        '
        'btn_RoadsTab
        '
        Me.btn_RoadsTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_RoadsTab.ButtonColorNormal = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_RoadsTab.ButtonColorDefault = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_RoadsTab.ButtonColorHover = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_RoadsTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_RoadsTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_RoadsTab.TextColorDisabled = System.Drawing.Color.White
        Me.btn_RoadsTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_RoadsTab.Location = New System.Drawing.Point(256, 38)
        Me.btn_RoadsTab.Name = "btn_RoadsTab"
        Me.btn_RoadsTab.Size = New System.Drawing.Size(118, 28)
        Me.btn_RoadsTab.Text = "Airport"
        '
        'btn_RoadsandRailTab
        '
        Me.btn_RoadsandRailTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_RoadsandRailTab.ButtonColorNormal = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_RoadsandRailTab.ButtonColorDefault = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_RoadsandRailTab.ButtonColorHover = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_RoadsandRailTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_RoadsandRailTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_RoadsandRailTab.TextColorDisabled = System.Drawing.Color.White
        Me.btn_RoadsandRailTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_RoadsandRailTab.Location = New System.Drawing.Point(378, 38)
        Me.btn_RoadsandRailTab.Name = "btn_RoadsandRailTab"
        Me.btn_RoadsandRailTab.Size = New System.Drawing.Size(118, 28)
        Me.btn_RoadsandRailTab.Text = "Roads && Rail"
        '
        'btn_OtherTab
        '
        Me.btn_OtherTab.BackColor = System.Drawing.Color.Transparent
        Me.btn_OtherTab.ButtonColorNormal = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_OtherTab.ButtonColorDefault = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_OtherTab.ButtonColorHover = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_OtherTab.ButtonColorDisabled = System.Drawing.Color.FromArgb(90, 162, 214)
        Me.btn_OtherTab.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_OtherTab.TextColorDisabled = System.Drawing.Color.White
        Me.btn_OtherTab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_OtherTab.Location = New System.Drawing.Point(500, 38)
        Me.btn_OtherTab.Name = "btn_OtherTab"
        Me.btn_OtherTab.Size = New System.Drawing.Size(118, 28)
        Me.btn_OtherTab.Text = "Lights && Sound"
        '
        'btn_create_backup_xml
        '
        Me.btn_create_backup_xml.Location = New System.Drawing.Point(700, 38)
        Me.btn_create_backup_xml.Name = "btn_create_backup_xml"
        Me.btn_create_backup_xml.Size = New System.Drawing.Size(140, 28)
        Me.btn_create_backup_xml.Text = "Create Backup XML"
        '
        'pnl_skyTab
        '
        Me.pnl_skyTab.BackColor = System.Drawing.Color.Transparent
        Me.pnl_skyTab.Location = New System.Drawing.Point(0, 72)
        Me.pnl_skyTab.Name = "pnl_skyTab"
        Me.pnl_skyTab.Size = New System.Drawing.Size(853, 480)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label4.Location = New System.Drawing.Point(12, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(156, 16)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Text = "Cumulus"
        Me.picCumulus.BackColor = System.Drawing.Color.Black
        Me.picCumulus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCumulus.Location = New System.Drawing.Point(12, 24)
        Me.picCumulus.Name = "picCumulus"
        Me.picCumulus.Size = New System.Drawing.Size(156, 96)
        Me.picCumulus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_cumulus.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cumulus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_cumulus.Location = New System.Drawing.Point(12, 122)
        Me.lbl_cumulus.Name = "lbl_cumulus"
        Me.lbl_cumulus.Size = New System.Drawing.Size(156, 16)
        Me.lbl_cumulus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_cumulus.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label4)
        Me.pnl_skyTab.Controls.Add(Me.picCumulus)
        Me.pnl_skyTab.Controls.Add(Me.lbl_cumulus)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label3.Location = New System.Drawing.Point(178, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 16)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Text = "Stratus"
        Me.picStratus.BackColor = System.Drawing.Color.Black
        Me.picStratus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picStratus.Location = New System.Drawing.Point(178, 24)
        Me.picStratus.Name = "picStratus"
        Me.picStratus.Size = New System.Drawing.Size(156, 96)
        Me.picStratus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_stratus.BackColor = System.Drawing.Color.Transparent
        Me.lbl_stratus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_stratus.Location = New System.Drawing.Point(178, 122)
        Me.lbl_stratus.Name = "lbl_stratus"
        Me.lbl_stratus.Size = New System.Drawing.Size(156, 16)
        Me.lbl_stratus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_stratus.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label3)
        Me.pnl_skyTab.Controls.Add(Me.picStratus)
        Me.pnl_skyTab.Controls.Add(Me.lbl_stratus)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label12.Location = New System.Drawing.Point(344, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 16)
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label12.Text = "Wispy"
        Me.picWispy.BackColor = System.Drawing.Color.Black
        Me.picWispy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picWispy.Location = New System.Drawing.Point(344, 24)
        Me.picWispy.Name = "picWispy"
        Me.picWispy.Size = New System.Drawing.Size(156, 96)
        Me.picWispy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_wispy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_wispy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_wispy.Location = New System.Drawing.Point(344, 122)
        Me.lbl_wispy.Name = "lbl_wispy"
        Me.lbl_wispy.Size = New System.Drawing.Size(156, 16)
        Me.lbl_wispy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_wispy.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label12)
        Me.pnl_skyTab.Controls.Add(Me.picWispy)
        Me.pnl_skyTab.Controls.Add(Me.lbl_wispy)
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label13.Location = New System.Drawing.Point(510, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(156, 16)
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label13.Text = "Cirrus"
        Me.picCirrus.BackColor = System.Drawing.Color.Black
        Me.picCirrus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCirrus.Location = New System.Drawing.Point(510, 24)
        Me.picCirrus.Name = "picCirrus"
        Me.picCirrus.Size = New System.Drawing.Size(156, 96)
        Me.picCirrus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_cirrus.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cirrus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_cirrus.Location = New System.Drawing.Point(510, 122)
        Me.lbl_cirrus.Name = "lbl_cirrus"
        Me.lbl_cirrus.Size = New System.Drawing.Size(156, 16)
        Me.lbl_cirrus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_cirrus.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label13)
        Me.pnl_skyTab.Controls.Add(Me.picCirrus)
        Me.pnl_skyTab.Controls.Add(Me.lbl_cirrus)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label14.Location = New System.Drawing.Point(676, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(156, 16)
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label14.Text = "Dawn Sky"
        Me.picSkyDawn.BackColor = System.Drawing.Color.Black
        Me.picSkyDawn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSkyDawn.Location = New System.Drawing.Point(676, 24)
        Me.picSkyDawn.Name = "picSkyDawn"
        Me.picSkyDawn.Size = New System.Drawing.Size(156, 96)
        Me.picSkyDawn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_skyDawn.BackColor = System.Drawing.Color.Transparent
        Me.lbl_skyDawn.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_skyDawn.Location = New System.Drawing.Point(676, 122)
        Me.lbl_skyDawn.Name = "lbl_skyDawn"
        Me.lbl_skyDawn.Size = New System.Drawing.Size(156, 16)
        Me.lbl_skyDawn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_skyDawn.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label14)
        Me.pnl_skyTab.Controls.Add(Me.picSkyDawn)
        Me.pnl_skyTab.Controls.Add(Me.lbl_skyDawn)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label11.Location = New System.Drawing.Point(12, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(156, 16)
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.Text = "Day Sky"
        Me.picSkyDay.BackColor = System.Drawing.Color.Black
        Me.picSkyDay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSkyDay.Location = New System.Drawing.Point(12, 180)
        Me.picSkyDay.Name = "picSkyDay"
        Me.picSkyDay.Size = New System.Drawing.Size(156, 96)
        Me.picSkyDay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_skyDay.BackColor = System.Drawing.Color.Transparent
        Me.lbl_skyDay.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_skyDay.Location = New System.Drawing.Point(12, 278)
        Me.lbl_skyDay.Name = "lbl_skyDay"
        Me.lbl_skyDay.Size = New System.Drawing.Size(156, 16)
        Me.lbl_skyDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_skyDay.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label11)
        Me.pnl_skyTab.Controls.Add(Me.picSkyDay)
        Me.pnl_skyTab.Controls.Add(Me.lbl_skyDay)
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label10.Location = New System.Drawing.Point(178, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 16)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.Text = "Dusk Sky"
        Me.picSkyDusk.BackColor = System.Drawing.Color.Black
        Me.picSkyDusk.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSkyDusk.Location = New System.Drawing.Point(178, 180)
        Me.picSkyDusk.Name = "picSkyDusk"
        Me.picSkyDusk.Size = New System.Drawing.Size(156, 96)
        Me.picSkyDusk.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_skyDusk.BackColor = System.Drawing.Color.Transparent
        Me.lbl_skyDusk.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_skyDusk.Location = New System.Drawing.Point(178, 278)
        Me.lbl_skyDusk.Name = "lbl_skyDusk"
        Me.lbl_skyDusk.Size = New System.Drawing.Size(156, 16)
        Me.lbl_skyDusk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_skyDusk.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label10)
        Me.pnl_skyTab.Controls.Add(Me.picSkyDusk)
        Me.pnl_skyTab.Controls.Add(Me.lbl_skyDusk)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label9.Location = New System.Drawing.Point(344, 162)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 16)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.Text = "Night Sky"
        Me.picSkyNight.BackColor = System.Drawing.Color.Black
        Me.picSkyNight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSkyNight.Location = New System.Drawing.Point(344, 180)
        Me.picSkyNight.Name = "picSkyNight"
        Me.picSkyNight.Size = New System.Drawing.Size(156, 96)
        Me.picSkyNight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_skyNight.BackColor = System.Drawing.Color.Transparent
        Me.lbl_skyNight.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_skyNight.Location = New System.Drawing.Point(344, 278)
        Me.lbl_skyNight.Name = "lbl_skyNight"
        Me.lbl_skyNight.Size = New System.Drawing.Size(156, 16)
        Me.lbl_skyNight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_skyNight.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label9)
        Me.pnl_skyTab.Controls.Add(Me.picSkyNight)
        Me.pnl_skyTab.Controls.Add(Me.lbl_skyNight)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label8.Location = New System.Drawing.Point(510, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(156, 16)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label8.Text = "Sun"
        Me.picSun.BackColor = System.Drawing.Color.Black
        Me.picSun.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSun.Location = New System.Drawing.Point(510, 180)
        Me.picSun.Name = "picSun"
        Me.picSun.Size = New System.Drawing.Size(156, 96)
        Me.picSun.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_sun.BackColor = System.Drawing.Color.Transparent
        Me.lbl_sun.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_sun.Location = New System.Drawing.Point(510, 278)
        Me.lbl_sun.Name = "lbl_sun"
        Me.lbl_sun.Size = New System.Drawing.Size(156, 16)
        Me.lbl_sun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_sun.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label8)
        Me.pnl_skyTab.Controls.Add(Me.picSun)
        Me.pnl_skyTab.Controls.Add(Me.lbl_sun)
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label7.Location = New System.Drawing.Point(676, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(156, 16)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label7.Text = "Moon"
        Me.picMoon.BackColor = System.Drawing.Color.Black
        Me.picMoon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picMoon.Location = New System.Drawing.Point(676, 180)
        Me.picMoon.Name = "picMoon"
        Me.picMoon.Size = New System.Drawing.Size(156, 96)
        Me.picMoon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_moon.BackColor = System.Drawing.Color.Transparent
        Me.lbl_moon.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_moon.Location = New System.Drawing.Point(676, 278)
        Me.lbl_moon.Name = "lbl_moon"
        Me.lbl_moon.Size = New System.Drawing.Size(156, 16)
        Me.lbl_moon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_moon.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label7)
        Me.pnl_skyTab.Controls.Add(Me.picMoon)
        Me.pnl_skyTab.Controls.Add(Me.lbl_moon)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label6.Location = New System.Drawing.Point(12, 318)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(156, 16)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Text = "Lightning"
        Me.picLightning.BackColor = System.Drawing.Color.Black
        Me.picLightning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLightning.Location = New System.Drawing.Point(12, 336)
        Me.picLightning.Name = "picLightning"
        Me.picLightning.Size = New System.Drawing.Size(156, 96)
        Me.picLightning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_lightning.BackColor = System.Drawing.Color.Transparent
        Me.lbl_lightning.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_lightning.Location = New System.Drawing.Point(12, 434)
        Me.lbl_lightning.Name = "lbl_lightning"
        Me.lbl_lightning.Size = New System.Drawing.Size(156, 16)
        Me.lbl_lightning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_lightning.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label6)
        Me.pnl_skyTab.Controls.Add(Me.picLightning)
        Me.pnl_skyTab.Controls.Add(Me.lbl_lightning)
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label17.Location = New System.Drawing.Point(178, 318)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(156, 16)
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Text = "Flare"
        Me.picFlare.BackColor = System.Drawing.Color.Black
        Me.picFlare.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFlare.Location = New System.Drawing.Point(178, 336)
        Me.picFlare.Name = "picFlare"
        Me.picFlare.Size = New System.Drawing.Size(156, 96)
        Me.picFlare.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_flare.BackColor = System.Drawing.Color.Transparent
        Me.lbl_flare.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_flare.Location = New System.Drawing.Point(178, 434)
        Me.lbl_flare.Name = "lbl_flare"
        Me.lbl_flare.Size = New System.Drawing.Size(156, 16)
        Me.lbl_flare.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_flare.Text = ""
        Me.pnl_skyTab.Controls.Add(Me.Label17)
        Me.pnl_skyTab.Controls.Add(Me.picFlare)
        Me.pnl_skyTab.Controls.Add(Me.lbl_flare)
        '
        'pnl_waterTab
        '
        Me.pnl_waterTab.BackColor = System.Drawing.Color.Transparent
        Me.pnl_waterTab.Location = New System.Drawing.Point(0, 72)
        Me.pnl_waterTab.Name = "pnl_waterTab"
        Me.pnl_waterTab.Size = New System.Drawing.Size(853, 480)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label18.Location = New System.Drawing.Point(12, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(156, 16)
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Text = "Waves"
        Me.picWaves.BackColor = System.Drawing.Color.Black
        Me.picWaves.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picWaves.Location = New System.Drawing.Point(12, 24)
        Me.picWaves.Name = "picWaves"
        Me.picWaves.Size = New System.Drawing.Size(156, 96)
        Me.picWaves.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_Waves.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Waves.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Waves.Location = New System.Drawing.Point(12, 122)
        Me.lbl_Waves.Name = "lbl_Waves"
        Me.lbl_Waves.Size = New System.Drawing.Size(156, 16)
        Me.lbl_Waves.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_Waves.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label18)
        Me.pnl_waterTab.Controls.Add(Me.picWaves)
        Me.pnl_waterTab.Controls.Add(Me.lbl_Waves)
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label19.Location = New System.Drawing.Point(178, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(156, 16)
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.Text = "Inland Blue"
        Me.picInlandBlue.BackColor = System.Drawing.Color.Black
        Me.picInlandBlue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picInlandBlue.Location = New System.Drawing.Point(178, 24)
        Me.picInlandBlue.Name = "picInlandBlue"
        Me.picInlandBlue.Size = New System.Drawing.Size(156, 96)
        Me.picInlandBlue.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_InlandBlue.BackColor = System.Drawing.Color.Transparent
        Me.lbl_InlandBlue.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_InlandBlue.Location = New System.Drawing.Point(178, 122)
        Me.lbl_InlandBlue.Name = "lbl_InlandBlue"
        Me.lbl_InlandBlue.Size = New System.Drawing.Size(156, 16)
        Me.lbl_InlandBlue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_InlandBlue.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label19)
        Me.pnl_waterTab.Controls.Add(Me.picInlandBlue)
        Me.pnl_waterTab.Controls.Add(Me.lbl_InlandBlue)
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label32.Location = New System.Drawing.Point(344, 6)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(156, 16)
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label32.Text = "Inland Brown"
        Me.picInlandBrown.BackColor = System.Drawing.Color.Black
        Me.picInlandBrown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picInlandBrown.Location = New System.Drawing.Point(344, 24)
        Me.picInlandBrown.Name = "picInlandBrown"
        Me.picInlandBrown.Size = New System.Drawing.Size(156, 96)
        Me.picInlandBrown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_InlandBrown.BackColor = System.Drawing.Color.Transparent
        Me.lbl_InlandBrown.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_InlandBrown.Location = New System.Drawing.Point(344, 122)
        Me.lbl_InlandBrown.Name = "lbl_InlandBrown"
        Me.lbl_InlandBrown.Size = New System.Drawing.Size(156, 16)
        Me.lbl_InlandBrown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_InlandBrown.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label32)
        Me.pnl_waterTab.Controls.Add(Me.picInlandBrown)
        Me.pnl_waterTab.Controls.Add(Me.lbl_InlandBrown)
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label33.Location = New System.Drawing.Point(510, 6)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(156, 16)
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label33.Text = "Ocean"
        Me.picOceanLow.BackColor = System.Drawing.Color.Black
        Me.picOceanLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picOceanLow.Location = New System.Drawing.Point(510, 24)
        Me.picOceanLow.Name = "picOceanLow"
        Me.picOceanLow.Size = New System.Drawing.Size(156, 96)
        Me.picOceanLow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_OceanLow.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OceanLow.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_OceanLow.Location = New System.Drawing.Point(510, 122)
        Me.lbl_OceanLow.Name = "lbl_OceanLow"
        Me.lbl_OceanLow.Size = New System.Drawing.Size(156, 16)
        Me.lbl_OceanLow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_OceanLow.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label33)
        Me.pnl_waterTab.Controls.Add(Me.picOceanLow)
        Me.pnl_waterTab.Controls.Add(Me.lbl_OceanLow)
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label34.Location = New System.Drawing.Point(676, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(156, 16)
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label34.Text = "Ocean (Medium)"
        Me.picOceanMed.BackColor = System.Drawing.Color.Black
        Me.picOceanMed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picOceanMed.Location = New System.Drawing.Point(676, 24)
        Me.picOceanMed.Name = "picOceanMed"
        Me.picOceanMed.Size = New System.Drawing.Size(156, 96)
        Me.picOceanMed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_OceanMed.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OceanMed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_OceanMed.Location = New System.Drawing.Point(676, 122)
        Me.lbl_OceanMed.Name = "lbl_OceanMed"
        Me.lbl_OceanMed.Size = New System.Drawing.Size(156, 16)
        Me.lbl_OceanMed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_OceanMed.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label34)
        Me.pnl_waterTab.Controls.Add(Me.picOceanMed)
        Me.pnl_waterTab.Controls.Add(Me.lbl_OceanMed)
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label35.Location = New System.Drawing.Point(12, 162)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(156, 16)
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label35.Text = "Ocean (High)"
        Me.picOceanHigh.BackColor = System.Drawing.Color.Black
        Me.picOceanHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picOceanHigh.Location = New System.Drawing.Point(12, 180)
        Me.picOceanHigh.Name = "picOceanHigh"
        Me.picOceanHigh.Size = New System.Drawing.Size(156, 96)
        Me.picOceanHigh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_OceanHigh.BackColor = System.Drawing.Color.Transparent
        Me.lbl_OceanHigh.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_OceanHigh.Location = New System.Drawing.Point(12, 278)
        Me.lbl_OceanHigh.Name = "lbl_OceanHigh"
        Me.lbl_OceanHigh.Size = New System.Drawing.Size(156, 16)
        Me.lbl_OceanHigh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_OceanHigh.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label35)
        Me.pnl_waterTab.Controls.Add(Me.picOceanHigh)
        Me.pnl_waterTab.Controls.Add(Me.lbl_OceanHigh)
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label20.Location = New System.Drawing.Point(178, 162)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(156, 16)
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label20.Text = "Tropical"
        Me.picTropicalOceanLow.BackColor = System.Drawing.Color.Black
        Me.picTropicalOceanLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTropicalOceanLow.Location = New System.Drawing.Point(178, 180)
        Me.picTropicalOceanLow.Name = "picTropicalOceanLow"
        Me.picTropicalOceanLow.Size = New System.Drawing.Size(156, 96)
        Me.picTropicalOceanLow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_TropicalOceanLow.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TropicalOceanLow.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_TropicalOceanLow.Location = New System.Drawing.Point(178, 278)
        Me.lbl_TropicalOceanLow.Name = "lbl_TropicalOceanLow"
        Me.lbl_TropicalOceanLow.Size = New System.Drawing.Size(156, 16)
        Me.lbl_TropicalOceanLow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_TropicalOceanLow.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label20)
        Me.pnl_waterTab.Controls.Add(Me.picTropicalOceanLow)
        Me.pnl_waterTab.Controls.Add(Me.lbl_TropicalOceanLow)
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label29.Location = New System.Drawing.Point(344, 162)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(156, 16)
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label29.Text = "Tropical (Medium)"
        Me.picTropicalOceanMed.BackColor = System.Drawing.Color.Black
        Me.picTropicalOceanMed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTropicalOceanMed.Location = New System.Drawing.Point(344, 180)
        Me.picTropicalOceanMed.Name = "picTropicalOceanMed"
        Me.picTropicalOceanMed.Size = New System.Drawing.Size(156, 96)
        Me.picTropicalOceanMed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_TropicalOceanMed.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TropicalOceanMed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_TropicalOceanMed.Location = New System.Drawing.Point(344, 278)
        Me.lbl_TropicalOceanMed.Name = "lbl_TropicalOceanMed"
        Me.lbl_TropicalOceanMed.Size = New System.Drawing.Size(156, 16)
        Me.lbl_TropicalOceanMed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_TropicalOceanMed.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label29)
        Me.pnl_waterTab.Controls.Add(Me.picTropicalOceanMed)
        Me.pnl_waterTab.Controls.Add(Me.lbl_TropicalOceanMed)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label30.Location = New System.Drawing.Point(510, 162)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(156, 16)
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label30.Text = "Tropical (High)"
        Me.picTropicalOceanHigh.BackColor = System.Drawing.Color.Black
        Me.picTropicalOceanHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTropicalOceanHigh.Location = New System.Drawing.Point(510, 180)
        Me.picTropicalOceanHigh.Name = "picTropicalOceanHigh"
        Me.picTropicalOceanHigh.Size = New System.Drawing.Size(156, 96)
        Me.picTropicalOceanHigh.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_TropicalOceanHigh.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TropicalOceanHigh.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_TropicalOceanHigh.Location = New System.Drawing.Point(510, 278)
        Me.lbl_TropicalOceanHigh.Name = "lbl_TropicalOceanHigh"
        Me.lbl_TropicalOceanHigh.Size = New System.Drawing.Size(156, 16)
        Me.lbl_TropicalOceanHigh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_TropicalOceanHigh.Text = ""
        Me.pnl_waterTab.Controls.Add(Me.Label30)
        Me.pnl_waterTab.Controls.Add(Me.picTropicalOceanHigh)
        Me.pnl_waterTab.Controls.Add(Me.lbl_TropicalOceanHigh)
        '
        'pnl_Airport
        '
        Me.pnl_Airport.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Airport.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Airport.Name = "pnl_Airport"
        Me.pnl_Airport.Size = New System.Drawing.Size(853, 480)
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label31.Location = New System.Drawing.Point(12, 6)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(156, 16)
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label31.Text = "Asphalt Runway"
        Me.picRwyAsphalt.BackColor = System.Drawing.Color.Black
        Me.picRwyAsphalt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyAsphalt.Location = New System.Drawing.Point(12, 24)
        Me.picRwyAsphalt.Name = "picRwyAsphalt"
        Me.picRwyAsphalt.Size = New System.Drawing.Size(156, 96)
        Me.picRwyAsphalt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_asphaltrwy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_asphaltrwy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_asphaltrwy.Location = New System.Drawing.Point(12, 122)
        Me.lbl_asphaltrwy.Name = "lbl_asphaltrwy"
        Me.lbl_asphaltrwy.Size = New System.Drawing.Size(156, 16)
        Me.lbl_asphaltrwy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_asphaltrwy.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label31)
        Me.pnl_Airport.Controls.Add(Me.picRwyAsphalt)
        Me.pnl_Airport.Controls.Add(Me.lbl_asphaltrwy)
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label41.Location = New System.Drawing.Point(178, 6)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(156, 16)
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.Text = "Asphalt Runway Features"
        Me.picRwyAsphaltFeatures.BackColor = System.Drawing.Color.Black
        Me.picRwyAsphaltFeatures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyAsphaltFeatures.Location = New System.Drawing.Point(178, 24)
        Me.picRwyAsphaltFeatures.Name = "picRwyAsphaltFeatures"
        Me.picRwyAsphaltFeatures.Size = New System.Drawing.Size(156, 96)
        Me.picRwyAsphaltFeatures.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_asphaltrwyfeatures.BackColor = System.Drawing.Color.Transparent
        Me.lbl_asphaltrwyfeatures.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_asphaltrwyfeatures.Location = New System.Drawing.Point(178, 122)
        Me.lbl_asphaltrwyfeatures.Name = "lbl_asphaltrwyfeatures"
        Me.lbl_asphaltrwyfeatures.Size = New System.Drawing.Size(156, 16)
        Me.lbl_asphaltrwyfeatures.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_asphaltrwyfeatures.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label41)
        Me.pnl_Airport.Controls.Add(Me.picRwyAsphaltFeatures)
        Me.pnl_Airport.Controls.Add(Me.lbl_asphaltrwyfeatures)
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label42.Location = New System.Drawing.Point(344, 6)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(156, 16)
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label42.Text = "Asphalt Taxiway"
        Me.picTaxiAsphalt.BackColor = System.Drawing.Color.Black
        Me.picTaxiAsphalt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTaxiAsphalt.Location = New System.Drawing.Point(344, 24)
        Me.picTaxiAsphalt.Name = "picTaxiAsphalt"
        Me.picTaxiAsphalt.Size = New System.Drawing.Size(156, 96)
        Me.picTaxiAsphalt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_asphalttwy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_asphalttwy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_asphalttwy.Location = New System.Drawing.Point(344, 122)
        Me.lbl_asphalttwy.Name = "lbl_asphalttwy"
        Me.lbl_asphalttwy.Size = New System.Drawing.Size(156, 16)
        Me.lbl_asphalttwy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_asphalttwy.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label42)
        Me.pnl_Airport.Controls.Add(Me.picTaxiAsphalt)
        Me.pnl_Airport.Controls.Add(Me.lbl_asphalttwy)
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label43.Location = New System.Drawing.Point(510, 6)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(156, 16)
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label43.Text = "Concrete Runway"
        Me.picRwyConcrete.BackColor = System.Drawing.Color.Black
        Me.picRwyConcrete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyConcrete.Location = New System.Drawing.Point(510, 24)
        Me.picRwyConcrete.Name = "picRwyConcrete"
        Me.picRwyConcrete.Size = New System.Drawing.Size(156, 96)
        Me.picRwyConcrete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_concreterwy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_concreterwy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_concreterwy.Location = New System.Drawing.Point(510, 122)
        Me.lbl_concreterwy.Name = "lbl_concreterwy"
        Me.lbl_concreterwy.Size = New System.Drawing.Size(156, 16)
        Me.lbl_concreterwy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_concreterwy.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label43)
        Me.pnl_Airport.Controls.Add(Me.picRwyConcrete)
        Me.pnl_Airport.Controls.Add(Me.lbl_concreterwy)
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label44.Location = New System.Drawing.Point(676, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(156, 16)
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label44.Text = "Concrete Runway Features"
        Me.picRwyConcreteFeatures.BackColor = System.Drawing.Color.Black
        Me.picRwyConcreteFeatures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyConcreteFeatures.Location = New System.Drawing.Point(676, 24)
        Me.picRwyConcreteFeatures.Name = "picRwyConcreteFeatures"
        Me.picRwyConcreteFeatures.Size = New System.Drawing.Size(156, 96)
        Me.picRwyConcreteFeatures.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_concreterwyfeatures.BackColor = System.Drawing.Color.Transparent
        Me.lbl_concreterwyfeatures.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_concreterwyfeatures.Location = New System.Drawing.Point(676, 122)
        Me.lbl_concreterwyfeatures.Name = "lbl_concreterwyfeatures"
        Me.lbl_concreterwyfeatures.Size = New System.Drawing.Size(156, 16)
        Me.lbl_concreterwyfeatures.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_concreterwyfeatures.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label44)
        Me.pnl_Airport.Controls.Add(Me.picRwyConcreteFeatures)
        Me.pnl_Airport.Controls.Add(Me.lbl_concreterwyfeatures)
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label45.Location = New System.Drawing.Point(12, 162)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(156, 16)
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label45.Text = "Concrete Taxiway"
        Me.picTaxiConcrete.BackColor = System.Drawing.Color.Black
        Me.picTaxiConcrete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTaxiConcrete.Location = New System.Drawing.Point(12, 180)
        Me.picTaxiConcrete.Name = "picTaxiConcrete"
        Me.picTaxiConcrete.Size = New System.Drawing.Size(156, 96)
        Me.picTaxiConcrete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_concretetwy.BackColor = System.Drawing.Color.Transparent
        Me.lbl_concretetwy.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_concretetwy.Location = New System.Drawing.Point(12, 278)
        Me.lbl_concretetwy.Name = "lbl_concretetwy"
        Me.lbl_concretetwy.Size = New System.Drawing.Size(156, 16)
        Me.lbl_concretetwy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_concretetwy.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label45)
        Me.pnl_Airport.Controls.Add(Me.picTaxiConcrete)
        Me.pnl_Airport.Controls.Add(Me.lbl_concretetwy)
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label46.Location = New System.Drawing.Point(178, 162)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(156, 16)
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label46.Text = "Runway Markings"
        Me.picRwyMarkings.BackColor = System.Drawing.Color.Black
        Me.picRwyMarkings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyMarkings.Location = New System.Drawing.Point(178, 180)
        Me.picRwyMarkings.Name = "picRwyMarkings"
        Me.picRwyMarkings.Size = New System.Drawing.Size(156, 96)
        Me.picRwyMarkings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_rwymarkings.BackColor = System.Drawing.Color.Transparent
        Me.lbl_rwymarkings.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_rwymarkings.Location = New System.Drawing.Point(178, 278)
        Me.lbl_rwymarkings.Name = "lbl_rwymarkings"
        Me.lbl_rwymarkings.Size = New System.Drawing.Size(156, 16)
        Me.lbl_rwymarkings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_rwymarkings.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label46)
        Me.pnl_Airport.Controls.Add(Me.picRwyMarkings)
        Me.pnl_Airport.Controls.Add(Me.lbl_rwymarkings)
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label47.Location = New System.Drawing.Point(344, 162)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(156, 16)
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label47.Text = "Runway Bump"
        Me.picRwyBump.BackColor = System.Drawing.Color.Black
        Me.picRwyBump.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRwyBump.Location = New System.Drawing.Point(344, 180)
        Me.picRwyBump.Name = "picRwyBump"
        Me.picRwyBump.Size = New System.Drawing.Size(156, 96)
        Me.picRwyBump.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_rwybump.BackColor = System.Drawing.Color.Transparent
        Me.lbl_rwybump.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_rwybump.Location = New System.Drawing.Point(344, 278)
        Me.lbl_rwybump.Name = "lbl_rwybump"
        Me.lbl_rwybump.Size = New System.Drawing.Size(156, 16)
        Me.lbl_rwybump.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_rwybump.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label47)
        Me.pnl_Airport.Controls.Add(Me.picRwyBump)
        Me.pnl_Airport.Controls.Add(Me.lbl_rwybump)
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label48.Location = New System.Drawing.Point(510, 162)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(156, 16)
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label48.Text = "Airport Signs"
        Me.picAptSigns.BackColor = System.Drawing.Color.Black
        Me.picAptSigns.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picAptSigns.Location = New System.Drawing.Point(510, 180)
        Me.picAptSigns.Name = "picAptSigns"
        Me.picAptSigns.Size = New System.Drawing.Size(156, 96)
        Me.picAptSigns.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_aptsigns.BackColor = System.Drawing.Color.Transparent
        Me.lbl_aptsigns.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_aptsigns.Location = New System.Drawing.Point(510, 278)
        Me.lbl_aptsigns.Name = "lbl_aptsigns"
        Me.lbl_aptsigns.Size = New System.Drawing.Size(156, 16)
        Me.lbl_aptsigns.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_aptsigns.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label48)
        Me.pnl_Airport.Controls.Add(Me.picAptSigns)
        Me.pnl_Airport.Controls.Add(Me.lbl_aptsigns)
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label49.Location = New System.Drawing.Point(676, 162)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(156, 16)
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label49.Text = "Parking"
        Me.picParking.BackColor = System.Drawing.Color.Black
        Me.picParking.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picParking.Location = New System.Drawing.Point(676, 180)
        Me.picParking.Name = "picParking"
        Me.picParking.Size = New System.Drawing.Size(156, 96)
        Me.picParking.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_parking.BackColor = System.Drawing.Color.Transparent
        Me.lbl_parking.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_parking.Location = New System.Drawing.Point(676, 278)
        Me.lbl_parking.Name = "lbl_parking"
        Me.lbl_parking.Size = New System.Drawing.Size(156, 16)
        Me.lbl_parking.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_parking.Text = ""
        Me.pnl_Airport.Controls.Add(Me.Label49)
        Me.pnl_Airport.Controls.Add(Me.picParking)
        Me.pnl_Airport.Controls.Add(Me.lbl_parking)
        '
        'pnl_RoadsandRail
        '
        Me.pnl_RoadsandRail.BackColor = System.Drawing.Color.Transparent
        Me.pnl_RoadsandRail.Location = New System.Drawing.Point(0, 72)
        Me.pnl_RoadsandRail.Name = "pnl_RoadsandRail"
        Me.pnl_RoadsandRail.Size = New System.Drawing.Size(853, 480)
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label61.Location = New System.Drawing.Point(12, 6)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(156, 16)
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label61.Text = "Roads"
        Me.picRoad.BackColor = System.Drawing.Color.Black
        Me.picRoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRoad.Location = New System.Drawing.Point(12, 24)
        Me.picRoad.Name = "picRoad"
        Me.picRoad.Size = New System.Drawing.Size(156, 96)
        Me.picRoad.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_roads.BackColor = System.Drawing.Color.Transparent
        Me.lbl_roads.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_roads.Location = New System.Drawing.Point(12, 122)
        Me.lbl_roads.Name = "lbl_roads"
        Me.lbl_roads.Size = New System.Drawing.Size(156, 16)
        Me.lbl_roads.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_roads.Text = ""
        Me.pnl_RoadsandRail.Controls.Add(Me.Label61)
        Me.pnl_RoadsandRail.Controls.Add(Me.picRoad)
        Me.pnl_RoadsandRail.Controls.Add(Me.lbl_roads)
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label15.Location = New System.Drawing.Point(178, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(156, 16)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Text = "Highways"
        Me.picRoadHw.BackColor = System.Drawing.Color.Black
        Me.picRoadHw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRoadHw.Location = New System.Drawing.Point(178, 24)
        Me.picRoadHw.Name = "picRoadHw"
        Me.picRoadHw.Size = New System.Drawing.Size(156, 96)
        Me.picRoadHw.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_roadsHw.BackColor = System.Drawing.Color.Transparent
        Me.lbl_roadsHw.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_roadsHw.Location = New System.Drawing.Point(178, 122)
        Me.lbl_roadsHw.Name = "lbl_roadsHw"
        Me.lbl_roadsHw.Size = New System.Drawing.Size(156, 16)
        Me.lbl_roadsHw.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_roadsHw.Text = ""
        Me.pnl_RoadsandRail.Controls.Add(Me.Label15)
        Me.pnl_RoadsandRail.Controls.Add(Me.picRoadHw)
        Me.pnl_RoadsandRail.Controls.Add(Me.lbl_roadsHw)
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label16.Location = New System.Drawing.Point(344, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(156, 16)
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Text = "Railroad"
        Me.picRail.BackColor = System.Drawing.Color.Black
        Me.picRail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRail.Location = New System.Drawing.Point(344, 24)
        Me.picRail.Name = "picRail"
        Me.picRail.Size = New System.Drawing.Size(156, 96)
        Me.picRail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_rail.BackColor = System.Drawing.Color.Transparent
        Me.lbl_rail.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_rail.Location = New System.Drawing.Point(344, 122)
        Me.lbl_rail.Name = "lbl_rail"
        Me.lbl_rail.Size = New System.Drawing.Size(156, 16)
        Me.lbl_rail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_rail.Text = ""
        Me.pnl_RoadsandRail.Controls.Add(Me.Label16)
        Me.pnl_RoadsandRail.Controls.Add(Me.picRail)
        Me.pnl_RoadsandRail.Controls.Add(Me.lbl_rail)
        '
        'pnl_otherTab
        '
        Me.pnl_otherTab.BackColor = System.Drawing.Color.Transparent
        Me.pnl_otherTab.Location = New System.Drawing.Point(0, 72)
        Me.pnl_otherTab.Name = "pnl_otherTab"
        Me.pnl_otherTab.Size = New System.Drawing.Size(853, 480)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 16)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Text = "Halo"
        Me.picHalo.BackColor = System.Drawing.Color.Black
        Me.picHalo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picHalo.Location = New System.Drawing.Point(12, 24)
        Me.picHalo.Name = "picHalo"
        Me.picHalo.Size = New System.Drawing.Size(156, 96)
        Me.picHalo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_halo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_halo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_halo.Location = New System.Drawing.Point(12, 122)
        Me.lbl_halo.Name = "lbl_halo"
        Me.lbl_halo.Size = New System.Drawing.Size(156, 16)
        Me.lbl_halo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_halo.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label1)
        Me.pnl_otherTab.Controls.Add(Me.picHalo)
        Me.pnl_otherTab.Controls.Add(Me.lbl_halo)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label2.Location = New System.Drawing.Point(178, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 16)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Text = "Strobe"
        Me.picStrobe.BackColor = System.Drawing.Color.Black
        Me.picStrobe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picStrobe.Location = New System.Drawing.Point(178, 24)
        Me.picStrobe.Name = "picStrobe"
        Me.picStrobe.Size = New System.Drawing.Size(156, 96)
        Me.picStrobe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_strobe.BackColor = System.Drawing.Color.Transparent
        Me.lbl_strobe.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_strobe.Location = New System.Drawing.Point(178, 122)
        Me.lbl_strobe.Name = "lbl_strobe"
        Me.lbl_strobe.Size = New System.Drawing.Size(156, 16)
        Me.lbl_strobe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_strobe.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label2)
        Me.pnl_otherTab.Controls.Add(Me.picStrobe)
        Me.pnl_otherTab.Controls.Add(Me.lbl_strobe)
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label37.Location = New System.Drawing.Point(344, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(156, 16)
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label37.Text = "Spotlight"
        Me.picSpotlight.BackColor = System.Drawing.Color.Black
        Me.picSpotlight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSpotlight.Location = New System.Drawing.Point(344, 24)
        Me.picSpotlight.Name = "picSpotlight"
        Me.picSpotlight.Size = New System.Drawing.Size(156, 96)
        Me.picSpotlight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_spot.BackColor = System.Drawing.Color.Transparent
        Me.lbl_spot.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_spot.Location = New System.Drawing.Point(344, 122)
        Me.lbl_spot.Name = "lbl_spot"
        Me.lbl_spot.Size = New System.Drawing.Size(156, 16)
        Me.lbl_spot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_spot.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label37)
        Me.pnl_otherTab.Controls.Add(Me.picSpotlight)
        Me.pnl_otherTab.Controls.Add(Me.lbl_spot)
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label40.Location = New System.Drawing.Point(510, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(156, 16)
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label40.Text = "Cockpit Precipitation"
        Me.picCockpitPrecip.BackColor = System.Drawing.Color.Black
        Me.picCockpitPrecip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCockpitPrecip.Location = New System.Drawing.Point(510, 24)
        Me.picCockpitPrecip.Name = "picCockpitPrecip"
        Me.picCockpitPrecip.Size = New System.Drawing.Size(156, 96)
        Me.picCockpitPrecip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_cockpitPrecip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_cockpitPrecip.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_cockpitPrecip.Location = New System.Drawing.Point(510, 122)
        Me.lbl_cockpitPrecip.Name = "lbl_cockpitPrecip"
        Me.lbl_cockpitPrecip.Size = New System.Drawing.Size(156, 16)
        Me.lbl_cockpitPrecip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_cockpitPrecip.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label40)
        Me.pnl_otherTab.Controls.Add(Me.picCockpitPrecip)
        Me.pnl_otherTab.Controls.Add(Me.lbl_cockpitPrecip)
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label51.Location = New System.Drawing.Point(676, 6)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(156, 16)
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label51.Text = "External Precipitation"
        Me.picExternalPrecip.BackColor = System.Drawing.Color.Black
        Me.picExternalPrecip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picExternalPrecip.Location = New System.Drawing.Point(676, 24)
        Me.picExternalPrecip.Name = "picExternalPrecip"
        Me.picExternalPrecip.Size = New System.Drawing.Size(156, 96)
        Me.picExternalPrecip.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_externalPrecip.BackColor = System.Drawing.Color.Transparent
        Me.lbl_externalPrecip.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_externalPrecip.Location = New System.Drawing.Point(676, 122)
        Me.lbl_externalPrecip.Name = "lbl_externalPrecip"
        Me.lbl_externalPrecip.Size = New System.Drawing.Size(156, 16)
        Me.lbl_externalPrecip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_externalPrecip.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label51)
        Me.pnl_otherTab.Controls.Add(Me.picExternalPrecip)
        Me.pnl_otherTab.Controls.Add(Me.lbl_externalPrecip)
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.Label52.Location = New System.Drawing.Point(12, 162)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(156, 16)
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label52.Text = "Thunderstorm"
        Me.picThunderstorm.BackColor = System.Drawing.Color.Black
        Me.picThunderstorm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picThunderstorm.Location = New System.Drawing.Point(12, 180)
        Me.picThunderstorm.Name = "picThunderstorm"
        Me.picThunderstorm.Size = New System.Drawing.Size(156, 96)
        Me.picThunderstorm.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.lbl_thunderstorms.BackColor = System.Drawing.Color.Transparent
        Me.lbl_thunderstorms.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_thunderstorms.Location = New System.Drawing.Point(12, 278)
        Me.lbl_thunderstorms.Name = "lbl_thunderstorms"
        Me.lbl_thunderstorms.Size = New System.Drawing.Size(156, 16)
        Me.lbl_thunderstorms.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_thunderstorms.Text = ""
        Me.pnl_otherTab.Controls.Add(Me.Label52)
        Me.pnl_otherTab.Controls.Add(Me.picThunderstorm)
        Me.pnl_otherTab.Controls.Add(Me.lbl_thunderstorms)
        '
        'Remaining captions are unused and stay hidden.
        '
        Me.Label53.Name = "Label53"
        Me.Label53.Visible = False
        Me.Label54.Name = "Label54"
        Me.Label54.Visible = False
        Me.Label55.Name = "Label55"
        Me.Label55.Visible = False
        Me.Label56.Name = "Label56"
        Me.Label56.Visible = False
        Me.Label57.Name = "Label57"
        Me.Label57.Visible = False
        Me.Label58.Name = "Label58"
        Me.Label58.Visible = False
        Me.Label72.Name = "Label72"
        Me.Label72.Visible = False
        Me.Label5.Name = "Label5"
        Me.Label5.Visible = False
        Me.Label22.Name = "Label22"
        Me.Label22.Visible = False
        '
        'main_control
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.lbl_CurrSet)
        Me.Controls.Add(Me.btn_SkyTab)
        Me.Controls.Add(Me.btn_WaterTab)
        Me.Controls.Add(Me.btn_RoadsTab)
        Me.Controls.Add(Me.btn_RoadsandRailTab)
        Me.Controls.Add(Me.btn_OtherTab)
        Me.Controls.Add(Me.btn_create_backup_xml)
        Me.Controls.Add(Me.pnl_skyTab)
        Me.Controls.Add(Me.pnl_waterTab)
        Me.Controls.Add(Me.pnl_Airport)
        Me.Controls.Add(Me.pnl_RoadsandRail)
        Me.Controls.Add(Me.pnl_otherTab)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label22)
        Me.Name = "main_control"
        Me.Size = New System.Drawing.Size(853, 552)
        Me.ResumeLayout(False)
    End Sub
End Class
