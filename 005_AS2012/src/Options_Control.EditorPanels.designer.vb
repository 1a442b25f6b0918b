Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Label78.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label78.Location = New System.Drawing.Point(8, 158)
        Label78.Name = "Label78"
        Label78.Size = New System.Drawing.Size(239, 14)
        Label78.TabIndex = 128
        Label78.Text = "Maximum Updraft Thermal Rate (%)"
        ol_Maximum_Updraft_Thermal_Rate.AutoSize = True
        ol_Maximum_Updraft_Thermal_Rate.BackColor = System.Drawing.Color.Transparent
        ol_Maximum_Updraft_Thermal_Rate.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_Maximum_Updraft_Thermal_Rate.ForeColor = System.Drawing.Color.White
        ol_Maximum_Updraft_Thermal_Rate.Location = New System.Drawing.Point(357, 158)
        ol_Maximum_Updraft_Thermal_Rate.Name = "ol_Maximum_Updraft_Thermal_Rate"
        ol_Maximum_Updraft_Thermal_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_Maximum_Updraft_Thermal_Rate.Size = New System.Drawing.Size(34, 14)
        ol_Maximum_Updraft_Thermal_Rate.TabIndex = 129
        ol_Maximum_Updraft_Thermal_Rate.Text = "--- %"
        ol_Maximum_Updraft_Thermal_Rate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Label85.AutoSize = True
        Label85.BackColor = System.Drawing.Color.Transparent
        Label85.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label85.Location = New System.Drawing.Point(82, 177)
        Label85.Name = "Label85"
        Label85.Size = New System.Drawing.Size(0, 14)
        Label85.TabIndex = 125
        Label86.AutoSize = True
        Label86.BackColor = System.Drawing.Color.Transparent
        Label86.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label86.Location = New System.Drawing.Point(97, 165)
        Label86.Name = "Label86"
        Label86.Size = New System.Drawing.Size(0, 14)
        Label86.TabIndex = 126
        Label87.AutoSize = True
        Label87.BackColor = System.Drawing.Color.Transparent
        Label87.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.Location = New System.Drawing.Point(8, 112)
        Label87.Name = "Label87"
        Label87.Size = New System.Drawing.Size(214, 14)
        Label87.TabIndex = 123
        Label87.Text = "Maximum Downdraft Update Rate (%)"
        ol_Maximum_Downdraft_Rate.AutoSize = True
        ol_Maximum_Downdraft_Rate.BackColor = System.Drawing.Color.Transparent
        ol_Maximum_Downdraft_Rate.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_Maximum_Downdraft_Rate.ForeColor = System.Drawing.Color.White
        ol_Maximum_Downdraft_Rate.Location = New System.Drawing.Point(357, 114)
        ol_Maximum_Downdraft_Rate.Name = "ol_Maximum_Downdraft_Rate"
        ol_Maximum_Downdraft_Rate.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_Maximum_Downdraft_Rate.Size = New System.Drawing.Size(34, 14)
        ol_Maximum_Downdraft_Rate.TabIndex = 124
        ol_Maximum_Downdraft_Rate.Text = "--- %"
        ol_Maximum_Downdraft_Rate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Label89.AutoSize = True
        Label89.BackColor = System.Drawing.Color.Transparent
        Label89.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label89.Location = New System.Drawing.Point(82, 131)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(0, 14)
        Label89.TabIndex = 120
        Label90.AutoSize = True
        Label90.BackColor = System.Drawing.Color.Transparent
        Label90.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label90.Location = New System.Drawing.Point(97, 119)
        Label90.Name = "Label90"
        Label90.Size = New System.Drawing.Size(0, 14)
        Label90.TabIndex = 121
        Label11.AutoSize = True
        Label11.BackColor = System.Drawing.Color.Transparent
        Label11.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label11.Location = New System.Drawing.Point(8, 66)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(235, 14)
        Label11.TabIndex = 118
        Label11.Text = "Draft Generation Factor - Updraft (%)"
        ol_draft_generation.AutoSize = True
        ol_draft_generation.BackColor = System.Drawing.Color.Transparent
        ol_draft_generation.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_draft_generation.ForeColor = System.Drawing.Color.White
        ol_draft_generation.Location = New System.Drawing.Point(366, 66)
        ol_draft_generation.Name = "ol_draft_generation"
        ol_draft_generation.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_draft_generation.Size = New System.Drawing.Size(26, 14)
        ol_draft_generation.TabIndex = 119
        ol_draft_generation.Text = "100"
        ol_draft_generation.TextAlign = System.Drawing.ContentAlignment.TopRight
        Label83.AutoSize = True
        Label83.BackColor = System.Drawing.Color.Transparent
        Label83.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label83.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label83.Location = New System.Drawing.Point(82, 85)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(0, 14)
        Label83.TabIndex = 115
        Label84.AutoSize = True
        Label84.BackColor = System.Drawing.Color.Transparent
        Label84.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label84.Location = New System.Drawing.Point(97, 73)
        Label84.Name = "Label84"
        Label84.Size = New System.Drawing.Size(0, 14)
        Label84.TabIndex = 116
        ol_thermal_generation.AutoSize = True
        ol_thermal_generation.BackColor = System.Drawing.Color.Transparent
        ol_thermal_generation.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_thermal_generation.ForeColor = System.Drawing.Color.White
        ol_thermal_generation.Location = New System.Drawing.Point(366, 20)
        ol_thermal_generation.Name = "ol_thermal_generation"
        ol_thermal_generation.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_thermal_generation.Size = New System.Drawing.Size(26, 14)
        ol_thermal_generation.TabIndex = 114
        ol_thermal_generation.Text = "100"
        ol_thermal_generation.TextAlign = System.Drawing.ContentAlignment.TopRight
        Label31.AutoSize = True
        Label31.BackColor = System.Drawing.Color.Transparent
        Label31.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label31.Location = New System.Drawing.Point(82, 39)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(0, 14)
        Label31.TabIndex = 80
        Label12.AutoSize = True
        Label12.BackColor = System.Drawing.Color.Transparent
        Label12.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label12.Location = New System.Drawing.Point(97, 27)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(0, 14)
        Label12.TabIndex = 84
        Label43.AutoSize = True
        Label43.BackColor = System.Drawing.Color.Transparent
        Label43.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label43.Location = New System.Drawing.Point(515, 213)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(0, 14)
        Label43.TabIndex = 92
        Label10.AutoSize = True
        Label10.BackColor = System.Drawing.Color.Transparent
        Label10.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(123, Byte), Integer))
        Label10.Location = New System.Drawing.Point(515, 263)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(0, 14)
        Label10.TabIndex = 76
        PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        PictureBox2.Location = New System.Drawing.Point(413, 12)
        PictureBox2.Name = "PictureBox2"
        PictureBox2.Size = New System.Drawing.Size(402, 247)
        PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox2.TabIndex = 21
        PictureBox2.TabStop = False
        gb_winds_and_turb.BackColor = System.Drawing.Color.Transparent
        gb_winds_and_turb.Controls.Add(Me.ol_WakeStrength)
        gb_winds_and_turb.Controls.Add(Me.Label49)
        gb_winds_and_turb.Controls.Add(Me.os_WakeStrength)
        gb_winds_and_turb.Controls.Add(Me.ol_MinimumWindTurbulence)
        gb_winds_and_turb.Controls.Add(Me.ol_MaximumWindTurbulence)
        gb_winds_and_turb.Controls.Add(Me.ol_MinimumWindShear)
        gb_winds_and_turb.Controls.Add(Me.Label6)
        gb_winds_and_turb.Controls.Add(Me.Label7)
        gb_winds_and_turb.Controls.Add(Me.Label32)
        gb_winds_and_turb.Controls.Add(Me.ol_MaximumWindShear)
        gb_winds_and_turb.Controls.Add(Me.Label8)
        gb_winds_and_turb.Controls.Add(Me.Label44)
        gb_winds_and_turb.Controls.Add(Me.ol_MaximumSurfaceWind)
        gb_winds_and_turb.Controls.Add(Me.os_MinimumWindTurbulence)
        gb_winds_and_turb.Controls.Add(Me.os_MinimumWindShear)
        gb_winds_and_turb.Controls.Add(Me.os_MaximumWindShear)
        gb_winds_and_turb.Controls.Add(Me.os_MaximumSurfaceWind)
        gb_winds_and_turb.Controls.Add(Me.os_MaximumWindTurbulence)
        gb_winds_and_turb.Controls.Add(Me.chk_disable_winds_aloft)
        gb_winds_and_turb.Controls.Add(Me.chk_enable_direct_wind_control)
        gb_winds_and_turb.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        gb_winds_and_turb.ForeColor = System.Drawing.Color.LightSkyBlue
        gb_winds_and_turb.Location = New System.Drawing.Point(6, 5)
        gb_winds_and_turb.Name = "gb_winds_and_turb"
        gb_winds_and_turb.Size = New System.Drawing.Size(401, 466)
        gb_winds_and_turb.TabIndex = 0
        gb_winds_and_turb.TabStop = False
        gb_winds_and_turb.Text = "Winds aloft, Turbulence, Windshear and Wake Turbulence Behind Planes"
        ol_WakeStrength.AutoSize = True
        ol_WakeStrength.BackColor = System.Drawing.Color.Transparent
        ol_WakeStrength.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_WakeStrength.ForeColor = System.Drawing.Color.White
        ol_WakeStrength.Location = New System.Drawing.Point(363, 65)
        ol_WakeStrength.Name = "ol_WakeStrength"
        ol_WakeStrength.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_WakeStrength.Size = New System.Drawing.Size(26, 14)
        ol_WakeStrength.TabIndex = 113
        ol_WakeStrength.Text = "100"
        ol_WakeStrength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label49.AutoSize = True
        Label49.BackColor = System.Drawing.Color.Transparent
        Label49.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.Location = New System.Drawing.Point(8, 67)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(135, 14)
        Label49.TabIndex = 110
        Label49.Text = "Wake Turbulence Strength"
        ol_MinimumWindTurbulence.AutoSize = True
        ol_MinimumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        ol_MinimumWindTurbulence.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MinimumWindTurbulence.ForeColor = System.Drawing.Color.White
        ol_MinimumWindTurbulence.Location = New System.Drawing.Point(369, 202)
        ol_MinimumWindTurbulence.Name = "ol_MinimumWindTurbulence"
        ol_MinimumWindTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MinimumWindTurbulence.Size = New System.Drawing.Size(26, 14)
        ol_MinimumWindTurbulence.TabIndex = 96
        ol_MinimumWindTurbulence.Text = "100"
        ol_MinimumWindTurbulence.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ol_MaximumWindTurbulence.AutoSize = True
        ol_MaximumWindTurbulence.BackColor = System.Drawing.Color.Transparent
        ol_MaximumWindTurbulence.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumWindTurbulence.ForeColor = System.Drawing.Color.White
        ol_MaximumWindTurbulence.Location = New System.Drawing.Point(369, 271)
        ol_MaximumWindTurbulence.Name = "ol_MaximumWindTurbulence"
        ol_MaximumWindTurbulence.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumWindTurbulence.Size = New System.Drawing.Size(26, 14)
        ol_MaximumWindTurbulence.TabIndex = 99
        ol_MaximumWindTurbulence.Text = "100"
        ol_MaximumWindTurbulence.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ol_MinimumWindShear.AutoSize = True
        ol_MinimumWindShear.BackColor = System.Drawing.Color.Transparent
        ol_MinimumWindShear.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MinimumWindShear.ForeColor = System.Drawing.Color.White
        ol_MinimumWindShear.Location = New System.Drawing.Point(369, 343)
        ol_MinimumWindShear.Name = "ol_MinimumWindShear"
        ol_MinimumWindShear.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MinimumWindShear.Size = New System.Drawing.Size(26, 14)
        ol_MinimumWindShear.TabIndex = 102
        ol_MinimumWindShear.Text = "100"
        ol_MinimumWindShear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label6.AutoSize = True
        Label6.BackColor = System.Drawing.Color.Transparent
        Label6.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6.Location = New System.Drawing.Point(8, 202)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(131, 14)
        Label6.TabIndex = 95
        Label6.Text = "Maximum Turbulence (%)"
        Label7.AutoSize = True
        Label7.BackColor = System.Drawing.Color.Transparent
        Label7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label7.Location = New System.Drawing.Point(8, 414)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(110, 14)
        Label7.TabIndex = 104
        Label7.Text = "Maximum Windshear"
        Label32.AutoSize = True
        Label32.BackColor = System.Drawing.Color.Transparent
        Label32.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.Location = New System.Drawing.Point(8, 271)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(135, 14)
        Label32.TabIndex = 98
        Label32.Text = "Maximum Turbulence (%)"
        ol_MaximumWindShear.AutoSize = True
        ol_MaximumWindShear.BackColor = System.Drawing.Color.Transparent
        ol_MaximumWindShear.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumWindShear.ForeColor = System.Drawing.Color.White
        ol_MaximumWindShear.Location = New System.Drawing.Point(369, 414)
        ol_MaximumWindShear.Name = "ol_MaximumWindShear"
        ol_MaximumWindShear.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumWindShear.Size = New System.Drawing.Size(26, 14)
        ol_MaximumWindShear.TabIndex = 105
        ol_MaximumWindShear.Text = "100"
        ol_MaximumWindShear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label8.AutoSize = True
        Label8.BackColor = System.Drawing.Color.Transparent
        Label8.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label8.Location = New System.Drawing.Point(8, 343)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(106, 14)
        Label8.TabIndex = 101
        Label8.Text = "Minimum Windshear"
        Label44.AutoSize = True
        Label44.BackColor = System.Drawing.Color.Transparent
        Label44.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label44.Location = New System.Drawing.Point(8, 133)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(120, 14)
        Label44.TabIndex = 107
        Label44.Text = "Maximum Surface Wind"
        ol_MaximumSurfaceWind.AutoSize = True
        ol_MaximumSurfaceWind.BackColor = System.Drawing.Color.Transparent
        ol_MaximumSurfaceWind.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ol_MaximumSurfaceWind.ForeColor = System.Drawing.Color.White
        ol_MaximumSurfaceWind.Location = New System.Drawing.Point(366, 133)
        ol_MaximumSurfaceWind.Name = "ol_MaximumSurfaceWind"
        ol_MaximumSurfaceWind.RightToLeft = System.Windows.Forms.RightToLeft.No
        ol_MaximumSurfaceWind.Size = New System.Drawing.Size(29, 14)
        ol_MaximumSurfaceWind.TabIndex = 108
        ol_MaximumSurfaceWind.Text = "25 kt"
        ol_MaximumSurfaceWind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label55.AutoSize = True
        Label55.BackColor = System.Drawing.Color.Transparent
        Label55.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.Color.WhiteSmoke
        Label55.Location = New System.Drawing.Point(109, 832)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(82, 13)
        Label55.TabIndex = 318
        Label55.Text = "Available Files"
        pnl_station_edits.BackColor = System.Drawing.Color.Transparent
        pnl_station_edits.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_station_edits.Controls.Add(Me.btn_deleteEditFile)
        pnl_station_edits.Controls.Add(Me.opt_none)
        pnl_station_edits.Controls.Add(Me.opt_all)
        pnl_station_edits.Controls.Add(Me.opt_ask)
        pnl_station_edits.Controls.Add(Me.Label71)
        pnl_station_edits.Controls.Add(Me.dg_station_edit)
        pnl_station_edits.Controls.Add(Me.btn_updatefile)
        pnl_station_edits.Controls.Add(Me.btn_refresh)
        pnl_station_edits.Controls.Add(Me.lbl_wait_msg)
        pnl_station_edits.Controls.Add(Me.btn_save_edit)
        pnl_station_edits.Controls.Add(Me.btn_cancel_edit)
        pnl_station_edits.Controls.Add(Me.Label58)
        pnl_station_edits.Controls.Add(Me.cbo_station_edits)
        pnl_station_edits.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_station_edits.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_station_edits.Location = New System.Drawing.Point(14, 58)
        pnl_station_edits.Name = "pnl_station_edits"
        pnl_station_edits.Size = New System.Drawing.Size(822, 476)
        pnl_station_edits.TabIndex = 324
        opt_none.AutoSize = True
        opt_none.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opt_none.Location = New System.Drawing.Point(719, 424)
        opt_none.Name = "opt_none"
        opt_none.Size = New System.Drawing.Size(50, 18)
        opt_none.TabIndex = 337
        opt_none.Text = "None"
        opt_none.UseVisualStyleBackColor = True
        opt_all.AutoSize = True
        opt_all.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opt_all.Location = New System.Drawing.Point(671, 423)
        opt_all.Name = "opt_all"
        opt_all.Size = New System.Drawing.Size(37, 18)
        opt_all.TabIndex = 336
        opt_all.Text = "All"
        opt_all.UseVisualStyleBackColor = True
        opt_ask.AutoSize = True
        opt_ask.Checked = True
        opt_ask.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        opt_ask.Location = New System.Drawing.Point(623, 423)
        opt_ask.Name = "opt_ask"
        opt_ask.Size = New System.Drawing.Size(44, 18)
        opt_ask.TabIndex = 335
        opt_ask.TabStop = True
        opt_ask.Text = "Ask"
        opt_ask.UseVisualStyleBackColor = True
        Label71.AutoSize = True
        Label71.BackColor = System.Drawing.Color.Transparent
        Label71.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.ForeColor = System.Drawing.Color.LightSkyBlue
        Label71.Location = New System.Drawing.Point(417, 425)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(199, 14)
        Label71.TabIndex = 334
        Label71.Text = "Upon Changing To A Different File :"
        dg_station_edit.AllowUserToAddRows = False
        dg_station_edit.AllowUserToDeleteRows = False
        dg_station_edit.AllowUserToResizeRows = False
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.Color.MidnightBlue
        dg_station_edit.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle28
        dg_station_edit.BackgroundColor = System.Drawing.Color.Black
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        dg_station_edit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        dg_station_edit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        dg_station_edit.DefaultCellStyle = DataGridViewCellStyle30
        dg_station_edit.Location = New System.Drawing.Point(6, 5)
        dg_station_edit.MultiSelect = False
        dg_station_edit.Name = "dg_station_edit"
        dg_station_edit.RowTemplate.Height = 24
        dg_station_edit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        dg_station_edit.Size = New System.Drawing.Size(809, 406)
        dg_station_edit.TabIndex = 1
        lbl_wait_msg.BackColor = System.Drawing.Color.Transparent
        lbl_wait_msg.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lbl_wait_msg.ForeColor = System.Drawing.Color.WhiteSmoke
        lbl_wait_msg.Location = New System.Drawing.Point(74, 394)
        lbl_wait_msg.Name = "lbl_wait_msg"
        lbl_wait_msg.Size = New System.Drawing.Size(425, 20)
        lbl_wait_msg.TabIndex = 329
        Label58.AutoSize = True
        Label58.BackColor = System.Drawing.Color.Transparent
        Label58.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.Color.LightSkyBlue
        Label58.Location = New System.Drawing.Point(50, 423)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(75, 14)
        Label58.TabIndex = 322
        Label58.Text = "Load Contents :"
        pnl_thermals.BackColor = System.Drawing.Color.Transparent
        pnl_thermals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        pnl_thermals.Controls.Add(Me.Label74)
        pnl_thermals.Controls.Add(Me.btn_Delete_Selected_Thermals)
        pnl_thermals.Controls.Add(Me.btn_Clear_All_Thermals)
        pnl_thermals.Controls.Add(Me.btn_Create_New_Thermal)
        pnl_thermals.Controls.Add(Me.btn_Save_Thermal_Edits)
        pnl_thermals.Controls.Add(Me.but_Cancel_Thermal_Edits)
        pnl_thermals.Controls.Add(Me.Label73)
        pnl_thermals.Controls.Add(Me.DataGridViewThermals)
        pnl_thermals.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        pnl_thermals.ForeColor = System.Drawing.Color.WhiteSmoke
        pnl_thermals.Location = New System.Drawing.Point(14, 58)
        pnl_thermals.Name = "pnl_thermals"
        pnl_thermals.Size = New System.Drawing.Size(822, 476)
        pnl_thermals.TabIndex = 326
        Label74.AutoSize = True
        Label74.BackColor = System.Drawing.Color.Black
        Label74.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.Color.Silver
        Label74.Location = New System.Drawing.Point(20, 454)
        Label74.Name = "Label74"
        Label74.Size = New System.Drawing.Size(367, 14)
        Label74.TabIndex = 360
        Label74.Text = "Make sure your thermals form some relationship with the landmass features nearby."
        Label74.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label73.AutoSize = True
        Label73.BackColor = System.Drawing.Color.Black
        Label73.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.ForeColor = System.Drawing.Color.Silver
        Label73.Location = New System.Drawing.Point(20, 437)
        Label73.Name = "Label73"
        Label73.Size = New System.Drawing.Size(309, 14)
        Label73.TabIndex = 330
        Label73.Text = "Use the menu below to edit/create thermal sources; altitude : 0 - 60, 000 ft AGL"
        Label73.TextAlign = System.Drawing.ContentAlignment.TopCenter
        DataGridViewThermals.AllowUserToAddRows = False
        DataGridViewThermals.AllowUserToDeleteRows = False
        DataGridViewThermals.AllowUserToResizeRows = False
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewThermals.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle31
        DataGridViewThermals.BackgroundColor = System.Drawing.Color.Black
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        DataGridViewThermals.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        DataGridViewThermals.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        DataGridViewThermals.DefaultCellStyle = DataGridViewCellStyle33
        DataGridViewThermals.Location = New System.Drawing.Point(6, 5)
        DataGridViewThermals.MultiSelect = False
        DataGridViewThermals.Name = "DataGridViewThermals"
        DataGridViewThermals.RowTemplate.Height = 24
        DataGridViewThermals.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        DataGridViewThermals.Size = New System.Drawing.Size(809, 389)
        DataGridViewThermals.TabIndex = 1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btn_LoadDefaults)
        Me.Controls.Add(Me.btn_ExportLogs)
        Me.Controls.Add(Me.btn_visibility_options)
        Me.Controls.Add(Me.btn_thermals)
        Me.Controls.Add(Me.btn_station_edits)
        Me.Controls.Add(Me.btn_create_new)
        Me.Controls.Add(Me.btn_Delete)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.cbo_options_files)
        Me.Controls.Add(Me.btn_wind_options)
        Me.Controls.Add(Me.btn_cloud_options)
        Me.Controls.Add(Me.btn_general_options)
        Me.Controls.Add(Me.btn_load_options)
        Me.Controls.Add(Me.btn_save)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.cbo_FSVersion)
        Me.Controls.Add(Me.pnl_general)
        Me.Controls.Add(Me.pnl_visibility)
        Me.Controls.Add(Me.pnl_wind)
        Me.Controls.Add(Me.pnl_clouds)
        Me.Controls.Add(Me.pnl_thermals)
        Me.Controls.Add(Me.pnl_station_edits)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "Options_Control"
        Me.Size = New System.Drawing.Size(853, 599)
        Me.pnl_visibility.ResumeLayout(False)
        CType(Me.pic_vis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_visibility.ResumeLayout(False)
        Me.gb_visibility.PerformLayout()
        Me.pnl_general.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gb_startup_and_general.ResumeLayout(False)
        Me.gb_startup_and_general.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnl_clouds.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_clouds_and_precip.ResumeLayout(False)
        Me.gb_clouds_and_precip.PerformLayout()
        Me.pnl_wind.ResumeLayout(False)
        Me.pnl_wind.PerformLayout()
        Me.gb_Thermals_VertAir.ResumeLayout(False)
        Me.gb_Thermals_VertAir.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_winds_and_turb.ResumeLayout(False)
        Me.gb_winds_and_turb.PerformLayout()
        Me.pnl_station_edits.ResumeLayout(False)
        Me.pnl_station_edits.PerformLayout()
        CType(Me.dg_station_edit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_thermals.ResumeLayout(False)
        Me.pnl_thermals.PerformLayout()
        CType(Me.DataGridViewThermals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
