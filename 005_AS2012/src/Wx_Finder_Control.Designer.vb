<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Wx_Finder_Control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Wx_Finder_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_find_rain = New HiFiSimControls.HiFiButton
        Me.btn_find_snow = New HiFiSimControls.HiFiButton
        Me.btn_find_cbs = New HiFiSimControls.HiFiButton
        Me.btn_find_imc = New HiFiSimControls.HiFiButton
        Me.btn_find_now = New HiFiSimControls.HiFiButton
        Me.lst_Results = New System.Windows.Forms.ListBox
        Me.cbo_thunderstorms = New System.Windows.Forms.ComboBox
        Me.cbo_cloud_ceiling = New System.Windows.Forms.ComboBox
        Me.cbo_visibility = New System.Windows.Forms.ComboBox
        Me.cbo_wind_speed = New System.Windows.Forms.ComboBox
        Me.cbo_precip_intensity = New System.Windows.Forms.ComboBox
        Me.cbo_precip_type = New System.Windows.Forms.ComboBox
        Me.txt_max_results = New System.Windows.Forms.TextBox
        Me.txt_limit_to_id_prefix = New System.Windows.Forms.TextBox
        Me.btn_reset_filters = New HiFiSimControls.HiFiButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_message = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_find_rain
        '
        Me.btn_find_rain.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_rain.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_rain.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_rain.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_rain.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_rain.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_rain.ButtonImageDisabled = CType(resources.GetObject(g.av(1018930793)), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageDown = CType(resources.GetObject(g.av(1018930769)), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageNormal = CType(resources.GetObject(g.av(1018929589)), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonImageOver = CType(resources.GetObject(g.av(1018929567)), System.Drawing.Bitmap)
        Me.btn_find_rain.ButtonShadowOffset = 0
        Me.btn_find_rain.ButtonStyleIsImage = True
        Me.btn_find_rain.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_find_rain.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_rain.IconImage = Nothing
        Me.btn_find_rain.IconPaddingX = 0
        Me.btn_find_rain.IconPaddingY = 0
        Me.btn_find_rain.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_find_rain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_rain.ImagePaddingX = 0
        Me.btn_find_rain.ImagePaddingY = 0
        Me.btn_find_rain.Location = New System.Drawing.Point(13, 59)
        Me.btn_find_rain.Name = g.av(1018929603)
        Me.btn_find_rain.Size = New System.Drawing.Size(116, 37)
        Me.btn_find_rain.SizeToLabel = False
        Me.btn_find_rain.TabIndex = 321
        Me.btn_find_rain.Text = g.av(1018845086)
        Me.btn_find_rain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_rain.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_find_rain.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_find_rain.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_find_rain.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_find_rain.TextPaddingX = 0
        Me.btn_find_rain.TextPaddingY = 0
        Me.btn_find_rain.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_rain, g.av(1018929623))
        '
        'btn_find_snow
        '
        Me.btn_find_snow.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_snow.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_snow.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_snow.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_snow.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_snow.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_snow.ButtonImageDisabled = CType(resources.GetObject(g.av(1018929416)), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageDown = CType(resources.GetObject(g.av(1018929520)), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageNormal = CType(resources.GetObject(g.av(1018929492)), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonImageOver = CType(resources.GetObject(g.av(1018929342)), System.Drawing.Bitmap)
        Me.btn_find_snow.ButtonShadowOffset = 0
        Me.btn_find_snow.ButtonStyleIsImage = True
        Me.btn_find_snow.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_find_snow.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_snow.IconImage = Nothing
        Me.btn_find_snow.IconPaddingX = 0
        Me.btn_find_snow.IconPaddingY = 0
        Me.btn_find_snow.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_find_snow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_snow.ImagePaddingX = 0
        Me.btn_find_snow.ImagePaddingY = 0
        Me.btn_find_snow.Location = New System.Drawing.Point(12, 102)
        Me.btn_find_snow.Name = g.av(1018929378)
        Me.btn_find_snow.Size = New System.Drawing.Size(116, 37)
        Me.btn_find_snow.SizeToLabel = False
        Me.btn_find_snow.TabIndex = 323
        Me.btn_find_snow.Text = g.av(1018845073)
        Me.btn_find_snow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_snow.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_find_snow.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_find_snow.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_find_snow.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_find_snow.TextPaddingX = 0
        Me.btn_find_snow.TextPaddingY = 0
        Me.btn_find_snow.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_snow, g.av(1018929398))
        '
        'btn_find_cbs
        '
        Me.btn_find_cbs.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_cbs.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_cbs.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_cbs.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_cbs.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_cbs.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_cbs.ButtonImageDisabled = CType(resources.GetObject(g.av(1018929199)), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageDown = CType(resources.GetObject(g.av(1018929168)), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageNormal = CType(resources.GetObject(g.av(1018929269)), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonImageOver = CType(resources.GetObject(g.av(1018929240)), System.Drawing.Bitmap)
        Me.btn_find_cbs.ButtonShadowOffset = 0
        Me.btn_find_cbs.ButtonStyleIsImage = True
        Me.btn_find_cbs.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_find_cbs.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_cbs.IconImage = Nothing
        Me.btn_find_cbs.IconPaddingX = 0
        Me.btn_find_cbs.IconPaddingY = 0
        Me.btn_find_cbs.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_find_cbs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_cbs.ImagePaddingX = 0
        Me.btn_find_cbs.ImagePaddingY = 0
        Me.btn_find_cbs.Location = New System.Drawing.Point(12, 146)
        Me.btn_find_cbs.Name = g.av(1018930109)
        Me.btn_find_cbs.Size = New System.Drawing.Size(116, 37)
        Me.btn_find_cbs.SizeToLabel = False
        Me.btn_find_cbs.TabIndex = 325
        Me.btn_find_cbs.Text = g.av(1018930066)
        Me.btn_find_cbs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_cbs.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_find_cbs.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_find_cbs.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_find_cbs.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_find_cbs.TextPaddingX = 0
        Me.btn_find_cbs.TextPaddingY = 0
        Me.btn_find_cbs.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_cbs, g.av(1018930072))
        '
        'btn_find_imc
        '
        Me.btn_find_imc.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_imc.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_imc.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_imc.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_imc.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_imc.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_imc.ButtonImageDisabled = CType(resources.GetObject(g.av(1018929954)), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageDown = CType(resources.GetObject(g.av(1018929931)), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageNormal = CType(resources.GetObject(g.av(1018930024)), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonImageOver = CType(resources.GetObject(g.av(1018930003)), System.Drawing.Bitmap)
        Me.btn_find_imc.ButtonShadowOffset = 0
        Me.btn_find_imc.ButtonStyleIsImage = True
        Me.btn_find_imc.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_find_imc.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_imc.IconImage = Nothing
        Me.btn_find_imc.IconPaddingX = 0
        Me.btn_find_imc.IconPaddingY = 0
        Me.btn_find_imc.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_find_imc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_imc.ImagePaddingX = 0
        Me.btn_find_imc.ImagePaddingY = 0
        Me.btn_find_imc.Location = New System.Drawing.Point(12, 189)
        Me.btn_find_imc.Name = g.av(1018929840)
        Me.btn_find_imc.Size = New System.Drawing.Size(116, 37)
        Me.btn_find_imc.SizeToLabel = False
        Me.btn_find_imc.TabIndex = 327
        Me.btn_find_imc.Text = g.av(1018845067)
        Me.btn_find_imc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_imc.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_find_imc.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_find_imc.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_find_imc.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_find_imc.TextPaddingX = 0
        Me.btn_find_imc.TextPaddingY = 0
        Me.btn_find_imc.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_imc, g.av(1018929797))
        '
        'btn_find_now
        '
        Me.btn_find_now.BackColor = System.Drawing.Color.Transparent
        Me.btn_find_now.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_now.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_find_now.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_find_now.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_find_now.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_find_now.ButtonImageDisabled = CType(resources.GetObject(g.av(1018890216)), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageDown = CType(resources.GetObject(g.av(1018890193)), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageNormal = CType(resources.GetObject(g.av(1018890038)), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonImageOver = CType(resources.GetObject(g.av(1018890009)), System.Drawing.Bitmap)
        Me.btn_find_now.ButtonShadowOffset = 0
        Me.btn_find_now.ButtonStyleIsImage = True
        Me.btn_find_now.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_find_now.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_now.IconImage = Nothing
        Me.btn_find_now.IconPaddingX = 0
        Me.btn_find_now.IconPaddingY = 0
        Me.btn_find_now.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_find_now.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_find_now.ImagePaddingX = 0
        Me.btn_find_now.ImagePaddingY = 0
        Me.btn_find_now.Location = New System.Drawing.Point(695, 205)
        Me.btn_find_now.Name = g.av(1018890110)
        Me.btn_find_now.Size = New System.Drawing.Size(116, 37)
        Me.btn_find_now.SizeToLabel = False
        Me.btn_find_now.TabIndex = 321
        Me.btn_find_now.Text = g.av(1018929873)
        Me.btn_find_now.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_find_now.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_find_now.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_find_now.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_find_now.TextColorNormal = System.Drawing.Color.LightCyan
        Me.btn_find_now.TextPaddingX = 0
        Me.btn_find_now.TextPaddingY = 0
        Me.btn_find_now.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_find_now, g.av(1018929698))
        '
        'lst_Results
        '
        Me.lst_Results.BackColor = System.Drawing.Color.Black
        Me.lst_Results.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lst_Results.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lst_Results.FormattingEnabled = True
        Me.lst_Results.ItemHeight = 14
        Me.lst_Results.Location = New System.Drawing.Point(6, 329)
        Me.lst_Results.Name = g.av(1018929676)
        Me.lst_Results.ScrollAlwaysVisible = True
        Me.lst_Results.Size = New System.Drawing.Size(841, 200)
        Me.lst_Results.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lst_Results, g.av(1018929762))
        '
        'cbo_thunderstorms
        '
        Me.cbo_thunderstorms.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_thunderstorms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_thunderstorms.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_thunderstorms.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_thunderstorms.FormattingEnabled = True
        Me.cbo_thunderstorms.Location = New System.Drawing.Point(99, 246)
        Me.cbo_thunderstorms.Name = g.av(1018929748)
        Me.cbo_thunderstorms.Size = New System.Drawing.Size(363, 21)
        Me.cbo_thunderstorms.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.cbo_thunderstorms, g.av(1018932652))
        '
        'cbo_cloud_ceiling
        '
        Me.cbo_cloud_ceiling.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_cloud_ceiling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_cloud_ceiling.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_cloud_ceiling.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_cloud_ceiling.FormattingEnabled = True
        Me.cbo_cloud_ceiling.Location = New System.Drawing.Point(99, 203)
        Me.cbo_cloud_ceiling.Name = g.av(1018932706)
        Me.cbo_cloud_ceiling.Size = New System.Drawing.Size(363, 21)
        Me.cbo_cloud_ceiling.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cbo_cloud_ceiling, g.av(1018932730))
        '
        'cbo_visibility
        '
        Me.cbo_visibility.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_visibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_visibility.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_visibility.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_visibility.FormattingEnabled = True
        Me.cbo_visibility.Location = New System.Drawing.Point(99, 160)
        Me.cbo_visibility.Name = g.av(1018932520)
        Me.cbo_visibility.Size = New System.Drawing.Size(363, 21)
        Me.cbo_visibility.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cbo_visibility, g.av(1018932483))
        '
        'cbo_wind_speed
        '
        Me.cbo_wind_speed.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_wind_speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_wind_speed.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_wind_speed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_wind_speed.FormattingEnabled = True
        Me.cbo_wind_speed.Location = New System.Drawing.Point(99, 117)
        Me.cbo_wind_speed.Name = g.av(1018932588)
        Me.cbo_wind_speed.Size = New System.Drawing.Size(363, 21)
        Me.cbo_wind_speed.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cbo_wind_speed, g.av(1018932551))
        '
        'cbo_precip_intensity
        '
        Me.cbo_precip_intensity.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_precip_intensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_precip_intensity.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_precip_intensity.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_precip_intensity.FormattingEnabled = True
        Me.cbo_precip_intensity.Location = New System.Drawing.Point(99, 74)
        Me.cbo_precip_intensity.Name = g.av(1018932400)
        Me.cbo_precip_intensity.Size = New System.Drawing.Size(363, 21)
        Me.cbo_precip_intensity.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cbo_precip_intensity, g.av(1018932365))
        '
        'cbo_precip_type
        '
        Me.cbo_precip_type.BackColor = System.Drawing.Color.SlateGray
        Me.cbo_precip_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_precip_type.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_precip_type.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.cbo_precip_type.FormattingEnabled = True
        Me.cbo_precip_type.Location = New System.Drawing.Point(99, 31)
        Me.cbo_precip_type.Name = g.av(1018932425)
        Me.cbo_precip_type.Size = New System.Drawing.Size(363, 21)
        Me.cbo_precip_type.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbo_precip_type, g.av(1018932259))
        '
        'txt_max_results
        '
        Me.txt_max_results.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_max_results.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_max_results.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_max_results.Location = New System.Drawing.Point(103, 63)
        Me.txt_max_results.Name = g.av(1018932244)
        Me.txt_max_results.Size = New System.Drawing.Size(77, 21)
        Me.txt_max_results.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txt_max_results, g.av(1018932334))
        '
        'txt_limit_to_id_prefix
        '
        Me.txt_limit_to_id_prefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_limit_to_id_prefix.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_limit_to_id_prefix.ForeColor = System.Drawing.Color.SlateGray
        Me.txt_limit_to_id_prefix.Location = New System.Drawing.Point(103, 31)
        Me.txt_limit_to_id_prefix.Name = g.av(1018933175)
        Me.txt_limit_to_id_prefix.Size = New System.Drawing.Size(77, 21)
        Me.txt_limit_to_id_prefix.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txt_limit_to_id_prefix, g.av(1018933138))
        '
        'btn_reset_filters
        '
        Me.btn_reset_filters.BackColor = System.Drawing.Color.Transparent
        Me.btn_reset_filters.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reset_filters.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_reset_filters.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_reset_filters.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reset_filters.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_reset_filters.ButtonImageDisabled = CType(resources.GetObject(g.av(1018933188)), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageDown = CType(resources.GetObject(g.av(1018933040)), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageNormal = CType(resources.GetObject(g.av(1018933016)), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonImageOver = CType(resources.GetObject(g.av(1018933062)), System.Drawing.Bitmap)
        Me.btn_reset_filters.ButtonShadowOffset = 0
        Me.btn_reset_filters.ButtonStyleIsImage = True
        Me.btn_reset_filters.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_reset_filters.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reset_filters.IconImage = Nothing
        Me.btn_reset_filters.IconPaddingX = 0
        Me.btn_reset_filters.IconPaddingY = 0
        Me.btn_reset_filters.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon48x48
        Me.btn_reset_filters.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reset_filters.ImagePaddingX = 0
        Me.btn_reset_filters.ImagePaddingY = 0
        Me.btn_reset_filters.Location = New System.Drawing.Point(33, 96)
        Me.btn_reset_filters.Name = g.av(1018932910)
        Me.btn_reset_filters.Size = New System.Drawing.Size(116, 26)
        Me.btn_reset_filters.SizeToLabel = False
        Me.btn_reset_filters.TabIndex = 323
        Me.btn_reset_filters.Text = g.av(1018932870)
        Me.btn_reset_filters.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_reset_filters.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_reset_filters.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_reset_filters.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_reset_filters.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_reset_filters.TextPaddingX = 0
        Me.btn_reset_filters.TextPaddingY = 0
        Me.btn_reset_filters.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_reset_filters, g.av(1018932882))
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btn_find_imc)
        Me.GroupBox1.Controls.Add(Me.btn_find_cbs)
        Me.GroupBox1.Controls.Add(Me.btn_find_snow)
        Me.GroupBox1.Controls.Add(Me.btn_find_rain)
        Me.GroupBox1.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox1.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox1.Name = g.av(1018875143)
        Me.GroupBox1.Size = New System.Drawing.Size(138, 300)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = g.av(1018932970)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cbo_thunderstorms)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.cbo_cloud_ceiling)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cbo_visibility)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cbo_wind_speed)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbo_precip_intensity)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cbo_precip_type)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox2.Location = New System.Drawing.Point(154, 3)
        Me.GroupBox2.Name = g.av(1018875854)
        Me.GroupBox2.Size = New System.Drawing.Size(498, 300)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = g.av(1018932985)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label9.Location = New System.Drawing.Point(6, 245)
        Me.Label9.Name = g.av(1018866189)
        Me.Label9.Size = New System.Drawing.Size(87, 23)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = g.av(1018932941)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label8.Location = New System.Drawing.Point(6, 202)
        Me.Label8.Name = g.av(1018866213)
        Me.Label8.Size = New System.Drawing.Size(87, 23)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = g.av(1018932768)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label7.Location = New System.Drawing.Point(6, 159)
        Me.Label7.Name = g.av(1018875766)
        Me.Label7.Size = New System.Drawing.Size(87, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = g.av(1018932795)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label6.Location = New System.Drawing.Point(6, 116)
        Me.Label6.Name = g.av(1018875245)
        Me.Label6.Size = New System.Drawing.Size(87, 23)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = g.av(1018932745)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label5.Location = New System.Drawing.Point(6, 73)
        Me.Label5.Name = g.av(1018874891)
        Me.Label5.Size = New System.Drawing.Size(87, 23)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = g.av(1018932767)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label4.Location = New System.Drawing.Point(6, 30)
        Me.Label4.Name = g.av(1018865720)
        Me.Label4.Size = New System.Drawing.Size(87, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = g.av(1018932855)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.txt_max_results)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.btn_reset_filters)
        Me.GroupBox3.Controls.Add(Me.txt_limit_to_id_prefix)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox3.Location = New System.Drawing.Point(662, 3)
        Me.GroupBox3.Name = g.av(1018913974)
        Me.GroupBox3.Size = New System.Drawing.Size(185, 134)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = g.av(1018835121)
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label11.Location = New System.Drawing.Point(4, 62)
        Me.Label11.Name = g.av(1018913329)
        Me.Label11.Size = New System.Drawing.Size(99, 23)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = g.av(1018932804)
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label10.Location = New System.Drawing.Point(4, 30)
        Me.Label10.Name = g.av(1018875700)
        Me.Label10.Size = New System.Drawing.Size(99, 23)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = g.av(1018932829)
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_message
        '
        Me.lbl_message.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_message.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_message.Location = New System.Drawing.Point(3, 544)
        Me.lbl_message.Name = g.av(1018931643)
        Me.lbl_message.Size = New System.Drawing.Size(839, 34)
        Me.lbl_message.TabIndex = 326
        Me.lbl_message.Text = g.av(1018931593)
        Me.lbl_message.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Wx_Finder_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject(g.av(1018865138)), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.lst_Results)
        Me.Controls.Add(Me.lbl_message)
        Me.Controls.Add(Me.btn_find_now)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Name = g.av(1018931706)
        Me.Size = New System.Drawing.Size(853, 599)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_find_imc As HiFiSimControls.HiFiButton
    Friend WithEvents btn_find_cbs As HiFiSimControls.HiFiButton
    Friend WithEvents btn_find_snow As HiFiSimControls.HiFiButton
    Friend WithEvents btn_find_rain As HiFiSimControls.HiFiButton
    Friend WithEvents cbo_precip_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbo_thunderstorms As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbo_cloud_ceiling As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbo_visibility As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbo_wind_speed As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbo_precip_intensity As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_limit_to_id_prefix As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_max_results As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_find_now As HiFiSimControls.HiFiButton
    Friend WithEvents btn_reset_filters As HiFiSimControls.HiFiButton
    Friend WithEvents lst_Results As System.Windows.Forms.ListBox
    Friend WithEvents lbl_message As System.Windows.Forms.Label

End Class
