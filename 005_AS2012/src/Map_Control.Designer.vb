Partial Class Map_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Map_Control))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBack = New HiFiSimControls.HiFiButton
        Me.btnSWP = New HiFiSimControls.HiFiButton
        Me.tbZoom = New HiFiSimControls.HiFiTrackBar
        Me.btnQuicklook_INFRA = New HiFiSimControls.HiFiButton
        Me.btnPAN = New HiFiSimControls.HiFiButton
        Me.btnQuicklook_PAX = New HiFiSimControls.HiFiButton
        Me.Textbox1 = New System.Windows.Forms.TextBox
        Me.cbFlightLevel = New System.Windows.Forms.CheckBox
        Me.cbATC = New System.Windows.Forms.CheckBox
        Me.cbCities = New System.Windows.Forms.CheckBox
        Me.cbACSymbols = New System.Windows.Forms.CheckBox
        Me.cbNavAid = New System.Windows.Forms.CheckBox
        Me.cbAllAirports = New System.Windows.Forms.CheckBox
        Me.cbAirportRoutes = New System.Windows.Forms.CheckBox
        Me.cbAirSpace = New System.Windows.Forms.CheckBox
        Me.cbAlternateGroundMarkings = New System.Windows.Forms.CheckBox
        Me.cbGroundLinesScale = New System.Windows.Forms.CheckBox
        Me.btnOWD = New HiFiSimControls.HiFiButton
        Me.btnPTR = New HiFiSimControls.HiFiButton
        Me.btnACCommsPendingStatus = New HiFiSimControls.HiFiButton
        Me.btnACDepartureStates = New HiFiSimControls.HiFiButton
        Me.btnACArrivalStates = New HiFiSimControls.HiFiButton
        Me.btnMidRight = New HiFiSimControls.HiFiButton
        Me.btnTXTSearchResult = New HiFiSimControls.HiFiButton
        Me.tbTransparency = New HiFiSimControls.HiFiTrackBar
        Me.btnSearch = New HiFiSimControls.HiFiButton
        Me.mcTrees = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSelectedACProperties = New HiFiSimControls.HiFiButton
        Me.btnAirportACTurnarounds = New HiFiSimControls.HiFiButton
        Me.btnGW = New HiFiSimControls.HiFiButton
        Me.btnNS = New HiFiSimControls.HiFiButton
        Me.btnSA = New HiFiSimControls.HiFiButton
        Me.btnNCD = New HiFiSimControls.HiFiButton
        Me.btnLowerLeft = New HiFiSimControls.HiFiButton
        Me.btnLowerRight = New HiFiSimControls.HiFiButton
        Me.tbAirportResults = New System.Windows.Forms.TextBox
        Me.timerSearching = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbATC = New System.Windows.Forms.TextBox
        Me.dgvFreq = New System.Windows.Forms.DataGridView
        Me.lbSearchLine = New System.Windows.Forms.Label
        Me.lbAirport = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.dgvFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.Transparent
        Me.btnBack.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnBack.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnBack.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnBack.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnBack.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnBack.ButtonImageDisabled = CType(resources.GetObject("btnBack.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnBack.ButtonImageDown = CType(resources.GetObject("btnBack.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnBack.ButtonImageNormal = CType(resources.GetObject("btnBack.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnBack.ButtonImageOver = CType(resources.GetObject("btnBack.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnBack.ButtonShadowOffset = 0
        Me.btnBack.ButtonStyleIsImage = True
        Me.btnBack.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.IconImage = Nothing
        Me.btnBack.IconPaddingX = 0
        Me.btnBack.IconPaddingY = 0
        Me.btnBack.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.ImagePaddingX = 0
        Me.btnBack.ImagePaddingY = 0
        Me.btnBack.Location = New System.Drawing.Point(538, 6)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(40, 25)
        Me.btnBack.SizeToLabel = False
        Me.btnBack.TabIndex = 326
        Me.btnBack.Text = "Back"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBack.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnBack.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnBack.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnBack.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnBack.TextPaddingX = 0
        Me.btnBack.TextPaddingY = 0
        Me.btnBack.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnBack, "Back one SWP Step")
        '
        'btnSWP
        '
        Me.btnSWP.BackColor = System.Drawing.Color.Transparent
        Me.btnSWP.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSWP.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnSWP.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnSWP.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSWP.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnSWP.ButtonImageDisabled = CType(resources.GetObject("btnSWP.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnSWP.ButtonImageDown = CType(resources.GetObject("btnSWP.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnSWP.ButtonImageNormal = CType(resources.GetObject("btnSWP.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnSWP.ButtonImageOver = CType(resources.GetObject("btnSWP.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnSWP.ButtonShadowOffset = 0
        Me.btnSWP.ButtonStyleIsImage = True
        Me.btnSWP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSWP.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSWP.IconImage = Nothing
        Me.btnSWP.IconPaddingX = 0
        Me.btnSWP.IconPaddingY = 0
        Me.btnSWP.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnSWP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSWP.ImagePaddingX = 0
        Me.btnSWP.ImagePaddingY = 0
        Me.btnSWP.Location = New System.Drawing.Point(777, 6)
        Me.btnSWP.Name = "btnSWP"
        Me.btnSWP.Size = New System.Drawing.Size(64, 25)
        Me.btnSWP.SizeToLabel = False
        Me.btnSWP.TabIndex = 336
        Me.btnSWP.Text = "Step"
        Me.btnSWP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSWP.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnSWP.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnSWP.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnSWP.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnSWP.TextPaddingX = 0
        Me.btnSWP.TextPaddingY = 0
        Me.btnSWP.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnSWP, "Go to next SWP Step")
        '
        'tbZoom
        '
        Me.tbZoom.BackColor = System.Drawing.Color.Transparent
        Me.tbZoom.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.tbZoom.BorderStyle = HiFiSimControls.HiFiBorderStyle.OneColor
        Me.tbZoom.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbZoom.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tbZoom.IndentHeight = 6
        Me.tbZoom.IndentWidth = 6
        Me.tbZoom.LargeChange = 2
        Me.tbZoom.Location = New System.Drawing.Point(67, 542)
        Me.tbZoom.Maximum = 5
        Me.tbZoom.Minimum = -5
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.tbZoom.Size = New System.Drawing.Size(98, 38)
        Me.tbZoom.SmallChange = 1
        Me.tbZoom.TabIndex = 347
        Me.tbZoom.Text = "HiFiTrackBar1"
        Me.tbZoom.TextTickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.tbZoom.TickColor = System.Drawing.Color.WhiteSmoke
        Me.tbZoom.TickFrequency = 5
        Me.tbZoom.TickHeight = 2
        Me.tbZoom.TickStyle = System.Windows.Forms.TickStyle.BottomRight
        Me.ToolTip1.SetToolTip(Me.tbZoom, "Zoom Scale For 2D Expanded Map")
        Me.tbZoom.TrackerColor = System.Drawing.Color.Gold
        Me.tbZoom.TrackerSize = New System.Drawing.Size(10, 10)
        Me.tbZoom.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbZoom.TrackLineHeight = 3
        Me.tbZoom.Value = 0
        '
        'btnQuicklook_INFRA
        '
        Me.btnQuicklook_INFRA.BackColor = System.Drawing.Color.Transparent
        Me.btnQuicklook_INFRA.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnQuicklook_INFRA.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnQuicklook_INFRA.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnQuicklook_INFRA.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnQuicklook_INFRA.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnQuicklook_INFRA.ButtonImageDisabled = CType(resources.GetObject("btnQuicklook_INFRA.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnQuicklook_INFRA.ButtonImageDown = CType(resources.GetObject("btnQuicklook_INFRA.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnQuicklook_INFRA.ButtonImageNormal = CType(resources.GetObject("btnQuicklook_INFRA.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnQuicklook_INFRA.ButtonImageOver = CType(resources.GetObject("btnQuicklook_INFRA.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnQuicklook_INFRA.ButtonShadowOffset = 0
        Me.btnQuicklook_INFRA.ButtonStyleIsImage = True
        Me.btnQuicklook_INFRA.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnQuicklook_INFRA.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQuicklook_INFRA.IconImage = Nothing
        Me.btnQuicklook_INFRA.IconPaddingX = 0
        Me.btnQuicklook_INFRA.IconPaddingY = 0
        Me.btnQuicklook_INFRA.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnQuicklook_INFRA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQuicklook_INFRA.ImagePaddingX = 0
        Me.btnQuicklook_INFRA.ImagePaddingY = 0
        Me.btnQuicklook_INFRA.Location = New System.Drawing.Point(578, 172)
        Me.btnQuicklook_INFRA.Name = "btnQuicklook_INFRA"
        Me.btnQuicklook_INFRA.Size = New System.Drawing.Size(17, 17)
        Me.btnQuicklook_INFRA.SizeToLabel = False
        Me.btnQuicklook_INFRA.TabIndex = 318
        Me.btnQuicklook_INFRA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnQuicklook_INFRA.TextColorDefault = System.Drawing.Color.Black
        Me.btnQuicklook_INFRA.TextColorDisabled = System.Drawing.Color.Black
        Me.btnQuicklook_INFRA.TextColorHover = System.Drawing.Color.White
        Me.btnQuicklook_INFRA.TextColorNormal = System.Drawing.Color.Black
        Me.btnQuicklook_INFRA.TextPaddingX = 0
        Me.btnQuicklook_INFRA.TextPaddingY = 0
        Me.btnQuicklook_INFRA.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnQuicklook_INFRA, "Open Infrastructure QuickLook")
        '
        'btnPAN
        '
        Me.btnPAN.BackColor = System.Drawing.Color.Transparent
        Me.btnPAN.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnPAN.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnPAN.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnPAN.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnPAN.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnPAN.ButtonImageDisabled = CType(resources.GetObject("btnPAN.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnPAN.ButtonImageDown = CType(resources.GetObject("btnPAN.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnPAN.ButtonImageNormal = CType(resources.GetObject("btnPAN.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnPAN.ButtonImageOver = CType(resources.GetObject("btnPAN.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnPAN.ButtonShadowOffset = 0
        Me.btnPAN.ButtonStyleIsImage = True
        Me.btnPAN.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnPAN.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPAN.IconImage = Nothing
        Me.btnPAN.IconPaddingX = 0
        Me.btnPAN.IconPaddingY = 0
        Me.btnPAN.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnPAN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPAN.ImagePaddingX = 0
        Me.btnPAN.ImagePaddingY = 0
        Me.btnPAN.Location = New System.Drawing.Point(129, 463)
        Me.btnPAN.Name = "btnPAN"
        Me.btnPAN.Size = New System.Drawing.Size(24, 24)
        Me.btnPAN.SizeToLabel = False
        Me.btnPAN.TabIndex = 322
        Me.btnPAN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPAN.TextColorDefault = System.Drawing.Color.Black
        Me.btnPAN.TextColorDisabled = System.Drawing.Color.Black
        Me.btnPAN.TextColorHover = System.Drawing.Color.White
        Me.btnPAN.TextColorNormal = System.Drawing.Color.Black
        Me.btnPAN.TextPaddingX = 0
        Me.btnPAN.TextPaddingY = 0
        Me.btnPAN.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnPAN, "Center the current MCD page to Center Map Preset Data")
        '
        'btnQuicklook_PAX
        '
        Me.btnQuicklook_PAX.BackColor = System.Drawing.Color.Transparent
        Me.btnQuicklook_PAX.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnQuicklook_PAX.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnQuicklook_PAX.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnQuicklook_PAX.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnQuicklook_PAX.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnQuicklook_PAX.ButtonImageDisabled = CType(resources.GetObject("btnQuicklook_PAX.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnQuicklook_PAX.ButtonImageDown = CType(resources.GetObject("btnQuicklook_PAX.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnQuicklook_PAX.ButtonImageNormal = CType(resources.GetObject("btnQuicklook_PAX.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnQuicklook_PAX.ButtonImageOver = CType(resources.GetObject("btnQuicklook_PAX.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnQuicklook_PAX.ButtonShadowOffset = 0
        Me.btnQuicklook_PAX.ButtonStyleIsImage = True
        Me.btnQuicklook_PAX.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnQuicklook_PAX.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQuicklook_PAX.IconImage = Nothing
        Me.btnQuicklook_PAX.IconPaddingX = 0
        Me.btnQuicklook_PAX.IconPaddingY = 0
        Me.btnQuicklook_PAX.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnQuicklook_PAX.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnQuicklook_PAX.ImagePaddingX = 0
        Me.btnQuicklook_PAX.ImagePaddingY = 0
        Me.btnQuicklook_PAX.Location = New System.Drawing.Point(196, 463)
        Me.btnQuicklook_PAX.Name = "btnQuicklook_PAX"
        Me.btnQuicklook_PAX.Size = New System.Drawing.Size(24, 24)
        Me.btnQuicklook_PAX.SizeToLabel = False
        Me.btnQuicklook_PAX.TabIndex = 321
        Me.btnQuicklook_PAX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnQuicklook_PAX.TextColorDefault = System.Drawing.Color.Black
        Me.btnQuicklook_PAX.TextColorDisabled = System.Drawing.Color.Black
        Me.btnQuicklook_PAX.TextColorHover = System.Drawing.Color.White
        Me.btnQuicklook_PAX.TextColorNormal = System.Drawing.Color.Black
        Me.btnQuicklook_PAX.TextPaddingX = 0
        Me.btnQuicklook_PAX.TextPaddingY = 0
        Me.btnQuicklook_PAX.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnQuicklook_PAX, "New 2D Map QuickLook in Passenger mode")
        '
        'Textbox1
        '
        Me.Textbox1.BackColor = System.Drawing.Color.White
        Me.Textbox1.ForeColor = System.Drawing.Color.SlateGray
        Me.Textbox1.Location = New System.Drawing.Point(499, 9)
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Size = New System.Drawing.Size(36, 21)
        Me.Textbox1.TabIndex = 324
        Me.Textbox1.Text = "NCD"
        Me.Textbox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Textbox1, "Change NCD to use for 2D Map ND Toggle")
        '
        'cbFlightLevel
        '
        Me.cbFlightLevel.AutoSize = True
        Me.cbFlightLevel.BackColor = System.Drawing.Color.Transparent
        Me.cbFlightLevel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFlightLevel.ForeColor = System.Drawing.Color.White
        Me.cbFlightLevel.Location = New System.Drawing.Point(91, 7)
        Me.cbFlightLevel.Name = "cbFlightLevel"
        Me.cbFlightLevel.Size = New System.Drawing.Size(139, 18)
        Me.cbFlightLevel.TabIndex = 328
        Me.cbFlightLevel.Text = "Flight Level Classes"
        Me.cbFlightLevel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.cbFlightLevel, "Filter A/C by Flight Level Classes [Bits 35-36]")
        Me.cbFlightLevel.UseVisualStyleBackColor = False
        '
        'cbATC
        '
        Me.cbATC.AutoSize = True
        Me.cbATC.BackColor = System.Drawing.Color.Transparent
        Me.cbATC.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbATC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbATC.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbATC.Location = New System.Drawing.Point(235, 542)
        Me.cbATC.Name = "cbATC"
        Me.cbATC.Size = New System.Drawing.Size(50, 32)
        Me.cbATC.TabIndex = 329
        Me.cbATC.Text = "ATC"
        Me.ToolTip1.SetToolTip(Me.cbATC, "Show Active ATC Ground Stations")
        Me.cbATC.UseVisualStyleBackColor = False
        '
        'cbCities
        '
        Me.cbCities.AutoSize = True
        Me.cbCities.BackColor = System.Drawing.Color.Transparent
        Me.cbCities.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbCities.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCities.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbCities.Location = New System.Drawing.Point(307, 542)
        Me.cbCities.Name = "cbCities"
        Me.cbCities.Size = New System.Drawing.Size(50, 32)
        Me.cbCities.TabIndex = 330
        Me.cbCities.Text = "Cities"
        Me.ToolTip1.SetToolTip(Me.cbCities, "Show Cities on the Map")
        Me.cbCities.UseVisualStyleBackColor = False
        '
        'cbACSymbols
        '
        Me.cbACSymbols.AutoSize = True
        Me.cbACSymbols.BackColor = System.Drawing.Color.Transparent
        Me.cbACSymbols.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbACSymbols.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbACSymbols.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbACSymbols.Location = New System.Drawing.Point(449, 542)
        Me.cbACSymbols.Name = "cbACSymbols"
        Me.cbACSymbols.Size = New System.Drawing.Size(39, 32)
        Me.cbACSymbols.TabIndex = 331
        Me.cbACSymbols.Text = "AC"
        Me.ToolTip1.SetToolTip(Me.cbACSymbols, "Show A/C Symbols Per All Network Messages")
        Me.cbACSymbols.UseVisualStyleBackColor = False
        '
        'cbNavAid
        '
        Me.cbNavAid.AutoSize = True
        Me.cbNavAid.BackColor = System.Drawing.Color.Transparent
        Me.cbNavAid.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbNavAid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNavAid.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbNavAid.Location = New System.Drawing.Point(517, 542)
        Me.cbNavAid.Name = "cbNavAid"
        Me.cbNavAid.Size = New System.Drawing.Size(44, 32)
        Me.cbNavAid.TabIndex = 332
        Me.cbNavAid.Text = "NAVs"
        Me.ToolTip1.SetToolTip(Me.cbNavAid, "Show NAV Aids on the Map")
        Me.cbNavAid.UseVisualStyleBackColor = False
        '
        'cbAllAirports
        '
        Me.cbAllAirports.AutoSize = True
        Me.cbAllAirports.BackColor = System.Drawing.Color.Transparent
        Me.cbAllAirports.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbAllAirports.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAllAirports.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbAllAirports.Location = New System.Drawing.Point(725, 542)
        Me.cbAllAirports.Name = "cbAllAirports"
        Me.cbAllAirports.Size = New System.Drawing.Size(41, 32)
        Me.cbAllAirports.TabIndex = 333
        Me.cbAllAirports.Text = "APTs"
        Me.ToolTip1.SetToolTip(Me.cbAllAirports, "Show All Airports on the Map")
        Me.cbAllAirports.UseVisualStyleBackColor = False
        '
        'cbAirportRoutes
        '
        Me.cbAirportRoutes.AutoSize = True
        Me.cbAirportRoutes.BackColor = System.Drawing.Color.Transparent
        Me.cbAirportRoutes.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbAirportRoutes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAirportRoutes.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbAirportRoutes.Location = New System.Drawing.Point(586, 542)
        Me.cbAirportRoutes.Name = "cbAirportRoutes"
        Me.cbAirportRoutes.Size = New System.Drawing.Size(50, 32)
        Me.cbAirportRoutes.TabIndex = 334
        Me.cbAirportRoutes.Text = "SIDS" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "STARS"
        Me.ToolTip1.SetToolTip(Me.cbAirportRoutes, "Show Airports Routes on the Map")
        Me.cbAirportRoutes.UseVisualStyleBackColor = False
        '
        'cbAirSpace
        '
        Me.cbAirSpace.AutoSize = True
        Me.cbAirSpace.BackColor = System.Drawing.Color.Transparent
        Me.cbAirSpace.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbAirSpace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAirSpace.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbAirSpace.Location = New System.Drawing.Point(659, 542)
        Me.cbAirSpace.Name = "cbAirSpace"
        Me.cbAirSpace.Size = New System.Drawing.Size(41, 32)
        Me.cbAirSpace.TabIndex = 335
        Me.cbAirSpace.Text = "CTR"
        Me.ToolTip1.SetToolTip(Me.cbAirSpace, "Show AirSpace Control Regions on the Map")
        Me.cbAirSpace.UseVisualStyleBackColor = False
        '
        'cbAlternateGroundMarkings
        '
        Me.cbAlternateGroundMarkings.AutoSize = True
        Me.cbAlternateGroundMarkings.BackColor = System.Drawing.Color.Transparent
        Me.cbAlternateGroundMarkings.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbAlternateGroundMarkings.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAlternateGroundMarkings.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbAlternateGroundMarkings.Location = New System.Drawing.Point(785, 542)
        Me.cbAlternateGroundMarkings.Name = "cbAlternateGroundMarkings"
        Me.cbAlternateGroundMarkings.Size = New System.Drawing.Size(56, 32)
        Me.cbAlternateGroundMarkings.TabIndex = 343
        Me.cbAlternateGroundMarkings.Text = "Cat 3 SMGCS"
        Me.ToolTip1.SetToolTip(Me.cbAlternateGroundMarkings, "Show Alternate Markings of Ground Lines (Taxi, Labels, Rings)")
        Me.cbAlternateGroundMarkings.UseVisualStyleBackColor = False
        '
        'cbGroundLinesScale
        '
        Me.cbGroundLinesScale.AutoSize = True
        Me.cbGroundLinesScale.BackColor = System.Drawing.Color.Transparent
        Me.cbGroundLinesScale.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cbGroundLinesScale.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGroundLinesScale.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbGroundLinesScale.Location = New System.Drawing.Point(367, 542)
        Me.cbGroundLinesScale.Name = "cbGroundLinesScale"
        Me.cbGroundLinesScale.Size = New System.Drawing.Size(64, 32)
        Me.cbGroundLinesScale.TabIndex = 345
        Me.cbGroundLinesScale.Text = "Ground Ring Scale [nm]"
        Me.ToolTip1.SetToolTip(Me.cbGroundLinesScale, "Show Ground Lines Scale [nm]")
        Me.cbGroundLinesScale.UseVisualStyleBackColor = False
        '
        'btnOWD
        '
        Me.btnOWD.BackColor = System.Drawing.Color.Transparent
        Me.btnOWD.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnOWD.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnOWD.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnOWD.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnOWD.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnOWD.ButtonImageDisabled = CType(resources.GetObject("btnOWD.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnOWD.ButtonImageDown = CType(resources.GetObject("btnOWD.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnOWD.ButtonImageNormal = CType(resources.GetObject("btnOWD.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnOWD.ButtonImageOver = CType(resources.GetObject("btnOWD.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnOWD.ButtonShadowOffset = 0
        Me.btnOWD.ButtonStyleIsImage = True
        Me.btnOWD.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOWD.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOWD.IconImage = Nothing
        Me.btnOWD.IconPaddingX = 0
        Me.btnOWD.IconPaddingY = 0
        Me.btnOWD.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnOWD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOWD.ImagePaddingX = 0
        Me.btnOWD.ImagePaddingY = 0
        Me.btnOWD.Location = New System.Drawing.Point(201, 313)
        Me.btnOWD.Name = "btnOWD"
        Me.btnOWD.Size = New System.Drawing.Size(24, 24)
        Me.btnOWD.SizeToLabel = False
        Me.btnOWD.TabIndex = 352
        Me.btnOWD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOWD.TextColorDefault = System.Drawing.Color.Black
        Me.btnOWD.TextColorDisabled = System.Drawing.Color.Black
        Me.btnOWD.TextColorHover = System.Drawing.Color.White
        Me.btnOWD.TextColorNormal = System.Drawing.Color.Black
        Me.btnOWD.TextPaddingX = 0
        Me.btnOWD.TextPaddingY = 0
        Me.btnOWD.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnOWD, "Overwrite A/C WT Data.   Must show MCD A/C DATA page.")
        '
        'btnPTR
        '
        Me.btnPTR.BackColor = System.Drawing.Color.Transparent
        Me.btnPTR.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnPTR.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnPTR.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnPTR.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnPTR.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnPTR.ButtonImageDisabled = CType(resources.GetObject("btnPTR.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnPTR.ButtonImageDown = CType(resources.GetObject("btnPTR.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnPTR.ButtonImageNormal = CType(resources.GetObject("btnPTR.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnPTR.ButtonImageOver = CType(resources.GetObject("btnPTR.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnPTR.ButtonShadowOffset = 0
        Me.btnPTR.ButtonStyleIsImage = True
        Me.btnPTR.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnPTR.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPTR.IconImage = Nothing
        Me.btnPTR.IconPaddingX = 0
        Me.btnPTR.IconPaddingY = 0
        Me.btnPTR.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnPTR.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPTR.ImagePaddingX = 0
        Me.btnPTR.ImagePaddingY = 0
        Me.btnPTR.Location = New System.Drawing.Point(137, 313)
        Me.btnPTR.Name = "btnPTR"
        Me.btnPTR.Size = New System.Drawing.Size(24, 24)
        Me.btnPTR.SizeToLabel = False
        Me.btnPTR.TabIndex = 351
        Me.btnPTR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPTR.TextColorDefault = System.Drawing.Color.Black
        Me.btnPTR.TextColorDisabled = System.Drawing.Color.Black
        Me.btnPTR.TextColorHover = System.Drawing.Color.White
        Me.btnPTR.TextColorNormal = System.Drawing.Color.Black
        Me.btnPTR.TextPaddingX = 0
        Me.btnPTR.TextPaddingY = 0
        Me.btnPTR.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnPTR, "Update Predicted A/C Trajectory SPD/POS Data.  Must show MCD A/C DATA page.")
        '
        'btnACCommsPendingStatus
        '
        Me.btnACCommsPendingStatus.BackColor = System.Drawing.Color.Transparent
        Me.btnACCommsPendingStatus.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACCommsPendingStatus.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnACCommsPendingStatus.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnACCommsPendingStatus.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACCommsPendingStatus.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnACCommsPendingStatus.ButtonImageDisabled = CType(resources.GetObject("btnACCommsPendingStatus.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnACCommsPendingStatus.ButtonImageDown = CType(resources.GetObject("btnACCommsPendingStatus.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnACCommsPendingStatus.ButtonImageNormal = CType(resources.GetObject("btnACCommsPendingStatus.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnACCommsPendingStatus.ButtonImageOver = CType(resources.GetObject("btnACCommsPendingStatus.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnACCommsPendingStatus.ButtonShadowOffset = 0
        Me.btnACCommsPendingStatus.ButtonStyleIsImage = True
        Me.btnACCommsPendingStatus.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnACCommsPendingStatus.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACCommsPendingStatus.IconImage = Nothing
        Me.btnACCommsPendingStatus.IconPaddingX = 0
        Me.btnACCommsPendingStatus.IconPaddingY = 0
        Me.btnACCommsPendingStatus.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnACCommsPendingStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACCommsPendingStatus.ImagePaddingX = 0
        Me.btnACCommsPendingStatus.ImagePaddingY = 0
        Me.btnACCommsPendingStatus.Location = New System.Drawing.Point(118, 276)
        Me.btnACCommsPendingStatus.Name = "btnACCommsPendingStatus"
        Me.btnACCommsPendingStatus.Size = New System.Drawing.Size(38, 27)
        Me.btnACCommsPendingStatus.SizeToLabel = False
        Me.btnACCommsPendingStatus.TabIndex = 358
        Me.btnACCommsPendingStatus.Text = "Pend"
        Me.btnACCommsPendingStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnACCommsPendingStatus.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnACCommsPendingStatus.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnACCommsPendingStatus.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnACCommsPendingStatus.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnACCommsPendingStatus.TextPaddingX = 0
        Me.btnACCommsPendingStatus.TextPaddingY = 0
        Me.btnACCommsPendingStatus.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnACCommsPendingStatus, "A/C List Filtering by COMM Pending Status.")
        '
        'btnACDepartureStates
        '
        Me.btnACDepartureStates.BackColor = System.Drawing.Color.Transparent
        Me.btnACDepartureStates.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACDepartureStates.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnACDepartureStates.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnACDepartureStates.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACDepartureStates.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnACDepartureStates.ButtonImageDisabled = CType(resources.GetObject("btnACDepartureStates.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnACDepartureStates.ButtonImageDown = CType(resources.GetObject("btnACDepartureStates.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnACDepartureStates.ButtonImageNormal = CType(resources.GetObject("btnACDepartureStates.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnACDepartureStates.ButtonImageOver = CType(resources.GetObject("btnACDepartureStates.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnACDepartureStates.ButtonShadowOffset = 0
        Me.btnACDepartureStates.ButtonStyleIsImage = True
        Me.btnACDepartureStates.Font = New System.Drawing.Font("Verdana", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnACDepartureStates.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACDepartureStates.IconImage = Nothing
        Me.btnACDepartureStates.IconPaddingX = 0
        Me.btnACDepartureStates.IconPaddingY = 0
        Me.btnACDepartureStates.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnACDepartureStates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACDepartureStates.ImagePaddingX = 0
        Me.btnACDepartureStates.ImagePaddingY = 0
        Me.btnACDepartureStates.Location = New System.Drawing.Point(75, 276)
        Me.btnACDepartureStates.Name = "btnACDepartureStates"
        Me.btnACDepartureStates.Size = New System.Drawing.Size(38, 27)
        Me.btnACDepartureStates.SizeToLabel = False
        Me.btnACDepartureStates.TabIndex = 357
        Me.btnACDepartureStates.Text = "DEP"
        Me.btnACDepartureStates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnACDepartureStates.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnACDepartureStates.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnACDepartureStates.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnACDepartureStates.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnACDepartureStates.TextPaddingX = 0
        Me.btnACDepartureStates.TextPaddingY = 0
        Me.btnACDepartureStates.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnACDepartureStates, "A/C List Filtering By Departure States.")
        '
        'btnACArrivalStates
        '
        Me.btnACArrivalStates.BackColor = System.Drawing.Color.Transparent
        Me.btnACArrivalStates.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACArrivalStates.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnACArrivalStates.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnACArrivalStates.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnACArrivalStates.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnACArrivalStates.ButtonImageDisabled = CType(resources.GetObject("btnACArrivalStates.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnACArrivalStates.ButtonImageDown = CType(resources.GetObject("btnACArrivalStates.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnACArrivalStates.ButtonImageNormal = CType(resources.GetObject("btnACArrivalStates.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnACArrivalStates.ButtonImageOver = CType(resources.GetObject("btnACArrivalStates.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnACArrivalStates.ButtonShadowOffset = 0
        Me.btnACArrivalStates.ButtonStyleIsImage = True
        Me.btnACArrivalStates.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnACArrivalStates.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACArrivalStates.IconImage = Nothing
        Me.btnACArrivalStates.IconPaddingX = 0
        Me.btnACArrivalStates.IconPaddingY = 0
        Me.btnACArrivalStates.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnACArrivalStates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnACArrivalStates.ImagePaddingX = 0
        Me.btnACArrivalStates.ImagePaddingY = 0
        Me.btnACArrivalStates.Location = New System.Drawing.Point(7, 276)
        Me.btnACArrivalStates.Name = "btnACArrivalStates"
        Me.btnACArrivalStates.Size = New System.Drawing.Size(64, 27)
        Me.btnACArrivalStates.SizeToLabel = False
        Me.btnACArrivalStates.TabIndex = 356
        Me.btnACArrivalStates.Text = "Arrival"
        Me.btnACArrivalStates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnACArrivalStates.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnACArrivalStates.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnACArrivalStates.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnACArrivalStates.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnACArrivalStates.TextPaddingX = 0
        Me.btnACArrivalStates.TextPaddingY = 0
        Me.btnACArrivalStates.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnACArrivalStates, "A/C List Filtering By Arrival States.")
        '
        'btnMidRight
        '
        Me.btnMidRight.BackColor = System.Drawing.Color.Transparent
        Me.btnMidRight.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnMidRight.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnMidRight.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnMidRight.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnMidRight.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnMidRight.ButtonImageDisabled = CType(resources.GetObject("btnMidRight.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnMidRight.ButtonImageDown = CType(resources.GetObject("btnMidRight.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnMidRight.ButtonImageNormal = CType(resources.GetObject("btnMidRight.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnMidRight.ButtonImageOver = CType(resources.GetObject("btnMidRight.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnMidRight.ButtonShadowOffset = 0
        Me.btnMidRight.ButtonStyleIsImage = True
        Me.btnMidRight.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnMidRight.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMidRight.IconImage = Nothing
        Me.btnMidRight.IconPaddingX = 0
        Me.btnMidRight.IconPaddingY = 0
        Me.btnMidRight.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnMidRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMidRight.ImagePaddingX = 0
        Me.btnMidRight.ImagePaddingY = 0
        Me.btnMidRight.Location = New System.Drawing.Point(575, 343)
        Me.btnMidRight.Name = "btnMidRight"
        Me.btnMidRight.Size = New System.Drawing.Size(24, 24)
        Me.btnMidRight.SizeToLabel = False
        Me.btnMidRight.TabIndex = 315
        Me.btnMidRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMidRight.TextColorDefault = System.Drawing.Color.Black
        Me.btnMidRight.TextColorDisabled = System.Drawing.Color.Black
        Me.btnMidRight.TextColorHover = System.Drawing.Color.White
        Me.btnMidRight.TextColorNormal = System.Drawing.Color.Black
        Me.btnMidRight.TextPaddingX = 0
        Me.btnMidRight.TextPaddingY = 0
        Me.btnMidRight.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnMidRight, "")
        '
        'btnTXTSearchResult
        '
        Me.btnTXTSearchResult.BackColor = System.Drawing.Color.Transparent
        Me.btnTXTSearchResult.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnTXTSearchResult.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnTXTSearchResult.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnTXTSearchResult.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnTXTSearchResult.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnTXTSearchResult.ButtonImageDisabled = CType(resources.GetObject("btnTXTSearchResult.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnTXTSearchResult.ButtonImageDown = CType(resources.GetObject("btnTXTSearchResult.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnTXTSearchResult.ButtonImageNormal = CType(resources.GetObject("btnTXTSearchResult.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnTXTSearchResult.ButtonImageOver = CType(resources.GetObject("btnTXTSearchResult.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnTXTSearchResult.ButtonShadowOffset = 0
        Me.btnTXTSearchResult.ButtonStyleIsImage = True
        Me.btnTXTSearchResult.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTXTSearchResult.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTXTSearchResult.IconImage = Nothing
        Me.btnTXTSearchResult.IconPaddingX = 0
        Me.btnTXTSearchResult.IconPaddingY = 0
        Me.btnTXTSearchResult.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnTXTSearchResult.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTXTSearchResult.ImagePaddingX = 0
        Me.btnTXTSearchResult.ImagePaddingY = 0
        Me.btnTXTSearchResult.Location = New System.Drawing.Point(160, 276)
        Me.btnTXTSearchResult.Name = "btnTXTSearchResult"
        Me.btnTXTSearchResult.Size = New System.Drawing.Size(64, 27)
        Me.btnTXTSearchResult.SizeToLabel = False
        Me.btnTXTSearchResult.TabIndex = 361
        Me.btnTXTSearchResult.Text = "Search"
        Me.btnTXTSearchResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnTXTSearchResult.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnTXTSearchResult.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnTXTSearchResult.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnTXTSearchResult.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnTXTSearchResult.TextPaddingX = 0
        Me.btnTXTSearchResult.TextPaddingY = 0
        Me.btnTXTSearchResult.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnTXTSearchResult, "Lookup Searched Term in Specialist Assistances Network Reference File of Text Li" & _
                "nes.")
        '
        'tbTransparency
        '
        Me.tbTransparency.BackColor = System.Drawing.Color.Transparent
        Me.tbTransparency.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.tbTransparency.BorderStyle = HiFiSimControls.HiFiBorderStyle.OneColor
        Me.tbTransparency.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTransparency.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tbTransparency.IndentHeight = 6
        Me.tbTransparency.IndentWidth = 6
        Me.tbTransparency.LargeChange = 2
        Me.tbTransparency.Location = New System.Drawing.Point(572, 75)
        Me.tbTransparency.Maximum = 10
        Me.tbTransparency.Minimum = 0
        Me.tbTransparency.Name = "tbTransparency"
        Me.tbTransparency.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbTransparency.Size = New System.Drawing.Size(28, 96)
        Me.tbTransparency.SmallChange = 1
        Me.tbTransparency.TabIndex = 364
        Me.tbTransparency.Text = "HiFiTrackBar1"
        Me.tbTransparency.TextTickStyle = System.Windows.Forms.TickStyle.None
        Me.tbTransparency.TickColor = System.Drawing.Color.WhiteSmoke
        Me.tbTransparency.TickFrequency = 2
        Me.tbTransparency.TickHeight = 2
        Me.tbTransparency.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.ToolTip1.SetToolTip(Me.tbTransparency, "Transparency Control for 2D Map Expanded Mode")
        Me.tbTransparency.TrackerColor = System.Drawing.Color.CornflowerBlue
        Me.tbTransparency.TrackerSize = New System.Drawing.Size(10, 10)
        Me.tbTransparency.TrackLineColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.tbTransparency.TrackLineHeight = 5
        Me.tbTransparency.Value = 5
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.Transparent
        Me.btnSearch.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSearch.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnSearch.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnSearch.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSearch.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnSearch.ButtonImageDisabled = CType(resources.GetObject("btnSearch.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnSearch.ButtonImageDown = CType(resources.GetObject("btnSearch.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnSearch.ButtonImageNormal = CType(resources.GetObject("btnSearch.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnSearch.ButtonImageOver = CType(resources.GetObject("btnSearch.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnSearch.ButtonShadowOffset = 0
        Me.btnSearch.ButtonStyleIsImage = True
        Me.btnSearch.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSearch.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.IconImage = Nothing
        Me.btnSearch.IconPaddingX = 0
        Me.btnSearch.IconPaddingY = 0
        Me.btnSearch.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSearch.ImagePaddingX = 0
        Me.btnSearch.ImagePaddingY = 0
        Me.btnSearch.Location = New System.Drawing.Point(578, 59)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(17, 17)
        Me.btnSearch.SizeToLabel = False
        Me.btnSearch.TabIndex = 317
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSearch.TextColorDefault = System.Drawing.Color.Black
        Me.btnSearch.TextColorDisabled = System.Drawing.Color.Black
        Me.btnSearch.TextColorHover = System.Drawing.Color.White
        Me.btnSearch.TextColorNormal = System.Drawing.Color.Black
        Me.btnSearch.TextPaddingX = 0
        Me.btnSearch.TextPaddingY = 0
        Me.btnSearch.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Search Text on Current MCD Line")
        '
        'mcTrees
        '
        Me.mcTrees.BackColor = System.Drawing.Color.Black
        Me.mcTrees.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mcTrees.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.mcTrees.ImageIndex = 0
        Me.mcTrees.ImageList = Me.ImageList1
        Me.mcTrees.Indent = 15
        Me.mcTrees.ItemHeight = 20
        Me.mcTrees.LineColor = System.Drawing.Color.WhiteSmoke
        Me.mcTrees.Location = New System.Drawing.Point(9, 341)
        Me.mcTrees.Margin = New System.Windows.Forms.Padding(0)
        Me.mcTrees.Name = "mcTrees"
        Me.mcTrees.SelectedImageIndex = 0
        Me.mcTrees.ShowNodeToolTips = True
        Me.mcTrees.Size = New System.Drawing.Size(215, 188)
        Me.mcTrees.TabIndex = 302
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "reshot-icon-hblp-L7U7Y.png")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'btnSelectedACProperties
        '
        Me.btnSelectedACProperties.BackColor = System.Drawing.Color.Transparent
        Me.btnSelectedACProperties.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSelectedACProperties.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnSelectedACProperties.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnSelectedACProperties.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSelectedACProperties.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnSelectedACProperties.ButtonImageDisabled = CType(resources.GetObject("btnSelectedACProperties.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnSelectedACProperties.ButtonImageDown = CType(resources.GetObject("btnSelectedACProperties.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnSelectedACProperties.ButtonImageNormal = CType(resources.GetObject("btnSelectedACProperties.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnSelectedACProperties.ButtonImageOver = CType(resources.GetObject("btnSelectedACProperties.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnSelectedACProperties.ButtonShadowOffset = 0
        Me.btnSelectedACProperties.ButtonStyleIsImage = True
        Me.btnSelectedACProperties.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSelectedACProperties.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectedACProperties.IconImage = Nothing
        Me.btnSelectedACProperties.IconPaddingX = 0
        Me.btnSelectedACProperties.IconPaddingY = 0
        Me.btnSelectedACProperties.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnSelectedACProperties.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectedACProperties.ImagePaddingX = 0
        Me.btnSelectedACProperties.ImagePaddingY = 0
        Me.btnSelectedACProperties.Location = New System.Drawing.Point(289, 3)
        Me.btnSelectedACProperties.Name = "btnSelectedACProperties"
        Me.btnSelectedACProperties.Size = New System.Drawing.Size(24, 24)
        Me.btnSelectedACProperties.SizeToLabel = False
        Me.btnSelectedACProperties.TabIndex = 307
        Me.btnSelectedACProperties.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelectedACProperties.TextColorDefault = System.Drawing.Color.Black
        Me.btnSelectedACProperties.TextColorDisabled = System.Drawing.Color.Black
        Me.btnSelectedACProperties.TextColorHover = System.Drawing.Color.White
        Me.btnSelectedACProperties.TextColorNormal = System.Drawing.Color.Black
        Me.btnSelectedACProperties.TextPaddingX = 0
        Me.btnSelectedACProperties.TextPaddingY = 0
        Me.btnSelectedACProperties.TextShadowOffset = 0
        '
        'btnAirportACTurnarounds
        '
        Me.btnAirportACTurnarounds.BackColor = System.Drawing.Color.Transparent
        Me.btnAirportACTurnarounds.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAirportACTurnarounds.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnAirportACTurnarounds.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnAirportACTurnarounds.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAirportACTurnarounds.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnAirportACTurnarounds.ButtonImageDisabled = CType(resources.GetObject("btnAirportACTurnarounds.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnAirportACTurnarounds.ButtonImageDown = CType(resources.GetObject("btnAirportACTurnarounds.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnAirportACTurnarounds.ButtonImageNormal = CType(resources.GetObject("btnAirportACTurnarounds.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnAirportACTurnarounds.ButtonImageOver = CType(resources.GetObject("btnAirportACTurnarounds.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnAirportACTurnarounds.ButtonShadowOffset = 0
        Me.btnAirportACTurnarounds.ButtonStyleIsImage = True
        Me.btnAirportACTurnarounds.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAirportACTurnarounds.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAirportACTurnarounds.IconImage = Nothing
        Me.btnAirportACTurnarounds.IconPaddingX = 0
        Me.btnAirportACTurnarounds.IconPaddingY = 0
        Me.btnAirportACTurnarounds.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnAirportACTurnarounds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAirportACTurnarounds.ImagePaddingX = 0
        Me.btnAirportACTurnarounds.ImagePaddingY = 0
        Me.btnAirportACTurnarounds.Location = New System.Drawing.Point(289, 463)
        Me.btnAirportACTurnarounds.Name = "btnAirportACTurnarounds"
        Me.btnAirportACTurnarounds.Size = New System.Drawing.Size(24, 24)
        Me.btnAirportACTurnarounds.SizeToLabel = False
        Me.btnAirportACTurnarounds.TabIndex = 308
        Me.btnAirportACTurnarounds.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAirportACTurnarounds.TextColorDefault = System.Drawing.Color.Black
        Me.btnAirportACTurnarounds.TextColorDisabled = System.Drawing.Color.Black
        Me.btnAirportACTurnarounds.TextColorHover = System.Drawing.Color.White
        Me.btnAirportACTurnarounds.TextColorNormal = System.Drawing.Color.Black
        Me.btnAirportACTurnarounds.TextPaddingX = 0
        Me.btnAirportACTurnarounds.TextPaddingY = 0
        Me.btnAirportACTurnarounds.TextShadowOffset = 0
        '
        'btnGW
        '
        Me.btnGW.BackColor = System.Drawing.Color.Transparent
        Me.btnGW.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnGW.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnGW.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnGW.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnGW.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnGW.ButtonImageDisabled = CType(resources.GetObject("btnGW.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnGW.ButtonImageDown = CType(resources.GetObject("btnGW.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnGW.ButtonImageNormal = CType(resources.GetObject("btnGW.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnGW.ButtonImageOver = CType(resources.GetObject("btnGW.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnGW.ButtonShadowOffset = 0
        Me.btnGW.ButtonStyleIsImage = True
        Me.btnGW.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnGW.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGW.IconImage = Nothing
        Me.btnGW.IconPaddingX = 0
        Me.btnGW.IconPaddingY = 0
        Me.btnGW.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnGW.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGW.ImagePaddingX = 0
        Me.btnGW.ImagePaddingY = 0
        Me.btnGW.Location = New System.Drawing.Point(575, 233)
        Me.btnGW.Name = "btnGW"
        Me.btnGW.Size = New System.Drawing.Size(24, 24)
        Me.btnGW.SizeToLabel = False
        Me.btnGW.TabIndex = 309
        Me.btnGW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnGW.TextColorDefault = System.Drawing.Color.Black
        Me.btnGW.TextColorDisabled = System.Drawing.Color.Black
        Me.btnGW.TextColorHover = System.Drawing.Color.White
        Me.btnGW.TextColorNormal = System.Drawing.Color.Black
        Me.btnGW.TextPaddingX = 0
        Me.btnGW.TextPaddingY = 0
        Me.btnGW.TextShadowOffset = 0
        '
        'btnNS
        '
        Me.btnNS.BackColor = System.Drawing.Color.Transparent
        Me.btnNS.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnNS.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnNS.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnNS.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnNS.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnNS.ButtonImageDisabled = CType(resources.GetObject("btnNS.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnNS.ButtonImageDown = CType(resources.GetObject("btnNS.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnNS.ButtonImageNormal = CType(resources.GetObject("btnNS.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnNS.ButtonImageOver = CType(resources.GetObject("btnNS.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnNS.ButtonShadowOffset = 0
        Me.btnNS.ButtonStyleIsImage = True
        Me.btnNS.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnNS.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNS.IconImage = Nothing
        Me.btnNS.IconPaddingX = 0
        Me.btnNS.IconPaddingY = 0
        Me.btnNS.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnNS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNS.ImagePaddingX = 0
        Me.btnNS.ImagePaddingY = 0
        Me.btnNS.Location = New System.Drawing.Point(3, 233)
        Me.btnNS.Name = "btnNS"
        Me.btnNS.Size = New System.Drawing.Size(24, 24)
        Me.btnNS.SizeToLabel = False
        Me.btnNS.TabIndex = 310
        Me.btnNS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnNS.TextColorDefault = System.Drawing.Color.Black
        Me.btnNS.TextColorDisabled = System.Drawing.Color.Black
        Me.btnNS.TextColorHover = System.Drawing.Color.White
        Me.btnNS.TextColorNormal = System.Drawing.Color.Black
        Me.btnNS.TextPaddingX = 0
        Me.btnNS.TextPaddingY = 0
        Me.btnNS.TextShadowOffset = 0
        '
        'btnSA
        '
        Me.btnSA.BackColor = System.Drawing.Color.Transparent
        Me.btnSA.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSA.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnSA.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnSA.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSA.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnSA.ButtonImageDisabled = CType(resources.GetObject("btnSA.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnSA.ButtonImageDown = CType(resources.GetObject("btnSA.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnSA.ButtonImageNormal = CType(resources.GetObject("btnSA.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnSA.ButtonImageOver = CType(resources.GetObject("btnSA.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnSA.ButtonShadowOffset = 0
        Me.btnSA.ButtonStyleIsImage = True
        Me.btnSA.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnSA.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSA.IconImage = Nothing
        Me.btnSA.IconPaddingX = 0
        Me.btnSA.IconPaddingY = 0
        Me.btnSA.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnSA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSA.ImagePaddingX = 0
        Me.btnSA.ImagePaddingY = 0
        Me.btnSA.Location = New System.Drawing.Point(3, 3)
        Me.btnSA.Name = "btnSA"
        Me.btnSA.Size = New System.Drawing.Size(24, 24)
        Me.btnSA.SizeToLabel = False
        Me.btnSA.TabIndex = 311
        Me.btnSA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSA.TextColorDefault = System.Drawing.Color.Black
        Me.btnSA.TextColorDisabled = System.Drawing.Color.Black
        Me.btnSA.TextColorHover = System.Drawing.Color.White
        Me.btnSA.TextColorNormal = System.Drawing.Color.Black
        Me.btnSA.TextPaddingX = 0
        Me.btnSA.TextPaddingY = 0
        Me.btnSA.TextShadowOffset = 0
        '
        'btnNCD
        '
        Me.btnNCD.BackColor = System.Drawing.Color.Transparent
        Me.btnNCD.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnNCD.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnNCD.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnNCD.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnNCD.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnNCD.ButtonImageDisabled = CType(resources.GetObject("btnNCD.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnNCD.ButtonImageDown = CType(resources.GetObject("btnNCD.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnNCD.ButtonImageNormal = CType(resources.GetObject("btnNCD.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnNCD.ButtonImageOver = CType(resources.GetObject("btnNCD.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnNCD.ButtonShadowOffset = 0
        Me.btnNCD.ButtonStyleIsImage = True
        Me.btnNCD.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnNCD.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNCD.IconImage = Nothing
        Me.btnNCD.IconPaddingX = 0
        Me.btnNCD.IconPaddingY = 0
        Me.btnNCD.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnNCD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNCD.ImagePaddingX = 0
        Me.btnNCD.ImagePaddingY = 0
        Me.btnNCD.Location = New System.Drawing.Point(575, 3)
        Me.btnNCD.Name = "btnNCD"
        Me.btnNCD.Size = New System.Drawing.Size(24, 24)
        Me.btnNCD.SizeToLabel = False
        Me.btnNCD.TabIndex = 312
        Me.btnNCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnNCD.TextColorDefault = System.Drawing.Color.Black
        Me.btnNCD.TextColorDisabled = System.Drawing.Color.Black
        Me.btnNCD.TextColorHover = System.Drawing.Color.White
        Me.btnNCD.TextColorNormal = System.Drawing.Color.Black
        Me.btnNCD.TextPaddingX = 0
        Me.btnNCD.TextPaddingY = 0
        Me.btnNCD.TextShadowOffset = 0
        '
        'btnLowerLeft
        '
        Me.btnLowerLeft.BackColor = System.Drawing.Color.Transparent
        Me.btnLowerLeft.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnLowerLeft.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnLowerLeft.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnLowerLeft.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnLowerLeft.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnLowerLeft.ButtonImageDisabled = CType(resources.GetObject("btnLowerLeft.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnLowerLeft.ButtonImageDown = CType(resources.GetObject("btnLowerLeft.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnLowerLeft.ButtonImageNormal = CType(resources.GetObject("btnLowerLeft.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnLowerLeft.ButtonImageOver = CType(resources.GetObject("btnLowerLeft.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnLowerLeft.ButtonShadowOffset = 0
        Me.btnLowerLeft.ButtonStyleIsImage = True
        Me.btnLowerLeft.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnLowerLeft.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLowerLeft.IconImage = Nothing
        Me.btnLowerLeft.IconPaddingX = 0
        Me.btnLowerLeft.IconPaddingY = 0
        Me.btnLowerLeft.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnLowerLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLowerLeft.ImagePaddingX = 0
        Me.btnLowerLeft.ImagePaddingY = 0
        Me.btnLowerLeft.Location = New System.Drawing.Point(3, 463)
        Me.btnLowerLeft.Name = "btnLowerLeft"
        Me.btnLowerLeft.Size = New System.Drawing.Size(24, 24)
        Me.btnLowerLeft.SizeToLabel = False
        Me.btnLowerLeft.TabIndex = 313
        Me.btnLowerLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLowerLeft.TextColorDefault = System.Drawing.Color.Black
        Me.btnLowerLeft.TextColorDisabled = System.Drawing.Color.Black
        Me.btnLowerLeft.TextColorHover = System.Drawing.Color.White
        Me.btnLowerLeft.TextColorNormal = System.Drawing.Color.Black
        Me.btnLowerLeft.TextPaddingX = 0
        Me.btnLowerLeft.TextPaddingY = 0
        Me.btnLowerLeft.TextShadowOffset = 0
        '
        'btnLowerRight
        '
        Me.btnLowerRight.BackColor = System.Drawing.Color.Transparent
        Me.btnLowerRight.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnLowerRight.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnLowerRight.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnLowerRight.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnLowerRight.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btnLowerRight.ButtonImageDisabled = CType(resources.GetObject("btnLowerRight.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnLowerRight.ButtonImageDown = CType(resources.GetObject("btnLowerRight.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnLowerRight.ButtonImageNormal = CType(resources.GetObject("btnLowerRight.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnLowerRight.ButtonImageOver = CType(resources.GetObject("btnLowerRight.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnLowerRight.ButtonShadowOffset = 0
        Me.btnLowerRight.ButtonStyleIsImage = True
        Me.btnLowerRight.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnLowerRight.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLowerRight.IconImage = Nothing
        Me.btnLowerRight.IconPaddingX = 0
        Me.btnLowerRight.IconPaddingY = 0
        Me.btnLowerRight.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32x32
        Me.btnLowerRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLowerRight.ImagePaddingX = 0
        Me.btnLowerRight.ImagePaddingY = 0
        Me.btnLowerRight.Location = New System.Drawing.Point(575, 463)
        Me.btnLowerRight.Name = "btnLowerRight"
        Me.btnLowerRight.Size = New System.Drawing.Size(24, 24)
        Me.btnLowerRight.SizeToLabel = False
        Me.btnLowerRight.TabIndex = 314
        Me.btnLowerRight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLowerRight.TextColorDefault = System.Drawing.Color.Black
        Me.btnLowerRight.TextColorDisabled = System.Drawing.Color.Black
        Me.btnLowerRight.TextColorHover = System.Drawing.Color.White
        Me.btnLowerRight.TextColorNormal = System.Drawing.Color.Black
        Me.btnLowerRight.TextPaddingX = 0
        Me.btnLowerRight.TextPaddingY = 0
        Me.btnLowerRight.TextShadowOffset = 0
        '
        'tbAirportResults
        '
        Me.tbAirportResults.BackColor = System.Drawing.Color.White
        Me.tbAirportResults.ForeColor = System.Drawing.Color.SlateGray
        Me.tbAirportResults.Location = New System.Drawing.Point(156, 465)
        Me.tbAirportResults.Name = "tbAirportResults"
        Me.tbAirportResults.ReadOnly = True
        Me.tbAirportResults.Size = New System.Drawing.Size(37, 21)
        Me.tbAirportResults.TabIndex = 320
        Me.tbAirportResults.Text = "PAX"
        Me.tbAirportResults.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.tbTransparency)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.btnQuicklook_INFRA)
        Me.Panel1.Controls.Add(Me.btnSA)
        Me.Panel1.Controls.Add(Me.btnNCD)
        Me.Panel1.Controls.Add(Me.btnSelectedACProperties)
        Me.Panel1.Controls.Add(Me.btnNS)
        Me.Panel1.Controls.Add(Me.btnGW)
        Me.Panel1.Controls.Add(Me.btnLowerLeft)
        Me.Panel1.Controls.Add(Me.btnAirportACTurnarounds)
        Me.Panel1.Controls.Add(Me.btnLowerRight)
        Me.Panel1.Controls.Add(Me.btnMidRight)
        Me.Panel1.Controls.Add(Me.tbAirportResults)
        Me.Panel1.Controls.Add(Me.btnQuicklook_PAX)
        Me.Panel1.Controls.Add(Me.cbFlightLevel)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.btnPAN)
        Me.Panel1.Location = New System.Drawing.Point(235, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(606, 494)
        Me.Panel1.TabIndex = 341
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(449, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(25, 14)
        Me.Label20.TabIndex = 366
        Me.Label20.Text = "DATA"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label18.Location = New System.Drawing.Point(404, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 14)
        Me.Label18.TabIndex = 365
        Me.Label18.Text = "AC PAGE"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label19.Location = New System.Drawing.Point(89, 468)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 14)
        Me.Label19.TabIndex = 363
        Me.Label19.Text = "CTR"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Location = New System.Drawing.Point(359, 468)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(175, 14)
        Me.Label9.TabIndex = 341
        Me.Label9.Text = "MAP ZOOM CONTROL [mid 875]"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Location = New System.Drawing.Point(232, 652)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(596, 13)
        Me.Label2.TabIndex = 343
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(84, 535)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 348
        Me.Label1.Text = "Transparency"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label4.Location = New System.Drawing.Point(7, 316)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 14)
        Me.Label4.TabIndex = 353
        Me.Label4.Text = "A/C Weight Computing"
        '
        'tbATC
        '
        Me.tbATC.BackColor = System.Drawing.Color.White
        Me.tbATC.ForeColor = System.Drawing.Color.SlateGray
        Me.tbATC.Location = New System.Drawing.Point(159, 313)
        Me.tbATC.Name = "tbATC"
        Me.tbATC.ReadOnly = True
        Me.tbATC.Size = New System.Drawing.Size(36, 21)
        Me.tbATC.TabIndex = 350
        Me.tbATC.Text = "PAX"
        Me.tbATC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvFreq
        '
        Me.dgvFreq.AllowDrop = True
        Me.dgvFreq.BackgroundColor = System.Drawing.Color.Black
        Me.dgvFreq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvFreq.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFreq.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvFreq.GridColor = System.Drawing.Color.Silver
        Me.dgvFreq.Location = New System.Drawing.Point(9, 35)
        Me.dgvFreq.Name = "dgvFreq"
        Me.dgvFreq.RowTemplate.Height = 24
        Me.dgvFreq.Size = New System.Drawing.Size(215, 238)
        Me.dgvFreq.TabIndex = 355
        '
        'lbSearchLine
        '
        Me.lbSearchLine.AutoSize = True
        Me.lbSearchLine.BackColor = System.Drawing.Color.Transparent
        Me.lbSearchLine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSearchLine.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbSearchLine.Location = New System.Drawing.Point(6, 14)
        Me.lbSearchLine.Name = "lbSearchLine"
        Me.lbSearchLine.Size = New System.Drawing.Size(123, 14)
        Me.lbSearchLine.TabIndex = 359
        Me.lbSearchLine.Text = "300-LWRAirborne.txt"
        '
        'lbAirport
        '
        Me.lbAirport.AutoSize = True
        Me.lbAirport.BackColor = System.Drawing.Color.Transparent
        Me.lbAirport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAirport.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbAirport.Location = New System.Drawing.Point(232, 14)
        Me.lbAirport.Name = "lbAirport"
        Me.lbAirport.Size = New System.Drawing.Size(27, 14)
        Me.lbAirport.TabIndex = 360
        Me.lbAirport.Text = "CTR"
        '
        'Map_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btnTXTSearchResult)
        Me.Controls.Add(Me.Textbox1)
        Me.Controls.Add(Me.lbAirport)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lbSearchLine)
        Me.Controls.Add(Me.btnPTR)
        Me.Controls.Add(Me.btnACCommsPendingStatus)
        Me.Controls.Add(Me.btnACDepartureStates)
        Me.Controls.Add(Me.dgvFreq)
        Me.Controls.Add(Me.btnACArrivalStates)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnOWD)
        Me.Controls.Add(Me.tbATC)
        Me.Controls.Add(Me.btnSWP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbZoom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbGroundLinesScale)
        Me.Controls.Add(Me.cbAlternateGroundMarkings)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cbAirSpace)
        Me.Controls.Add(Me.cbAirportRoutes)
        Me.Controls.Add(Me.cbAllAirports)
        Me.Controls.Add(Me.cbNavAid)
        Me.Controls.Add(Me.mcTrees)
        Me.Controls.Add(Me.cbACSymbols)
        Me.Controls.Add(Me.cbCities)
        Me.Controls.Add(Me.cbATC)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Name = "Map_Control"
        Me.Size = New System.Drawing.Size(853, 590)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
