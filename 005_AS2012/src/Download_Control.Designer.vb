<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Download_Control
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Download_Control))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.btn_Download = New HiFiSimControls.HiFiButton()
        Me.btn_delete_row = New HiFiSimControls.HiFiButton()
        Me.btn_add_row = New HiFiSimControls.HiFiButton()
        Me.btn_clear_rows = New HiFiSimControls.HiFiButton()
        Me.HiFiButton1 = New HiFiSimControls.HiFiButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_description = New System.Windows.Forms.Label()
        Me.dgDownload = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton2.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.ForeColor = System.Drawing.Color.White
        Me.RadioButton2.Location = New System.Drawing.Point(91, 98)
        Me.RadioButton2.Name = g.av(1018873605)
        Me.RadioButton2.Size = New System.Drawing.Size(119, 18)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = g.av(1018873626)
        Me.ToolTip1.SetToolTip(Me.RadioButton2, g.av(1018873712))
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.ForeColor = System.Drawing.Color.White
        Me.RadioButton1.Location = New System.Drawing.Point(91, 75)
        Me.RadioButton1.Name = g.av(1018873521)
        Me.RadioButton1.Size = New System.Drawing.Size(104, 18)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = g.av(1018873478)
        Me.ToolTip1.SetToolTip(Me.RadioButton1, g.av(1018873503))
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'btn_Download
        '
        Me.btn_Download.BackColor = System.Drawing.Color.Transparent
        Me.btn_Download.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Download.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Download.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Download.ButtonDefaultImage = CType(0, Short)
        Me.btn_Download.ButtonImageDisabled = CType(resources.GetObject(g.av(1018873598)), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageDown = CType(resources.GetObject(g.av(1018873383)), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageNormal = CType(resources.GetObject(g.av(1018873348)), System.Drawing.Bitmap)
        Me.btn_Download.ButtonImageOver = CType(resources.GetObject(g.av(1018873455)), System.Drawing.Bitmap)
        Me.btn_Download.ButtonShadowOffset = CType(0, Short)
        Me.btn_Download.ButtonStyleIsImage = True
        Me.btn_Download.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Download.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.IconImage = Nothing
        Me.btn_Download.IconPaddingX = 0
        Me.btn_Download.IconPaddingY = 0
        Me.btn_Download.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.btn_Download.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Download.ImagePaddingX = 0
        Me.btn_Download.ImagePaddingY = 0
        Me.btn_Download.Location = New System.Drawing.Point(703, 276)
        Me.btn_Download.Name = g.av(1018873420)
        Me.btn_Download.Size = New System.Drawing.Size(100, 26)
        Me.btn_Download.SizeToLabel = False
        Me.btn_Download.TabIndex = 276
        Me.btn_Download.Text = g.av(1018835142)
        Me.btn_Download.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Download.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Download.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Download.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Download.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Download.TextPaddingX = 0
        Me.btn_Download.TextPaddingY = 0
        Me.btn_Download.TextShadowOffset = CType(0, Short)
        Me.ToolTip1.SetToolTip(Me.btn_Download, g.av(1018872225))
        '
        'btn_delete_row
        '
        Me.btn_delete_row.BackColor = System.Drawing.Color.Transparent
        Me.btn_delete_row.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_row.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_delete_row.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_delete_row.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_row.ButtonDefaultImage = CType(0, Short)
        Me.btn_delete_row.ButtonImageDisabled = CType(resources.GetObject(g.av(1018872214)), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageDown = CType(resources.GetObject(g.av(1018872317)), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageNormal = CType(resources.GetObject(g.av(1018872096)), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonImageOver = CType(resources.GetObject(g.av(1018872073)), System.Drawing.Bitmap)
        Me.btn_delete_row.ButtonShadowOffset = CType(0, Short)
        Me.btn_delete_row.ButtonStyleIsImage = True
        Me.btn_delete_row.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_delete_row.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_row.IconImage = Nothing
        Me.btn_delete_row.IconPaddingX = 0
        Me.btn_delete_row.IconPaddingY = 0
        Me.btn_delete_row.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.btn_delete_row.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_row.ImagePaddingX = 0
        Me.btn_delete_row.ImagePaddingY = 0
        Me.btn_delete_row.Location = New System.Drawing.Point(464, 276)
        Me.btn_delete_row.Name = g.av(1018872172)
        Me.btn_delete_row.Size = New System.Drawing.Size(100, 26)
        Me.btn_delete_row.SizeToLabel = False
        Me.btn_delete_row.TabIndex = 278
        Me.btn_delete_row.Text = g.av(1018872135)
        Me.btn_delete_row.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_delete_row.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_delete_row.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_delete_row.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_delete_row.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_delete_row.TextPaddingX = 0
        Me.btn_delete_row.TextPaddingY = 0
        Me.btn_delete_row.TextShadowOffset = CType(0, Short)
        Me.ToolTip1.SetToolTip(Me.btn_delete_row, g.av(1018872150))
        '
        'btn_add_row
        '
        Me.btn_add_row.BackColor = System.Drawing.Color.Transparent
        Me.btn_add_row.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_add_row.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_add_row.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_add_row.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_add_row.ButtonDefaultImage = CType(0, Short)
        Me.btn_add_row.ButtonImageDisabled = CType(resources.GetObject(g.av(1018871980)), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageDown = CType(resources.GetObject(g.av(1018871958)), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageNormal = CType(resources.GetObject(g.av(1018872052)), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonImageOver = CType(resources.GetObject(g.av(1018872024)), System.Drawing.Bitmap)
        Me.btn_add_row.ButtonShadowOffset = CType(0, Short)
        Me.btn_add_row.ButtonStyleIsImage = True
        Me.btn_add_row.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_add_row.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_add_row.IconImage = Nothing
        Me.btn_add_row.IconPaddingX = 0
        Me.btn_add_row.IconPaddingY = 0
        Me.btn_add_row.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.btn_add_row.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_add_row.ImagePaddingX = 0
        Me.btn_add_row.ImagePaddingY = 0
        Me.btn_add_row.Location = New System.Drawing.Point(345, 276)
        Me.btn_add_row.Name = g.av(1018871870)
        Me.btn_add_row.Size = New System.Drawing.Size(100, 26)
        Me.btn_add_row.SizeToLabel = False
        Me.btn_add_row.TabIndex = 280
        Me.btn_add_row.Text = g.av(1018871820)
        Me.btn_add_row.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_add_row.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_add_row.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_add_row.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_add_row.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_add_row.TextPaddingX = 0
        Me.btn_add_row.TextPaddingY = 0
        Me.btn_add_row.TextShadowOffset = CType(0, Short)
        Me.ToolTip1.SetToolTip(Me.btn_add_row, g.av(1018871838))
        '
        'btn_clear_rows
        '
        Me.btn_clear_rows.BackColor = System.Drawing.Color.Transparent
        Me.btn_clear_rows.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_clear_rows.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_clear_rows.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_clear_rows.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_clear_rows.ButtonDefaultImage = CType(0, Short)
        Me.btn_clear_rows.ButtonImageDisabled = CType(resources.GetObject(g.av(1018871922)), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageDown = CType(resources.GetObject(g.av(1018871897)), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageNormal = CType(resources.GetObject(g.av(1018872764)), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonImageOver = CType(resources.GetObject(g.av(1018872805)), System.Drawing.Bitmap)
        Me.btn_clear_rows.ButtonShadowOffset = CType(0, Short)
        Me.btn_clear_rows.ButtonStyleIsImage = True
        Me.btn_clear_rows.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_clear_rows.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_clear_rows.IconImage = Nothing
        Me.btn_clear_rows.IconPaddingX = 0
        Me.btn_clear_rows.IconPaddingY = 0
        Me.btn_clear_rows.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.btn_clear_rows.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_clear_rows.ImagePaddingX = 0
        Me.btn_clear_rows.ImagePaddingY = 0
        Me.btn_clear_rows.Location = New System.Drawing.Point(582, 276)
        Me.btn_clear_rows.Name = g.av(1018872776)
        Me.btn_clear_rows.Size = New System.Drawing.Size(100, 26)
        Me.btn_clear_rows.SizeToLabel = False
        Me.btn_clear_rows.TabIndex = 282
        Me.btn_clear_rows.Text = g.av(1018845100)
        Me.btn_clear_rows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_clear_rows.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_clear_rows.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_clear_rows.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_clear_rows.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_clear_rows.TextPaddingX = 0
        Me.btn_clear_rows.TextPaddingY = 0
        Me.btn_clear_rows.TextShadowOffset = CType(0, Short)
        Me.ToolTip1.SetToolTip(Me.btn_clear_rows, g.av(1018872611))
        '
        'HiFiButton1
        '
        Me.HiFiButton1.BackColor = System.Drawing.Color.Transparent
        Me.HiFiButton1.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HiFiButton1.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.HiFiButton1.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonDefaultImage = CType(0, Short)
        Me.HiFiButton1.ButtonImageDisabled = CType(resources.GetObject(g.av(1018866143)), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageDown = CType(resources.GetObject(g.av(1018865921)), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageNormal = CType(resources.GetObject(g.av(1018866023)), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageOver = CType(resources.GetObject(g.av(1018865995)), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonShadowOffset = CType(0, Short)
        Me.HiFiButton1.ButtonStyleIsImage = True
        Me.HiFiButton1.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiFiButton1.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.IconImage = Nothing
        Me.HiFiButton1.IconPaddingX = 0
        Me.HiFiButton1.IconPaddingY = 0
        Me.HiFiButton1.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.HiFiButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.ImagePaddingX = 0
        Me.HiFiButton1.ImagePaddingY = 0
        Me.HiFiButton1.Location = New System.Drawing.Point(570, 102)
        Me.HiFiButton1.Name = g.av(1018865833)
        Me.HiFiButton1.Size = New System.Drawing.Size(116, 37)
        Me.HiFiButton1.SizeToLabel = False
        Me.HiFiButton1.TabIndex = 287
        Me.HiFiButton1.Text = g.av(1018872630)
        Me.HiFiButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton1.TextColorDefault = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.HiFiButton1.TextColorHover = System.Drawing.Color.LightCyan
        Me.HiFiButton1.TextColorNormal = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextPaddingX = 0
        Me.HiFiButton1.TextPaddingY = 0
        Me.HiFiButton1.TextShadowOffset = CType(0, Short)
        Me.ToolTip1.SetToolTip(Me.HiFiButton1, g.av(1018872578))
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton4.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.ForeColor = System.Drawing.Color.White
        Me.RadioButton4.Location = New System.Drawing.Point(478, 137)
        Me.RadioButton4.Name = g.av(1018872697)
        Me.RadioButton4.Size = New System.Drawing.Size(51, 18)
        Me.RadioButton4.TabIndex = 292
        Me.RadioButton4.Text = g.av(1018858778)
        Me.ToolTip1.SetToolTip(Me.RadioButton4, g.av(1018872654))
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.ForeColor = System.Drawing.Color.White
        Me.RadioButton3.Location = New System.Drawing.Point(401, 137)
        Me.RadioButton3.Name = g.av(1018872485)
        Me.RadioButton3.Size = New System.Drawing.Size(47, 18)
        Me.RadioButton3.TabIndex = 291
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = g.av(1018872506)
        Me.ToolTip1.SetToolTip(Me.RadioButton3, g.av(1018872448))
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.White
        Me.ComboBox2.ForeColor = System.Drawing.Color.SlateGray
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {g.av(1018842983), g.av(1018872473), g.av(1018854776), g.av(1018823561), g.av(1018872544), g.av(1018872559), g.av(1018872566), g.av(1018872573), g.av(1018872516), g.av(1018872531), g.av(1018872538), g.av(1018872353)})
        Me.ComboBox2.Location = New System.Drawing.Point(478, 110)
        Me.ComboBox2.Name = g.av(1018872360)
        Me.ComboBox2.Size = New System.Drawing.Size(48, 22)
        Me.ComboBox2.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.ComboBox2, g.av(1018872376))
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.White
        Me.ComboBox1.ForeColor = System.Drawing.Color.SlateGray
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {g.av(1018842983), g.av(1018872344), g.av(1018843108), g.av(1018843123), g.av(1018872423), g.av(1018872473), g.av(1018843130), g.av(1018843073), g.av(1018872430), g.av(1018872437), g.av(1018854776), g.av(1018872444), g.av(1018842924), g.av(1018842939), g.av(1018872395), g.av(1018823561), g.av(1018872402), g.av(1018872409), g.av(1018875296), g.av(1018875311), g.av(1018872544), g.av(1018875318), g.av(1018875325), g.av(1018875268)})
        Me.ComboBox1.Location = New System.Drawing.Point(401, 110)
        Me.ComboBox1.Name = g.av(1018875283)
        Me.ComboBox1.Size = New System.Drawing.Size(48, 22)
        Me.ComboBox1.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.ComboBox1, g.av(1018875363))
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarForeColor = System.Drawing.Color.White
        Me.DateTimePicker1.CalendarMonthBackground = System.Drawing.Color.Gray
        Me.DateTimePicker1.CalendarTitleForeColor = System.Drawing.Color.White
        Me.DateTimePicker1.CalendarTrailingForeColor = System.Drawing.Color.Gray
        Me.DateTimePicker1.Location = New System.Drawing.Point(128, 110)
        Me.DateTimePicker1.Name = g.av(1018875389)
        Me.DateTimePicker1.Size = New System.Drawing.Size(242, 20)
        Me.DateTimePicker1.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.DateTimePicker1, g.av(1018875351))
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Location = New System.Drawing.Point(76, 28)
        Me.Label3.Name = g.av(1018865690)
        Me.Label3.Size = New System.Drawing.Size(663, 46)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = resources.GetString(g.av(1018875185))
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl_description)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.btn_clear_rows)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.btn_add_row)
        Me.GroupBox1.Controls.Add(Me.dgDownload)
        Me.GroupBox1.Controls.Add(Me.btn_Download)
        Me.GroupBox1.Controls.Add(Me.btn_delete_row)
        Me.GroupBox1.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox1.Location = New System.Drawing.Point(14, 259)
        Me.GroupBox1.Name = g.av(1018875143)
        Me.GroupBox1.Size = New System.Drawing.Size(824, 319)
        Me.GroupBox1.TabIndex = 272
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = g.av(1018875159)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Silver
        Me.Label6.Location = New System.Drawing.Point(349, 234)
        Me.Label6.Name = g.av(1018875245)
        Me.Label6.Size = New System.Drawing.Size(454, 46)
        Me.Label6.TabIndex = 286
        Me.Label6.Text = g.av(1018875256)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Silver
        Me.Label5.Location = New System.Drawing.Point(15, 22)
        Me.Label5.Name = g.av(1018874891)
        Me.Label5.Size = New System.Drawing.Size(326, 46)
        Me.Label5.TabIndex = 285
        Me.Label5.Text = g.av(1018874902)
        '
        'lbl_description
        '
        Me.lbl_description.BackColor = System.Drawing.Color.Transparent
        Me.lbl_description.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_description.ForeColor = System.Drawing.Color.Silver
        Me.lbl_description.Location = New System.Drawing.Point(15, 129)
        Me.lbl_description.Name = g.av(1018875877)
        Me.lbl_description.Size = New System.Drawing.Size(311, 151)
        Me.lbl_description.TabIndex = 0
        Me.lbl_description.Text = g.av(1018874891)
        '
        'dgDownload
        '
        Me.dgDownload.BackgroundColor = System.Drawing.Color.Black
        Me.dgDownload.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgDownload.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.LightSkyBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDownload.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDownload.Location = New System.Drawing.Point(348, 20)
        Me.dgDownload.MultiSelect = False
        Me.dgDownload.Name = g.av(1018875903)
        Me.dgDownload.RowTemplate.Height = 24
        Me.dgDownload.Size = New System.Drawing.Size(451, 211)
        Me.dgDownload.TabIndex = 275
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox2.Controls.Add(Me.HiFiButton1)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ComboBox2)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.GroupBox2.Location = New System.Drawing.Point(14, 28)
        Me.GroupBox2.Name = g.av(1018875854)
        Me.GroupBox2.Size = New System.Drawing.Size(824, 190)
        Me.GroupBox2.TabIndex = 284
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = g.av(1018875870)
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label10.Location = New System.Drawing.Point(475, 91)
        Me.Label10.Name = g.av(1018875700)
        Me.Label10.Size = New System.Drawing.Size(47, 16)
        Me.Label10.TabIndex = 290
        Me.Label10.Text = g.av(1018875654)
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label9.Location = New System.Drawing.Point(398, 91)
        Me.Label9.Name = g.av(1018866189)
        Me.Label9.Size = New System.Drawing.Size(47, 16)
        Me.Label9.TabIndex = 289
        Me.Label9.Text = g.av(1018875665)
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font(g.av(1018835022), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label8.Location = New System.Drawing.Point(125, 91)
        Me.Label8.Name = g.av(1018866213)
        Me.Label8.Size = New System.Drawing.Size(58, 16)
        Me.Label8.TabIndex = 288
        Me.Label8.Text = g.av(1018875678)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Black
        Me.Label7.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Location = New System.Drawing.Point(459, 113)
        Me.Label7.Name = g.av(1018875766)
        Me.Label7.Size = New System.Drawing.Size(10, 16)
        Me.Label7.TabIndex = 287
        Me.Label7.Text = g.av(1018848074)
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Download_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject(g.av(1018865138)), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font(g.av(1018875755), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = g.av(1018875713)
        Me.Size = New System.Drawing.Size(853, 599)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgDownload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents dgDownload As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Download As HiFiSimControls.HiFiButton
    Friend WithEvents btn_delete_row As HiFiSimControls.HiFiButton
    Friend WithEvents btn_add_row As HiFiSimControls.HiFiButton
    Friend WithEvents btn_clear_rows As HiFiSimControls.HiFiButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_description As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton

End Class
