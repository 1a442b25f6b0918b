Partial Class Options_Control
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options_Control))
        Me.btn_Create_New_Thermal.Size = New System.Drawing.Size(116, 26)
        Me.btn_Create_New_Thermal.SizeToLabel = False
        Me.btn_Create_New_Thermal.TabIndex = 348
        Me.btn_Create_New_Thermal.Text = "New"
        Me.btn_Create_New_Thermal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Create_New_Thermal.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Create_New_Thermal.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Create_New_Thermal.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Create_New_Thermal.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Create_New_Thermal.TextPaddingX = 0
        Me.btn_Create_New_Thermal.TextPaddingY = 0
        Me.btn_Create_New_Thermal.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Create_New_Thermal, "Create a new basic (default) thermal.")
        Me.btn_Save_Thermal_Edits.BackColor = System.Drawing.Color.Transparent
        Me.btn_Save_Thermal_Edits.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Save_Thermal_Edits.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Save_Thermal_Edits.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Save_Thermal_Edits.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Save_Thermal_Edits.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Save_Thermal_Edits.ButtonImageDisabled = CType(resources.GetObject("btn_Save_Thermal_Edits.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Save_Thermal_Edits.ButtonImageDown = CType(resources.GetObject("btn_Save_Thermal_Edits.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Save_Thermal_Edits.ButtonImageNormal = CType(resources.GetObject("btn_Save_Thermal_Edits.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Save_Thermal_Edits.ButtonImageOver = CType(resources.GetObject("btn_Save_Thermal_Edits.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Save_Thermal_Edits.ButtonShadowOffset = 0
        Me.btn_Save_Thermal_Edits.ButtonStyleIsImage = True
        Me.btn_Save_Thermal_Edits.Enabled = False
        Me.btn_Save_Thermal_Edits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save_Thermal_Edits.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save_Thermal_Edits.IconImage = Nothing
        Me.btn_Save_Thermal_Edits.IconPaddingX = 0
        Me.btn_Save_Thermal_Edits.IconPaddingY = 0
        Me.btn_Save_Thermal_Edits.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size16x16
        Me.btn_Save_Thermal_Edits.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save_Thermal_Edits.ImagePaddingX = 0
        Me.btn_Save_Thermal_Edits.ImagePaddingY = 0
        Me.btn_Save_Thermal_Edits.Location = New System.Drawing.Point(493, 401)
        Me.btn_Save_Thermal_Edits.Name = "btn_Save_Thermal_Edits"
        Me.btn_Save_Thermal_Edits.Size = New System.Drawing.Size(116, 26)
        Me.btn_Save_Thermal_Edits.SizeToLabel = False
        Me.btn_Save_Thermal_Edits.TabIndex = 342
        Me.btn_Save_Thermal_Edits.Text = "Save"
        Me.btn_Save_Thermal_Edits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Save_Thermal_Edits.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Save_Thermal_Edits.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Save_Thermal_Edits.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Save_Thermal_Edits.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Save_Thermal_Edits.TextPaddingX = 0
        Me.btn_Save_Thermal_Edits.TextPaddingY = 0
        Me.btn_Save_Thermal_Edits.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Save_Thermal_Edits, "Save this thermal to the selected group set.")
        Me.but_Cancel_Thermal_Edits.BackColor = System.Drawing.Color.Transparent
        Me.but_Cancel_Thermal_Edits.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.but_Cancel_Thermal_Edits.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.but_Cancel_Thermal_Edits.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.but_Cancel_Thermal_Edits.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.but_Cancel_Thermal_Edits.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.but_Cancel_Thermal_Edits.ButtonImageDisabled = CType(resources.GetObject("but_Cancel_Thermal_Edits.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.but_Cancel_Thermal_Edits.ButtonImageDown = CType(resources.GetObject("but_Cancel_Thermal_Edits.ButtonImageDown"), System.Drawing.Bitmap)
        Me.but_Cancel_Thermal_Edits.ButtonImageNormal = CType(resources.GetObject("but_Cancel_Thermal_Edits.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.but_Cancel_Thermal_Edits.ButtonImageOver = CType(resources.GetObject("but_Cancel_Thermal_Edits.ButtonImageOver"), System.Drawing.Bitmap)
        Me.but_Cancel_Thermal_Edits.ButtonShadowOffset = 0
        Me.but_Cancel_Thermal_Edits.ButtonStyleIsImage = True
        Me.but_Cancel_Thermal_Edits.Enabled = False
        Me.but_Cancel_Thermal_Edits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.but_Cancel_Thermal_Edits.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_Cancel_Thermal_Edits.IconImage = Nothing
        Me.but_Cancel_Thermal_Edits.IconPaddingX = 0
        Me.but_Cancel_Thermal_Edits.IconPaddingY = 0
        Me.but_Cancel_Thermal_Edits.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size16x16
        Me.but_Cancel_Thermal_Edits.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_Cancel_Thermal_Edits.ImagePaddingX = 0
        Me.but_Cancel_Thermal_Edits.ImagePaddingY = 0
        Me.but_Cancel_Thermal_Edits.Location = New System.Drawing.Point(371, 401)
        Me.but_Cancel_Thermal_Edits.Name = "but_Cancel_Thermal_Edits"
        Me.but_Cancel_Thermal_Edits.Size = New System.Drawing.Size(116, 26)
        Me.but_Cancel_Thermal_Edits.SizeToLabel = False
        Me.but_Cancel_Thermal_Edits.TabIndex = 340
        Me.but_Cancel_Thermal_Edits.Text = "Reset"
        Me.but_Cancel_Thermal_Edits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.but_Cancel_Thermal_Edits.TextColorDefault = System.Drawing.Color.LightGray
        Me.but_Cancel_Thermal_Edits.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.but_Cancel_Thermal_Edits.TextColorHover = System.Drawing.Color.LightCyan
        Me.but_Cancel_Thermal_Edits.TextColorNormal = System.Drawing.Color.LightGray
        Me.but_Cancel_Thermal_Edits.TextPaddingX = 0
        Me.but_Cancel_Thermal_Edits.TextPaddingY = 0
        Me.but_Cancel_Thermal_Edits.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.but_Cancel_Thermal_Edits, "Reset all edits since this thermal was selected.")
        Me.btn_Delete_Selected_Thermals.BackColor = System.Drawing.Color.Transparent
        Me.btn_Delete_Selected_Thermals.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Delete_Selected_Thermals.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Delete_Selected_Thermals.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Delete_Selected_Thermals.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Delete_Selected_Thermals.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Delete_Selected_Thermals.ButtonImageDisabled = CType(resources.GetObject("btn_Delete_Selected_Thermals.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Delete_Selected_Thermals.ButtonImageDown = CType(resources.GetObject("btn_Delete_Selected_Thermals.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Delete_Selected_Thermals.ButtonImageNormal = CType(resources.GetObject("btn_Delete_Selected_Thermals.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Delete_Selected_Thermals.ButtonImageOver = CType(resources.GetObject("btn_Delete_Selected_Thermals.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Delete_Selected_Thermals.ButtonShadowOffset = 0
        Me.btn_Delete_Selected_Thermals.ButtonStyleIsImage = True
        Me.btn_Delete_Selected_Thermals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Delete_Selected_Thermals.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Delete_Selected_Thermals.IconImage = Nothing
        Me.btn_Delete_Selected_Thermals.IconPaddingX = 0
        Me.btn_Delete_Selected_Thermals.IconPaddingY = 0
        Me.btn_Delete_Selected_Thermals.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size16x16
        Me.btn_Delete_Selected_Thermals.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Delete_Selected_Thermals.ImagePaddingX = 0
        Me.btn_Delete_Selected_Thermals.ImagePaddingY = 0
        Me.btn_Delete_Selected_Thermals.Location = New System.Drawing.Point(127, 401)
        Me.btn_Delete_Selected_Thermals.Name = "btn_Delete_Selected_Thermals"
        Me.btn_Delete_Selected_Thermals.Size = New System.Drawing.Size(116, 26)
        Me.btn_Delete_Selected_Thermals.SizeToLabel = False
        Me.btn_Delete_Selected_Thermals.TabIndex = 359
        Me.btn_Delete_Selected_Thermals.Text = "Delete"
        Me.btn_Delete_Selected_Thermals.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Delete_Selected_Thermals.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Delete_Selected_Thermals.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Delete_Selected_Thermals.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Delete_Selected_Thermals.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Delete_Selected_Thermals.TextPaddingX = 0
        Me.btn_Delete_Selected_Thermals.TextPaddingY = 0
        Me.btn_Delete_Selected_Thermals.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Delete_Selected_Thermals, "Delete the thermal selected.")
        Me.os_Thermal_Generation.BackColor = System.Drawing.Color.Transparent
        Me.os_Thermal_Generation.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_Thermal_Generation.BorderStyle = HiFiSimControls.HiFiBorderStyle.Fixed3D
        Me.os_Thermal_Generation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Thermal_Generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Thermal_Generation.IndentHeight = 6
        Me.os_Thermal_Generation.IndentWidth = 6
        Me.os_Thermal_Generation.LargeChange = 2
        Me.os_Thermal_Generation.Location = New System.Drawing.Point(6, 28)
        Me.os_Thermal_Generation.Maximum = 100
        Me.os_Thermal_Generation.Minimum = 0
        Me.os_Thermal_Generation.Name = "os_Thermal_Generation"
        Me.os_Thermal_Generation.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_Thermal_Generation.Size = New System.Drawing.Size(389, 38)
        Me.os_Thermal_Generation.SmallChange = 1
        Me.os_Thermal_Generation.TabIndex = 112
        Me.os_Thermal_Generation.Text = "Thermal Generation:"
        Me.os_Thermal_Generation.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_Thermal_Generation.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Thermal_Generation.TickFrequency = 25
        Me.os_Thermal_Generation.TickHeight = 2
        Me.os_Thermal_Generation.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_Thermal_Generation, "Choose the amount of thermals generated on the routes you fly. The range is from e" & _
        "xtremely rare (far to the left) to very frequent (far to the right).")
        Me.os_Thermal_Generation.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_Thermal_Generation.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_Thermal_Generation.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_Thermal_Generation.TrackLineHeight = 3
        Me.os_Thermal_Generation.Value = 5
        Me.os_Draft_Generation.BackColor = System.Drawing.Color.Transparent
        Me.os_Draft_Generation.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_Draft_Generation.BorderStyle = HiFiSimControls.HiFiBorderStyle.Fixed3D
        Me.os_Draft_Generation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Draft_Generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Draft_Generation.IndentHeight = 6
        Me.os_Draft_Generation.IndentWidth = 6
        Me.os_Draft_Generation.LargeChange = 2
        Me.os_Draft_Generation.Location = New System.Drawing.Point(6, 74)
        Me.os_Draft_Generation.Maximum = 100
        Me.os_Draft_Generation.Minimum = 0
        Me.os_Draft_Generation.Name = "os_Draft_Generation"
        Me.os_Draft_Generation.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_Draft_Generation.Size = New System.Drawing.Size(389, 38)
        Me.os_Draft_Generation.SmallChange = 1
        Me.os_Draft_Generation.TabIndex = 117
        Me.os_Draft_Generation.Text = "Thermal Generation:"
        Me.os_Draft_Generation.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_Draft_Generation.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Draft_Generation.TickFrequency = 25
        Me.os_Draft_Generation.TickHeight = 2
        Me.os_Draft_Generation.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_Draft_Generation, "Choose the amount of thermals generated on the routes you fly. The range is from e" & _
        "xtremely rare (far to the left) to very frequent (far to the right).")
        Me.os_Draft_Generation.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_Draft_Generation.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_Draft_Generation.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_Draft_Generation.TrackLineHeight = 3
        Me.os_Draft_Generation.Value = 5
        Me.os_Maximum_Updraft_Thermal_Rate.BackColor = System.Drawing.Color.Transparent
        Me.os_Maximum_Updraft_Thermal_Rate.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_Maximum_Updraft_Thermal_Rate.BorderStyle = HiFiSimControls.HiFiBorderStyle.Fixed3D
        Me.os_Maximum_Updraft_Thermal_Rate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Maximum_Updraft_Thermal_Rate.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Updraft_Thermal_Rate.IndentHeight = 6
        Me.os_Maximum_Updraft_Thermal_Rate.IndentWidth = 6
        Me.os_Maximum_Updraft_Thermal_Rate.LargeChange = 250
        Me.os_Maximum_Updraft_Thermal_Rate.Location = New System.Drawing.Point(6, 166)
        Me.os_Maximum_Updraft_Thermal_Rate.Maximum = 2000
        Me.os_Maximum_Updraft_Thermal_Rate.Minimum = 0
        Me.os_Maximum_Updraft_Thermal_Rate.Name = "os_Maximum_Updraft_Thermal_Rate"
        Me.os_Maximum_Updraft_Thermal_Rate.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_Maximum_Updraft_Thermal_Rate.Size = New System.Drawing.Size(389, 38)
        Me.os_Maximum_Updraft_Thermal_Rate.SmallChange = 1
        Me.os_Maximum_Updraft_Thermal_Rate.TabIndex = 127
        Me.os_Maximum_Updraft_Thermal_Rate.Text = "Thermal Generation:"
        Me.os_Maximum_Updraft_Thermal_Rate.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_Maximum_Updraft_Thermal_Rate.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Updraft_Thermal_Rate.TickFrequency = 500
        Me.os_Maximum_Updraft_Thermal_Rate.TickHeight = 2
        Me.os_Maximum_Updraft_Thermal_Rate.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_Maximum_Updraft_Thermal_Rate, "Choose the amount of thermals generated on the routes you fly. The range is from e" & _
        "xtremely rare (far to the left) to very frequent (far to the right).")
        Me.os_Maximum_Updraft_Thermal_Rate.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_Maximum_Updraft_Thermal_Rate.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_Maximum_Updraft_Thermal_Rate.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_Maximum_Updraft_Thermal_Rate.TrackLineHeight = 3
        Me.os_Maximum_Updraft_Thermal_Rate.Value = 5
        Me.os_Maximum_Downdraft_Rate.BackColor = System.Drawing.Color.Transparent
        Me.os_Maximum_Downdraft_Rate.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_Maximum_Downdraft_Rate.BorderStyle = HiFiSimControls.HiFiBorderStyle.Fixed3D
        Me.os_Maximum_Downdraft_Rate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_Maximum_Downdraft_Rate.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Downdraft_Rate.IndentHeight = 6
        Me.os_Maximum_Downdraft_Rate.IndentWidth = 6
        Me.os_Maximum_Downdraft_Rate.LargeChange = 250
        Me.os_Maximum_Downdraft_Rate.Location = New System.Drawing.Point(6, 120)
        Me.os_Maximum_Downdraft_Rate.Maximum = 2000
        Me.os_Maximum_Downdraft_Rate.Minimum = 0
        Me.os_Maximum_Downdraft_Rate.Name = "os_Maximum_Downdraft_Rate"
        Me.os_Maximum_Downdraft_Rate.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_Maximum_Downdraft_Rate.Size = New System.Drawing.Size(389, 38)
        Me.os_Maximum_Downdraft_Rate.SmallChange = 1
        Me.os_Maximum_Downdraft_Rate.TabIndex = 122
        Me.os_Maximum_Downdraft_Rate.Text = "Thermal Generation:"
        Me.os_Maximum_Downdraft_Rate.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_Maximum_Downdraft_Rate.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_Maximum_Downdraft_Rate.TickFrequency = 500
        Me.os_Maximum_Downdraft_Rate.TickHeight = 2
        Me.os_Maximum_Downdraft_Rate.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_Maximum_Downdraft_Rate, "Choose the amount of thermals generated on the routes you fly. The range is from e" & _
        "xtremely rare (far to the left) to very frequent (far to the right).")
        Me.os_Maximum_Downdraft_Rate.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_Maximum_Downdraft_Rate.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_Maximum_Downdraft_Rate.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_Maximum_Downdraft_Rate.TrackLineHeight = 3
        Me.os_Maximum_Downdraft_Rate.Value = 5
        Me.os_WakeStrength.BackColor = System.Drawing.Color.Transparent
        Me.os_WakeStrength.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.os_WakeStrength.BorderStyle = HiFiSimControls.HiFiBorderStyle.Fixed3D
        Me.os_WakeStrength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.os_WakeStrength.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.os_WakeStrength.IndentHeight = 6
        Me.os_WakeStrength.IndentWidth = 6
        Me.os_WakeStrength.LargeChange = 2
        Me.os_WakeStrength.Location = New System.Drawing.Point(6, 79)
        Me.os_WakeStrength.Maximum = 100
        Me.os_WakeStrength.Minimum = 0
        Me.os_WakeStrength.Name = "os_WakeStrength"
        Me.os_WakeStrength.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.os_WakeStrength.Size = New System.Drawing.Size(383, 38)
        Me.os_WakeStrength.SmallChange = 1
        Me.os_WakeStrength.TabIndex = 112
        Me.os_WakeStrength.Text = "Wake Strength:"
        Me.os_WakeStrength.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.os_WakeStrength.TickColor = System.Drawing.Color.WhiteSmoke
        Me.os_WakeStrength.TickFrequency = 10
        Me.os_WakeStrength.TickHeight = 2
        Me.os_WakeStrength.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.os_WakeStrength, "Choose the strength of the wake vortices generated behind heavy aircraft. The rang" & _
        "e is from extremely rare and weak (far to the left) to frequent and strong (far " & _
        "to the right).")
        Me.os_WakeStrength.TrackerColor = System.Drawing.Color.RoyalBlue
        Me.os_WakeStrength.TrackerSize = New System.Drawing.Size(10, 10)
        Me.os_WakeStrength.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.os_WakeStrength.TrackLineHeight = 3
        Me.os_WakeStrength.Value = 5
        Me.oc_CreateVirtualStations.AutoSize = True
        Me.oc_CreateVirtualStations.BackColor = System.Drawing.Color.Transparent
        Me.oc_CreateVirtualStations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_CreateVirtualStations.ForeColor = System.Drawing.Color.White
        Me.oc_CreateVirtualStations.Location = New System.Drawing.Point(197, 55)
        Me.oc_CreateVirtualStations.Name = "oc_CreateVirtualStations"
        Me.oc_CreateVirtualStations.Size = New System.Drawing.Size(149, 18)
        Me.oc_CreateVirtualStations.TabIndex = 122
        Me.oc_CreateVirtualStations.Text = "Create Virtual Stations"
        Me.ToolTip1.SetToolTip(Me.oc_CreateVirtualStations, "Important: This will only create Virtual stations IF a Navdatabase is loaded and " & _
        "NOT expired.")
        Me.oc_CreateVirtualStations.UseVisualStyleBackColor = False
        Me.oc_EnhanceRouteCoverage.AutoSize = True
        Me.oc_EnhanceRouteCoverage.BackColor = System.Drawing.Color.Transparent
        Me.oc_EnhanceRouteCoverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_EnhanceRouteCoverage.ForeColor = System.Drawing.Color.White
        Me.oc_EnhanceRouteCoverage.Location = New System.Drawing.Point(197, 80)
        Me.oc_EnhanceRouteCoverage.Name = "oc_EnhanceRouteCoverage"
        Me.oc_EnhanceRouteCoverage.Size = New System.Drawing.Size(149, 18)
        Me.oc_EnhanceRouteCoverage.TabIndex = 121
        Me.oc_EnhanceRouteCoverage.Text = "Enhance Route Coverage"
        Me.ToolTip1.SetToolTip(Me.oc_EnhanceRouteCoverage, "Enable a passive and low priority mode to download missing winds-aloft data files" & _
        " near flight plan route.")
        Me.oc_EnhanceRouteCoverage.UseVisualStyleBackColor = False
        Me.oc_DepictHurricanes.AutoSize = True
        Me.oc_DepictHurricanes.BackColor = System.Drawing.Color.Transparent
        Me.oc_DepictHurricanes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_DepictHurricanes.ForeColor = System.Drawing.Color.White
        Me.oc_DepictHurricanes.Location = New System.Drawing.Point(197, 31)
        Me.oc_DepictHurricanes.Name = "oc_DepictHurricanes"
        Me.oc_DepictHurricanes.Size = New System.Drawing.Size(112, 18)
        Me.oc_DepictHurricanes.TabIndex = 120
        Me.oc_DepictHurricanes.Text = "Depict Hurricanes"
        Me.ToolTip1.SetToolTip(Me.oc_DepictHurricanes, "When turned Off, winds-aloft data will be suppressed in areas where Hurricanes are" & _
        " type-coded in route option file.")
        Me.oc_DepictHurricanes.UseVisualStyleBackColor = False
        Me.chk_enable_visibility_graduation.AutoSize = True
        Me.chk_enable_visibility_graduation.BackColor = System.Drawing.Color.Transparent
        Me.chk_enable_visibility_graduation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_enable_visibility_graduation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_enable_visibility_graduation.Location = New System.Drawing.Point(8, 68)
        Me.chk_enable_visibility_graduation.Name = "chk_enable_visibility_graduation"
        Me.chk_enable_visibility_graduation.Size = New System.Drawing.Size(230, 18)
        Me.chk_enable_visibility_graduation.TabIndex = 0
        Me.chk_enable_visibility_graduation.Text = "Enable Gradate Visibility Reduction"
        Me.ToolTip1.SetToolTip(Me.chk_enable_visibility_graduation, "Smooth reduction of visibility to help avoid blinding ground crew, nice for gentl" & _
        "e screen landings.")
        Me.chk_enable_visibility_graduation.UseVisualStyleBackColor = False
        Me.chk_disable_haze_layer.AutoSize = True
        Me.chk_disable_haze_layer.BackColor = System.Drawing.Color.Black
        Me.chk_disable_haze_layer.Checked = True
        Me.chk_disable_haze_layer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_disable_haze_layer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_haze_layer.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_haze_layer.Location = New System.Drawing.Point(8, 106)
        Me.chk_disable_haze_layer.Name = "chk_disable_haze_layer"
        Me.chk_disable_haze_layer.Size = New System.Drawing.Size(120, 18)
        Me.chk_disable_haze_layer.TabIndex = 4
        Me.chk_disable_haze_layer.Text = "Disable Haze Layer"
        Me.ToolTip1.SetToolTip(Me.chk_disable_haze_layer, "Haze layers add realistic visual effects, however at distant airports they limit " & _
        "the available rudder to straighten out when landing in strong cross winds.")
        Me.chk_disable_haze_layer.UseVisualStyleBackColor = False
        Me.chk_disable_haze_layer.Visible = False
        Me.chk_fog_layer_generation.AutoSize = True
        Me.chk_fog_layer_generation.BackColor = System.Drawing.Color.Black
        Me.chk_fog_layer_generation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_fog_layer_generation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_fog_layer_generation.Location = New System.Drawing.Point(8, 30)
        Me.chk_fog_layer_generation.Name = "chk_fog_layer_generation"
        Me.chk_fog_layer_generation.Size = New System.Drawing.Size(131, 18)
        Me.chk_fog_layer_generation.TabIndex = 3
        Me.chk_fog_layer_generation.Text = "Enable Fog Patches"
        Me.ToolTip1.SetToolTip(Me.chk_fog_layer_generation, "Depict fog in your world to restrict visibility calculations on the ground and in" & _
        " flight.")
        Me.chk_fog_layer_generation.UseVisualStyleBackColor = False
        Me.chk_voice_atis.AutoSize = True
        Me.chk_voice_atis.BackColor = System.Drawing.Color.Black
        Me.chk_voice_atis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_voice_atis.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_voice_atis.Location = New System.Drawing.Point(16, 78)
        Me.chk_voice_atis.Name = "chk_voice_atis"
        Me.chk_voice_atis.Size = New System.Drawing.Size(136, 18)
        Me.chk_voice_atis.TabIndex = 4
        Me.chk_voice_atis.Text = "Do your own voice ATIS"
        Me.ToolTip1.SetToolTip(Me.chk_voice_atis, "When on the voice ATIS will be available at aiports with ground facilities (towers" & _
        ") and it will not use the automated voice ATIS recording.")
        Me.chk_voice_atis.UseVisualStyleBackColor = False
        Me.chk_play_startup_sound.AutoSize = True
        Me.chk_play_startup_sound.BackColor = System.Drawing.Color.Black
        Me.chk_play_startup_sound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_play_startup_sound.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_play_startup_sound.Location = New System.Drawing.Point(16, 28)
        Me.chk_play_startup_sound.Name = "chk_play_startup_sound"
        Me.chk_play_startup_sound.Size = New System.Drawing.Size(119, 18)
        Me.chk_play_startup_sound.TabIndex = 0
        Me.chk_play_startup_sound.Text = "Play Startup Sound"
        Me.ToolTip1.SetToolTip(Me.chk_play_startup_sound, "On application startup, play a sound bite.")
        Me.chk_play_startup_sound.UseVisualStyleBackColor = False
        Me.chk_local_Range_Suppression.AutoSize = True
        Me.chk_local_Range_Suppression.BackColor = System.Drawing.Color.Transparent
        Me.chk_local_Range_Suppression.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_local_Range_Suppression.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_local_Range_Suppression.Location = New System.Drawing.Point(14, 60)
        Me.chk_local_Range_Suppression.Name = "chk_local_Range_Suppression"
        Me.chk_local_Range_Suppression.Size = New System.Drawing.Size(172, 18)
        Me.chk_local_Range_Suppression.TabIndex = 80
        Me.chk_local_Range_Suppression.Text = "Use Local Weather Radar"
        Me.ToolTip1.SetToolTip(Me.chk_local_Range_Suppression, "Physics based weather radar, depicting visual effects without an active connectio" & _
        "n.")
        Me.chk_local_Range_Suppression.UseVisualStyleBackColor = False
        Me.chk_disable_ground_updates.AutoSize = True
        Me.chk_disable_ground_updates.BackColor = System.Drawing.Color.Transparent
        Me.chk_disable_ground_updates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_ground_updates.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_ground_updates.Location = New System.Drawing.Point(14, 83)
        Me.chk_disable_ground_updates.Name = "chk_disable_ground_updates"
        Me.chk_disable_ground_updates.Size = New System.Drawing.Size(129, 18)
        Me.chk_disable_ground_updates.TabIndex = 3
        Me.chk_disable_ground_updates.Text = "Lock Ground Data"
        Me.ToolTip1.SetToolTip(Me.chk_disable_ground_updates, "When turned on no ground data updates of MetarDraper weather overlays will be app" & _
        "lied.")
        Me.chk_disable_ground_updates.UseVisualStyleBackColor = False
        Me.chk_Vatsim_Weather.AutoSize = True
        Me.chk_Vatsim_Weather.BackColor = System.Drawing.Color.Transparent
        Me.chk_Vatsim_Weather.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Vatsim_Weather.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Vatsim_Weather.Location = New System.Drawing.Point(201, 50)
        Me.chk_Vatsim_Weather.Name = "chk_Vatsim_Weather"
        Me.chk_Vatsim_Weather.Size = New System.Drawing.Size(140, 18)
        Me.chk_Vatsim_Weather.TabIndex = 1
        Me.chk_Vatsim_Weather.Text = "Use Vatsim Weather"
        Me.ToolTip1.SetToolTip(Me.chk_Vatsim_Weather, "Download Real weather data from Vatsim servers overtop of winds-aloft.")
        Me.chk_Vatsim_Weather.UseVisualStyleBackColor = False
        Me.chk_automatic_downloads.AutoSize = True
        Me.chk_automatic_downloads.BackColor = System.Drawing.Color.Transparent
        Me.chk_automatic_downloads.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_automatic_downloads.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_automatic_downloads.Location = New System.Drawing.Point(15, 50)
        Me.chk_automatic_downloads.Name = "chk_automatic_downloads"
        Me.chk_automatic_downloads.Size = New System.Drawing.Size(132, 18)
        Me.chk_automatic_downloads.TabIndex = 0
        Me.chk_automatic_downloads.Text = "Automatic Downloads"
        Me.ToolTip1.SetToolTip(Me.chk_automatic_downloads, "Download Real weather data (NOAA) for your selected visual, radar and ground setti" & _
        "ngs right here.")
        Me.chk_automatic_downloads.UseVisualStyleBackColor = False
        Me.chk_disable_winds_aloft.AutoSize = True
        Me.chk_disable_winds_aloft.BackColor = System.Drawing.Color.Black
        Me.chk_disable_winds_aloft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_disable_winds_aloft.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_disable_winds_aloft.Location = New System.Drawing.Point(6, 17)
        Me.chk_disable_winds_aloft.Name = "chk_disable_winds_aloft"
        Me.chk_disable_winds_aloft.Size = New System.Drawing.Size(119, 18)
        Me.chk_disable_winds_aloft.TabIndex = 8
        Me.chk_disable_winds_aloft.Text = "Disable Winds Aloft"
        Me.ToolTip1.SetToolTip(Me.chk_disable_winds_aloft, "Winds in Nearby regions will be thrown in to this location and add turbulence for" & _
        " depiction.")
        Me.chk_disable_winds_aloft.UseVisualStyleBackColor = False
        Me.chk_force_destination_wx_zone.AutoSize = True
        Me.chk_force_destination_wx_zone.BackColor = System.Drawing.Color.Transparent
        Me.chk_force_destination_wx_zone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_force_destination_wx_zone.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_force_destination_wx_zone.Location = New System.Drawing.Point(201, 28)
        Me.chk_force_destination_wx_zone.Name = "chk_force_destination_wx_zone"
        Me.chk_force_destination_wx_zone.Size = New System.Drawing.Size(157, 18)
        Me.chk_force_destination_wx_zone.TabIndex = 8
        Me.chk_force_destination_wx_zone.Text = "Force Destination Zone"
        Me.ToolTip1.SetToolTip(Me.chk_force_destination_wx_zone, "Remember to disable this at the destination, otherwise weather will always depict" & _
        " at the destination airport.")
        Me.chk_force_destination_wx_zone.UseVisualStyleBackColor = False
        Me.chk_selSim.AutoSize = True
        Me.chk_selSim.BackColor = System.Drawing.Color.Transparent
        Me.chk_selSim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_selSim.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_selSim.Location = New System.Drawing.Point(201, 155)
        Me.chk_selSim.Name = "chk_selSim"
        Me.chk_selSim.Size = New System.Drawing.Size(133, 18)
        Me.chk_selSim.TabIndex = 1
        Me.chk_selSim.Text = "Use ""Selected Sim"""
        Me.ToolTip1.SetToolTip(Me.chk_selSim, "Instead of Sim being powered by Flight Plan. Sim will be driven by ""Selected Pla" & _
        "ne""")
        Me.chk_selSim.UseVisualStyleBackColor = False
        Me.cb_PreventCloudRedraws.AutoSize = True
        Me.cb_PreventCloudRedraws.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_PreventCloudRedraws.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_PreventCloudRedraws.Location = New System.Drawing.Point(20, 20)
        Me.cb_PreventCloudRedraws.Name = "cb_PreventCloudRedraws"
        Me.cb_PreventCloudRedraws.Size = New System.Drawing.Size(228, 18)
        Me.cb_PreventCloudRedraws.TabIndex = 0
        Me.cb_PreventCloudRedraws.Text = "Prevent Cloud Shape Modifications"
        Me.ToolTip1.SetToolTip(Me.cb_PreventCloudRedraws, "Disables visual effects triggered by thrust increase.")
        Me.cb_PreventCloudRedraws.UseVisualStyleBackColor = True
        Me.cb_Depict_Tstorms_with_CB.AutoSize = True
        Me.cb_Depict_Tstorms_with_CB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_Depict_Tstorms_with_CB.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_Depict_Tstorms_with_CB.Location = New System.Drawing.Point(20, 38)
        Me.cb_Depict_Tstorms_with_CB.Name = "cb_Depict_Tstorms_with_CB"
        Me.cb_Depict_Tstorms_with_CB.Size = New System.Drawing.Size(231, 18)
        Me.cb_Depict_Tstorms_with_CB.TabIndex = 1
        Me.cb_Depict_Tstorms_with_CB.Text = "Depict Precipitation with Cumulonimbus"
        Me.ToolTip1.SetToolTip(Me.cb_Depict_Tstorms_with_CB, "Runway Visual Range (RVR) settings are based on range and zone.")
        Me.cb_Depict_Tstorms_with_CB.UseVisualStyleBackColor = True
        Me.radio_depict_standard.AutoSize = True
        Me.radio_depict_standard.Checked = True
        Me.radio_depict_standard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_depict_standard.ForeColor = System.Drawing.Color.White
        Me.radio_depict_standard.Location = New System.Drawing.Point(23, 30)
        Me.radio_depict_standard.Name = "radio_depict_standard"
        Me.radio_depict_standard.Size = New System.Drawing.Size(69, 18)
        Me.radio_depict_standard.TabIndex = 123
        Me.radio_depict_standard.TabStop = True
        Me.radio_depict_standard.Text = "Standard"
        Me.ToolTip1.SetToolTip(Me.radio_depict_standard, "Solid voxel clouds with visible precipitation and good performance.")
        Me.radio_depict_standard.UseVisualStyleBackColor = True
        Me.radio_depict_smooth.AutoSize = True
        Me.radio_depict_smooth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_depict_smooth.ForeColor = System.Drawing.Color.White
        Me.radio_depict_smooth.Location = New System.Drawing.Point(23, 54)
        Me.radio_depict_smooth.Name = "radio_depict_smooth"
        Me.radio_depict_smooth.Size = New System.Drawing.Size(147, 18)
        Me.radio_depict_smooth.TabIndex = 124
        Me.radio_depict_smooth.Text = "Smooth (triangles, popins)"
        Me.ToolTip1.SetToolTip(Me.radio_depict_smooth, "Triangle based cumulus, no precipitation visuals, short visibility, good performan" & _
        "ce.")
        Me.radio_depict_smooth.UseVisualStyleBackColor = True
        Me.radio_depict_dwc.AutoSize = True
        Me.radio_depict_dwc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_depict_dwc.ForeColor = System.Drawing.Color.White
        Me.radio_depict_dwc.Location = New System.Drawing.Point(23, 79)
        Me.radio_depict_dwc.Name = "radio_depict_dwc"
        Me.radio_depict_dwc.Size = New System.Drawing.Size(134, 18)
        Me.radio_depict_dwc.TabIndex = 125
        Me.radio_depict_dwc.Text = "DrawsWithClouds (popin)"
        Me.ToolTip1.SetToolTip(Me.radio_depict_dwc, "Advanced solid voxel clouds with visible precipitation, popins, and good performa" & _
        "nce.")
        Me.radio_depict_dwc.UseVisualStyleBackColor = True
        Me.txt_suppression_ceiling.Location = New System.Drawing.Point(224, 76)
        Me.txt_suppression_ceiling.Name = "txt_suppression_ceiling"
        Me.txt_suppression_ceiling.Size = New System.Drawing.Size(113, 20)
        Me.txt_suppression_ceiling.TabIndex = 120
        Me.txt_suppression_ceiling.Text = "50000"
        Me.ToolTip1.SetToolTip(Me.txt_suppression_ceiling, "Visual and Radar weather effects turn off at this altitude.")
        Me.txt_GraduationCeiling.Location = New System.Drawing.Point(268, 66)
        Me.txt_GraduationCeiling.Name = "txt_GraduationCeiling"
        Me.txt_GraduationCeiling.Size = New System.Drawing.Size(127, 20)
        Me.txt_GraduationCeiling.TabIndex = 90
        Me.txt_GraduationCeiling.Text = "50000"
        Me.txt_GraduationCeiling.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txt_GraduationCeiling, "Visibility reduction gradually declines with altitude based on the awareness of t" & _
        "he surface.")
        Me.oc_ForceWindLock.AutoSize = True
        Me.oc_ForceWindLock.BackColor = System.Drawing.Color.Transparent
        Me.oc_ForceWindLock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_ForceWindLock.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.oc_ForceWindLock.Location = New System.Drawing.Point(201, 53)
        Me.oc_ForceWindLock.Name = "oc_ForceWindLock"
        Me.oc_ForceWindLock.Size = New System.Drawing.Size(129, 18)
        Me.oc_ForceWindLock.TabIndex = 74
        Me.oc_ForceWindLock.Text = "Use Force Winds"
        Me.ToolTip1.SetToolTip(Me.oc_ForceWindLock, "Lock and enable changes to winds through this option. Track changes with Winds DB " & _
        "Control located in the EFB Radio Apps.")
        Me.oc_ForceWindLock.UseVisualStyleBackColor = False
        Me.btn_ExportLogs.BackColor = System.Drawing.Color.Transparent
        Me.btn_ExportLogs.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ExportLogs.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_ExportLogs.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_ExportLogs.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_ExportLogs.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_ExportLogs.ButtonImageDisabled = CType(resources.GetObject("btn_ExportLogs.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_ExportLogs.ButtonImageDown = CType(resources.GetObject("btn_ExportLogs.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_ExportLogs.ButtonImageNormal = CType(resources.GetObject("btn_ExportLogs.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_ExportLogs.ButtonImageOver = CType(resources.GetObject("btn_ExportLogs.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_ExportLogs.ButtonShadowOffset = 0
        Me.btn_ExportLogs.ButtonStyleIsImage = True
        Me.btn_ExportLogs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ExportLogs.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ExportLogs.IconImage = Nothing
        Me.btn_ExportLogs.IconPaddingX = 0
        Me.btn_ExportLogs.IconPaddingY = 0
        Me.btn_ExportLogs.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size16x16
        Me.btn_ExportLogs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_ExportLogs.ImagePaddingX = 0
        Me.btn_ExportLogs.ImagePaddingY = 0
        Me.btn_ExportLogs.Location = New System.Drawing.Point(21, 550)
        Me.btn_ExportLogs.Name = "btn_ExportLogs"
        Me.btn_ExportLogs.Size = New System.Drawing.Size(116, 37)
        Me.btn_ExportLogs.SizeToLabel = False
        Me.btn_ExportLogs.TabIndex = 327
        Me.btn_ExportLogs.Text = "Make Logs"
        Me.btn_ExportLogs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_ExportLogs.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_ExportLogs.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_ExportLogs.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_ExportLogs.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_ExportLogs.TextPaddingX = 0
        Me.btn_ExportLogs.TextPaddingY = 0
        Me.btn_ExportLogs.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_ExportLogs, "Export your platform and operating system information.")
        Me.chk_AutoRefreshAI.AutoSize = True
        Me.chk_AutoRefreshAI.BackColor = System.Drawing.Color.Black
        Me.chk_AutoRefreshAI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_AutoRefreshAI.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_AutoRefreshAI.Location = New System.Drawing.Point(16, 163)
        Me.chk_AutoRefreshAI.Name = "chk_AutoRefreshAI"
        Me.chk_AutoRefreshAI.Size = New System.Drawing.Size(153, 18)
        Me.chk_AutoRefreshAI.TabIndex = 75
        Me.chk_AutoRefreshAI.Text = "Use Global Label Theme"
        Me.ToolTip1.SetToolTip(Me.chk_AutoRefreshAI, "Consistent and generic data will be available throughout the global Flightdeck.")
        Me.chk_AutoRefreshAI.UseVisualStyleBackColor = False
        Me.chk_AutoRefreshAI.Visible = False
        Me.cb_UseStratusforFog.AutoSize = True
        Me.cb_UseStratusforFog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_UseStratusforFog.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_UseStratusforFog.Location = New System.Drawing.Point(8, 49)
        Me.cb_UseStratusforFog.Name = "cb_UseStratusforFog"
        Me.cb_UseStratusforFog.Size = New System.Drawing.Size(121, 18)
        Me.cb_UseStratusforFog.TabIndex = 92
        Me.cb_UseStratusforFog.Text = "Use 'Stratus' for Fog"
        Me.ToolTip1.SetToolTip(Me.cb_UseStratusforFog, "When ON, all visibility based fog will be depicted as stratus (low ceiling) clouds" & _
        ".")
        Me.cb_UseStratusforFog.UseVisualStyleBackColor = True
        Me.btn_LoadDefaults.BackColor = System.Drawing.Color.Transparent
        Me.btn_LoadDefaults.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_LoadDefaults.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_LoadDefaults.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_LoadDefaults.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_LoadDefaults.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_LoadDefaults.ButtonImageDisabled = CType(resources.GetObject("btn_LoadDefaults.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_LoadDefaults.ButtonImageDown = CType(resources.GetObject("btn_LoadDefaults.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_LoadDefaults.ButtonImageNormal = CType(resources.GetObject("btn_LoadDefaults.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_LoadDefaults.ButtonImageOver = CType(resources.GetObject("btn_LoadDefaults.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_LoadDefaults.ButtonShadowOffset = 0
        Me.btn_LoadDefaults.ButtonStyleIsImage = True
        Me.btn_LoadDefaults.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_LoadDefaults.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_LoadDefaults.IconImage = Nothing
        Me.btn_LoadDefaults.IconPaddingX = 0
        Me.btn_LoadDefaults.IconPaddingY = 0
        Me.btn_LoadDefaults.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size16x16
        Me.btn_LoadDefaults.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_LoadDefaults.ImagePaddingX = 0
        Me.btn_LoadDefaults.ImagePaddingY = 0
        Me.btn_LoadDefaults.Location = New System.Drawing.Point(143, 550)
        Me.btn_LoadDefaults.Name = "btn_LoadDefaults"
        Me.btn_LoadDefaults.Size = New System.Drawing.Size(116, 37)
        Me.btn_LoadDefaults.SizeToLabel = False
        Me.btn_LoadDefaults.TabIndex = 328
        Me.btn_LoadDefaults.Text = "Reset Defaults"
        Me.btn_LoadDefaults.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_LoadDefaults.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_LoadDefaults.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_LoadDefaults.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_LoadDefaults.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_LoadDefaults.TextPaddingX = 0
        Me.btn_LoadDefaults.TextPaddingY = 0
        Me.btn_LoadDefaults.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_LoadDefaults, "Reset to defaults for all global settings.")
        Me.cb_StratoCumulus.AutoSize = True
        Me.cb_StratoCumulus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cb_StratoCumulus.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cb_StratoCumulus.Location = New System.Drawing.Point(20, 57)
        Me.cb_StratoCumulus.Name = "cb_StratoCumulus"
        Me.cb_StratoCumulus.Size = New System.Drawing.Size(181, 18)
        Me.cb_StratoCumulus.TabIndex = 2
        Me.cb_StratoCumulus.Text = "Convert Stratus to Cumulonimbus"
        Me.ToolTip1.SetToolTip(Me.cb_StratoCumulus, resources.GetString("cb_StratoCumulus.ToolTip"))
        Me.cb_StratoCumulus.UseVisualStyleBackColor = True
        Me.oc_PostPlanGraphics.AutoSize = True
        Me.oc_PostPlanGraphics.BackColor = System.Drawing.Color.Transparent
        Me.oc_PostPlanGraphics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_PostPlanGraphics.ForeColor = System.Drawing.Color.White
        Me.oc_PostPlanGraphics.Location = New System.Drawing.Point(201, 104)
        Me.oc_PostPlanGraphics.Name = "oc_PostPlanGraphics"
        Me.oc_PostPlanGraphics.Size = New System.Drawing.Size(184, 18)
        Me.oc_PostPlanGraphics.TabIndex = 76
        Me.oc_PostPlanGraphics.Text = "Writes with Plan Refreshes"
        Me.ToolTip1.SetToolTip(Me.oc_PostPlanGraphics, "This option will cause each plan refresh to dump basic labels to the screen.  This" & _
        " should be used when you would like to import the labels into Google Earth.")
        Me.oc_PostPlanGraphics.UseVisualStyleBackColor = False
        Me.oc_LocalWriteswithDWC.AutoSize = True
        Me.oc_LocalWriteswithDWC.BackColor = System.Drawing.Color.Transparent
        Me.oc_LocalWriteswithDWC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oc_LocalWriteswithDWC.ForeColor = System.Drawing.Color.White
        Me.oc_LocalWriteswithDWC.Location = New System.Drawing.Point(197, 104)
        Me.oc_LocalWriteswithDWC.Name = "oc_LocalWriteswithDWC"
        Me.oc_LocalWriteswithDWC.Size = New System.Drawing.Size(173, 18)
        Me.oc_LocalWriteswithDWC.TabIndex = 126
        Me.oc_LocalWriteswithDWC.Text = "Writes with DWC Weather"
        Me.ToolTip1.SetToolTip(Me.oc_LocalWriteswithDWC, "This option will cause DWC overlay weather to dump basic labels to the screen.  Th" & _
        "is should be used when you would like to import the labels into Google Earth.")
        Me.oc_LocalWriteswithDWC.UseVisualStyleBackColor = False
        Me.chk_OvercastEnhancement.AutoSize = True
        Me.chk_OvercastEnhancement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_OvercastEnhancement.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_OvercastEnhancement.Location = New System.Drawing.Point(20, 76)
        Me.chk_OvercastEnhancement.Name = "chk_OvercastEnhancement"
        Me.chk_OvercastEnhancement.Size = New System.Drawing.Size(208, 18)
        Me.chk_OvercastEnhancement.TabIndex = 3
        Me.chk_OvercastEnhancement.Text = "Enable Enhanced Overcast Layer"
        Me.ToolTip1.SetToolTip(Me.chk_OvercastEnhancement, "This option enables and overcast layer effect that greatly improves the realism a" & _
        "nd weather effects.")
        Me.chk_OvercastEnhancement.UseVisualStyleBackColor = True
        Me.chk_ReduceVisInCloud.AutoSize = True
        Me.chk_ReduceVisInCloud.BackColor = System.Drawing.Color.Transparent
        Me.chk_ReduceVisInCloud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_ReduceVisInCloud.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_ReduceVisInCloud.Location = New System.Drawing.Point(8, 87)
        Me.chk_ReduceVisInCloud.Name = "chk_ReduceVisInCloud"
        Me.chk_ReduceVisInCloud.Size = New System.Drawing.Size(183, 18)
        Me.chk_ReduceVisInCloud.TabIndex = 93
        Me.chk_ReduceVisInCloud.Text = "Reduce Visibility Inside Clouds"
        Me.ToolTip1.SetToolTip(Me.chk_ReduceVisInCloud, "This option will greatly reduce visibility inside clouds, and have a significant " & _
        "effect on ground vehicle control below cloudbase.")
        Me.chk_ReduceVisInCloud.UseVisualStyleBackColor = False
        Me.chk_HideProfileAtStart.AutoSize = True
        Me.chk_HideProfileAtStart.BackColor = System.Drawing.Color.Transparent
        Me.chk_HideProfileAtStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_HideProfileAtStart.ForeColor = System.Drawing.Color.White
        Me.chk_HideProfileAtStart.Location = New System.Drawing.Point(201, 130)
        Me.chk_HideProfileAtStart.Name = "chk_HideProfileAtStart"
        Me.chk_HideProfileAtStart.Size = New System.Drawing.Size(176, 18)
        Me.chk_HideProfileAtStart.TabIndex = 77
        Me.chk_HideProfileAtStart.Text = "Hide Profile on First Startup"
        Me.ToolTip1.SetToolTip(Me.chk_HideProfileAtStart, "This option will cause the FInd Profile dialog be skipped on First Startup.")
        Me.chk_HideProfileAtStart.UseVisualStyleBackColor = False
        Me.chk_enable_direct_wind_control.AutoSize = True
        Me.chk_enable_direct_wind_control.BackColor = System.Drawing.Color.Black
        Me.chk_enable_direct_wind_control.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_enable_direct_wind_control.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_enable_direct_wind_control.Location = New System.Drawing.Point(6, 34)
        Me.chk_enable_direct_wind_control.Name = "chk_enable_direct_wind_control"
        Me.chk_enable_direct_wind_control.Size = New System.Drawing.Size(227, 18)
        Me.chk_enable_direct_wind_control.TabIndex = 5
    End Sub

End Class
