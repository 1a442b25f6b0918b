Partial Class Briefing_Control
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Briefing_Control))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RefreshImages = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button_Load = New HiFiSimControls.HiFiButton()
        Me.Button_Save = New HiFiSimControls.HiFiButton()
        Me.Button_Clear = New HiFiSimControls.HiFiButton()
        Me.Button_Buddy = New HiFiSimControls.HiFiButton()
        Me.Button_Merge = New HiFiSimControls.HiFiButton()
        Me.Button_Send = New HiFiSimControls.HiFiButton()
        Me.Button_Print = New HiFiSimControls.HiFiButton()
        Me.Button_Import = New HiFiSimControls.HiFiButton()
        Me.Button_Delete = New HiFiSimControls.HiFiButton()
        Me.Button_Add = New HiFiSimControls.HiFiButton()
        Me.Button_Edit = New HiFiSimControls.HiFiButton()
        Me.Label_CallSign = New System.Windows.Forms.Label()
        Me.Label_Chocks = New System.Windows.Forms.Label()
        Me.Label_Altitude = New System.Windows.Forms.Label()
        Me.Label_RouteText = New System.Windows.Forms.Label()
        Me.PrintForm2 = New System.Drawing.Printing.PrintDocument()
        Me.PrintForm1 = New System.Drawing.Printing.PrintDocument()
        Me.Label_Attack = New System.Windows.Forms.Label()
        Me.Label_Pressure = New System.Windows.Forms.Label()
        Me.Label_Wind = New System.Windows.Forms.Label()
        Me.RouteInstructions = New System.Windows.Forms.RichTextBox()
        Me.dataGridView = New System.Windows.Forms.DataGridView()
        Me.Label_Engine = New System.Windows.Forms.Label()
        Me.Label_FlightPlan = New System.Windows.Forms.Label()
        Me.Label_PlanServices = New System.Windows.Forms.Label()
        Me.Label_Weight = New System.Windows.Forms.Label()
        Me.Label_Fuel = New System.Windows.Forms.Label()
        Me.timer_BumpFlightStatus = New System.Windows.Forms.Timer(Me.components)
        Me.timer_Activity = New System.Windows.Forms.Timer(Me.components)
        Me.Check_WindProfile = New System.Windows.Forms.CheckBox()
        CType(Me.dataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Load
        '
        Me.Button_Load.BackColor = System.Drawing.Color.Transparent
        Me.Button_Load.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Load.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Load.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Load.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Load.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Load.ButtonImageDisabled = CType(resources.GetObject("Button_Load.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Load.ButtonImageDown = CType(resources.GetObject("Button_Load.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Load.ButtonImageNormal = CType(resources.GetObject("Button_Load.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Load.ButtonImageOver = CType(resources.GetObject("Button_Load.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Load.ButtonShadowOffset = 0
        Me.Button_Load.ButtonStyleIsImage = True
        Me.Button_Load.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Load.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Load.IconImage = Nothing
        Me.Button_Load.IconPaddingX = 0
        Me.Button_Load.IconPaddingY = 0
        Me.Button_Load.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Load.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Load.ImagePaddingX = 0
        Me.Button_Load.ImagePaddingY = 0
        Me.Button_Load.Location = New System.Drawing.Point(62, 11)
        Me.Button_Load.Name = "Button_Load"
        Me.Button_Load.Size = New System.Drawing.Size(116, 48)
        Me.Button_Load.SizeToLabel = False
        Me.Button_Load.TabIndex = 316
        Me.Button_Load.Text = "L O A D"
        Me.Button_Load.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Load.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Load.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Load.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Load.TextColorNormal = System.Drawing.Color.LightCyan
        Me.Button_Load.TextPaddingX = 0
        Me.Button_Load.TextPaddingY = 0
        Me.Button_Load.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Load, "Click to open the 'LOAD' funtion.")
        '
        'Button_Save
        '
        Me.Button_Save.BackColor = System.Drawing.Color.Transparent
        Me.Button_Save.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Save.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Save.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Save.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Save.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Save.ButtonImageDisabled = CType(resources.GetObject("Button_Save.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Save.ButtonImageDown = CType(resources.GetObject("Button_Save.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Save.ButtonImageNormal = CType(resources.GetObject("Button_Save.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Save.ButtonImageOver = CType(resources.GetObject("Button_Save.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Save.ButtonShadowOffset = 0
        Me.Button_Save.ButtonStyleIsImage = True
        Me.Button_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Save.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Save.IconImage = Nothing
        Me.Button_Save.IconPaddingX = 0
        Me.Button_Save.IconPaddingY = 0
        Me.Button_Save.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Save.ImagePaddingX = 0
        Me.Button_Save.ImagePaddingY = 0
        Me.Button_Save.Location = New System.Drawing.Point(673, 554)
        Me.Button_Save.Name = "Button_Save"
        Me.Button_Save.Size = New System.Drawing.Size(116, 37)
        Me.Button_Save.SizeToLabel = False
        Me.Button_Save.TabIndex = 318
        Me.Button_Save.Text = "SAVE"
        Me.Button_Save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Save.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Save.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Save.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Save.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Save.TextPaddingX = 0
        Me.Button_Save.TextPaddingY = 0
        Me.Button_Save.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Save, "Press to SAVE the flight plan and briefing to disk.")
        '
        'Button_Add
        '
        Me.Button_Add.BackColor = System.Drawing.Color.Transparent
        Me.Button_Add.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Add.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Add.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Add.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Add.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Add.ButtonImageDisabled = CType(resources.GetObject("Button_Add.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Add.ButtonImageDown = CType(resources.GetObject("Button_Add.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Add.ButtonImageNormal = CType(resources.GetObject("Button_Add.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Add.ButtonImageOver = CType(resources.GetObject("Button_Add.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Add.ButtonShadowOffset = 0
        Me.Button_Add.ButtonStyleIsImage = True
        Me.Button_Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Add.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Add.IconImage = Nothing
        Me.Button_Add.IconPaddingX = 0
        Me.Button_Add.IconPaddingY = 0
        Me.Button_Add.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Add.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Add.ImagePaddingX = 0
        Me.Button_Add.ImagePaddingY = 0
        Me.Button_Add.Location = New System.Drawing.Point(671, 756)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(116, 37)
        Me.Button_Add.SizeToLabel = False
        Me.Button_Add.TabIndex = 320
        Me.Button_Add.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Add.TextColorDefault = System.Drawing.Color.Black
        Me.Button_Add.TextColorDisabled = System.Drawing.Color.White
        Me.Button_Add.TextColorHover = System.Drawing.Color.Gray
        Me.Button_Add.TextColorNormal = System.Drawing.Color.Black
        Me.Button_Add.TextPaddingX = 0
        Me.Button_Add.TextPaddingY = 0
        Me.Button_Add.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Add, resources.GetString("Button_Add.ToolTip"))
        Me.Button_Add.Visible = False
        '
        'Button_Clear
        '
        Me.Button_Clear.BackColor = System.Drawing.Color.Transparent
        Me.Button_Clear.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Clear.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Clear.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Clear.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Clear.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Clear.ButtonImageDisabled = CType(resources.GetObject("Button_Clear.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Clear.ButtonImageDown = CType(resources.GetObject("Button_Clear.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Clear.ButtonImageNormal = CType(resources.GetObject("Button_Clear.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Clear.ButtonImageOver = CType(resources.GetObject("Button_Clear.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Clear.ButtonShadowOffset = 0
        Me.Button_Clear.ButtonStyleIsImage = True
        Me.Button_Clear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Clear.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Clear.IconImage = Nothing
        Me.Button_Clear.IconPaddingX = 0
        Me.Button_Clear.IconPaddingY = 0
        Me.Button_Clear.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Clear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Clear.ImagePaddingX = 0
        Me.Button_Clear.ImagePaddingY = 0
        Me.Button_Clear.Location = New System.Drawing.Point(306, 554)
        Me.Button_Clear.Name = "Button_Clear"
        Me.Button_Clear.Size = New System.Drawing.Size(116, 37)
        Me.Button_Clear.SizeToLabel = False
        Me.Button_Clear.TabIndex = 322
        Me.Button_Clear.Text = "CLEAR"
        Me.Button_Clear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Clear.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Clear.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Clear.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Clear.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Clear.TextPaddingX = 0
        Me.Button_Clear.TextPaddingY = 0
        Me.Button_Clear.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Clear, "Press to clear the screen.")
        '
        'Button_Buddy
        '
        Me.Button_Buddy.BackColor = System.Drawing.Color.Transparent
        Me.Button_Buddy.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Buddy.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Buddy.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Buddy.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Buddy.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Buddy.ButtonImageDisabled = CType(resources.GetObject("Button_Buddy.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Buddy.ButtonImageDown = CType(resources.GetObject("Button_Buddy.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Buddy.ButtonImageNormal = CType(resources.GetObject("Button_Buddy.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Buddy.ButtonImageOver = CType(resources.GetObject("Button_Buddy.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Buddy.ButtonShadowOffset = 0
        Me.Button_Buddy.ButtonStyleIsImage = True
        Me.Button_Buddy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Buddy.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Buddy.IconImage = Nothing
        Me.Button_Buddy.IconPaddingX = 0
        Me.Button_Buddy.IconPaddingY = 0
        Me.Button_Buddy.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Buddy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Buddy.ImagePaddingX = 0
        Me.Button_Buddy.ImagePaddingY = 0
        Me.Button_Buddy.Location = New System.Drawing.Point(183, 554)
        Me.Button_Buddy.Name = "Button_Buddy"
        Me.Button_Buddy.Size = New System.Drawing.Size(116, 37)
        Me.Button_Buddy.SizeToLabel = False
        Me.Button_Buddy.TabIndex = 324
        Me.Button_Buddy.Text = "BUDDY"
        Me.Button_Buddy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Buddy.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Buddy.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Buddy.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Buddy.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Buddy.TextPaddingX = 0
        Me.Button_Buddy.TextPaddingY = 0
        Me.Button_Buddy.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Buddy, "Click to open the 'BUDDY' function.")
        '
        'Button_Merge
        '
        Me.Button_Merge.BackColor = System.Drawing.Color.Transparent
        Me.Button_Merge.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Merge.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Merge.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Merge.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Merge.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Merge.ButtonImageDisabled = CType(resources.GetObject("Button_Merge.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Merge.ButtonImageDown = CType(resources.GetObject("Button_Merge.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Merge.ButtonImageNormal = CType(resources.GetObject("Button_Merge.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Merge.ButtonImageOver = CType(resources.GetObject("Button_Merge.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Merge.ButtonShadowOffset = 0
        Me.Button_Merge.ButtonStyleIsImage = True
        Me.Button_Merge.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Merge.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Merge.IconImage = Nothing
        Me.Button_Merge.IconPaddingX = 0
        Me.Button_Merge.IconPaddingY = 0
        Me.Button_Merge.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Merge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Merge.ImagePaddingX = 0
        Me.Button_Merge.ImagePaddingY = 0
        Me.Button_Merge.Location = New System.Drawing.Point(428, 554)
        Me.Button_Merge.Name = "Button_Merge"
        Me.Button_Merge.Size = New System.Drawing.Size(116, 37)
        Me.Button_Merge.SizeToLabel = False
        Me.Button_Merge.TabIndex = 326
        Me.Button_Merge.Text = "MERGE"
        Me.Button_Merge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Merge.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Merge.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Merge.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Merge.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Merge.TextPaddingX = 0
        Me.Button_Merge.TextPaddingY = 0
        Me.Button_Merge.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Merge, "BRIEFING OPTIONS:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This will merge the imported text into the present script" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """This is the script that is running a flight.""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                """THIS WORKS WITH PLAN Mission BRIEFING only""... or ""FORM""..., and must follow specific formatting requirements as set out in the form [COMMAND OPTIONS] documentation.")
        '
        'Button_Send
        '
        Me.Button_Send.BackColor = System.Drawing.Color.Transparent
        Me.Button_Send.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Send.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Send.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Send.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Send.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Send.ButtonImageDisabled = CType(resources.GetObject("Button_Send.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Send.ButtonImageDown = CType(resources.GetObject("Button_Send.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Send.ButtonImageNormal = CType(resources.GetObject("Button_Send.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Send.ButtonImageOver = CType(resources.GetObject("Button_Send.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Send.ButtonShadowOffset = 0
        Me.Button_Send.ButtonStyleIsImage = True
        Me.Button_Send.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Send.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Send.IconImage = Nothing
        Me.Button_Send.IconPaddingX = 0
        Me.Button_Send.IconPaddingY = 0
        Me.Button_Send.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Send.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Send.ImagePaddingX = 0
        Me.Button_Send.ImagePaddingY = 0
        Me.Button_Send.Location = New System.Drawing.Point(671, 720)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(116, 37)
        Me.Button_Send.SizeToLabel = False
        Me.Button_Send.TabIndex = 328
        Me.Button_Send.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Send.TextColorDefault = System.Drawing.Color.Black
        Me.Button_Send.TextColorDisabled = System.Drawing.Color.White
        Me.Button_Send.TextColorHover = System.Drawing.Color.Gray
        Me.Button_Send.TextColorNormal = System.Drawing.Color.Black
        Me.Button_Send.TextPaddingX = 0
        Me.Button_Send.TextPaddingY = 0
        Me.Button_Send.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Send, "This Button SENDS the BRIEFING to a buddy.")
        Me.Button_Send.Visible = False
        '
        'Button_Print
        '
        Me.Button_Print.BackColor = System.Drawing.Color.Transparent
        Me.Button_Print.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Print.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Print.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Print.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Print.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Print.ButtonImageDisabled = CType(resources.GetObject("Button_Print.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Print.ButtonImageDown = CType(resources.GetObject("Button_Print.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Print.ButtonImageNormal = CType(resources.GetObject("Button_Print.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Print.ButtonImageOver = CType(resources.GetObject("Button_Print.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Print.ButtonShadowOffset = 0
        Me.Button_Print.ButtonStyleIsImage = True
        Me.Button_Print.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Print.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Print.IconImage = Nothing
        Me.Button_Print.IconPaddingX = 0
        Me.Button_Print.IconPaddingY = 0
        Me.Button_Print.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Print.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Print.ImagePaddingX = 0
        Me.Button_Print.ImagePaddingY = 0
        Me.Button_Print.Location = New System.Drawing.Point(65, 295)
        Me.Button_Print.Name = "Button_Print"
        Me.Button_Print.Size = New System.Drawing.Size(116, 24)
        Me.Button_Print.SizeToLabel = False
        Me.Button_Print.TabIndex = 331
        Me.Button_Print.Text = "PRINT ROUTE"
        Me.Button_Print.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Print.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Print.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Print.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Print.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Print.TextPaddingX = 0
        Me.Button_Print.TextPaddingY = 0
        Me.Button_Print.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Print, "Print the information displayed in the SCREEN directly to your printer via a PART" & _
                "IAL SCREEN OVERLAY (PREVIEW) of the REPORT." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To select which REPO" & _
                "RT use the CONFIG panel to ACTIVATE the REPORT and then RESTART.")
        '
        'Button_Edit
        '
        Me.Button_Edit.BackColor = System.Drawing.Color.Transparent
        Me.Button_Edit.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Edit.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Edit.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Edit.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Edit.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Edit.ButtonImageDisabled = CType(resources.GetObject("Button_Edit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Edit.ButtonImageDown = CType(resources.GetObject("Button_Edit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Edit.ButtonImageNormal = CType(resources.GetObject("Button_Edit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Edit.ButtonImageOver = CType(resources.GetObject("Button_Edit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Edit.ButtonShadowOffset = 0
        Me.Button_Edit.ButtonStyleIsImage = True
        Me.Button_Edit.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Edit.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Edit.IconImage = Nothing
        Me.Button_Edit.IconPaddingX = 0
        Me.Button_Edit.IconPaddingY = 0
        Me.Button_Edit.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Edit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Edit.ImagePaddingX = 0
        Me.Button_Edit.ImagePaddingY = 0
        Me.Button_Edit.Location = New System.Drawing.Point(187, 295)
        Me.Button_Edit.Name = "Button_Edit"
        Me.Button_Edit.Size = New System.Drawing.Size(116, 24)
        Me.Button_Edit.SizeToLabel = False
        Me.Button_Edit.TabIndex = 332
        Me.Button_Edit.Text = "EDIT ROUTE"
        Me.Button_Edit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Edit.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Edit.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Edit.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Edit.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Edit.TextPaddingX = 0
        Me.Button_Edit.TextPaddingY = 0
        Me.Button_Edit.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Edit, "EDIT flight plan, and create new plans.")
        '
        'Button_Import
        '
        Me.Button_Import.BackColor = System.Drawing.Color.Transparent
        Me.Button_Import.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Import.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Import.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Import.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Import.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Import.ButtonImageDisabled = CType(resources.GetObject("Button_Import.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Import.ButtonImageDown = CType(resources.GetObject("Button_Import.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Import.ButtonImageNormal = CType(resources.GetObject("Button_Import.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Import.ButtonImageOver = CType(resources.GetObject("Button_Import.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Import.ButtonShadowOffset = 0
        Me.Button_Import.ButtonStyleIsImage = True
        Me.Button_Import.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Import.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Import.IconImage = Nothing
        Me.Button_Import.IconPaddingX = 0
        Me.Button_Import.IconPaddingY = 0
        Me.Button_Import.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Import.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Import.ImagePaddingX = 0
        Me.Button_Import.ImagePaddingY = 0
        Me.Button_Import.Location = New System.Drawing.Point(550, 554)
        Me.Button_Import.Name = "Button_Import"
        Me.Button_Import.Size = New System.Drawing.Size(116, 37)
        Me.Button_Import.SizeToLabel = False
        Me.Button_Import.TabIndex = 333
        Me.Button_Import.Text = "IMPORT"
        Me.Button_Import.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Import.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Import.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Import.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Import.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Import.TextPaddingX = 0
        Me.Button_Import.TextPaddingY = 0
        Me.Button_Import.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Import, "Press to IMPORT a flight plan from BUDDY within the universe, the transfer has a " & _
                "3 to 5 minute delay (RESTART REQUIRED).")
        '
        'Button_Delete
        '
        Me.Button_Delete.BackColor = System.Drawing.Color.Black
        Me.Button_Delete.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Delete.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button_Delete.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button_Delete.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button_Delete.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.Button_Delete.ButtonImageDisabled = CType(resources.GetObject("Button_Delete.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button_Delete.ButtonImageDown = CType(resources.GetObject("Button_Delete.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button_Delete.ButtonImageNormal = CType(resources.GetObject("Button_Delete.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button_Delete.ButtonImageOver = CType(resources.GetObject("Button_Delete.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button_Delete.ButtonShadowOffset = 0
        Me.Button_Delete.ButtonStyleIsImage = True
        Me.Button_Delete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Delete.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Delete.IconImage = Nothing
        Me.Button_Delete.IconPaddingX = 0
        Me.Button_Delete.IconPaddingY = 0
        Me.Button_Delete.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size48x48
        Me.Button_Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button_Delete.ImagePaddingX = 0
        Me.Button_Delete.ImagePaddingY = 0
        Me.Button_Delete.Location = New System.Drawing.Point(61, 554)
        Me.Button_Delete.Name = "Button_Delete"
        Me.Button_Delete.Size = New System.Drawing.Size(116, 37)
        Me.Button_Delete.SizeToLabel = False
        Me.Button_Delete.TabIndex = 334
        Me.Button_Delete.Text = "DELETE"
        Me.Button_Delete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button_Delete.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button_Delete.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button_Delete.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button_Delete.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button_Delete.TextPaddingX = 0
        Me.Button_Delete.TextPaddingY = 0
        Me.Button_Delete.TextShadowOffset = 0
        Me.RefreshImages.SetToolTip(Me.Button_Delete, "This Button DELETES the BRIEFING.")
        '
        'Label_CallSign
        '
        Me.Label_CallSign.BackColor = System.Drawing.Color.Transparent
        Me.Label_CallSign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_CallSign.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_CallSign.Location = New System.Drawing.Point(461, 46)
        Me.Label_CallSign.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_CallSign.Name = "Label_CallSign"
        Me.Label_CallSign.Size = New System.Drawing.Size(87, 19)
        Me.Label_CallSign.TabIndex = 83
        Me.Label_CallSign.Text = "Chocks ON"
        Me.Label_CallSign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Chocks
        '
        Me.Label_Chocks.BackColor = System.Drawing.Color.Transparent
        Me.Label_Chocks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Chocks.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Chocks.Location = New System.Drawing.Point(204, 46)
        Me.Label_Chocks.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Chocks.Name = "Label_Chocks"
        Me.Label_Chocks.Size = New System.Drawing.Size(107, 19)
        Me.Label_Chocks.TabIndex = 82
        Me.Label_Chocks.Text = "Chocks ON"
        Me.Label_Chocks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Altitude
        '
        Me.Label_Altitude.BackColor = System.Drawing.Color.Transparent
        Me.Label_Altitude.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Altitude.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Altitude.Location = New System.Drawing.Point(202, 27)
        Me.Label_Altitude.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Altitude.Name = "Label_Altitude"
        Me.Label_Altitude.Size = New System.Drawing.Size(109, 19)
        Me.Label_Altitude.TabIndex = 81
        Me.Label_Altitude.Text = "60 meters AGL"
        Me.Label_Altitude.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_RouteText
        '
        Me.Label_RouteText.BackColor = System.Drawing.Color.Transparent
        Me.Label_RouteText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_RouteText.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_RouteText.Location = New System.Drawing.Point(202, 7)
        Me.Label_RouteText.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_RouteText.Name = "Label_RouteText"
        Me.Label_RouteText.Size = New System.Drawing.Size(109, 19)
        Me.Label_RouteText.TabIndex = 80
        Me.Label_RouteText.Text = "0 meters/s Vertical"
        Me.Label_RouteText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Attack
        '
        Me.Label_Attack.BackColor = System.Drawing.Color.Transparent
        Me.Label_Attack.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Attack.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Attack.Location = New System.Drawing.Point(554, 27)
        Me.Label_Attack.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Attack.Name = "Label_Attack"
        Me.Label_Attack.Size = New System.Drawing.Size(87, 19)
        Me.Label_Attack.TabIndex = 92
        Me.Label_Attack.Text = "..."
        Me.Label_Attack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Pressure
        '
        Me.Label_Pressure.BackColor = System.Drawing.Color.Transparent
        Me.Label_Pressure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Pressure.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Pressure.Location = New System.Drawing.Point(554, 7)
        Me.Label_Pressure.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Pressure.Name = "Label_Pressure"
        Me.Label_Pressure.Size = New System.Drawing.Size(87, 19)
        Me.Label_Pressure.TabIndex = 91
        Me.Label_Pressure.Text = "..."
        Me.Label_Pressure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Wind
        '
        Me.Label_Wind.BackColor = System.Drawing.Color.Transparent
        Me.Label_Wind.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Wind.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Wind.Location = New System.Drawing.Point(554, 47)
        Me.Label_Wind.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Wind.Name = "Label_Wind"
        Me.Label_Wind.Size = New System.Drawing.Size(87, 19)
        Me.Label_Wind.TabIndex = 93
        Me.Label_Wind.Text = "..."
        Me.Label_Wind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RouteInstructions
        '
        Me.RouteInstructions.AcceptsTab = True
        Me.RouteInstructions.BackColor = System.Drawing.Color.Black
        Me.RouteInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RouteInstructions.ForeColor = System.Drawing.Color.Silver
        Me.RouteInstructions.Location = New System.Drawing.Point(65, 322)
        Me.RouteInstructions.Name = "RouteInstructions"
        Me.RouteInstructions.ReadOnly = True
        Me.RouteInstructions.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RouteInstructions.Size = New System.Drawing.Size(720, 224)
        Me.RouteInstructions.TabIndex = 0
        Me.RouteInstructions.Text = "Route Instructions."
        '
        'dataGridView
        '
        Me.dataGridView.BackgroundColor = System.Drawing.Color.Black
        Me.dataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.SlateGray
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dataGridView.DefaultCellStyle = DataGridViewCellStyle2
        Me.dataGridView.GridColor = System.Drawing.Color.Silver
        Me.dataGridView.Location = New System.Drawing.Point(65, 69)
        Me.dataGridView.Name = "dataGridView"
        Me.dataGridView.RowTemplate.Height = 24
        Me.dataGridView.Size = New System.Drawing.Size(720, 224)
        Me.dataGridView.TabIndex = 0
        '
        'Label_Engine
        '
        Me.Label_Engine.BackColor = System.Drawing.Color.Transparent
        Me.Label_Engine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Engine.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_Engine.Location = New System.Drawing.Point(317, 46)
        Me.Label_Engine.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Engine.Name = "Label_Engine"
        Me.Label_Engine.Size = New System.Drawing.Size(87, 19)
        Me.Label_Engine.TabIndex = 90
        Me.Label_Engine.Text = "..."
        Me.Label_Engine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_FlightPlan
        '
        Me.Label_FlightPlan.BackColor = System.Drawing.Color.Transparent
        Me.Label_FlightPlan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_FlightPlan.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_FlightPlan.Location = New System.Drawing.Point(317, 27)
        Me.Label_FlightPlan.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_FlightPlan.Name = "Label_FlightPlan"
        Me.Label_FlightPlan.Size = New System.Drawing.Size(87, 19)
        Me.Label_FlightPlan.TabIndex = 89
        Me.Label_FlightPlan.Text = "..."
        Me.Label_FlightPlan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_PlanServices
        '
        Me.Label_PlanServices.BackColor = System.Drawing.Color.Transparent
        Me.Label_PlanServices.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_PlanServices.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label_PlanServices.Location = New System.Drawing.Point(317, 7)
        Me.Label_PlanServices.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_PlanServices.Name = "Label_PlanServices"
        Me.Label_PlanServices.Size = New System.Drawing.Size(87, 19)
        Me.Label_PlanServices.TabIndex = 88
        Me.Label_PlanServices.Text = "..."
        Me.Label_PlanServices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label_Weight
        '
        Me.Label_Weight.BackColor = System.Drawing.Color.Transparent
        Me.Label_Weight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Weight.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Weight.Location = New System.Drawing.Point(428, 27)
        Me.Label_Weight.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Weight.Name = "Label_Weight"
        Me.Label_Weight.Size = New System.Drawing.Size(120, 19)
        Me.Label_Weight.TabIndex = 87
        Me.Label_Weight.Text = "INC Payloads.."
        Me.Label_Weight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label_Fuel
        '
        Me.Label_Fuel.BackColor = System.Drawing.Color.Transparent
        Me.Label_Fuel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Fuel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Fuel.Location = New System.Drawing.Point(405, 7)
        Me.Label_Fuel.MaximumSize = New System.Drawing.Size(350, 30)
        Me.Label_Fuel.Name = "Label_Fuel"
        Me.Label_Fuel.Size = New System.Drawing.Size(143, 19)
        Me.Label_Fuel.TabIndex = 86
        Me.Label_Fuel.Text = "Fuel for 0.0 hours"
        Me.Label_Fuel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'timer_BumpFlightStatus
        '
        Me.timer_BumpFlightStatus.Interval = 1000
        '
        'timer_Activity
        '
        Me.timer_Activity.Interval = 1000
        '
        'Check_WindProfile
        '
        Me.Check_WindProfile.AutoSize = True
        Me.Check_WindProfile.BackColor = System.Drawing.Color.Transparent
        Me.Check_WindProfile.Checked = True
        Me.Check_WindProfile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_WindProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check_WindProfile.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Check_WindProfile.Location = New System.Drawing.Point(450, 298)
        Me.Check_WindProfile.Name = "Check_WindProfile"
        Me.Check_WindProfile.Size = New System.Drawing.Size(334, 18)
        Me.Check_WindProfile.TabIndex = 330
        Me.Check_WindProfile.Text = "Apply Predicted Wind Drift to Flight Plan for Navigation (CURRENTLY NOT ACTIVE)"
        Me.Check_WindProfile.UseVisualStyleBackColor = False
        '
        'Briefing_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Button_Delete)
        Me.Controls.Add(Me.Button_Import)
        Me.Controls.Add(Me.Button_Edit)
        Me.Controls.Add(Me.Button_Print)
        Me.Controls.Add(Me.RouteInstructions)
        Me.Controls.Add(Me.dataGridView)
        Me.Controls.Add(Me.Button_Load)
        Me.Controls.Add(Me.Label_Wind)
        Me.Controls.Add(Me.Check_WindProfile)
        Me.Controls.Add(Me.Label_Attack)
        Me.Controls.Add(Me.Label_Pressure)
        Me.Controls.Add(Me.Button_Send)
        Me.Controls.Add(Me.Label_Engine)
        Me.Controls.Add(Me.Label_FlightPlan)
        Me.Controls.Add(Me.Button_Merge)
        Me.Controls.Add(Me.Label_PlanServices)
        Me.Controls.Add(Me.Label_Weight)
        Me.Controls.Add(Me.Button_Buddy)
        Me.Controls.Add(Me.Label_Fuel)
        Me.Controls.Add(Me.Label_CallSign)
        Me.Controls.Add(Me.Button_Clear)
        Me.Controls.Add(Me.Label_Chocks)
        Me.Controls.Add(Me.Label_Altitude)
        Me.Controls.Add(Me.Button_Add)
        Me.Controls.Add(Me.Label_RouteText)
        Me.Controls.Add(Me.Button_Save)
        Me.DoubleBuffered = True
        Me.Name = "Briefing_Control"
        Me.Size = New System.Drawing.Size(853, 599)
        CType(Me.dataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
