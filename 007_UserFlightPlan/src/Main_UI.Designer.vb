<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_UI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_UI))
        Me.DeptIdTextBox = New System.Windows.Forms.TextBox()
        Me.DestIdTextBox = New System.Windows.Forms.TextBox()
        Me.AltIdTextBox = New System.Windows.Forms.TextBox()
        Me.SpeedTextBox = New System.Windows.Forms.TextBox()
        Me.CruiseAltTextBox = New System.Windows.Forms.TextBox()
        Me.DeptIdLabel = New System.Windows.Forms.Label()
        Me.DestIdLabel = New System.Windows.Forms.Label()
        Me.AltIdLabel = New System.Windows.Forms.Label()
        Me.SpeedLabel = New System.Windows.Forms.Label()
        Me.CruiseAltLabel = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ImportFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ProcessStatusLabel = New System.Windows.Forms.Label()
        Me.ProcessButton = New HiFiSimControls.HiFiButton()
        Me.CloseButton = New HiFiSimControls.HiFiButton()
        Me.ImportButton = New HiFiSimControls.HiFiButton()
        Me.ClearButton = New HiFiSimControls.HiFiButton()
        Me.DirectGpsRadio = New System.Windows.Forms.RadioButton()
        Me.VorRadio = New System.Windows.Forms.RadioButton()
        Me.RouteTypeLabel = New System.Windows.Forms.Label()
        Me.ImportedRadio = New System.Windows.Forms.RadioButton()
        Me.NdbRadio = New System.Windows.Forms.RadioButton()
        Me.ClimbRateUnitLabel = New System.Windows.Forms.Label()
        Me.ClimbRateLabel = New System.Windows.Forms.Label()
        Me.txtClimbRate = New System.Windows.Forms.TextBox()
        Me.DescentRateUnitLabel = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtDescentRate = New System.Windows.Forms.TextBox()
        Me.TocTodCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.AltIdUnitLabel = New System.Windows.Forms.Label()
        Me.DestIdUnitLabel = New System.Windows.Forms.Label()
        Me.DeptIdUnitLabel = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DeptIdTextBox
        '
        Me.DeptIdTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeptIdTextBox.Location = New System.Drawing.Point(154, 64)
        Me.DeptIdTextBox.Name = "txtDeptID"
        Me.DeptIdTextBox.Size = New System.Drawing.Size(59, 20)
        Me.DeptIdTextBox.TabIndex = 3
        '
        'DestIdTextBox
        '
        Me.DestIdTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DestIdTextBox.Location = New System.Drawing.Point(154, 89)
        Me.DestIdTextBox.Name = "txtDestID"
        Me.DestIdTextBox.Size = New System.Drawing.Size(59, 20)
        Me.DestIdTextBox.TabIndex = 4
        '
        'AltIdTextBox
        '
        Me.AltIdTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AltIdTextBox.Location = New System.Drawing.Point(154, 114)
        Me.AltIdTextBox.Name = "txtAltID"
        Me.AltIdTextBox.Size = New System.Drawing.Size(59, 20)
        Me.AltIdTextBox.TabIndex = 5
        '
        'SpeedTextBox
        '
        Me.SpeedTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpeedTextBox.Location = New System.Drawing.Point(154, 163)
        Me.SpeedTextBox.Name = "txtSpeed"
        Me.SpeedTextBox.Size = New System.Drawing.Size(59, 20)
        Me.SpeedTextBox.TabIndex = 7
        '
        'CruiseAltTextBox
        '
        Me.CruiseAltTextBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CruiseAltTextBox.Location = New System.Drawing.Point(154, 138)
        Me.CruiseAltTextBox.Name = "txtCruiseAlt"
        Me.CruiseAltTextBox.Size = New System.Drawing.Size(59, 20)
        Me.CruiseAltTextBox.TabIndex = 6
        '
        'DeptIdLabel
        '
        Me.DeptIdLabel.AutoSize = True
        Me.DeptIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.DeptIdLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeptIdLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.DeptIdLabel.Location = New System.Drawing.Point(70, 67)
        Me.DeptIdLabel.Name = "Label1"
        Me.DeptIdLabel.Size = New System.Drawing.Size(75, 14)
        Me.DeptIdLabel.TabIndex = 8
        Me.DeptIdLabel.Text = "Departure ID:"
        Me.DeptIdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DestIdLabel
        '
        Me.DestIdLabel.AutoSize = True
        Me.DestIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.DestIdLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DestIdLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.DestIdLabel.Location = New System.Drawing.Point(63, 91)
        Me.DestIdLabel.Name = "Label2"
        Me.DestIdLabel.Size = New System.Drawing.Size(82, 14)
        Me.DestIdLabel.TabIndex = 9
        Me.DestIdLabel.Text = "Destination ID:"
        Me.DestIdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AltIdLabel
        '
        Me.AltIdLabel.AutoSize = True
        Me.AltIdLabel.BackColor = System.Drawing.Color.Transparent
        Me.AltIdLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AltIdLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.AltIdLabel.Location = New System.Drawing.Point(77, 117)
        Me.AltIdLabel.Name = "Label3"
        Me.AltIdLabel.Size = New System.Drawing.Size(71, 14)
        Me.AltIdLabel.TabIndex = 10
        Me.AltIdLabel.Text = "Alternate ID:"
        Me.AltIdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SpeedLabel
        '
        Me.SpeedLabel.AutoSize = True
        Me.SpeedLabel.BackColor = System.Drawing.Color.Transparent
        Me.SpeedLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpeedLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.SpeedLabel.Location = New System.Drawing.Point(66, 166)
        Me.SpeedLabel.Name = "Label4"
        Me.SpeedLabel.Size = New System.Drawing.Size(82, 14)
        Me.SpeedLabel.TabIndex = 11
        Me.SpeedLabel.Text = "Cruise Speed:"
        Me.SpeedLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CruiseAltLabel
        '
        Me.CruiseAltLabel.AutoSize = True
        Me.CruiseAltLabel.BackColor = System.Drawing.Color.Transparent
        Me.CruiseAltLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CruiseAltLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.CruiseAltLabel.Location = New System.Drawing.Point(59, 141)
        Me.CruiseAltLabel.Name = "Label5"
        Me.CruiseAltLabel.Size = New System.Drawing.Size(90, 14)
        Me.CruiseAltLabel.TabIndex = 12
        Me.CruiseAltLabel.Text = "Cruise Altitude:"
        Me.CruiseAltLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Silver
        Me.Label6.Location = New System.Drawing.Point(219, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Knots"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.Silver
        Me.Label7.Location = New System.Drawing.Point(219, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Feet"
        '
        'ImportFileDialog
        '
        Me.ImportFileDialog.FileName = "Flight Plan File"
        '
        'ProcessStatusLabel
        '
        Me.ProcessStatusLabel.AutoSize = True
        Me.ProcessStatusLabel.ForeColor = System.Drawing.Color.White
        Me.ProcessStatusLabel.Location = New System.Drawing.Point(583, 16)
        Me.ProcessStatusLabel.Name = "lblProcess"
        Me.ProcessStatusLabel.Size = New System.Drawing.Size(0, 13)
        Me.ProcessStatusLabel.TabIndex = 15
        '
        'ProcessButton
        '
        Me.ProcessButton.BackColor = System.Drawing.Color.Transparent
        Me.ProcessButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ProcessButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.ProcessButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ProcessButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ProcessButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.ProcessButton.ButtonImageDisabled = CType(resources.GetObject("btn_Process.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.ProcessButton.ButtonImageDown = CType(resources.GetObject("btn_Process.ButtonImageDown"), System.Drawing.Bitmap)
        Me.ProcessButton.ButtonImageNormal = CType(resources.GetObject("btn_Process.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.ProcessButton.ButtonImageOver = CType(resources.GetObject("btn_Process.ButtonImageOver"), System.Drawing.Bitmap)
        Me.ProcessButton.ButtonShadowOffset = 0
        Me.ProcessButton.ButtonStyleIsImage = True
        Me.ProcessButton.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProcessButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ProcessButton.IconImage = Nothing
        Me.ProcessButton.IconPaddingX = 0
        Me.ProcessButton.IconPaddingY = 0
        Me.ProcessButton.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.ProcessButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ProcessButton.ImagePaddingX = 0
        Me.ProcessButton.ImagePaddingY = 0
        Me.ProcessButton.Location = New System.Drawing.Point(457, 336)
        Me.ProcessButton.Name = "btn_Process"
        Me.ProcessButton.Size = New System.Drawing.Size(124, 37)
        Me.ProcessButton.SizeToLabel = False
        Me.ProcessButton.TabIndex = 325
        Me.ProcessButton.Text = "Accept"
        Me.ProcessButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProcessButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.ProcessButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.ProcessButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.ProcessButton.TextColorNormal = System.Drawing.Color.LightCyan
        Me.ProcessButton.TextPaddingX = 0
        Me.ProcessButton.TextPaddingY = 0
        Me.ProcessButton.TextShadowOffset = 0
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.Transparent
        Me.CloseButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.CloseButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.CloseButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.CloseButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.CloseButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.CloseButton.ButtonImageDisabled = CType(resources.GetObject("btn_Close.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.CloseButton.ButtonImageDown = CType(resources.GetObject("btn_Close.ButtonImageDown"), System.Drawing.Bitmap)
        Me.CloseButton.ButtonImageNormal = CType(resources.GetObject("btn_Close.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.CloseButton.ButtonImageOver = CType(resources.GetObject("btn_Close.ButtonImageOver"), System.Drawing.Bitmap)
        Me.CloseButton.ButtonShadowOffset = 0
        Me.CloseButton.ButtonStyleIsImage = True
        Me.CloseButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CloseButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.IconImage = Nothing
        Me.CloseButton.IconPaddingX = 0
        Me.CloseButton.IconPaddingY = 0
        Me.CloseButton.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.ImagePaddingX = 0
        Me.CloseButton.ImagePaddingY = 0
        Me.CloseButton.Location = New System.Drawing.Point(314, 336)
        Me.CloseButton.Name = "btn_Close"
        Me.CloseButton.Size = New System.Drawing.Size(124, 37)
        Me.CloseButton.SizeToLabel = False
        Me.CloseButton.TabIndex = 323
        Me.CloseButton.Text = "Cancel"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CloseButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.CloseButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.CloseButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.CloseButton.TextColorNormal = System.Drawing.Color.LightGray
        Me.CloseButton.TextPaddingX = 0
        Me.CloseButton.TextPaddingY = 0
        Me.CloseButton.TextShadowOffset = 0
        '
        'ImportButton
        '
        Me.ImportButton.BackColor = System.Drawing.Color.Transparent
        Me.ImportButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ImportButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.ImportButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ImportButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ImportButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.ImportButton.ButtonImageDisabled = CType(resources.GetObject("btn_Import.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.ImportButton.ButtonImageDown = CType(resources.GetObject("btn_Import.ButtonImageDown"), System.Drawing.Bitmap)
        Me.ImportButton.ButtonImageNormal = CType(resources.GetObject("btn_Import.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.ImportButton.ButtonImageOver = CType(resources.GetObject("btn_Import.ButtonImageOver"), System.Drawing.Bitmap)
        Me.ImportButton.ButtonShadowOffset = 0
        Me.ImportButton.ButtonStyleIsImage = True
        Me.ImportButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ImportButton.IconImage = Nothing
        Me.ImportButton.IconPaddingX = 0
        Me.ImportButton.IconPaddingY = 0
        Me.ImportButton.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.ImportButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ImportButton.ImagePaddingX = 0
        Me.ImportButton.ImagePaddingY = 0
        Me.ImportButton.Location = New System.Drawing.Point(29, 336)
        Me.ImportButton.Name = "btn_Import"
        Me.ImportButton.Size = New System.Drawing.Size(124, 37)
        Me.ImportButton.SizeToLabel = False
        Me.ImportButton.TabIndex = 321
        Me.ImportButton.Text = "Import Plan"
        Me.ImportButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ImportButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.ImportButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.ImportButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.ImportButton.TextColorNormal = System.Drawing.Color.LightGray
        Me.ImportButton.TextPaddingX = 0
        Me.ImportButton.TextPaddingY = 0
        Me.ImportButton.TextShadowOffset = 0
        '
        'ClearButton
        '
        Me.ClearButton.BackColor = System.Drawing.Color.Transparent
        Me.ClearButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ClearButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.ClearButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ClearButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ClearButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.ClearButton.ButtonImageDisabled = CType(resources.GetObject("btn_Clear.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.ClearButton.ButtonImageDown = CType(resources.GetObject("btn_Clear.ButtonImageDown"), System.Drawing.Bitmap)
        Me.ClearButton.ButtonImageNormal = CType(resources.GetObject("btn_Clear.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.ClearButton.ButtonImageOver = CType(resources.GetObject("btn_Clear.ButtonImageOver"), System.Drawing.Bitmap)
        Me.ClearButton.ButtonShadowOffset = 0
        Me.ClearButton.ButtonStyleIsImage = True
        Me.ClearButton.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ClearButton.IconImage = Nothing
        Me.ClearButton.IconPaddingX = 0
        Me.ClearButton.IconPaddingY = 0
        Me.ClearButton.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large
        Me.ClearButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ClearButton.ImagePaddingX = 0
        Me.ClearButton.ImagePaddingY = 0
        Me.ClearButton.Location = New System.Drawing.Point(171, 336)
        Me.ClearButton.Name = "btn_Clear"
        Me.ClearButton.Size = New System.Drawing.Size(124, 37)
        Me.ClearButton.SizeToLabel = False
        Me.ClearButton.TabIndex = 327
        Me.ClearButton.Text = "Clear Fields"
        Me.ClearButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ClearButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.ClearButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.ClearButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.ClearButton.TextColorNormal = System.Drawing.Color.LightGray
        Me.ClearButton.TextPaddingX = 0
        Me.ClearButton.TextPaddingY = 0
        Me.ClearButton.TextShadowOffset = 0
        '
        'DirectGpsRadio
        '
        Me.DirectGpsRadio.AutoSize = True
        Me.DirectGpsRadio.BackColor = System.Drawing.Color.Transparent
        Me.DirectGpsRadio.Checked = True
        Me.DirectGpsRadio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DirectGpsRadio.Location = New System.Drawing.Point(382, 65)
        Me.DirectGpsRadio.Margin = New System.Windows.Forms.Padding(2)
        Me.DirectGpsRadio.Name = "Radio_DirectGPS"
        Me.DirectGpsRadio.Size = New System.Drawing.Size(77, 18)
        Me.DirectGpsRadio.TabIndex = 10
        Me.DirectGpsRadio.TabStop = True
        Me.DirectGpsRadio.Text = "Direct GPS"
        Me.DirectGpsRadio.UseVisualStyleBackColor = False
        '
        'VorRadio
        '
        Me.VorRadio.AutoSize = True
        Me.VorRadio.BackColor = System.Drawing.Color.Transparent
        Me.VorRadio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VorRadio.Location = New System.Drawing.Point(382, 84)
        Me.VorRadio.Margin = New System.Windows.Forms.Padding(2)
        Me.VorRadio.Name = "radio_VOR"
        Me.VorRadio.Size = New System.Drawing.Size(86, 18)
        Me.VorRadio.TabIndex = 11
        Me.VorRadio.TabStop = True
        Me.VorRadio.Text = "VORs only"
        Me.VorRadio.UseVisualStyleBackColor = False
        '
        'RouteTypeLabel
        '
        Me.RouteTypeLabel.AutoSize = True
        Me.RouteTypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.RouteTypeLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RouteTypeLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.RouteTypeLabel.Location = New System.Drawing.Point(293, 67)
        Me.RouteTypeLabel.Name = "Label8"
        Me.RouteTypeLabel.Size = New System.Drawing.Size(78, 14)
        Me.RouteTypeLabel.TabIndex = 330
        Me.RouteTypeLabel.Text = "Waypoints:"
        '
        'ImportedRadio
        '
        Me.ImportedRadio.AutoSize = True
        Me.ImportedRadio.BackColor = System.Drawing.Color.Transparent
        Me.ImportedRadio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportedRadio.Location = New System.Drawing.Point(382, 122)
        Me.ImportedRadio.Margin = New System.Windows.Forms.Padding(2)
        Me.ImportedRadio.Name = "radio_Imported"
        Me.ImportedRadio.Size = New System.Drawing.Size(116, 18)
        Me.ImportedRadio.TabIndex = 13
        Me.ImportedRadio.TabStop = True
        Me.ImportedRadio.Text = "Use Imported Plan"
        Me.ImportedRadio.UseVisualStyleBackColor = False
        '
        'NdbRadio
        '
        Me.NdbRadio.AutoSize = True
        Me.NdbRadio.BackColor = System.Drawing.Color.Transparent
        Me.NdbRadio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NdbRadio.Location = New System.Drawing.Point(382, 103)
        Me.NdbRadio.Margin = New System.Windows.Forms.Padding(2)
        Me.NdbRadio.Name = "radio_ndbtoo"
        Me.NdbRadio.Size = New System.Drawing.Size(93, 18)
        Me.NdbRadio.TabIndex = 12
        Me.NdbRadio.TabStop = True
        Me.NdbRadio.Text = "VOR && NDB"
        Me.NdbRadio.UseVisualStyleBackColor = False
        '
        'ClimbRateUnitLabel
        '
        Me.ClimbRateUnitLabel.AutoSize = True
        Me.ClimbRateUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClimbRateUnitLabel.ForeColor = System.Drawing.Color.Silver
        Me.ClimbRateUnitLabel.Location = New System.Drawing.Point(219, 190)
        Me.ClimbRateUnitLabel.Name = "Label13"
        Me.ClimbRateUnitLabel.Size = New System.Drawing.Size(29, 13)
        Me.ClimbRateUnitLabel.TabIndex = 341
        Me.ClimbRateUnitLabel.Text = "ft/m"
        '
        'ClimbRateLabel
        '
        Me.ClimbRateLabel.AutoSize = True
        Me.ClimbRateLabel.BackColor = System.Drawing.Color.Transparent
        Me.ClimbRateLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClimbRateLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.ClimbRateLabel.Location = New System.Drawing.Point(82, 190)
        Me.ClimbRateLabel.Name = "Label14"
        Me.ClimbRateLabel.Size = New System.Drawing.Size(66, 14)
        Me.ClimbRateLabel.TabIndex = 340
        Me.ClimbRateLabel.Text = "Climb Rate:"
        Me.ClimbRateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtClimbRate
        '
        Me.txtClimbRate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClimbRate.Location = New System.Drawing.Point(154, 188)
        Me.txtClimbRate.Name = "txtClimbRate"
        Me.txtClimbRate.Size = New System.Drawing.Size(59, 20)
        Me.txtClimbRate.TabIndex = 8
        '
        'DescentRateUnitLabel
        '
        Me.DescentRateUnitLabel.AutoSize = True
        Me.DescentRateUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.DescentRateUnitLabel.ForeColor = System.Drawing.Color.Silver
        Me.DescentRateUnitLabel.Location = New System.Drawing.Point(219, 214)
        Me.DescentRateUnitLabel.Name = "Label15"
        Me.DescentRateUnitLabel.Size = New System.Drawing.Size(29, 13)
        Me.DescentRateUnitLabel.TabIndex = 344
        Me.DescentRateUnitLabel.Text = "ft/m"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label16.Location = New System.Drawing.Point(66, 215)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 14)
        Me.Label16.TabIndex = 343
        Me.Label16.Text = "Descent Rate:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDescentRate
        '
        Me.txtDescentRate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescentRate.Location = New System.Drawing.Point(154, 213)
        Me.txtDescentRate.Name = "txtDescentRate"
        Me.txtDescentRate.Size = New System.Drawing.Size(59, 20)
        Me.txtDescentRate.TabIndex = 9
        '
        'TocTodCheckBox
        '
        Me.TocTodCheckBox.AutoSize = True
        Me.TocTodCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.TocTodCheckBox.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TocTodCheckBox.Location = New System.Drawing.Point(382, 214)
        Me.TocTodCheckBox.Name = "chk_TOCTOD"
        Me.TocTodCheckBox.Size = New System.Drawing.Size(172, 18)
        Me.TocTodCheckBox.TabIndex = 14
        Me.TocTodCheckBox.Text = "Calculate Top/Bottom of Descent"
        Me.TocTodCheckBox.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Silver
        Me.Label18.Location = New System.Drawing.Point(57, 255)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(503, 65)
        Me.Label18.TabIndex = 348
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'AltIdUnitLabel
        '
        Me.AltIdUnitLabel.AutoSize = True
        Me.AltIdUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.AltIdUnitLabel.ForeColor = System.Drawing.Color.Silver
        Me.AltIdUnitLabel.Location = New System.Drawing.Point(219, 116)
        Me.AltIdUnitLabel.Name = "Label19"
        Me.AltIdUnitLabel.Size = New System.Drawing.Size(38, 13)
        Me.AltIdUnitLabel.TabIndex = 349
        Me.AltIdUnitLabel.Text = "Feet"
        '
        'DestIdUnitLabel
        '
        Me.DestIdUnitLabel.AutoSize = True
        Me.DestIdUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.DestIdUnitLabel.ForeColor = System.Drawing.Color.Silver
        Me.DestIdUnitLabel.Location = New System.Drawing.Point(219, 90)
        Me.DestIdUnitLabel.Name = "Label20"
        Me.DestIdUnitLabel.Size = New System.Drawing.Size(38, 13)
        Me.DestIdUnitLabel.TabIndex = 350
        Me.DestIdUnitLabel.Text = "Feet"
        '
        'DeptIdUnitLabel
        '
        Me.DeptIdUnitLabel.AutoSize = True
        Me.DeptIdUnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.DeptIdUnitLabel.ForeColor = System.Drawing.Color.Silver
        Me.DeptIdUnitLabel.Location = New System.Drawing.Point(219, 66)
        Me.DeptIdUnitLabel.Name = "Label21"
        Me.DeptIdUnitLabel.Size = New System.Drawing.Size(38, 13)
        Me.DeptIdUnitLabel.TabIndex = 351
        Me.DeptIdUnitLabel.Text = "Feet"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label23.Location = New System.Drawing.Point(322, 215)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(50, 14)
        Me.Label23.TabIndex = 353
        Me.Label23.Text = "ROC/ROD"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.TitleLabel.Location = New System.Drawing.Point(25, 19)
        Me.TitleLabel.Name = "Label9"
        Me.TitleLabel.Size = New System.Drawing.Size(108, 22)
        Me.TitleLabel.TabIndex = 354
        Me.TitleLabel.Text = "Flight Plan"
        '
        'Main_UI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(611, 387)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.DeptIdUnitLabel)
        Me.Controls.Add(Me.DestIdUnitLabel)
        Me.Controls.Add(Me.AltIdUnitLabel)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TocTodCheckBox)
        Me.Controls.Add(Me.DescentRateUnitLabel)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtDescentRate)
        Me.Controls.Add(Me.ClimbRateUnitLabel)
        Me.Controls.Add(Me.ClimbRateLabel)
        Me.Controls.Add(Me.txtClimbRate)
        Me.Controls.Add(Me.NdbRadio)
        Me.Controls.Add(Me.ImportedRadio)
        Me.Controls.Add(Me.RouteTypeLabel)
        Me.Controls.Add(Me.VorRadio)
        Me.Controls.Add(Me.DirectGpsRadio)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.ProcessButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ImportButton)
        Me.Controls.Add(Me.ProcessStatusLabel)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CruiseAltLabel)
        Me.Controls.Add(Me.SpeedLabel)
        Me.Controls.Add(Me.AltIdLabel)
        Me.Controls.Add(Me.DestIdLabel)
        Me.Controls.Add(Me.DeptIdLabel)
        Me.Controls.Add(Me.CruiseAltTextBox)
        Me.Controls.Add(Me.SpeedTextBox)
        Me.Controls.Add(Me.AltIdTextBox)
        Me.Controls.Add(Me.DestIdTextBox)
        Me.Controls.Add(Me.DeptIdTextBox)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main_UI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Flight Plan"
        Me.TransparencyKey = System.Drawing.Color.SlateGray
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DeptIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DestIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AltIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SpeedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CruiseAltTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeptIdLabel As System.Windows.Forms.Label
    Friend WithEvents DestIdLabel As System.Windows.Forms.Label
    Friend WithEvents AltIdLabel As System.Windows.Forms.Label
    Friend WithEvents SpeedLabel As System.Windows.Forms.Label
    Friend WithEvents CruiseAltLabel As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ImportFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ProcessStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ProcessButton As HiFiSimControls.HiFiButton
    Friend WithEvents CloseButton As HiFiSimControls.HiFiButton
    Friend WithEvents ImportButton As HiFiSimControls.HiFiButton
    Friend WithEvents ClearButton As HiFiSimControls.HiFiButton
    Friend WithEvents DirectGpsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents VorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents RouteTypeLabel As System.Windows.Forms.Label
    Friend WithEvents ImportedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NdbRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ClimbRateUnitLabel As System.Windows.Forms.Label
    Friend WithEvents ClimbRateLabel As System.Windows.Forms.Label
    Friend WithEvents txtClimbRate As System.Windows.Forms.TextBox
    Friend WithEvents DescentRateUnitLabel As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDescentRate As System.Windows.Forms.TextBox
    Friend WithEvents TocTodCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents AltIdUnitLabel As System.Windows.Forms.Label
    Friend WithEvents DestIdUnitLabel As System.Windows.Forms.Label
    Friend WithEvents DeptIdUnitLabel As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
End Class
