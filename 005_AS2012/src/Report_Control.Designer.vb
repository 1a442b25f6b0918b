<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Report_Control
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Report_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_InstallXGraphics = New HiFiSimControls.HiFiButton
        Me.btn_InstallGEPRO = New HiFiSimControls.HiFiButton
        Me.btn_refresh = New HiFiSimControls.HiFiButton
        Me.btn_interp_details = New HiFiSimControls.HiFiButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label_MagVar = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox_ID = New System.Windows.Forms.TextBox
        Me.CheckBox_Synctoclosest = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label_Name = New System.Windows.Forms.Label
        Me.Label_LastUpdate = New System.Windows.Forms.Label
        Me.Label_Position = New System.Windows.Forms.Label
        Me.Label_Range = New System.Windows.Forms.Label
        Me.Label_49K = New System.Windows.Forms.Label
        Me.Label_44K = New System.Windows.Forms.Label
        Me.Label_39K = New System.Windows.Forms.Label
        Me.Label_34K = New System.Windows.Forms.Label
        Me.Label_30K = New System.Windows.Forms.Label
        Me.Label_24K = New System.Windows.Forms.Label
        Me.Label_18K = New System.Windows.Forms.Label
        Me.Label_12K = New System.Windows.Forms.Label
        Me.Label_9K = New System.Windows.Forms.Label
        Me.Label_6K = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label_3K = New System.Windows.Forms.Label
        Me.PictureBox_49K = New System.Windows.Forms.PictureBox
        Me.PictureBox_44K = New System.Windows.Forms.PictureBox
        Me.PictureBox_39K = New System.Windows.Forms.PictureBox
        Me.PictureBox_34K = New System.Windows.Forms.PictureBox
        Me.PictureBox_30K = New System.Windows.Forms.PictureBox
        Me.PictureBox_24K = New System.Windows.Forms.PictureBox
        Me.PictureBox_18K = New System.Windows.Forms.PictureBox
        Me.PictureBox_12K = New System.Windows.Forms.PictureBox
        Me.PictureBox_9K = New System.Windows.Forms.PictureBox
        Me.PictureBox_6K = New System.Windows.Forms.PictureBox
        Me.PictureBox_3K = New System.Windows.Forms.PictureBox
        Me.Label_Precip = New System.Windows.Forms.Label
        Me.Label_SurfaceWindSpeed = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label_Pressure = New System.Windows.Forms.Label
        Me.PictureBox_Wind = New System.Windows.Forms.PictureBox
        Me.PictureBox_Pressure = New System.Windows.Forms.PictureBox
        Me.Label_Temp = New System.Windows.Forms.Label
        Me.Label_SurfaceWindDir = New System.Windows.Forms.Label
        Me.PictureBox_WindDir = New System.Windows.Forms.PictureBox
        Me.PictureBox_Temp = New System.Windows.Forms.PictureBox
        Me.PictureBox_Vis = New System.Windows.Forms.PictureBox
        Me.Label_Vis = New System.Windows.Forms.Label
        Me.PictureBox_Clouds = New System.Windows.Forms.PictureBox
        Me.Label_Clouds = New System.Windows.Forms.Label
        Me.PictureBox_Precip = New System.Windows.Forms.PictureBox
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label_METAR = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label_TAF = New System.Windows.Forms.Label
        Me.Label_Decoded = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.lbl_InstallGEPRO = New System.Windows.Forms.Label
        CType(Me.PictureBox_49K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_44K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_39K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_34K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_30K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_24K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_18K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_12K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_9K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_6K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Wind, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Pressure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_WindDir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Temp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Vis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Clouds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Precip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btn_InstallXGraphics
        '
        Me.btn_InstallXGraphics.BackColor = System.Drawing.Color.Black
        Me.btn_InstallXGraphics.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallXGraphics.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_InstallXGraphics.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_InstallXGraphics.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallXGraphics.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_InstallXGraphics.ButtonImageDisabled = CType(resources.GetObject("btn_InstallXGraphics.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_InstallXGraphics.ButtonImageDown = CType(resources.GetObject("btn_InstallXGraphics.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_InstallXGraphics.ButtonImageNormal = CType(resources.GetObject("btn_InstallXGraphics.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_InstallXGraphics.ButtonImageOver = CType(resources.GetObject("btn_InstallXGraphics.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_InstallXGraphics.ButtonShadowOffset = 0
        Me.btn_InstallXGraphics.ButtonStyleIsImage = True
        Me.btn_InstallXGraphics.Font = New System.Drawing.Font("EHSMB", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_InstallXGraphics.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallXGraphics.IconImage = Nothing
        Me.btn_InstallXGraphics.IconPaddingX = 0
        Me.btn_InstallXGraphics.IconPaddingY = 0
        Me.btn_InstallXGraphics.IconSize = HiFiSimControls.HiFiButton.IconSizes.G
        Me.btn_InstallXGraphics.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallXGraphics.ImagePaddingX = 0
        Me.btn_InstallXGraphics.ImagePaddingY = 0
        Me.btn_InstallXGraphics.Location = New System.Drawing.Point(593, 711)
        Me.btn_InstallXGraphics.Name = "btn_InstallXGraphics"
        Me.btn_InstallXGraphics.Size = New System.Drawing.Size(48, 48)
        Me.btn_InstallXGraphics.SizeToLabel = False
        Me.btn_InstallXGraphics.TabIndex = 322
        Me.btn_InstallXGraphics.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_InstallXGraphics.TextColorDefault = System.Drawing.Color.Black
        Me.btn_InstallXGraphics.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_InstallXGraphics.TextColorHover = System.Drawing.Color.White
        Me.btn_InstallXGraphics.TextColorNormal = System.Drawing.Color.Black
        Me.btn_InstallXGraphics.TextPaddingX = 0
        Me.btn_InstallXGraphics.TextPaddingY = 0
        Me.btn_InstallXGraphics.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_InstallXGraphics, "Automatically download your XGraphics from the AvSim online portal and install the" & _
                " code into FS9. (Requires Account with AvSim.com)")
        Me.btn_InstallXGraphics.Visible = False
        '
        'btn_InstallGEPRO
        '
        Me.btn_InstallGEPRO.BackColor = System.Drawing.Color.Black
        Me.btn_InstallGEPRO.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallGEPRO.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_InstallGEPRO.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_InstallGEPRO.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_InstallGEPRO.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_InstallGEPRO.ButtonImageDisabled = CType(resources.GetObject("btn_InstallGEPRO.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_InstallGEPRO.ButtonImageDown = CType(resources.GetObject("btn_InstallGEPRO.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_InstallGEPRO.ButtonImageNormal = CType(resources.GetObject("btn_InstallGEPRO.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_InstallGEPRO.ButtonImageOver = CType(resources.GetObject("btn_InstallGEPRO.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_InstallGEPRO.ButtonShadowOffset = 0
        Me.btn_InstallGEPRO.ButtonStyleIsImage = True
        Me.btn_InstallGEPRO.Font = New System.Drawing.Font("EHSMB", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btn_InstallGEPRO.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallGEPRO.IconImage = Nothing
        Me.btn_InstallGEPRO.IconPaddingX = 0
        Me.btn_InstallGEPRO.IconPaddingY = 0
        Me.btn_InstallGEPRO.IconSize = HiFiSimControls.HiFiButton.IconSizes.G
        Me.btn_InstallGEPRO.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_InstallGEPRO.ImagePaddingX = 0
        Me.btn_InstallGEPRO.ImagePaddingY = 0
        Me.btn_InstallGEPRO.Location = New System.Drawing.Point(465, 711)
        Me.btn_InstallGEPRO.Name = "btn_InstallGEPRO"
        Me.btn_InstallGEPRO.Size = New System.Drawing.Size(48, 48)
        Me.btn_InstallGEPRO.SizeToLabel = False
        Me.btn_InstallGEPRO.TabIndex = 324
        Me.btn_InstallGEPRO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_InstallGEPRO.TextColorDefault = System.Drawing.Color.Black
        Me.btn_InstallGEPRO.TextColorDisabled = System.Drawing.Color.Black
        Me.btn_InstallGEPRO.TextColorHover = System.Drawing.Color.White
        Me.btn_InstallGEPRO.TextColorNormal = System.Drawing.Color.Black
        Me.btn_InstallGEPRO.TextPaddingX = 0
        Me.btn_InstallGEPRO.TextPaddingY = 0
        Me.btn_InstallGEPRO.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_InstallGEPRO, "Automatically download your GEPRO Cloud Texture package from the AvSim.com portal" & _
                " and install into FS9. (Requires Account with AvSim.com)")
        Me.btn_InstallGEPRO.Visible = False
        '
        'btn_refresh
        '
        Me.btn_refresh.BackColor = System.Drawing.Color.Black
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
        Me.btn_refresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_refresh.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.IconImage = Nothing
        Me.btn_refresh.IconPaddingX = 0
        Me.btn_refresh.IconPaddingY = 0
        Me.btn_refresh.IconSize = HiFiSimControls.HiFiButton.IconSizes.G
        Me.btn_refresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_refresh.ImagePaddingX = 0
        Me.btn_refresh.ImagePaddingY = 0
        Me.btn_refresh.Location = New System.Drawing.Point(715, 550)
        Me.btn_refresh.Name = "btn_refresh"
        Me.btn_refresh.Size = New System.Drawing.Size(116, 37)
        Me.btn_refresh.SizeToLabel = False
        Me.btn_refresh.TabIndex = 326
        Me.btn_refresh.Text = "Refresh"
        Me.btn_refresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_refresh.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_refresh.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_refresh.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_refresh.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_refresh.TextPaddingX = 0
        Me.btn_refresh.TextPaddingY = 0
        Me.btn_refresh.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_refresh, "Refresh the current report.")
        '
        'btn_interp_details
        '
        Me.btn_interp_details.BackColor = System.Drawing.Color.Black
        Me.btn_interp_details.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_interp_details.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_interp_details.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_interp_details.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_interp_details.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_interp_details.ButtonImageDisabled = CType(resources.GetObject("btn_interp_details.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_interp_details.ButtonImageDown = CType(resources.GetObject("btn_interp_details.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_interp_details.ButtonImageNormal = CType(resources.GetObject("btn_interp_details.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_interp_details.ButtonImageOver = CType(resources.GetObject("btn_interp_details.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_interp_details.ButtonShadowOffset = 0
        Me.btn_interp_details.ButtonStyleIsImage = True
        Me.btn_interp_details.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_interp_details.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_interp_details.IconImage = Nothing
        Me.btn_interp_details.IconPaddingX = 0
        Me.btn_interp_details.IconPaddingY = 0
        Me.btn_interp_details.IconSize = HiFiSimControls.HiFiButton.IconSizes.G
        Me.btn_interp_details.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_interp_details.ImagePaddingX = 0
        Me.btn_interp_details.ImagePaddingY = 0
        Me.btn_interp_details.Location = New System.Drawing.Point(572, 550)
        Me.btn_interp_details.Name = "btn_interp_details"
        Me.btn_interp_details.Size = New System.Drawing.Size(116, 37)
        Me.btn_interp_details.SizeToLabel = False
        Me.btn_interp_details.TabIndex = 328
        Me.btn_interp_details.Text = "Interpolation Details"
        Me.btn_interp_details.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_interp_details.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_interp_details.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_interp_details.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_interp_details.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_interp_details.TextPaddingX = 0
        Me.btn_interp_details.TextPaddingY = 0
        Me.btn_interp_details.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_interp_details, "Show how the interpolated weather for this station was weighted.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label3.Location = New System.Drawing.Point(506, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 14)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "meters"
        '
        'Label_MagVar
        '
        Me.Label_MagVar.AutoSize = True
        Me.Label_MagVar.BackColor = System.Drawing.Color.Transparent
        Me.Label_MagVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_MagVar.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_MagVar.Location = New System.Drawing.Point(559, 74)
        Me.Label_MagVar.Name = "Label_MagVar"
        Me.Label_MagVar.Size = New System.Drawing.Size(25, 14)
        Me.Label_MagVar.TabIndex = 14
        Me.Label_MagVar.Text = "N/A"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label6.Location = New System.Drawing.Point(177, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Range (NM)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label5.Location = New System.Drawing.Point(21, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 14)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label4.Location = New System.Drawing.Point(505, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 14)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Position"
        '
        'TextBox_ID
        '
        Me.TextBox_ID.BackColor = System.Drawing.Color.Black
        Me.TextBox_ID.Font = New System.Drawing.Font("EHSMB", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_ID.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TextBox_ID.Location = New System.Drawing.Point(62, 30)
        Me.TextBox_ID.Name = "TextBox_ID"
        Me.TextBox_ID.Size = New System.Drawing.Size(92, 26)
        Me.TextBox_ID.TabIndex = 6
        Me.TextBox_ID.Text = "KABE"
        Me.TextBox_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip2.SetToolTip(Me.TextBox_ID, "Provide the Station ICAOID to use for your weather. If you are using Virtual Skyd" & _
                "eckParts, try the Synchronize to closest option.")
        '
        'CheckBox_Synctoclosest
        '
        Me.CheckBox_Synctoclosest.AutoSize = True
        Me.CheckBox_Synctoclosest.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Synctoclosest.Checked = True
        Me.CheckBox_Synctoclosest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Synctoclosest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Synctoclosest.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.CheckBox_Synctoclosest.Location = New System.Drawing.Point(41, 6)
        Me.CheckBox_Synctoclosest.Name = "CheckBox_Synctoclosest"
        Me.CheckBox_Synctoclosest.Size = New System.Drawing.Size(99, 18)
        Me.CheckBox_Synctoclosest.TabIndex = 4
        Me.CheckBox_Synctoclosest.Text = "Synch to Closest"
        Me.ToolTip2.SetToolTip(Me.CheckBox_Synctoclosest, "Sync to closest station is a good way to see what the closest Weather Stations fo" & _
                "r your plane are.")
        Me.CheckBox_Synctoclosest.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(39, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ID"
        '
        'Label_Name
        '
        Me.Label_Name.BackColor = System.Drawing.Color.Transparent
        Me.Label_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Name.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Name.Location = New System.Drawing.Point(175, 32)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(322, 37)
        Me.Label_Name.TabIndex = 1
        Me.Label_Name.Text = "N/A"
        '
        'Label_LastUpdate
        '
        Me.Label_LastUpdate.AutoSize = True
        Me.Label_LastUpdate.BackColor = System.Drawing.Color.Transparent
        Me.Label_LastUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_LastUpdate.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_LastUpdate.Location = New System.Drawing.Point(255, 74)
        Me.Label_LastUpdate.Name = "Label_LastUpdate"
        Me.Label_LastUpdate.Size = New System.Drawing.Size(25, 14)
        Me.Label_LastUpdate.TabIndex = 4
        Me.Label_LastUpdate.Text = "N/A"
        '
        'Label_Position
        '
        Me.Label_Position.AutoSize = True
        Me.Label_Position.BackColor = System.Drawing.Color.Transparent
        Me.Label_Position.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Position.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Position.Location = New System.Drawing.Point(559, 34)
        Me.Label_Position.Name = "Label_Position"
        Me.Label_Position.Size = New System.Drawing.Size(32, 14)
        Me.Label_Position.TabIndex = 2
        Me.Label_Position.Text = "N/A"
        '
        'Label_Range
        '
        Me.Label_Range.BackColor = System.Drawing.Color.Transparent
        Me.Label_Range.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Range.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Range.Location = New System.Drawing.Point(63, 70)
        Me.Label_Range.Name = "Label_Range"
        Me.Label_Range.Size = New System.Drawing.Size(91, 22)
        Me.Label_Range.TabIndex = 3
        Me.Label_Range.Text = "N/A"
        Me.Label_Range.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_49K
        '
        Me.Label_49K.BackColor = System.Drawing.Color.Transparent
        Me.Label_49K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_49K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_49K.Location = New System.Drawing.Point(773, 366)
        Me.Label_49K.Name = "Label_49K"
        Me.Label_49K.Size = New System.Drawing.Size(58, 33)
        Me.Label_49K.TabIndex = 102
        Me.Label_49K.Text = "9999kph"
        Me.Label_49K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_44K
        '
        Me.Label_44K.BackColor = System.Drawing.Color.Transparent
        Me.Label_44K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_44K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_44K.Location = New System.Drawing.Point(698, 366)
        Me.Label_44K.Name = "Label_44K"
        Me.Label_44K.Size = New System.Drawing.Size(58, 33)
        Me.Label_44K.TabIndex = 101
        Me.Label_44K.Text = "9999kph"
        Me.Label_44K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_39K
        '
        Me.Label_39K.BackColor = System.Drawing.Color.Transparent
        Me.Label_39K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_39K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_39K.Location = New System.Drawing.Point(622, 366)
        Me.Label_39K.Name = "Label_39K"
        Me.Label_39K.Size = New System.Drawing.Size(58, 33)
        Me.Label_39K.TabIndex = 100
        Me.Label_39K.Text = "9999kph"
        Me.Label_39K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_34K
        '
        Me.Label_34K.BackColor = System.Drawing.Color.Transparent
        Me.Label_34K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_34K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_34K.Location = New System.Drawing.Point(548, 366)
        Me.Label_34K.Name = "Label_34K"
        Me.Label_34K.Size = New System.Drawing.Size(58, 33)
        Me.Label_34K.TabIndex = 99
        Me.Label_34K.Text = "9999kph"
        Me.Label_34K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_30K
        '
        Me.Label_30K.BackColor = System.Drawing.Color.Transparent
        Me.Label_30K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_30K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_30K.Location = New System.Drawing.Point(471, 366)
        Me.Label_30K.Name = "Label_30K"
        Me.Label_30K.Size = New System.Drawing.Size(58, 33)
        Me.Label_30K.TabIndex = 98
        Me.Label_30K.Text = "9999kph"
        Me.Label_30K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_24K
        '
        Me.Label_24K.BackColor = System.Drawing.Color.Transparent
        Me.Label_24K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_24K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_24K.Location = New System.Drawing.Point(392, 366)
        Me.Label_24K.Name = "Label_24K"
        Me.Label_24K.Size = New System.Drawing.Size(58, 33)
        Me.Label_24K.TabIndex = 97
        Me.Label_24K.Text = "9999kph"
        Me.Label_24K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_18K
        '
        Me.Label_18K.BackColor = System.Drawing.Color.Transparent
        Me.Label_18K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_18K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_18K.Location = New System.Drawing.Point(317, 366)
        Me.Label_18K.Name = "Label_18K"
        Me.Label_18K.Size = New System.Drawing.Size(58, 33)
        Me.Label_18K.TabIndex = 96
        Me.Label_18K.Text = "9999kph"
        Me.Label_18K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_12K
        '
        Me.Label_12K.BackColor = System.Drawing.Color.Transparent
        Me.Label_12K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_12K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_12K.Location = New System.Drawing.Point(244, 366)
        Me.Label_12K.Name = "Label_12K"
        Me.Label_12K.Size = New System.Drawing.Size(58, 33)
        Me.Label_12K.TabIndex = 95
        Me.Label_12K.Text = "9999kph"
        Me.Label_12K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_9K
        '
        Me.Label_9K.BackColor = System.Drawing.Color.Transparent
        Me.Label_9K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_9K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_9K.Location = New System.Drawing.Point(171, 366)
        Me.Label_9K.Name = "Label_9K"
        Me.Label_9K.Size = New System.Drawing.Size(58, 33)
        Me.Label_9K.TabIndex = 94
        Me.Label_9K.Text = "9999kph"
        Me.Label_9K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_6K
        '
        Me.Label_6K.BackColor = System.Drawing.Color.Transparent
        Me.Label_6K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_6K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_6K.Location = New System.Drawing.Point(97, 366)
        Me.Label_6K.Name = "Label_6K"
        Me.Label_6K.Size = New System.Drawing.Size(58, 33)
        Me.Label_6K.TabIndex = 93
        Me.Label_6K.Text = "9999kph"
        Me.Label_6K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label29.Location = New System.Drawing.Point(787, 300)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(26, 14)
        Me.Label29.TabIndex = 92
        Me.Label29.Text = "-24K"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label28.Location = New System.Drawing.Point(713, 300)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 14)
        Me.Label28.TabIndex = 91
        Me.Label28.Text = "-18K"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label27.Location = New System.Drawing.Point(637, 300)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(26, 14)
        Me.Label27.TabIndex = 90
        Me.Label27.Text = "-12K"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label26.Location = New System.Drawing.Point(563, 300)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(26, 14)
        Me.Label26.TabIndex = 89
        Me.Label26.Text = "-9K"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label25.Location = New System.Drawing.Point(485, 300)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(26, 14)
        Me.Label25.TabIndex = 88
        Me.Label25.Text = "-6K"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label24.Location = New System.Drawing.Point(407, 300)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 14)
        Me.Label24.TabIndex = 87
        Me.Label24.Text = "+3K"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label23.Location = New System.Drawing.Point(331, 300)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 14)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "+6K"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label22.Location = New System.Drawing.Point(259, 300)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(26, 14)
        Me.Label22.TabIndex = 85
        Me.Label22.Text = "+9K"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label21.Location = New System.Drawing.Point(188, 300)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(20, 14)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = "12K"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label20.Location = New System.Drawing.Point(113, 300)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 14)
        Me.Label20.TabIndex = 83
        Me.Label20.Text = "18K"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label19.Location = New System.Drawing.Point(40, 300)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(20, 14)
        Me.Label19.TabIndex = 82
        Me.Label19.Text = "24K"
        '
        'Label_3K
        '
        Me.Label_3K.BackColor = System.Drawing.Color.Transparent
        Me.Label_3K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_3K.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_3K.Location = New System.Drawing.Point(23, 366)
        Me.Label_3K.Name = "Label_3K"
        Me.Label_3K.Size = New System.Drawing.Size(58, 33)
        Me.Label_3K.TabIndex = 81
        Me.Label_3K.Text = "9999kph"
        Me.Label_3K.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox_49K
        '
        Me.PictureBox_49K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_49K.Location = New System.Drawing.Point(776, 313)
        Me.PictureBox_49K.Name = "PictureBox_49K"
        Me.PictureBox_49K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_49K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_49K.TabIndex = 80
        Me.PictureBox_49K.TabStop = False
        '
        'PictureBox_44K
        '
        Me.PictureBox_44K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_44K.Location = New System.Drawing.Point(701, 313)
        Me.PictureBox_44K.Name = "PictureBox_44K"
        Me.PictureBox_44K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_44K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_44K.TabIndex = 79
        Me.PictureBox_44K.TabStop = False
        '
        'PictureBox_39K
        '
        Me.PictureBox_39K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_39K.Location = New System.Drawing.Point(625, 313)
        Me.PictureBox_39K.Name = "PictureBox_39K"
        Me.PictureBox_39K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_39K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_39K.TabIndex = 78
        Me.PictureBox_39K.TabStop = False
        '
        'PictureBox_34K
        '
        Me.PictureBox_34K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_34K.Location = New System.Drawing.Point(551, 313)
        Me.PictureBox_34K.Name = "PictureBox_34K"
        Me.PictureBox_34K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_34K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_34K.TabIndex = 77
        Me.PictureBox_34K.TabStop = False
        '
        'PictureBox_30K
        '
        Me.PictureBox_30K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_30K.Location = New System.Drawing.Point(474, 313)
        Me.PictureBox_30K.Name = "PictureBox_30K"
        Me.PictureBox_30K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_30K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_30K.TabIndex = 76
        Me.PictureBox_30K.TabStop = False
        '
        'PictureBox_24K
        '
        Me.PictureBox_24K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_24K.Location = New System.Drawing.Point(395, 313)
        Me.PictureBox_24K.Name = "PictureBox_24K"
        Me.PictureBox_24K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_24K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_24K.TabIndex = 75
        Me.PictureBox_24K.TabStop = False
        '
        'PictureBox_18K
        '
        Me.PictureBox_18K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_18K.Location = New System.Drawing.Point(320, 313)
        Me.PictureBox_18K.Name = "PictureBox_18K"
        Me.PictureBox_18K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_18K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_18K.TabIndex = 74
        Me.PictureBox_18K.TabStop = False
        '
        'PictureBox_12K
        '
        Me.PictureBox_12K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_12K.Location = New System.Drawing.Point(247, 313)
        Me.PictureBox_12K.Name = "PictureBox_12K"
        Me.PictureBox_12K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_12K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_12K.TabIndex = 73
        Me.PictureBox_12K.TabStop = False
        '
        'PictureBox_9K
        '
        Me.PictureBox_9K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_9K.Location = New System.Drawing.Point(174, 313)
        Me.PictureBox_9K.Name = "PictureBox_9K"
        Me.PictureBox_9K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_9K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_9K.TabIndex = 72
        Me.PictureBox_9K.TabStop = False
        '
        'PictureBox_6K
        '
        Me.PictureBox_6K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_6K.Location = New System.Drawing.Point(100, 313)
        Me.PictureBox_6K.Name = "PictureBox_6K"
        Me.PictureBox_6K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_6K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_6K.TabIndex = 71
        Me.PictureBox_6K.TabStop = False
        '
        'PictureBox_3K
        '
        Me.PictureBox_3K.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_3K.Location = New System.Drawing.Point(27, 313)
        Me.PictureBox_3K.Name = "PictureBox_3K"
        Me.PictureBox_3K.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox_3K.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_3K.TabIndex = 70
        Me.PictureBox_3K.TabStop = False
        '
        'Label_Precip
        '
        Me.Label_Precip.BackColor = System.Drawing.Color.Transparent
        Me.Label_Precip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Precip.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Precip.Location = New System.Drawing.Point(506, 244)
        Me.Label_Precip.Name = "Label_Precip"
        Me.Label_Precip.Size = New System.Drawing.Size(75, 33)
        Me.Label_Precip.TabIndex = 25
        Me.Label_Precip.Text = "N/A"
        Me.Label_Precip.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_SurfaceWindSpeed
        '
        Me.Label_SurfaceWindSpeed.BackColor = System.Drawing.Color.Transparent
        Me.Label_SurfaceWindSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SurfaceWindSpeed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_SurfaceWindSpeed.Location = New System.Drawing.Point(157, 244)
        Me.Label_SurfaceWindSpeed.Name = "Label_SurfaceWindSpeed"
        Me.Label_SurfaceWindSpeed.Size = New System.Drawing.Size(75, 33)
        Me.Label_SurfaceWindSpeed.TabIndex = 24
        Me.Label_SurfaceWindSpeed.Text = "Var 100kph Gust 200kph"
        Me.Label_SurfaceWindSpeed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label17.Location = New System.Drawing.Point(409, 122)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 14)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Dew Pt"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label16.Location = New System.Drawing.Point(163, 122)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 14)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Cloud Base"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label15.Location = New System.Drawing.Point(755, 122)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 14)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "SigWx 1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label14.Location = New System.Drawing.Point(627, 122)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 14)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "SigWx WND"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label12.Location = New System.Drawing.Point(513, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 14)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Visibility (SM)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label11.Location = New System.Drawing.Point(291, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 14)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Clouds"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label10.Location = New System.Drawing.Point(39, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 14)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Precipitation"
        '
        'Label_Pressure
        '
        Me.Label_Pressure.BackColor = System.Drawing.Color.Transparent
        Me.Label_Pressure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Pressure.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Pressure.Location = New System.Drawing.Point(741, 244)
        Me.Label_Pressure.Name = "Label_Pressure"
        Me.Label_Pressure.Size = New System.Drawing.Size(75, 33)
        Me.Label_Pressure.TabIndex = 11
        Me.Label_Pressure.Text = "30.10 in/Hg"
        Me.Label_Pressure.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox_Wind
        '
        Me.PictureBox_Wind.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Wind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Wind.Location = New System.Drawing.Point(145, 141)
        Me.PictureBox_Wind.Name = "PictureBox_Wind"
        Me.PictureBox_Wind.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Wind.TabIndex = 0
        Me.PictureBox_Wind.TabStop = False
        '
        'PictureBox_Pressure
        '
        Me.PictureBox_Pressure.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Pressure.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Pressure.Location = New System.Drawing.Point(727, 141)
        Me.PictureBox_Pressure.Name = "PictureBox_Pressure"
        Me.PictureBox_Pressure.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Pressure.TabIndex = 1
        Me.PictureBox_Pressure.TabStop = False
        '
        'Label_Temp
        '
        Me.Label_Temp.BackColor = System.Drawing.Color.Transparent
        Me.Label_Temp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Temp.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Temp.Location = New System.Drawing.Point(625, 244)
        Me.Label_Temp.Name = "Label_Temp"
        Me.Label_Temp.Size = New System.Drawing.Size(75, 33)
        Me.Label_Temp.TabIndex = 11
        Me.Label_Temp.Text = "50/20 °C"
        Me.Label_Temp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_SurfaceWindDir
        '
        Me.Label_SurfaceWindDir.BackColor = System.Drawing.Color.Transparent
        Me.Label_SurfaceWindDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_SurfaceWindDir.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_SurfaceWindDir.Location = New System.Drawing.Point(40, 244)
        Me.Label_SurfaceWindDir.Name = "Label_SurfaceWindDir"
        Me.Label_SurfaceWindDir.Size = New System.Drawing.Size(75, 33)
        Me.Label_SurfaceWindDir.TabIndex = 10
        Me.Label_SurfaceWindDir.Text = "36º"
        Me.Label_SurfaceWindDir.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox_WindDir
        '
        Me.PictureBox_WindDir.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_WindDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_WindDir.Location = New System.Drawing.Point(27, 141)
        Me.PictureBox_WindDir.Name = "PictureBox_WindDir"
        Me.PictureBox_WindDir.Size = New System.Drawing.Size(102, 100)
        Me.PictureBox_WindDir.TabIndex = 11
        Me.PictureBox_WindDir.TabStop = False
        '
        'PictureBox_Temp
        '
        Me.PictureBox_Temp.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Temp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Temp.Location = New System.Drawing.Point(611, 141)
        Me.PictureBox_Temp.Name = "PictureBox_Temp"
        Me.PictureBox_Temp.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Temp.TabIndex = 1
        Me.PictureBox_Temp.TabStop = False
        '
        'PictureBox_Vis
        '
        Me.PictureBox_Vis.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Vis.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Vis.Location = New System.Drawing.Point(261, 141)
        Me.PictureBox_Vis.Name = "PictureBox_Vis"
        Me.PictureBox_Vis.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Vis.TabIndex = 1
        Me.PictureBox_Vis.TabStop = False
        '
        'Label_Vis
        '
        Me.Label_Vis.BackColor = System.Drawing.Color.Transparent
        Me.Label_Vis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Vis.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Vis.Location = New System.Drawing.Point(273, 244)
        Me.Label_Vis.Name = "Label_Vis"
        Me.Label_Vis.Size = New System.Drawing.Size(75, 33)
        Me.Label_Vis.TabIndex = 11
        Me.Label_Vis.Text = "50/20 °C"
        Me.Label_Vis.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox_Clouds
        '
        Me.PictureBox_Clouds.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Clouds.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Clouds.Location = New System.Drawing.Point(378, 141)
        Me.PictureBox_Clouds.Name = "PictureBox_Clouds"
        Me.PictureBox_Clouds.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Clouds.TabIndex = 13
        Me.PictureBox_Clouds.TabStop = False
        '
        'Label_Clouds
        '
        Me.Label_Clouds.BackColor = System.Drawing.Color.Transparent
        Me.Label_Clouds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Clouds.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Clouds.Location = New System.Drawing.Point(390, 244)
        Me.Label_Clouds.Name = "Label_Clouds"
        Me.Label_Clouds.Size = New System.Drawing.Size(75, 33)
        Me.Label_Clouds.TabIndex = 11
        Me.Label_Clouds.Text = "N/A"
        Me.Label_Clouds.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox_Precip
        '
        Me.PictureBox_Precip.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox_Precip.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Precip.Location = New System.Drawing.Point(495, 141)
        Me.PictureBox_Precip.Name = "PictureBox_Precip"
        Me.PictureBox_Precip.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox_Precip.TabIndex = 12
        Me.PictureBox_Precip.TabStop = False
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label9.Location = New System.Drawing.Point(28, 414)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 14)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "METAR"
        '
        'Label_METAR
        '
        Me.Label_METAR.BackColor = System.Drawing.Color.Transparent
        Me.Label_METAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_METAR.ForeColor = System.Drawing.Color.White
        Me.Label_METAR.Location = New System.Drawing.Point(79, 414)
        Me.Label_METAR.Name = "Label_METAR"
        Me.Label_METAR.Size = New System.Drawing.Size(732, 24)
        Me.Label_METAR.TabIndex = 7
        Me.Label_METAR.Text = "N/A"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Black
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label8.Location = New System.Drawing.Point(28, 446)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(26, 14)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "TAF"
        '
        'Label_TAF
        '
        Me.Label_TAF.BackColor = System.Drawing.Color.Transparent
        Me.Label_TAF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_TAF.ForeColor = System.Drawing.Color.White
        Me.Label_TAF.Location = New System.Drawing.Point(79, 446)
        Me.Label_TAF.Name = "Label_TAF"
        Me.Label_TAF.Size = New System.Drawing.Size(732, 45)
        Me.Label_TAF.TabIndex = 8
        Me.Label_TAF.Text = "N/A"
        '
        'Label_Decoded
        '
        Me.Label_Decoded.BackColor = System.Drawing.Color.Transparent
        Me.Label_Decoded.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Decoded.ForeColor = System.Drawing.Color.Silver
        Me.Label_Decoded.Location = New System.Drawing.Point(79, 496)
        Me.Label_Decoded.Name = "Label_Decoded"
        Me.Label_Decoded.Size = New System.Drawing.Size(726, 48)
        Me.Label_Decoded.TabIndex = 16
        Me.Label_Decoded.Text = "N/A"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Black
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(572, 760)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 26)
        Me.Label7.TabIndex = 323
        Me.Label7.Text = "Should Report"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label7.Visible = False
        '
        'lbl_InstallGEPRO
        '
        Me.lbl_InstallGEPRO.BackColor = System.Drawing.Color.Black
        Me.lbl_InstallGEPRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_InstallGEPRO.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_InstallGEPRO.Location = New System.Drawing.Point(444, 760)
        Me.lbl_InstallGEPRO.Name = "lbl_InstallGEPRO"
        Me.lbl_InstallGEPRO.Size = New System.Drawing.Size(91, 26)
        Me.lbl_InstallGEPRO.TabIndex = 325
        Me.lbl_InstallGEPRO.Text = "Install GEPRO Clouds"
        Me.lbl_InstallGEPRO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbl_InstallGEPRO.Visible = False
        '
        'Report_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label_49K)
        Me.Controls.Add(Me.Label_MagVar)
        Me.Controls.Add(Me.Label_METAR)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label_44K)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label_39K)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox_ID)
        Me.Controls.Add(Me.Label_34K)
        Me.Controls.Add(Me.CheckBox_Synctoclosest)
        Me.Controls.Add(Me.btn_interp_details)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label_30K)
        Me.Controls.Add(Me.Label_Name)
        Me.Controls.Add(Me.Label_LastUpdate)
        Me.Controls.Add(Me.Label_TAF)
        Me.Controls.Add(Me.Label_Position)
        Me.Controls.Add(Me.Label_24K)
        Me.Controls.Add(Me.Label_Range)
        Me.Controls.Add(Me.Label_18K)
        Me.Controls.Add(Me.Label_Decoded)
        Me.Controls.Add(Me.Label_12K)
        Me.Controls.Add(Me.btn_refresh)
        Me.Controls.Add(Me.Label_9K)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label_6K)
        Me.Controls.Add(Me.lbl_InstallGEPRO)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.btn_InstallGEPRO)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.btn_InstallXGraphics)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.PictureBox_WindDir)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.PictureBox_Precip)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label_Clouds)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.PictureBox_Clouds)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label_Vis)
        Me.Controls.Add(Me.Label_3K)
        Me.Controls.Add(Me.PictureBox_Vis)
        Me.Controls.Add(Me.PictureBox_49K)
        Me.Controls.Add(Me.PictureBox_Temp)
        Me.Controls.Add(Me.PictureBox_44K)
        Me.Controls.Add(Me.Label_SurfaceWindDir)
        Me.Controls.Add(Me.PictureBox_39K)
        Me.Controls.Add(Me.Label_Temp)
        Me.Controls.Add(Me.PictureBox_34K)
        Me.Controls.Add(Me.PictureBox_Pressure)
        Me.Controls.Add(Me.PictureBox_30K)
        Me.Controls.Add(Me.PictureBox_Wind)
        Me.Controls.Add(Me.PictureBox_24K)
        Me.Controls.Add(Me.Label_Pressure)
        Me.Controls.Add(Me.PictureBox_18K)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PictureBox_12K)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.PictureBox_9K)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.PictureBox_6K)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.PictureBox_3K)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label_Precip)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label_SurfaceWindSpeed)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.Name = "Report_Control"
        Me.Size = New System.Drawing.Size(853, 599)
        CType(Me.PictureBox_49K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_44K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_39K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_34K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_30K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_24K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_18K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_12K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_9K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_6K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Wind, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Pressure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_WindDir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Temp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Vis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Clouds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Precip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label_MagVar As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox_ID As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBox_Synctoclosest As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents Label_LastUpdate As System.Windows.Forms.Label
    Friend WithEvents Label_Position As System.Windows.Forms.Label
    Friend WithEvents Label_Range As System.Windows.Forms.Label
    Friend WithEvents Label_49K As System.Windows.Forms.Label
    Friend WithEvents Label_44K As System.Windows.Forms.Label
    Friend WithEvents Label_39K As System.Windows.Forms.Label
    Friend WithEvents Label_34K As System.Windows.Forms.Label
    Friend WithEvents Label_30K As System.Windows.Forms.Label
    Friend WithEvents Label_24K As System.Windows.Forms.Label
    Friend WithEvents Label_18K As System.Windows.Forms.Label
    Friend WithEvents Label_12K As System.Windows.Forms.Label
    Friend WithEvents Label_9K As System.Windows.Forms.Label
    Friend WithEvents Label_6K As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label_3K As System.Windows.Forms.Label
    Friend WithEvents PictureBox_49K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_44K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_39K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_34K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_30K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_24K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_18K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_12K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_9K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_6K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3K As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Precip As System.Windows.Forms.Label
    Friend WithEvents Label_SurfaceWindSpeed As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label_Pressure As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Wind As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Pressure As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Temp As System.Windows.Forms.Label
    Friend WithEvents Label_SurfaceWindDir As System.Windows.Forms.Label
    Friend WithEvents PictureBox_WindDir As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Temp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Vis As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Vis As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Clouds As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Clouds As System.Windows.Forms.Label
    Friend WithEvents PictureBox_Precip As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label_METAR As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label_TAF As System.Windows.Forms.Label
    Friend WithEvents Label_Decoded As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_InstallXGraphics As HiFiSimControls.HiFiButton
    Friend WithEvents lbl_InstallGEPRO As System.Windows.Forms.Label
    Friend WithEvents btn_InstallGEPRO As HiFiSimControls.HiFiButton
    Friend WithEvents btn_refresh As HiFiSimControls.HiFiButton
    Friend WithEvents btn_interp_details As HiFiSimControls.HiFiButton

End Class
