Partial Class Wx_Config_Control
	Inherits System.Windows.Forms.UserControl

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent() Handles MyBase.Load
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wx_Config_Control))
        Me.toolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnResetConfig = New HiFiSimControls.HiFiButton()
        Me.btnHostDatabase = New HiFiSimControls.HiFiButton()
        Me.btnAddAirfieldRunway = New HiFiSimControls.HiFiButton()
        Me.btnRvrEditor = New HiFiSimControls.HiFiButton()
        Me.BtnScanforWxResources = New HiFiSimControls.HiFiButton()
        Me.btnEditRvrEditor = New HiFiSimControls.HiFiButton()
        Me.btnRegenerateAPs = New HiFiSimControls.HiFiButton()
        Me.btnAddAirfield = New HiFiSimControls.HiFiButton()
        Me.btnClone = New HiFiSimControls.HiFiButton()
        Me.btnCBallRunwaysEndsRunway = New System.Windows.Forms.ComboBox()
        Me.btnCBallRunwaysUnitsRvr = New System.Windows.Forms.ComboBox()
        Me.btnDeleteAirfieldRunway = New HiFiSimControls.HiFiButton()
        Me.btnEditAirfieldRunway = New HiFiSimControls.HiFiButton()
        Me.btnDeleteAirfield = New HiFiSimControls.HiFiButton()
        Me.btnEditWx = New HiFiSimControls.HiFiButton()
        Me.btnCopyToFromAllRvrs = New HiFiSimControls.HiFiButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.WxResourcesGroup = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cbxWxConfigResolution = New System.Windows.Forms.ComboBox()
        Me.RvrEditorRwyLabel = New System.Windows.Forms.Label()
        Me.label23 = New System.Windows.Forms.Label()
        Me.RvrEditorUnitsLabel = New System.Windows.Forms.Label()
        Me.GenEffectLabel = New System.Windows.Forms.Label()
        Me.dispRvrOffsetmetersLabel1 = New System.Windows.Forms.Label()
        Me.WxConfigSituationGrp = New System.Windows.Forms.GroupBox()
        Me.situationLabel = New System.Windows.Forms.Label()
        Me.WxBoxAF = New System.Windows.Forms.TextBox()
        Me.cbxWxConfigAfType = New System.Windows.Forms.ComboBox()
        Me.txtWxObsHostOverride = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AddFieldGrp = New System.Windows.Forms.GroupBox()
        Me.cbWxConfigAirfieldName = New System.Windows.Forms.TextBox()
        Me.cbRvrEditorRwyLabelsOffset = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbGenerateWxLength = New System.Windows.Forms.ComboBox()
        Me.cbGenerateWxLengthUnit = New System.Windows.Forms.ComboBox()
        Me.txtWxConfigCloudType3 = New System.Windows.Forms.TextBox()
        Me.cbWxConfigClouds = New System.Windows.Forms.ComboBox()
        Me.cbWxConfigPrecipitation = New System.Windows.Forms.ComboBox()
        Me.GenLengthDayLabel = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GBoxRVRairfield = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GenDescOverwriteLabel = New System.Windows.Forms.Label()
        Me.GenVisLabel = New System.Windows.Forms.Label()
        Me.GenWindsLabel = New System.Windows.Forms.Label()
        Me.GenTempLabel = New System.Windows.Forms.Label()
        Me.RvrConfigGroup = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.dispRvrOffsetmetersLabel = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.GenClDirLabel = New System.Windows.Forms.Label()
        Me.GenPressLabel = New System.Windows.Forms.Label()
        Me.GenDaysLabel = New System.Windows.Forms.Label()
        Me.LabelInfo = New System.Windows.Forms.Label()
        Me.DispRvrOffsetLabel = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ReportedVisibilityLabel = New System.Windows.Forms.Label()
        Me.AltimeterOffsetLabel = New System.Windows.Forms.Label()
        Me.GenerationGroup = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.WxObsGroup = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.WxResourcesGroup.SuspendLayout()
        Me.WxConfigSituationGrp.SuspendLayout()
        Me.AddFieldGrp.SuspendLayout()
        Me.RvrConfigGroup.SuspendLayout()
        Me.GenerationGroup.SuspendLayout()
        Me.WxObsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolTip1
        '
        Me.toolTip1.AutoPopDelay = 10000
        Me.toolTip1.InitialDelay = 500
        Me.toolTip1.ReshowDelay = 100
        '
        'btnResetConfig
        '
        Me.btnResetConfig.BackColor = System.Drawing.Color.Transparent
        Me.btnResetConfig.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnResetConfig.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnResetConfig.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnResetConfig.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnResetConfig.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnResetConfig.ButtonImageDisabled = CType(resources.GetObject("btnResetConfig.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnResetConfig.ButtonImageDown = CType(resources.GetObject("btnResetConfig.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnResetConfig.ButtonImageNormal = CType(resources.GetObject("btnResetConfig.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnResetConfig.ButtonImageOver = CType(resources.GetObject("btnResetConfig.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnResetConfig.ButtonShadowOffset = CType(0, Short)
        Me.btnResetConfig.ButtonStyleIsImage = True
        Me.btnResetConfig.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetConfig.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetConfig.IconImage = Nothing
        Me.btnResetConfig.IconPaddingX = 0
        Me.btnResetConfig.IconPaddingY = 0
        Me.btnResetConfig.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnResetConfig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetConfig.ImagePaddingX = 0
        Me.btnResetConfig.ImagePaddingY = 0
        Me.btnResetConfig.Location = New System.Drawing.Point(545, 49)
        Me.btnResetConfig.Name = "btnResetConfig"
        Me.btnResetConfig.Size = New System.Drawing.Size(116, 26)
        Me.btnResetConfig.SizeToLabel = False
        Me.btnResetConfig.TabIndex = 7
        Me.btnResetConfig.Text = "Reset"
        Me.btnResetConfig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnResetConfig.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnResetConfig.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnResetConfig.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnResetConfig.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnResetConfig.TextPaddingX = 0
        Me.btnResetConfig.TextPaddingY = 0
        Me.btnResetConfig.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnResetConfig, "Reset back to defaults")
        '
        'btnHostDatabase
        '
        Me.btnHostDatabase.BackColor = System.Drawing.Color.Transparent
        Me.btnHostDatabase.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnHostDatabase.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnHostDatabase.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnHostDatabase.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnHostDatabase.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnHostDatabase.ButtonImageDisabled = CType(resources.GetObject("btnHostDatabase.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnHostDatabase.ButtonImageDown = CType(resources.GetObject("btnHostDatabase.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnHostDatabase.ButtonImageNormal = CType(resources.GetObject("btnHostDatabase.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnHostDatabase.ButtonImageOver = CType(resources.GetObject("btnHostDatabase.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnHostDatabase.ButtonShadowOffset = CType(0, Short)
        Me.btnHostDatabase.ButtonStyleIsImage = True
        Me.btnHostDatabase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHostDatabase.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHostDatabase.IconImage = Nothing
        Me.btnHostDatabase.IconPaddingX = 0
        Me.btnHostDatabase.IconPaddingY = 0
        Me.btnHostDatabase.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnHostDatabase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHostDatabase.ImagePaddingX = 0
        Me.btnHostDatabase.ImagePaddingY = 0
        Me.btnHostDatabase.Location = New System.Drawing.Point(263, 493)
        Me.btnHostDatabase.Name = "btnHostDatabase"
        Me.btnHostDatabase.Size = New System.Drawing.Size(116, 37)
        Me.btnHostDatabase.SizeToLabel = False
        Me.btnHostDatabase.TabIndex = 5
        Me.btnHostDatabase.Text = "Scan for Airfield resources"
        Me.btnHostDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHostDatabase.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnHostDatabase.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnHostDatabase.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnHostDatabase.TextColorNormal = System.Drawing.Color.LightCyan
        Me.btnHostDatabase.TextPaddingX = 0
        Me.btnHostDatabase.TextPaddingY = 0
        Me.btnHostDatabase.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnHostDatabase, "Scans the host computer for terrain and airfield DBs that WindConfig can manipulat" & _
        "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Does not yet handle terrain DBs")
        '
        'btnAddAirfieldRunway
        '
        Me.btnAddAirfieldRunway.BackColor = System.Drawing.Color.Transparent
        Me.btnAddAirfieldRunway.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAddAirfieldRunway.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnAddAirfieldRunway.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnAddAirfieldRunway.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAddAirfieldRunway.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnAddAirfieldRunway.ButtonImageDisabled = CType(resources.GetObject("btnAddAirfieldRunway.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnAddAirfieldRunway.ButtonImageDown = CType(resources.GetObject("btnAddAirfieldRunway.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnAddAirfieldRunway.ButtonImageNormal = CType(resources.GetObject("btnAddAirfieldRunway.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnAddAirfieldRunway.ButtonImageOver = CType(resources.GetObject("btnAddAirfieldRunway.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnAddAirfieldRunway.ButtonShadowOffset = CType(0, Short)
        Me.btnAddAirfieldRunway.ButtonStyleIsImage = True
        Me.btnAddAirfieldRunway.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddAirfieldRunway.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddAirfieldRunway.IconImage = Nothing
        Me.btnAddAirfieldRunway.IconPaddingX = 0
        Me.btnAddAirfieldRunway.IconPaddingY = 0
        Me.btnAddAirfieldRunway.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnAddAirfieldRunway.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddAirfieldRunway.ImagePaddingX = 0
        Me.btnAddAirfieldRunway.ImagePaddingY = 0
        Me.btnAddAirfieldRunway.Location = New System.Drawing.Point(662, 49)
        Me.btnAddAirfieldRunway.Name = "btnAddAirfieldRunway"
        Me.btnAddAirfieldRunway.Size = New System.Drawing.Size(116, 26)
        Me.btnAddAirfieldRunway.SizeToLabel = False
        Me.btnAddAirfieldRunway.TabIndex = 3
        Me.btnAddAirfieldRunway.Text = "Airfield editor"
        Me.btnAddAirfieldRunway.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAddAirfieldRunway.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnAddAirfieldRunway.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnAddAirfieldRunway.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnAddAirfieldRunway.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnAddAirfieldRunway.TextPaddingX = 0
        Me.btnAddAirfieldRunway.TextPaddingY = 0
        Me.btnAddAirfieldRunway.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnAddAirfieldRunway, "Adds and edits airfields and runways")
        '
        'btnRvrEditor
        '
        Me.btnRvrEditor.BackColor = System.Drawing.Color.Transparent
        Me.btnRvrEditor.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnRvrEditor.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnRvrEditor.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnRvrEditor.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnRvrEditor.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnRvrEditor.ButtonImageDisabled = CType(resources.GetObject("btnRvrEditor.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnRvrEditor.ButtonImageDown = CType(resources.GetObject("btnRvrEditor.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnRvrEditor.ButtonImageNormal = CType(resources.GetObject("btnRvrEditor.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnRvrEditor.ButtonImageOver = CType(resources.GetObject("btnRvrEditor.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnRvrEditor.ButtonShadowOffset = CType(0, Short)
        Me.btnRvrEditor.ButtonStyleIsImage = True
        Me.btnRvrEditor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRvrEditor.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRvrEditor.IconImage = Nothing
        Me.btnRvrEditor.IconPaddingX = 0
        Me.btnRvrEditor.IconPaddingY = 0
        Me.btnRvrEditor.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnRvrEditor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRvrEditor.ImagePaddingX = 0
        Me.btnRvrEditor.ImagePaddingY = 0
        Me.btnRvrEditor.Location = New System.Drawing.Point(427, 49)
        Me.btnRvrEditor.Name = "btnRvrEditor"
        Me.btnRvrEditor.Size = New System.Drawing.Size(116, 26)
        Me.btnRvrEditor.SizeToLabel = False
        Me.btnRvrEditor.TabIndex = 1
        Me.btnRvrEditor.Text = "Runway editor (TMEP)"
        Me.btnRvrEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRvrEditor.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnRvrEditor.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnRvrEditor.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnRvrEditor.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnRvrEditor.TextPaddingX = 0
        Me.btnRvrEditor.TextPaddingY = 0
        Me.btnRvrEditor.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnRvrEditor, "Edits Runway and RVR sensor nodes")
        '
        'BtnScanforWxResources
        '
        Me.BtnScanforWxResources.BackColor = System.Drawing.Color.Transparent
        Me.BtnScanforWxResources.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.BtnScanforWxResources.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.BtnScanforWxResources.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.BtnScanforWxResources.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.BtnScanforWxResources.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.BtnScanforWxResources.ButtonImageDisabled = CType(resources.GetObject("BtnScanforWxResources.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.BtnScanforWxResources.ButtonImageDown = CType(resources.GetObject("BtnScanforWxResources.ButtonImageDown"), System.Drawing.Bitmap)
        Me.BtnScanforWxResources.ButtonImageNormal = CType(resources.GetObject("BtnScanforWxResources.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.BtnScanforWxResources.ButtonImageOver = CType(resources.GetObject("BtnScanforWxResources.ButtonImageOver"), System.Drawing.Bitmap)
        Me.BtnScanforWxResources.ButtonShadowOffset = CType(0, Short)
        Me.BtnScanforWxResources.ButtonStyleIsImage = True
        Me.BtnScanforWxResources.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnScanforWxResources.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnScanforWxResources.IconImage = Nothing
        Me.BtnScanforWxResources.IconPaddingX = 0
        Me.BtnScanforWxResources.IconPaddingY = 0
        Me.BtnScanforWxResources.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.BtnScanforWxResources.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnScanforWxResources.ImagePaddingX = 0
        Me.BtnScanforWxResources.ImagePaddingY = 0
        Me.BtnScanforWxResources.Location = New System.Drawing.Point(651, 71)
        Me.BtnScanforWxResources.Name = "BtnScanforWxResources"
        Me.BtnScanforWxResources.Size = New System.Drawing.Size(116, 26)
        Me.BtnScanforWxResources.SizeToLabel = False
        Me.BtnScanforWxResources.TabIndex = 10
        Me.BtnScanforWxResources.Text = "Open airfield editor"
        Me.BtnScanforWxResources.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtnScanforWxResources.TextColorDefault = System.Drawing.Color.LightGray
        Me.BtnScanforWxResources.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.BtnScanforWxResources.TextColorHover = System.Drawing.Color.LightCyan
        Me.BtnScanforWxResources.TextColorNormal = System.Drawing.Color.LightGray
        Me.BtnScanforWxResources.TextPaddingX = 0
        Me.BtnScanforWxResources.TextPaddingY = 0
        Me.BtnScanforWxResources.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.BtnScanforWxResources, "Run this when external Ryan Tools have been used to change Runway/RVR/RVV definiti" & _
        "ons" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or Weather definitions in AirfieldFiles.")
        '
        'btnEditRvrEditor
        '
        Me.btnEditRvrEditor.BackColor = System.Drawing.Color.Transparent
        Me.btnEditRvrEditor.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditRvrEditor.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnEditRvrEditor.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnEditRvrEditor.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditRvrEditor.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnEditRvrEditor.ButtonImageDisabled = CType(resources.GetObject("btnEditRvrEditor.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnEditRvrEditor.ButtonImageDown = CType(resources.GetObject("btnEditRvrEditor.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnEditRvrEditor.ButtonImageNormal = CType(resources.GetObject("btnEditRvrEditor.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnEditRvrEditor.ButtonImageOver = CType(resources.GetObject("btnEditRvrEditor.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnEditRvrEditor.ButtonShadowOffset = CType(0, Short)
        Me.btnEditRvrEditor.ButtonStyleIsImage = True
        Me.btnEditRvrEditor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditRvrEditor.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditRvrEditor.IconImage = Nothing
        Me.btnEditRvrEditor.IconPaddingX = 0
        Me.btnEditRvrEditor.IconPaddingY = 0
        Me.btnEditRvrEditor.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnEditRvrEditor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditRvrEditor.ImagePaddingX = 0
        Me.btnEditRvrEditor.ImagePaddingY = 0
        Me.btnEditRvrEditor.Location = New System.Drawing.Point(653, 66)
        Me.btnEditRvrEditor.Name = "btnEditRvrEditor"
        Me.btnEditRvrEditor.Size = New System.Drawing.Size(116, 26)
        Me.btnEditRvrEditor.SizeToLabel = False
        Me.btnEditRvrEditor.TabIndex = 9
        Me.btnEditRvrEditor.Text = "Airfield editor"
        Me.btnEditRvrEditor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEditRvrEditor.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnEditRvrEditor.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnEditRvrEditor.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnEditRvrEditor.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnEditRvrEditor.TextPaddingX = 0
        Me.btnEditRvrEditor.TextPaddingY = 0
        Me.btnEditRvrEditor.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnEditRvrEditor, "Edits MFS Runway nodes")
        '
        'btnRegenerateAPs
        '
        Me.btnRegenerateAPs.BackColor = System.Drawing.Color.Transparent
        Me.btnRegenerateAPs.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnRegenerateAPs.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnRegenerateAPs.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnRegenerateAPs.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnRegenerateAPs.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnRegenerateAPs.ButtonImageDisabled = CType(resources.GetObject("btnRegenerateAPs.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnRegenerateAPs.ButtonImageDown = CType(resources.GetObject("btnRegenerateAPs.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnRegenerateAPs.ButtonImageNormal = CType(resources.GetObject("btnRegenerateAPs.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnRegenerateAPs.ButtonImageOver = CType(resources.GetObject("btnRegenerateAPs.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnRegenerateAPs.ButtonShadowOffset = CType(0, Short)
        Me.btnRegenerateAPs.ButtonStyleIsImage = True
        Me.btnRegenerateAPs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegenerateAPs.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegenerateAPs.IconImage = Nothing
        Me.btnRegenerateAPs.IconPaddingX = 0
        Me.btnRegenerateAPs.IconPaddingY = 0
        Me.btnRegenerateAPs.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnRegenerateAPs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegenerateAPs.ImagePaddingX = 0
        Me.btnRegenerateAPs.ImagePaddingY = 0
        Me.btnRegenerateAPs.Location = New System.Drawing.Point(651, 16)
        Me.btnRegenerateAPs.Name = "btnRegenerateAPs"
        Me.btnRegenerateAPs.Size = New System.Drawing.Size(116, 26)
        Me.btnRegenerateAPs.SizeToLabel = False
        Me.btnRegenerateAPs.TabIndex = 8
        Me.btnRegenerateAPs.Text = "Apply"
        Me.btnRegenerateAPs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRegenerateAPs.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnRegenerateAPs.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnRegenerateAPs.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnRegenerateAPs.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnRegenerateAPs.TextPaddingX = 0
        Me.btnRegenerateAPs.TextPaddingY = 0
        Me.btnRegenerateAPs.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnRegenerateAPs, "Applies any Airfield changes to the Airfield files")
        '
        'btnAddAirfield
        '
        Me.btnAddAirfield.BackColor = System.Drawing.Color.Transparent
        Me.btnAddAirfield.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAddAirfield.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnAddAirfield.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnAddAirfield.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnAddAirfield.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnAddAirfield.ButtonImageDisabled = CType(resources.GetObject("btnAddAirfield.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnAddAirfield.ButtonImageDown = CType(resources.GetObject("btnAddAirfield.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnAddAirfield.ButtonImageNormal = CType(resources.GetObject("btnAddAirfield.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnAddAirfield.ButtonImageOver = CType(resources.GetObject("btnAddAirfield.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnAddAirfield.ButtonShadowOffset = CType(0, Short)
        Me.btnAddAirfield.ButtonStyleIsImage = True
        Me.btnAddAirfield.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddAirfield.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddAirfield.IconImage = Nothing
        Me.btnAddAirfield.IconPaddingX = 0
        Me.btnAddAirfield.IconPaddingY = 0
        Me.btnAddAirfield.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnAddAirfield.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddAirfield.ImagePaddingX = 0
        Me.btnAddAirfield.ImagePaddingY = 0
        Me.btnAddAirfield.Location = New System.Drawing.Point(651, 43)
        Me.btnAddAirfield.Name = "btnAddAirfield"
        Me.btnAddAirfield.Size = New System.Drawing.Size(116, 26)
        Me.btnAddAirfield.SizeToLabel = False
        Me.btnAddAirfield.TabIndex = 9
        Me.btnAddAirfield.Text = "Airfield editor"
        Me.btnAddAirfield.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAddAirfield.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnAddAirfield.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnAddAirfield.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnAddAirfield.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnAddAirfield.TextPaddingX = 0
        Me.btnAddAirfield.TextPaddingY = 0
        Me.btnAddAirfield.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnAddAirfield, "Edits various Weather Condition groups")
        '
        'btnClone
        '
        Me.btnClone.BackColor = System.Drawing.Color.Transparent
        Me.btnClone.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnClone.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnClone.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnClone.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnClone.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnClone.ButtonImageDisabled = CType(resources.GetObject("btnClone.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnClone.ButtonImageDown = CType(resources.GetObject("btnClone.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnClone.ButtonImageNormal = CType(resources.GetObject("btnClone.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnClone.ButtonImageOver = CType(resources.GetObject("btnClone.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnClone.ButtonShadowOffset = CType(0, Short)
        Me.btnClone.ButtonStyleIsImage = True
        Me.btnClone.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClone.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClone.IconImage = Nothing
        Me.btnClone.IconPaddingX = 0
        Me.btnClone.IconPaddingY = 0
        Me.btnClone.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnClone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClone.ImagePaddingX = 0
        Me.btnClone.ImagePaddingY = 0
        Me.btnClone.Location = New System.Drawing.Point(653, 39)
        Me.btnClone.Name = "btnClone"
        Me.btnClone.Size = New System.Drawing.Size(116, 26)
        Me.btnClone.SizeToLabel = False
        Me.btnClone.TabIndex = 8
        Me.btnClone.Text = "Apply"
        Me.btnClone.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClone.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnClone.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnClone.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnClone.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnClone.TextPaddingX = 0
        Me.btnClone.TextPaddingY = 0
        Me.btnClone.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnClone, "Duplicates animation and RVR variables from selected to all other weather conditi" & _
        "ons")
        '
        'btnCBallRunwaysEndsRunway
        '
        Me.btnCBallRunwaysEndsRunway.BackColor = System.Drawing.Color.DimGray
        Me.btnCBallRunwaysEndsRunway.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.btnCBallRunwaysEndsRunway.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCBallRunwaysEndsRunway.ForeColor = System.Drawing.Color.White
        Me.btnCBallRunwaysEndsRunway.FormattingEnabled = True
        Me.btnCBallRunwaysEndsRunway.Items.AddRange(New Object() {"FT", "M"})
        Me.btnCBallRunwaysEndsRunway.Location = New System.Drawing.Point(736, 502)
        Me.btnCBallRunwaysEndsRunway.Name = "btnCBallRunwaysEndsRunway"
        Me.btnCBallRunwaysEndsRunway.Size = New System.Drawing.Size(79, 21)
        Me.btnCBallRunwaysEndsRunway.TabIndex = 23
        Me.toolTip1.SetToolTip(Me.btnCBallRunwaysEndsRunway, "Units used for Start/End positions")
        '
        'btnCBallRunwaysUnitsRvr
        '
        Me.btnCBallRunwaysUnitsRvr.BackColor = System.Drawing.Color.DimGray
        Me.btnCBallRunwaysUnitsRvr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.btnCBallRunwaysUnitsRvr.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCBallRunwaysUnitsRvr.ForeColor = System.Drawing.Color.White
        Me.btnCBallRunwaysUnitsRvr.FormattingEnabled = True
        Me.btnCBallRunwaysUnitsRvr.Items.AddRange(New Object() {"M (Meters)", "SM (SM)"})
        Me.btnCBallRunwaysUnitsRvr.Location = New System.Drawing.Point(590, 502)
        Me.btnCBallRunwaysUnitsRvr.Name = "btnCBallRunwaysUnitsRvr"
        Me.btnCBallRunwaysUnitsRvr.Size = New System.Drawing.Size(79, 21)
        Me.btnCBallRunwaysUnitsRvr.TabIndex = 21
        Me.toolTip1.SetToolTip(Me.btnCBallRunwaysUnitsRvr, "Units used for Visibility")
        '
        'btnDeleteAirfieldRunway
        '
        Me.btnDeleteAirfieldRunway.BackColor = System.Drawing.Color.Black
        Me.btnDeleteAirfieldRunway.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnDeleteAirfieldRunway.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnDeleteAirfieldRunway.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnDeleteAirfieldRunway.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnDeleteAirfieldRunway.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnDeleteAirfieldRunway.ButtonImageDisabled = CType(resources.GetObject("btnDeleteAirfieldRunway.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnDeleteAirfieldRunway.ButtonImageDown = CType(resources.GetObject("btnDeleteAirfieldRunway.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnDeleteAirfieldRunway.ButtonImageNormal = CType(resources.GetObject("btnDeleteAirfieldRunway.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnDeleteAirfieldRunway.ButtonImageOver = CType(resources.GetObject("btnDeleteAirfieldRunway.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnDeleteAirfieldRunway.ButtonShadowOffset = CType(0, Short)
        Me.btnDeleteAirfieldRunway.ButtonStyleIsImage = True
        Me.btnDeleteAirfieldRunway.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteAirfieldRunway.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAirfieldRunway.IconImage = Nothing
        Me.btnDeleteAirfieldRunway.IconPaddingX = 0
        Me.btnDeleteAirfieldRunway.IconPaddingY = 0
        Me.btnDeleteAirfieldRunway.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnDeleteAirfieldRunway.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAirfieldRunway.ImagePaddingX = 0
        Me.btnDeleteAirfieldRunway.ImagePaddingY = 0
        Me.btnDeleteAirfieldRunway.Location = New System.Drawing.Point(688, 12)
        Me.btnDeleteAirfieldRunway.Name = "btnDeleteAirfieldRunway"
        Me.btnDeleteAirfieldRunway.Size = New System.Drawing.Size(116, 26)
        Me.btnDeleteAirfieldRunway.SizeToLabel = False
        Me.btnDeleteAirfieldRunway.TabIndex = 7
        Me.btnDeleteAirfieldRunway.Text = "Delete all runways"
        Me.btnDeleteAirfieldRunway.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDeleteAirfieldRunway.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnDeleteAirfieldRunway.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnDeleteAirfieldRunway.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnDeleteAirfieldRunway.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnDeleteAirfieldRunway.TextPaddingX = 0
        Me.btnDeleteAirfieldRunway.TextPaddingY = 0
        Me.btnDeleteAirfieldRunway.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnDeleteAirfieldRunway, "DELETES ALL RUNWAYS attached to current airfield")
        '
        'btnEditAirfieldRunway
        '
        Me.btnEditAirfieldRunway.BackColor = System.Drawing.Color.Transparent
        Me.btnEditAirfieldRunway.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditAirfieldRunway.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnEditAirfieldRunway.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnEditAirfieldRunway.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditAirfieldRunway.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnEditAirfieldRunway.ButtonImageDisabled = CType(resources.GetObject("btnEditAirfieldRunway.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnEditAirfieldRunway.ButtonImageDown = CType(resources.GetObject("btnEditAirfieldRunway.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnEditAirfieldRunway.ButtonImageNormal = CType(resources.GetObject("btnEditAirfieldRunway.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnEditAirfieldRunway.ButtonImageOver = CType(resources.GetObject("btnEditAirfieldRunway.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnEditAirfieldRunway.ButtonShadowOffset = CType(0, Short)
        Me.btnEditAirfieldRunway.ButtonStyleIsImage = True
        Me.btnEditAirfieldRunway.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditAirfieldRunway.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditAirfieldRunway.IconImage = Nothing
        Me.btnEditAirfieldRunway.IconPaddingX = 0
        Me.btnEditAirfieldRunway.IconPaddingY = 0
        Me.btnEditAirfieldRunway.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnEditAirfieldRunway.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditAirfieldRunway.ImagePaddingX = 0
        Me.btnEditAirfieldRunway.ImagePaddingY = 0
        Me.btnEditAirfieldRunway.Location = New System.Drawing.Point(191, 49)
        Me.btnEditAirfieldRunway.Name = "btnEditAirfieldRunway"
        Me.btnEditAirfieldRunway.Size = New System.Drawing.Size(116, 26)
        Me.btnEditAirfieldRunway.SizeToLabel = False
        Me.btnEditAirfieldRunway.TabIndex = 0
        Me.btnEditAirfieldRunway.Text = "Edit selected runway"
        Me.btnEditAirfieldRunway.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEditAirfieldRunway.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnEditAirfieldRunway.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnEditAirfieldRunway.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnEditAirfieldRunway.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnEditAirfieldRunway.TextPaddingX = 0
        Me.btnEditAirfieldRunway.TextPaddingY = 0
        Me.btnEditAirfieldRunway.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnEditAirfieldRunway, "Edits the airfield and runways attachedted to the current route")
        '
        'btnDeleteAirfield
        '
        Me.btnDeleteAirfield.BackColor = System.Drawing.Color.Black
        Me.btnDeleteAirfield.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnDeleteAirfield.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnDeleteAirfield.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnDeleteAirfield.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnDeleteAirfield.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnDeleteAirfield.ButtonImageDisabled = CType(resources.GetObject("btnDeleteAirfield.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnDeleteAirfield.ButtonImageDown = CType(resources.GetObject("btnDeleteAirfield.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnDeleteAirfield.ButtonImageNormal = CType(resources.GetObject("btnDeleteAirfield.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnDeleteAirfield.ButtonImageOver = CType(resources.GetObject("btnDeleteAirfield.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnDeleteAirfield.ButtonShadowOffset = CType(0, Short)
        Me.btnDeleteAirfield.ButtonStyleIsImage = True
        Me.btnDeleteAirfield.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteAirfield.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAirfield.IconImage = Nothing
        Me.btnDeleteAirfield.IconPaddingX = 0
        Me.btnDeleteAirfield.IconPaddingY = 0
        Me.btnDeleteAirfield.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnDeleteAirfield.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAirfield.ImagePaddingX = 0
        Me.btnDeleteAirfield.ImagePaddingY = 0
        Me.btnDeleteAirfield.Location = New System.Drawing.Point(149, 697)
        Me.btnDeleteAirfield.Name = "btnDeleteAirfield"
        Me.btnDeleteAirfield.Size = New System.Drawing.Size(116, 37)
        Me.btnDeleteAirfield.SizeToLabel = False
        Me.btnDeleteAirfield.TabIndex = 2
        Me.btnDeleteAirfield.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDeleteAirfield.TextColorDefault = System.Drawing.Color.Black
        Me.btnDeleteAirfield.TextColorDisabled = System.Drawing.Color.White
        Me.btnDeleteAirfield.TextColorHover = System.Drawing.Color.Gray
        Me.btnDeleteAirfield.TextColorNormal = System.Drawing.Color.Black
        Me.btnDeleteAirfield.TextPaddingX = 0
        Me.btnDeleteAirfield.TextPaddingY = 0
        Me.btnDeleteAirfield.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnDeleteAirfield, "DELETES AIRFIELD from the sim")
        '
        'btnEditWx
        '
        Me.btnEditWx.BackColor = System.Drawing.Color.Transparent
        Me.btnEditWx.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditWx.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnEditWx.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnEditWx.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnEditWx.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnEditWx.ButtonImageDisabled = CType(resources.GetObject("btnEditWx.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnEditWx.ButtonImageDown = CType(resources.GetObject("btnEditWx.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnEditWx.ButtonImageNormal = CType(resources.GetObject("btnEditWx.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnEditWx.ButtonImageOver = CType(resources.GetObject("btnEditWx.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnEditWx.ButtonShadowOffset = CType(0, Short)
        Me.btnEditWx.ButtonStyleIsImage = True
        Me.btnEditWx.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditWx.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditWx.IconImage = Nothing
        Me.btnEditWx.IconPaddingX = 0
        Me.btnEditWx.IconPaddingY = 0
        Me.btnEditWx.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnEditWx.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditWx.ImagePaddingX = 0
        Me.btnEditWx.ImagePaddingY = 0
        Me.btnEditWx.Location = New System.Drawing.Point(309, 49)
        Me.btnEditWx.Name = "btnEditWx"
        Me.btnEditWx.Size = New System.Drawing.Size(116, 26)
        Me.btnEditWx.SizeToLabel = False
        Me.btnEditWx.TabIndex = 4
        Me.btnEditWx.Text = "Runway visual range (RVR)"
        Me.btnEditWx.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEditWx.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnEditWx.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnEditWx.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnEditWx.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnEditWx.TextPaddingX = 0
        Me.btnEditWx.TextPaddingY = 0
        Me.btnEditWx.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnEditWx, "Edits RVR meter/air traffic cones")
        '
        'btnCopyToFromAllRvrs
        '
        Me.btnCopyToFromAllRvrs.BackColor = System.Drawing.Color.Black
        Me.btnCopyToFromAllRvrs.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnCopyToFromAllRvrs.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btnCopyToFromAllRvrs.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btnCopyToFromAllRvrs.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnCopyToFromAllRvrs.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btnCopyToFromAllRvrs.ButtonImageDisabled = CType(resources.GetObject("btnCopyToFromAllRvrs.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btnCopyToFromAllRvrs.ButtonImageDown = CType(resources.GetObject("btnCopyToFromAllRvrs.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btnCopyToFromAllRvrs.ButtonImageNormal = CType(resources.GetObject("btnCopyToFromAllRvrs.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btnCopyToFromAllRvrs.ButtonImageOver = CType(resources.GetObject("btnCopyToFromAllRvrs.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btnCopyToFromAllRvrs.ButtonShadowOffset = CType(0, Short)
        Me.btnCopyToFromAllRvrs.ButtonStyleIsImage = True
        Me.btnCopyToFromAllRvrs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopyToFromAllRvrs.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToFromAllRvrs.IconImage = Nothing
        Me.btnCopyToFromAllRvrs.IconPaddingX = 0
        Me.btnCopyToFromAllRvrs.IconPaddingY = 0
        Me.btnCopyToFromAllRvrs.IconSize = HiFiSimControls.HiFiButton.IconSizes.[Small]
        Me.btnCopyToFromAllRvrs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyToFromAllRvrs.ImagePaddingX = 0
        Me.btnCopyToFromAllRvrs.ImagePaddingY = 0
        Me.btnCopyToFromAllRvrs.Location = New System.Drawing.Point(705, 554)
        Me.btnCopyToFromAllRvrs.Name = "btnCopyToFromAllRvrs"
        Me.btnCopyToFromAllRvrs.Size = New System.Drawing.Size(116, 37)
        Me.btnCopyToFromAllRvrs.SizeToLabel = False
        Me.btnCopyToFromAllRvrs.TabIndex = 6
        Me.btnCopyToFromAllRvrs.Text = "Save"
        Me.btnCopyToFromAllRvrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCopyToFromAllRvrs.TextColorDefault = System.Drawing.Color.LightGray
        Me.btnCopyToFromAllRvrs.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btnCopyToFromAllRvrs.TextColorHover = System.Drawing.Color.LightCyan
        Me.btnCopyToFromAllRvrs.TextColorNormal = System.Drawing.Color.LightGray
        Me.btnCopyToFromAllRvrs.TextPaddingX = 0
        Me.btnCopyToFromAllRvrs.TextPaddingY = 0
        Me.btnCopyToFromAllRvrs.TextShadowOffset = CType(0, Short)
        Me.toolTip1.SetToolTip(Me.btnCopyToFromAllRvrs, "Tests but otherwise has no effect - delete from final build")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(292, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Visibility:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(106, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Visibility:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(475, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "20000"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(474, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "20000"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(294, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 13)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "270"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(106, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "270"
        '
        'WxResourcesGroup
        '
        Me.WxResourcesGroup.BackColor = System.Drawing.Color.Transparent
        Me.WxResourcesGroup.Controls.Add(Me.btnClone)
        Me.WxResourcesGroup.Controls.Add(Me.btnEditRvrEditor)
        Me.WxResourcesGroup.Controls.Add(Me.Label1)
        Me.WxResourcesGroup.Controls.Add(Me.Label6)
        Me.WxResourcesGroup.Controls.Add(Me.Label2)
        Me.WxResourcesGroup.Controls.Add(Me.Label4)
        Me.WxResourcesGroup.Controls.Add(Me.Label17)
        Me.WxResourcesGroup.Controls.Add(Me.Label16)
        Me.WxResourcesGroup.Controls.Add(Me.Label14)
        Me.WxResourcesGroup.Controls.Add(Me.Label19)
        Me.WxResourcesGroup.Controls.Add(Me.Label20)
        Me.WxResourcesGroup.Controls.Add(Me.cbxWxConfigResolution)
        Me.WxResourcesGroup.Controls.Add(Me.RvrEditorRwyLabel)
        Me.WxResourcesGroup.Controls.Add(Me.label23)
        Me.WxResourcesGroup.Controls.Add(Me.RvrEditorUnitsLabel)
        Me.WxResourcesGroup.Controls.Add(Me.GenEffectLabel)
        Me.WxResourcesGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WxResourcesGroup.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.WxResourcesGroup.Location = New System.Drawing.Point(35, 81)
        Me.WxResourcesGroup.Name = "WxResourcesGroup"
        Me.WxResourcesGroup.Size = New System.Drawing.Size(780, 105)
        Me.WxResourcesGroup.TabIndex = 11
        Me.WxResourcesGroup.TabStop = False
        Me.WxResourcesGroup.Text = "Airfield Resource Attachments to current Page/Route"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label14.Location = New System.Drawing.Point(420, 49)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label14.Size = New System.Drawing.Size(42, 14)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Airfield"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label19.Location = New System.Drawing.Point(422, 73)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label19.Size = New System.Drawing.Size(40, 14)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "TMEP"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label20.Location = New System.Drawing.Point(7, 25)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label20.Size = New System.Drawing.Size(67, 14)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Airfield Types"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbxWxConfigResolution
        '
        Me.cbxWxConfigResolution.BackColor = System.Drawing.Color.DimGray
        Me.cbxWxConfigResolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWxConfigResolution.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxWxConfigResolution.ForeColor = System.Drawing.Color.White
        Me.cbxWxConfigResolution.FormattingEnabled = True
        Me.cbxWxConfigResolution.Location = New System.Drawing.Point(100, 21)
        Me.cbxWxConfigResolution.Name = "cbxWxConfigResolution"
        Me.cbxWxConfigResolution.Size = New System.Drawing.Size(103, 21)
        Me.cbxWxConfigResolution.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbxWxConfigResolution, "Runway head")
        '
        'RvrEditorRwyLabel
        '
        Me.RvrEditorRwyLabel.AutoSize = True
        Me.RvrEditorRwyLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RvrEditorRwyLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.RvrEditorRwyLabel.Location = New System.Drawing.Point(31, 49)
        Me.RvrEditorRwyLabel.Name = "RvrEditorRwyLabel"
        Me.RvrEditorRwyLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RvrEditorRwyLabel.Size = New System.Drawing.Size(49, 14)
        Me.RvrEditorRwyLabel.TabIndex = 2
        Me.RvrEditorRwyLabel.Text = "Runway"
        Me.RvrEditorRwyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label23.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.label23.Location = New System.Drawing.Point(241, 49)
        Me.label23.Name = "label23"
        Me.label23.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.label23.Size = New System.Drawing.Size(38, 14)
        Me.label23.TabIndex = 4
        Me.label23.Text = "Width"
        Me.label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RvrEditorUnitsLabel
        '
        Me.RvrEditorUnitsLabel.AutoSize = True
        Me.RvrEditorUnitsLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RvrEditorUnitsLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.RvrEditorUnitsLabel.Location = New System.Drawing.Point(18, 73)
        Me.RvrEditorUnitsLabel.Name = "RvrEditorUnitsLabel"
        Me.RvrEditorUnitsLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RvrEditorUnitsLabel.Size = New System.Drawing.Size(61, 14)
        Me.RvrEditorUnitsLabel.TabIndex = 11
        Me.RvrEditorUnitsLabel.Text = "Unattached"
        Me.RvrEditorUnitsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GenEffectLabel
        '
        Me.GenEffectLabel.AutoSize = True
        Me.GenEffectLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenEffectLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenEffectLabel.Location = New System.Drawing.Point(243, 73)
        Me.GenEffectLabel.Name = "GenEffectLabel"
        Me.GenEffectLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenEffectLabel.Size = New System.Drawing.Size(36, 14)
        Me.GenEffectLabel.TabIndex = 13
        Me.GenEffectLabel.Text = "Yes"
        Me.GenEffectLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dispRvrOffsetmetersLabel1
        '
        Me.dispRvrOffsetmetersLabel1.AutoSize = True
        Me.dispRvrOffsetmetersLabel1.BackColor = System.Drawing.Color.Black
        Me.dispRvrOffsetmetersLabel1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dispRvrOffsetmetersLabel1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.dispRvrOffsetmetersLabel1.Location = New System.Drawing.Point(40, 506)
        Me.dispRvrOffsetmetersLabel1.Name = "dispRvrOffsetmetersLabel1"
        Me.dispRvrOffsetmetersLabel1.Size = New System.Drawing.Size(94, 14)
        Me.dispRvrOffsetmetersLabel1.TabIndex = 17
        Me.dispRvrOffsetmetersLabel1.Text = "SM"
        '
        'WxConfigSituationGrp
        '
        Me.WxConfigSituationGrp.BackColor = System.Drawing.Color.Transparent
        Me.WxConfigSituationGrp.Controls.Add(Me.situationLabel)
        Me.WxConfigSituationGrp.Controls.Add(Me.WxBoxAF)
        Me.WxConfigSituationGrp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WxConfigSituationGrp.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.WxConfigSituationGrp.Location = New System.Drawing.Point(643, 335)
        Me.WxConfigSituationGrp.Name = "WxConfigSituationGrp"
        Me.WxConfigSituationGrp.Size = New System.Drawing.Size(174, 40)
        Me.WxConfigSituationGrp.TabIndex = 15
        Me.WxConfigSituationGrp.TabStop = False
        Me.WxConfigSituationGrp.Text = "Weather Configuration variables"
        '
        'situationLabel
        '
        Me.situationLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.situationLabel.AutoSize = True
        Me.situationLabel.BackColor = System.Drawing.Color.Transparent
        Me.situationLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.situationLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.situationLabel.Location = New System.Drawing.Point(7, 17)
        Me.situationLabel.Name = "situationLabel"
        Me.situationLabel.Size = New System.Drawing.Size(51, 14)
        Me.situationLabel.TabIndex = 0
        Me.situationLabel.Text = "Runway"
        '
        'WxBoxAF
        '
        Me.WxBoxAF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WxBoxAF.BackColor = System.Drawing.Color.White
        Me.WxBoxAF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WxBoxAF.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WxBoxAF.ForeColor = System.Drawing.Color.SlateGray
        Me.WxBoxAF.Location = New System.Drawing.Point(75, 13)
        Me.WxBoxAF.Name = "WxBoxAF"
        Me.WxBoxAF.Size = New System.Drawing.Size(74, 21)
        Me.WxBoxAF.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.WxBoxAF, "Time in Minutes until reported condition ends. Zero minutes equals the rest of th" & _
        "e day.")
        '
        'cbxWxConfigAfType
        '
        Me.cbxWxConfigAfType.BackColor = System.Drawing.Color.DimGray
        Me.cbxWxConfigAfType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWxConfigAfType.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxWxConfigAfType.ForeColor = System.Drawing.Color.White
        Me.cbxWxConfigAfType.FormattingEnabled = True
        Me.cbxWxConfigAfType.Location = New System.Drawing.Point(171, 502)
        Me.cbxWxConfigAfType.Name = "cbxWxConfigAfType"
        Me.cbxWxConfigAfType.Size = New System.Drawing.Size(79, 21)
        Me.cbxWxConfigAfType.TabIndex = 18
        Me.ToolTip2.SetToolTip(Me.cbxWxConfigAfType, "Civil Airfield Type attachments")
        '
        'txtWxObsHostOverride
        '
        Me.txtWxObsHostOverride.BackColor = System.Drawing.Color.White
        Me.txtWxObsHostOverride.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWxObsHostOverride.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtWxObsHostOverride.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWxObsHostOverride.ForeColor = System.Drawing.Color.SlateGray
        Me.txtWxObsHostOverride.Location = New System.Drawing.Point(8, 22)
        Me.txtWxObsHostOverride.Name = "txtWxObsHostOverride"
        Me.txtWxObsHostOverride.Size = New System.Drawing.Size(766, 21)
        Me.txtWxObsHostOverride.TabIndex = 0
        Me.ToolTip2.SetToolTip(Me.txtWxObsHostOverride, "Displays currently selected PageNode")
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label5.Location = New System.Drawing.Point(16, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 14)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Airfield"
        '
        'AddFieldGrp
        '
        Me.AddFieldGrp.BackColor = System.Drawing.Color.Transparent
        Me.AddFieldGrp.Controls.Add(Me.Label5)
        Me.AddFieldGrp.Controls.Add(Me.cbWxConfigAirfieldName)
        Me.AddFieldGrp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddFieldGrp.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.AddFieldGrp.Location = New System.Drawing.Point(415, 335)
        Me.AddFieldGrp.Name = "AddFieldGrp"
        Me.AddFieldGrp.Size = New System.Drawing.Size(174, 40)
        Me.AddFieldGrp.TabIndex = 14
        Me.AddFieldGrp.TabStop = False
        Me.AddFieldGrp.Text = "Add/Edit Airfield"
        '
        'cbWxConfigAirfieldName
        '
        Me.cbWxConfigAirfieldName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWxConfigAirfieldName.BackColor = System.Drawing.Color.White
        Me.cbWxConfigAirfieldName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cbWxConfigAirfieldName.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbWxConfigAirfieldName.ForeColor = System.Drawing.Color.SlateGray
        Me.cbWxConfigAirfieldName.Location = New System.Drawing.Point(60, 13)
        Me.cbWxConfigAirfieldName.Name = "cbWxConfigAirfieldName"
        Me.cbWxConfigAirfieldName.Size = New System.Drawing.Size(85, 21)
        Me.cbWxConfigAirfieldName.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbWxConfigAirfieldName, "Name of airfield to edit")
        '
        'cbRvrEditorRwyLabelsOffset
        '
        Me.cbRvrEditorRwyLabelsOffset.AutoSize = True
        Me.cbRvrEditorRwyLabelsOffset.BackColor = System.Drawing.Color.Black
        Me.cbRvrEditorRwyLabelsOffset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRvrEditorRwyLabelsOffset.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.cbRvrEditorRwyLabelsOffset.Location = New System.Drawing.Point(47, 16)
        Me.cbRvrEditorRwyLabelsOffset.Name = "cbRvrEditorRwyLabelsOffset"
        Me.cbRvrEditorRwyLabelsOffset.Size = New System.Drawing.Size(97, 14)
        Me.cbRvrEditorRwyLabelsOffset.TabIndex = 0
        Me.cbRvrEditorRwyLabelsOffset.Text = "SELECT AIRFIELD"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'ToolTip2
        '
        Me.ToolTip2.AutomaticDelay = 400
        Me.ToolTip2.AutoPopDelay = 10000
        Me.ToolTip2.InitialDelay = 400
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 80
        Me.ToolTip2.ShowAlways = True
        '
        'cbGenerateWxLength
        '
        Me.cbGenerateWxLength.BackColor = System.Drawing.Color.DimGray
        Me.cbGenerateWxLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGenerateWxLength.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGenerateWxLength.ForeColor = System.Drawing.Color.White
        Me.cbGenerateWxLength.FormattingEnabled = True
        Me.cbGenerateWxLength.Location = New System.Drawing.Point(338, 13)
        Me.cbGenerateWxLength.Name = "cbGenerateWxLength"
        Me.cbGenerateWxLength.Size = New System.Drawing.Size(79, 21)
        Me.cbGenerateWxLength.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.cbGenerateWxLength, "Latitude or Longitude")
        '
        'cbGenerateWxLengthUnit
        '
        Me.cbGenerateWxLengthUnit.BackColor = System.Drawing.Color.DimGray
        Me.cbGenerateWxLengthUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGenerateWxLengthUnit.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbGenerateWxLengthUnit.ForeColor = System.Drawing.Color.White
        Me.cbGenerateWxLengthUnit.FormattingEnabled = True
        Me.cbGenerateWxLengthUnit.Location = New System.Drawing.Point(101, 21)
        Me.cbGenerateWxLengthUnit.Name = "cbGenerateWxLengthUnit"
        Me.cbGenerateWxLengthUnit.Size = New System.Drawing.Size(102, 21)
        Me.cbGenerateWxLengthUnit.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbGenerateWxLengthUnit, "Coordinates DMS/Latitude Longitude")
        '
        'txtWxConfigCloudType3
        '
        Me.txtWxConfigCloudType3.BackColor = System.Drawing.Color.White
        Me.txtWxConfigCloudType3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWxConfigCloudType3.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWxConfigCloudType3.ForeColor = System.Drawing.Color.SlateGray
        Me.txtWxConfigCloudType3.Location = New System.Drawing.Point(472, 14)
        Me.txtWxConfigCloudType3.MaxLength = 4
        Me.txtWxConfigCloudType3.Name = "txtWxConfigCloudType3"
        Me.txtWxConfigCloudType3.Size = New System.Drawing.Size(60, 21)
        Me.txtWxConfigCloudType3.TabIndex = 5
        Me.ToolTip2.SetToolTip(Me.txtWxConfigCloudType3, "Coordinates DMS/Latitude Longitude")
        '
        'cbWxConfigClouds
        '
        Me.cbWxConfigClouds.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWxConfigClouds.BackColor = System.Drawing.Color.DimGray
        Me.cbWxConfigClouds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWxConfigClouds.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbWxConfigClouds.ForeColor = System.Drawing.Color.White
        Me.cbWxConfigClouds.FormattingEnabled = True
        Me.cbWxConfigClouds.Location = New System.Drawing.Point(224, 13)
        Me.cbWxConfigClouds.Name = "cbWxConfigClouds"
        Me.cbWxConfigClouds.Size = New System.Drawing.Size(93, 21)
        Me.cbWxConfigClouds.TabIndex = 3
        Me.ToolTip2.SetToolTip(Me.cbWxConfigClouds, "Lat/Lon 1")
        '
        'cbWxConfigPrecipitation
        '
        Me.cbWxConfigPrecipitation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWxConfigPrecipitation.BackColor = System.Drawing.Color.DimGray
        Me.cbWxConfigPrecipitation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWxConfigPrecipitation.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbWxConfigPrecipitation.ForeColor = System.Drawing.Color.White
        Me.cbWxConfigPrecipitation.FormattingEnabled = True
        Me.cbWxConfigPrecipitation.Location = New System.Drawing.Point(50, 14)
        Me.cbWxConfigPrecipitation.Name = "cbWxConfigPrecipitation"
        Me.cbWxConfigPrecipitation.Size = New System.Drawing.Size(102, 21)
        Me.cbWxConfigPrecipitation.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.cbWxConfigPrecipitation, "Lat/Lon 1")
        '
        'GenLengthDayLabel
        '
        Me.GenLengthDayLabel.BackColor = System.Drawing.Color.White
        Me.GenLengthDayLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GenLengthDayLabel.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenLengthDayLabel.ForeColor = System.Drawing.Color.SlateGray
        Me.GenLengthDayLabel.Location = New System.Drawing.Point(159, 13)
        Me.GenLengthDayLabel.Name = "GenLengthDayLabel"
        Me.GenLengthDayLabel.Size = New System.Drawing.Size(60, 21)
        Me.GenLengthDayLabel.TabIndex = 1
        Me.ToolTip2.SetToolTip(Me.GenLengthDayLabel, "Coordinates DMS/Latitude Longitude")
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(452, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(300, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 14
        '
        'GBoxRVRairfield
        '
        Me.GBoxRVRairfield.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBoxRVRairfield.ForeColor = System.Drawing.Color.White
        Me.GBoxRVRairfield.Location = New System.Drawing.Point(107, 75)
        Me.GBoxRVRairfield.Name = "GBoxRVRairfield"
        Me.GBoxRVRairfield.Size = New System.Drawing.Size(72, 13)
        Me.GBoxRVRairfield.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Black
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label11.Location = New System.Drawing.Point(433, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label11.Size = New System.Drawing.Size(30, 14)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "MSFS"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GenDescOverwriteLabel
        '
        Me.GenDescOverwriteLabel.AutoSize = True
        Me.GenDescOverwriteLabel.BackColor = System.Drawing.Color.Black
        Me.GenDescOverwriteLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenDescOverwriteLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenDescOverwriteLabel.Location = New System.Drawing.Point(298, 16)
        Me.GenDescOverwriteLabel.Name = "GenDescOverwriteLabel"
        Me.GenDescOverwriteLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenDescOverwriteLabel.Size = New System.Drawing.Size(29, 14)
        Me.GenDescOverwriteLabel.TabIndex = 2
        Me.GenDescOverwriteLabel.Text = "Num"
        Me.GenDescOverwriteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GenVisLabel
        '
        Me.GenVisLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenVisLabel.ForeColor = System.Drawing.Color.White
        Me.GenVisLabel.Location = New System.Drawing.Point(452, 50)
        Me.GenVisLabel.Name = "GenVisLabel"
        Me.GenVisLabel.Size = New System.Drawing.Size(99, 13)
        Me.GenVisLabel.TabIndex = 7
        '
        'GenWindsLabel
        '
        Me.GenWindsLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenWindsLabel.ForeColor = System.Drawing.Color.White
        Me.GenWindsLabel.Location = New System.Drawing.Point(300, 50)
        Me.GenWindsLabel.Name = "GenWindsLabel"
        Me.GenWindsLabel.Size = New System.Drawing.Size(65, 13)
        Me.GenWindsLabel.TabIndex = 5
        '
        'GenTempLabel
        '
        Me.GenTempLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenTempLabel.ForeColor = System.Drawing.Color.White
        Me.GenTempLabel.Location = New System.Drawing.Point(107, 50)
        Me.GenTempLabel.Name = "GenTempLabel"
        Me.GenTempLabel.Size = New System.Drawing.Size(43, 13)
        Me.GenTempLabel.TabIndex = 3
        '
        'RvrConfigGroup
        '
        Me.RvrConfigGroup.BackColor = System.Drawing.Color.Transparent
        Me.RvrConfigGroup.Controls.Add(Me.btnAddAirfield)
        Me.RvrConfigGroup.Controls.Add(Me.btnRegenerateAPs)
        Me.RvrConfigGroup.Controls.Add(Me.BtnScanforWxResources)
        Me.RvrConfigGroup.Controls.Add(Me.Label7)
        Me.RvrConfigGroup.Controls.Add(Me.Label9)
        Me.RvrConfigGroup.Controls.Add(Me.GBoxRVRairfield)
        Me.RvrConfigGroup.Controls.Add(Me.GenVisLabel)
        Me.RvrConfigGroup.Controls.Add(Me.GenWindsLabel)
        Me.RvrConfigGroup.Controls.Add(Me.GenTempLabel)
        Me.RvrConfigGroup.Controls.Add(Me.Label18)
        Me.RvrConfigGroup.Controls.Add(Me.Label26)
        Me.RvrConfigGroup.Controls.Add(Me.dispRvrOffsetmetersLabel)
        Me.RvrConfigGroup.Controls.Add(Me.Label31)
        Me.RvrConfigGroup.Controls.Add(Me.cbGenerateWxLengthUnit)
        Me.RvrConfigGroup.Controls.Add(Me.GenClDirLabel)
        Me.RvrConfigGroup.Controls.Add(Me.GenPressLabel)
        Me.RvrConfigGroup.Controls.Add(Me.GenDaysLabel)
        Me.RvrConfigGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RvrConfigGroup.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.RvrConfigGroup.Location = New System.Drawing.Point(37, 208)
        Me.RvrConfigGroup.Name = "RvrConfigGroup"
        Me.RvrConfigGroup.Size = New System.Drawing.Size(780, 108)
        Me.RvrConfigGroup.TabIndex = 12
        Me.RvrConfigGroup.TabStop = False
        Me.RvrConfigGroup.Text = "Airfield File Saving"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label18.Location = New System.Drawing.Point(242, 75)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label18.Size = New System.Drawing.Size(36, 14)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "Yes"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label26.Location = New System.Drawing.Point(410, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label26.Size = New System.Drawing.Size(29, 14)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = "Yes"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dispRvrOffsetmetersLabel
        '
        Me.dispRvrOffsetmetersLabel.AutoSize = True
        Me.dispRvrOffsetmetersLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dispRvrOffsetmetersLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.dispRvrOffsetmetersLabel.Location = New System.Drawing.Point(225, 50)
        Me.dispRvrOffsetmetersLabel.Name = "dispRvrOffsetmetersLabel"
        Me.dispRvrOffsetmetersLabel.Size = New System.Drawing.Size(54, 14)
        Me.dispRvrOffsetmetersLabel.TabIndex = 4
        Me.dispRvrOffsetmetersLabel.Text = "Winds"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label31.Location = New System.Drawing.Point(8, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label31.Size = New System.Drawing.Size(67, 14)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Airfield Types"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GenClDirLabel
        '
        Me.GenClDirLabel.AutoSize = True
        Me.GenClDirLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenClDirLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenClDirLabel.Location = New System.Drawing.Point(22, 50)
        Me.GenClDirLabel.Name = "GenClDirLabel"
        Me.GenClDirLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenClDirLabel.Size = New System.Drawing.Size(56, 14)
        Me.GenClDirLabel.TabIndex = 2
        Me.GenClDirLabel.Text = "Reporters"
        Me.GenClDirLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GenPressLabel
        '
        Me.GenPressLabel.AutoSize = True
        Me.GenPressLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenPressLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenPressLabel.Location = New System.Drawing.Point(18, 75)
        Me.GenPressLabel.Name = "GenPressLabel"
        Me.GenPressLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenPressLabel.Size = New System.Drawing.Size(61, 14)
        Me.GenPressLabel.TabIndex = 11
        Me.GenPressLabel.Text = "Unattached"
        Me.GenPressLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GenDaysLabel
        '
        Me.GenDaysLabel.AutoSize = True
        Me.GenDaysLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenDaysLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenDaysLabel.Location = New System.Drawing.Point(409, 50)
        Me.GenDaysLabel.Name = "GenDaysLabel"
        Me.GenDaysLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GenDaysLabel.Size = New System.Drawing.Size(30, 14)
        Me.GenDaysLabel.TabIndex = 6
        Me.GenDaysLabel.Text = "REQ"
        Me.GenDaysLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelInfo
        '
        Me.LabelInfo.BackColor = System.Drawing.Color.Black
        Me.LabelInfo.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInfo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LabelInfo.Location = New System.Drawing.Point(37, 40)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(668, 13)
        Me.LabelInfo.TabIndex = 9
        Me.LabelInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DispRvrOffsetLabel
        '
        Me.DispRvrOffsetLabel.BackColor = System.Drawing.Color.Black
        Me.DispRvrOffsetLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DispRvrOffsetLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.DispRvrOffsetLabel.Location = New System.Drawing.Point(543, 17)
        Me.DispRvrOffsetLabel.Name = "DispRvrOffsetLabel"
        Me.DispRvrOffsetLabel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DispRvrOffsetLabel.Size = New System.Drawing.Size(10, 12)
        Me.DispRvrOffsetLabel.TabIndex = 6
        Me.DispRvrOffsetLabel.Text = "0"
        Me.DispRvrOffsetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Black
        Me.Label40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label40.Location = New System.Drawing.Point(683, 506)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(38, 14)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "TMEP"
        '
        'ReportedVisibilityLabel
        '
        Me.ReportedVisibilityLabel.AutoSize = True
        Me.ReportedVisibilityLabel.BackColor = System.Drawing.Color.Black
        Me.ReportedVisibilityLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportedVisibilityLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.ReportedVisibilityLabel.Location = New System.Drawing.Point(543, 506)
        Me.ReportedVisibilityLabel.Name = "ReportedVisibilityLabel"
        Me.ReportedVisibilityLabel.Size = New System.Drawing.Size(26, 14)
        Me.ReportedVisibilityLabel.TabIndex = 20
        Me.ReportedVisibilityLabel.Text = "M/SM"
        '
        'AltimeterOffsetLabel
        '
        Me.AltimeterOffsetLabel.AutoSize = True
        Me.AltimeterOffsetLabel.BackColor = System.Drawing.Color.Black
        Me.AltimeterOffsetLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AltimeterOffsetLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.AltimeterOffsetLabel.Location = New System.Drawing.Point(459, 506)
        Me.AltimeterOffsetLabel.Name = "AltimeterOffsetLabel"
        Me.AltimeterOffsetLabel.Size = New System.Drawing.Size(31, 14)
        Me.AltimeterOffsetLabel.TabIndex = 19
        Me.AltimeterOffsetLabel.Text = "FT/M"
        '
        'GenerationGroup
        '
        Me.GenerationGroup.BackColor = System.Drawing.Color.Transparent
        Me.GenerationGroup.Controls.Add(Me.cbWxConfigClouds)
        Me.GenerationGroup.Controls.Add(Me.cbWxConfigPrecipitation)
        Me.GenerationGroup.Controls.Add(Me.Label34)
        Me.GenerationGroup.Controls.Add(Me.label10)
        Me.GenerationGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GenerationGroup.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GenerationGroup.Location = New System.Drawing.Point(35, 335)
        Me.GenerationGroup.Name = "GenerationGroup"
        Me.GenerationGroup.Size = New System.Drawing.Size(323, 40)
        Me.GenerationGroup.TabIndex = 13
        Me.GenerationGroup.TabStop = False
        Me.GenerationGroup.Text = "Weather Conditions"
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label34.Location = New System.Drawing.Point(162, 17)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(48, 14)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "Attached"
        '
        'label10
        '
        Me.label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label10.AutoSize = True
        Me.label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label10.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.label10.Location = New System.Drawing.Point(8, 17)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(30, 14)
        Me.label10.TabIndex = 0
        Me.label10.Text = "REQ"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Black
        Me.Label13.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Location = New System.Drawing.Point(35, 59)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(669, 23)
        Me.Label13.TabIndex = 10
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WxObsGroup
        '
        Me.WxObsGroup.BackColor = System.Drawing.Color.Transparent
        Me.WxObsGroup.Controls.Add(Me.btnRvrEditor)
        Me.WxObsGroup.Controls.Add(Me.btnAddAirfieldRunway)
        Me.WxObsGroup.Controls.Add(Me.btnEditAirfieldRunway)
        Me.WxObsGroup.Controls.Add(Me.btnResetConfig)
        Me.WxObsGroup.Controls.Add(Me.txtWxObsHostOverride)
        Me.WxObsGroup.Controls.Add(Me.btnEditWx)
        Me.WxObsGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WxObsGroup.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.WxObsGroup.Location = New System.Drawing.Point(35, 392)
        Me.WxObsGroup.Name = "WxObsGroup"
        Me.WxObsGroup.Size = New System.Drawing.Size(780, 87)
        Me.WxObsGroup.TabIndex = 16
        Me.WxObsGroup.TabStop = False
        Me.WxObsGroup.Text = "Weather Attachments - Obscuration Properties Pages (.x)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(43, 528)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(0, 14)
        Me.Label3.TabIndex = 24
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Wx_Config_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.btnCBallRunwaysEndsRunway)
        Me.Controls.Add(Me.btnHostDatabase)
        Me.Controls.Add(Me.btnDeleteAirfield)
        Me.Controls.Add(Me.ReportedVisibilityLabel)
        Me.Controls.Add(Me.btnCBallRunwaysUnitsRvr)
        Me.Controls.Add(Me.cbRvrEditorRwyLabelsOffset)
        Me.Controls.Add(Me.AltimeterOffsetLabel)
        Me.Controls.Add(Me.btnCopyToFromAllRvrs)
        Me.Controls.Add(Me.WxResourcesGroup)
        Me.Controls.Add(Me.AddFieldGrp)
        Me.Controls.Add(Me.btnDeleteAirfieldRunway)
        Me.Controls.Add(Me.WxConfigSituationGrp)
        Me.Controls.Add(Me.dispRvrOffsetmetersLabel1)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.cbxWxConfigAfType)
        Me.Controls.Add(Me.DispRvrOffsetLabel)
        Me.Controls.Add(Me.WxObsGroup)
        Me.Controls.Add(Me.txtWxConfigCloudType3)
        Me.Controls.Add(Me.GenLengthDayLabel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.GenDescOverwriteLabel)
        Me.Controls.Add(Me.GenerationGroup)
        Me.Controls.Add(Me.cbGenerateWxLength)
        Me.Controls.Add(Me.RvrConfigGroup)
        Me.DoubleBuffered = True
        Me.Name = "Wx_Config_Control"
        Me.Size = New System.Drawing.Size(853, 599)
        Me.WxResourcesGroup.ResumeLayout(False)
        Me.WxResourcesGroup.PerformLayout()
        Me.WxConfigSituationGrp.ResumeLayout(False)
        Me.WxConfigSituationGrp.PerformLayout()
        Me.AddFieldGrp.ResumeLayout(False)
        Me.AddFieldGrp.PerformLayout()
        Me.RvrConfigGroup.ResumeLayout(False)
        Me.RvrConfigGroup.PerformLayout()
        Me.GenerationGroup.ResumeLayout(False)
        Me.GenerationGroup.PerformLayout()
        Me.WxObsGroup.ResumeLayout(False)
        Me.WxObsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
End Class
