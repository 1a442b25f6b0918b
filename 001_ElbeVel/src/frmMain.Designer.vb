<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btn_exit = New HiFiSimControls.HiFiButton()
        Me.btn_minimise = New HiFiSimControls.HiFiButton()
        Me.cbo_Favs = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Update_Wx_Influenced = New HiFiSimControls.HiFiButton()
        Me.btn_Edit = New HiFiSimControls.HiFiButton()
        Me.btn_test = New HiFiSimControls.HiFiButton()
        Me.btn_Selector = New HiFiSimControls.HiFiButton()
        Me.btn_Options = New HiFiSimControls.HiFiButton()
        Me.btn_Randomize = New HiFiSimControls.HiFiButton()
        Me.btn_Install_WXInfluenced = New HiFiSimControls.HiFiButton()
        Me.btn_install = New HiFiSimControls.HiFiButton()
        Me.btn_NewTheme = New HiFiSimControls.HiFiButton()
        Me.btn_delete = New HiFiSimControls.HiFiButton()
        Me.btn_update = New HiFiSimControls.HiFiButton()
        Me.SuspendLayout()
        '
        'btn_exit
        '
        Me.btn_exit.BackColor = System.Drawing.Color.Transparent
        Me.btn_exit.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_exit.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_exit.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_exit.ButtonImageDisabled = CType(resources.GetObject("btn_exit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageDown = CType(resources.GetObject("btn_exit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageNormal = CType(resources.GetObject("btn_exit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonImageOver = CType(resources.GetObject("btn_exit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_exit.ButtonShadowOffset = 0
        Me.btn_exit.ButtonStyleIsImage = True
        Me.btn_exit.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_exit.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.IconImage = Nothing
        Me.btn_exit.IconPaddingX = 0
        Me.btn_exit.IconPaddingY = 0
        Me.btn_exit.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_exit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_exit.ImagePaddingX = 0
        Me.btn_exit.ImagePaddingY = 0
        Me.btn_exit.Location = New System.Drawing.Point(994, 22)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(32, 32)
        Me.btn_exit.SizeToLabel = False
        Me.btn_exit.TabIndex = 8
        Me.btn_exit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_exit.TextColorDefault = System.Drawing.Color.WhiteSmoke
        Me.btn_exit.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_exit.TextColorHover = System.Drawing.Color.White
        Me.btn_exit.TextColorNormal = System.Drawing.Color.WhiteSmoke
        Me.btn_exit.TextPaddingX = 0
        Me.btn_exit.TextPaddingY = 0
        Me.btn_exit.TextShadowOffset = 0
        '
        'btn_minimise
        '
        Me.btn_minimise.BackColor = System.Drawing.Color.Transparent
        Me.btn_minimise.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_minimise.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_minimise.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_minimise.ButtonImageDisabled = CType(resources.GetObject("btn_minimise.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageDown = CType(resources.GetObject("btn_minimise.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageNormal = CType(resources.GetObject("btn_minimise.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonImageOver = CType(resources.GetObject("btn_minimise.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_minimise.ButtonShadowOffset = 0
        Me.btn_minimise.ButtonStyleIsImage = True
        Me.btn_minimise.Font = New System.Drawing.Font("Arial Black", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_minimise.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.IconImage = Nothing
        Me.btn_minimise.IconPaddingX = 0
        Me.btn_minimise.IconPaddingY = 0
        Me.btn_minimise.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_minimise.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_minimise.ImagePaddingX = 0
        Me.btn_minimise.ImagePaddingY = 0
        Me.btn_minimise.Location = New System.Drawing.Point(958, 22)
        Me.btn_minimise.Name = "btn_minimise"
        Me.btn_minimise.Size = New System.Drawing.Size(32, 32)
        Me.btn_minimise.SizeToLabel = False
        Me.btn_minimise.TabIndex = 9
        Me.btn_minimise.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_minimise.TextColorDefault = System.Drawing.Color.WhiteSmoke
        Me.btn_minimise.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_minimise.TextColorHover = System.Drawing.Color.White
        Me.btn_minimise.TextColorNormal = System.Drawing.Color.WhiteSmoke
        Me.btn_minimise.TextPaddingX = 0
        Me.btn_minimise.TextPaddingY = 0
        Me.btn_minimise.TextShadowOffset = 0
        '
        'cbo_Favs
        '
        Me.cbo_Favs.BackColor = System.Drawing.Color.White
        Me.cbo_Favs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Favs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbo_Favs.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbo_Favs.FormattingEnabled = True
        Me.cbo_Favs.Location = New System.Drawing.Point(324, 571)
        Me.cbo_Favs.Name = "cbo_Favs"
        Me.cbo_Favs.Size = New System.Drawing.Size(179, 24)
        Me.cbo_Favs.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label3.Location = New System.Drawing.Point(272, 576)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 15)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Theme"
        '
        'btn_Update_Wx_Influenced
        '
        Me.btn_Update_Wx_Influenced.BackColor = System.Drawing.Color.Black
        Me.btn_Update_Wx_Influenced.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Update_Wx_Influenced.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Update_Wx_Influenced.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Update_Wx_Influenced.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Update_Wx_Influenced.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Update_Wx_Influenced.ButtonImageDisabled = CType(resources.GetObject("btn_Update_Wx_Influenced.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Update_Wx_Influenced.ButtonImageDown = CType(resources.GetObject("btn_Update_Wx_Influenced.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Update_Wx_Influenced.ButtonImageNormal = CType(resources.GetObject("btn_Update_Wx_Influenced.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Update_Wx_Influenced.ButtonImageOver = CType(resources.GetObject("btn_Update_Wx_Influenced.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Update_Wx_Influenced.ButtonShadowOffset = 0
        Me.btn_Update_Wx_Influenced.ButtonStyleIsImage = True
        Me.btn_Update_Wx_Influenced.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Update_Wx_Influenced.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Update_Wx_Influenced.IconImage = CType(resources.GetObject("btn_Update_Wx_Influenced.IconImage"), System.Drawing.Icon)
        Me.btn_Update_Wx_Influenced.IconPaddingX = 6
        Me.btn_Update_Wx_Influenced.IconPaddingY = 1
        Me.btn_Update_Wx_Influenced.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON1616
        Me.btn_Update_Wx_Influenced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Update_Wx_Influenced.ImagePaddingX = 0
        Me.btn_Update_Wx_Influenced.ImagePaddingY = 0
        Me.btn_Update_Wx_Influenced.Location = New System.Drawing.Point(183, 971)
        Me.btn_Update_Wx_Influenced.Name = "btn_Update_Wx_Influenced"
        Me.btn_Update_Wx_Influenced.Size = New System.Drawing.Size(200, 25)
        Me.btn_Update_Wx_Influenced.SizeToLabel = False
        Me.btn_Update_Wx_Influenced.TabIndex = 146
        Me.btn_Update_Wx_Influenced.Text = "Edit Wx Influenced Parameters"
        Me.btn_Update_Wx_Influenced.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btn_Update_Wx_Influenced.TextColorDefault = System.Drawing.Color.White
        Me.btn_Update_Wx_Influenced.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_Update_Wx_Influenced.TextColorHover = System.Drawing.Color.White
        Me.btn_Update_Wx_Influenced.TextColorNormal = System.Drawing.Color.White
        Me.btn_Update_Wx_Influenced.TextPaddingX = 10
        Me.btn_Update_Wx_Influenced.TextPaddingY = 4
        Me.btn_Update_Wx_Influenced.TextShadowOffset = 0
        Me.btn_Update_Wx_Influenced.Visible = False
        '
        'btn_Edit
        '
        Me.btn_Edit.BackColor = System.Drawing.Color.Transparent
        Me.btn_Edit.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Edit.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_Edit.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Edit.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Edit.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Edit.ButtonImageDisabled = CType(resources.GetObject("btn_Edit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Edit.ButtonImageDown = CType(resources.GetObject("btn_Edit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Edit.ButtonImageNormal = CType(resources.GetObject("btn_Edit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Edit.ButtonImageOver = CType(resources.GetObject("btn_Edit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Edit.ButtonShadowOffset = 0
        Me.btn_Edit.ButtonStyleIsImage = True
        Me.btn_Edit.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Edit.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Edit.IconImage = CType(resources.GetObject("btn_Edit.IconImage"), System.Drawing.Icon)
        Me.btn_Edit.IconPaddingX = 6
        Me.btn_Edit.IconPaddingY = 0
        Me.btn_Edit.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_Edit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Edit.ImagePaddingX = 0
        Me.btn_Edit.ImagePaddingY = 0
        Me.btn_Edit.Location = New System.Drawing.Point(28, 898)
        Me.btn_Edit.Name = "btn_Edit"
        Me.btn_Edit.Size = New System.Drawing.Size(127, 37)
        Me.btn_Edit.SizeToLabel = False
        Me.btn_Edit.TabIndex = 149
        Me.btn_Edit.Text = "Edit"
        Me.btn_Edit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Edit.TextColorDefault = System.Drawing.Color.WhiteSmoke
        Me.btn_Edit.TextColorDisabled = System.Drawing.Color.WhiteSmoke
        Me.btn_Edit.TextColorHover = System.Drawing.Color.WhiteSmoke
        Me.btn_Edit.TextColorNormal = System.Drawing.Color.WhiteSmoke
        Me.btn_Edit.TextPaddingX = 12
        Me.btn_Edit.TextPaddingY = 0
        Me.btn_Edit.TextShadowOffset = 0
        Me.btn_Edit.Visible = False
        '
        'btn_test
        '
        Me.btn_test.BackColor = System.Drawing.Color.Transparent
        Me.btn_test.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_test.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btn_test.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_test.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_test.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_test.ButtonImageDisabled = CType(resources.GetObject("btn_test.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_test.ButtonImageDown = CType(resources.GetObject("btn_test.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_test.ButtonImageNormal = CType(resources.GetObject("btn_test.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_test.ButtonImageOver = CType(resources.GetObject("btn_test.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_test.ButtonShadowOffset = 0
        Me.btn_test.ButtonStyleIsImage = True
        Me.btn_test.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_test.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_test.IconImage = CType(resources.GetObject("btn_test.IconImage"), System.Drawing.Icon)
        Me.btn_test.IconPaddingX = 6
        Me.btn_test.IconPaddingY = 0
        Me.btn_test.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_test.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_test.ImagePaddingX = 0
        Me.btn_test.ImagePaddingY = 0
        Me.btn_test.Location = New System.Drawing.Point(28, 960)
        Me.btn_test.Name = "btn_test"
        Me.btn_test.Size = New System.Drawing.Size(127, 37)
        Me.btn_test.SizeToLabel = False
        Me.btn_test.TabIndex = 150
        Me.btn_test.Text = "Test"
        Me.btn_test.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_test.TextColorDefault = System.Drawing.Color.WhiteSmoke
        Me.btn_test.TextColorDisabled = System.Drawing.Color.WhiteSmoke
        Me.btn_test.TextColorHover = System.Drawing.Color.WhiteSmoke
        Me.btn_test.TextColorNormal = System.Drawing.Color.WhiteSmoke
        Me.btn_test.TextPaddingX = 12
        Me.btn_test.TextPaddingY = 0
        Me.btn_test.TextShadowOffset = 0
        Me.btn_test.Visible = False
        '
        'btn_Selector
        '
        Me.btn_Selector.BackColor = System.Drawing.Color.Black
        Me.btn_Selector.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Selector.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Selector.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Selector.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Selector.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Selector.ButtonImageDisabled = CType(resources.GetObject("btn_Selector.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Selector.ButtonImageDown = CType(resources.GetObject("btn_Selector.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Selector.ButtonImageNormal = CType(resources.GetObject("btn_Selector.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Selector.ButtonImageOver = CType(resources.GetObject("btn_Selector.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Selector.ButtonShadowOffset = 0
        Me.btn_Selector.ButtonStyleIsImage = True
        Me.btn_Selector.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Selector.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Selector.IconImage = Nothing
        Me.btn_Selector.IconPaddingX = 0
        Me.btn_Selector.IconPaddingY = 0
        Me.btn_Selector.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_Selector.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Selector.ImagePaddingX = 0
        Me.btn_Selector.ImagePaddingY = 0
        Me.btn_Selector.Location = New System.Drawing.Point(612, 0)
        Me.btn_Selector.Name = "btn_Selector"
        Me.btn_Selector.Size = New System.Drawing.Size(116, 37)
        Me.btn_Selector.SizeToLabel = False
        Me.btn_Selector.TabIndex = 329
        Me.btn_Selector.Text = "Home"
        Me.btn_Selector.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Selector.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Selector.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Selector.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Selector.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Selector.TextPaddingX = 0
        Me.btn_Selector.TextPaddingY = 0
        Me.btn_Selector.TextShadowOffset = 0
        '
        'btn_Options
        '
        Me.btn_Options.BackColor = System.Drawing.Color.Black
        Me.btn_Options.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Options.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Options.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Options.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Options.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Options.ButtonImageDisabled = CType(resources.GetObject("btn_Options.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Options.ButtonImageDown = CType(resources.GetObject("btn_Options.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Options.ButtonImageNormal = CType(resources.GetObject("btn_Options.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Options.ButtonImageOver = CType(resources.GetObject("btn_Options.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Options.ButtonShadowOffset = 0
        Me.btn_Options.ButtonStyleIsImage = True
        Me.btn_Options.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Options.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Options.IconImage = Nothing
        Me.btn_Options.IconPaddingX = 0
        Me.btn_Options.IconPaddingY = 0
        Me.btn_Options.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_Options.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Options.ImagePaddingX = 0
        Me.btn_Options.ImagePaddingY = 0
        Me.btn_Options.Location = New System.Drawing.Point(3, 564)
        Me.btn_Options.Name = "btn_Options"
        Me.btn_Options.Size = New System.Drawing.Size(116, 37)
        Me.btn_Options.SizeToLabel = False
        Me.btn_Options.TabIndex = 330
        Me.btn_Options.Text = "Settings"
        Me.btn_Options.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Options.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Options.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Options.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Options.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Options.TextPaddingX = 0
        Me.btn_Options.TextPaddingY = 0
        Me.btn_Options.TextShadowOffset = 0
        '
        'btn_Randomize
        '
        Me.btn_Randomize.BackColor = System.Drawing.Color.Black
        Me.btn_Randomize.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Randomize.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Randomize.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Randomize.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Randomize.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Randomize.ButtonImageDisabled = CType(resources.GetObject("btn_Randomize.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Randomize.ButtonImageDown = CType(resources.GetObject("btn_Randomize.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Randomize.ButtonImageNormal = CType(resources.GetObject("btn_Randomize.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Randomize.ButtonImageOver = CType(resources.GetObject("btn_Randomize.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Randomize.ButtonShadowOffset = 0
        Me.btn_Randomize.ButtonStyleIsImage = True
        Me.btn_Randomize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Randomize.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Randomize.IconImage = Nothing
        Me.btn_Randomize.IconPaddingX = 0
        Me.btn_Randomize.IconPaddingY = 0
        Me.btn_Randomize.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_Randomize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Randomize.ImagePaddingX = 0
        Me.btn_Randomize.ImagePaddingY = 0
        Me.btn_Randomize.Location = New System.Drawing.Point(732, 0)
        Me.btn_Randomize.Name = "btn_Randomize"
        Me.btn_Randomize.Size = New System.Drawing.Size(116, 37)
        Me.btn_Randomize.SizeToLabel = False
        Me.btn_Randomize.TabIndex = 331
        Me.btn_Randomize.Text = "Randomize"
        Me.btn_Randomize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Randomize.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Randomize.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Randomize.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Randomize.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Randomize.TextPaddingX = 0
        Me.btn_Randomize.TextPaddingY = 0
        Me.btn_Randomize.TextShadowOffset = 0
        '
        'btn_Install_WXInfluenced
        '
        Me.btn_Install_WXInfluenced.BackColor = System.Drawing.Color.Black
        Me.btn_Install_WXInfluenced.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Install_WXInfluenced.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Install_WXInfluenced.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Install_WXInfluenced.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Install_WXInfluenced.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Install_WXInfluenced.ButtonImageDisabled = CType(resources.GetObject("btn_Install_WXInfluenced.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Install_WXInfluenced.ButtonImageDown = CType(resources.GetObject("btn_Install_WXInfluenced.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Install_WXInfluenced.ButtonImageNormal = CType(resources.GetObject("btn_Install_WXInfluenced.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Install_WXInfluenced.ButtonImageOver = CType(resources.GetObject("btn_Install_WXInfluenced.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Install_WXInfluenced.ButtonShadowOffset = 0
        Me.btn_Install_WXInfluenced.ButtonStyleIsImage = True
        Me.btn_Install_WXInfluenced.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Install_WXInfluenced.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Install_WXInfluenced.IconImage = Nothing
        Me.btn_Install_WXInfluenced.IconPaddingX = 0
        Me.btn_Install_WXInfluenced.IconPaddingY = 0
        Me.btn_Install_WXInfluenced.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_Install_WXInfluenced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Install_WXInfluenced.ImagePaddingX = 0
        Me.btn_Install_WXInfluenced.ImagePaddingY = 0
        Me.btn_Install_WXInfluenced.Location = New System.Drawing.Point(125, 564)
        Me.btn_Install_WXInfluenced.Name = "btn_Install_WXInfluenced"
        Me.btn_Install_WXInfluenced.Size = New System.Drawing.Size(116, 37)
        Me.btn_Install_WXInfluenced.SizeToLabel = False
        Me.btn_Install_WXInfluenced.TabIndex = 332
        Me.btn_Install_WXInfluenced.Text = "Wx Influenced"
        Me.btn_Install_WXInfluenced.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Install_WXInfluenced.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Install_WXInfluenced.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Install_WXInfluenced.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Install_WXInfluenced.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Install_WXInfluenced.TextPaddingX = 0
        Me.btn_Install_WXInfluenced.TextPaddingY = 0
        Me.btn_Install_WXInfluenced.TextShadowOffset = 0
        '
        'btn_install
        '
        Me.btn_install.BackColor = System.Drawing.Color.Black
        Me.btn_install.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_install.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_install.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_install.ButtonImageDisabled = CType(resources.GetObject("btn_install.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_install.ButtonImageDown = CType(resources.GetObject("btn_install.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_install.ButtonImageNormal = CType(resources.GetObject("btn_install.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_install.ButtonImageOver = CType(resources.GetObject("btn_install.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_install.ButtonShadowOffset = 0
        Me.btn_install.ButtonStyleIsImage = True
        Me.btn_install.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_install.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install.IconImage = Nothing
        Me.btn_install.IconPaddingX = 0
        Me.btn_install.IconPaddingY = 0
        Me.btn_install.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_install.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install.ImagePaddingX = 0
        Me.btn_install.ImagePaddingY = 0
        Me.btn_install.Location = New System.Drawing.Point(732, 555)
        Me.btn_install.Name = "btn_install"
        Me.btn_install.Size = New System.Drawing.Size(116, 48)
        Me.btn_install.SizeToLabel = False
        Me.btn_install.TabIndex = 333
        Me.btn_install.Text = "Install"
        Me.btn_install.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_install.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_install.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_install.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_install.TextColorNormal = System.Drawing.Color.LightCyan
        Me.btn_install.TextPaddingX = 0
        Me.btn_install.TextPaddingY = 0
        Me.btn_install.TextShadowOffset = 0
        '
        'btn_NewTheme
        '
        Me.btn_NewTheme.BackColor = System.Drawing.Color.Black
        Me.btn_NewTheme.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_NewTheme.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_NewTheme.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_NewTheme.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_NewTheme.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_NewTheme.ButtonImageDisabled = CType(resources.GetObject("btn_NewTheme.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_NewTheme.ButtonImageDown = CType(resources.GetObject("btn_NewTheme.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_NewTheme.ButtonImageNormal = CType(resources.GetObject("btn_NewTheme.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_NewTheme.ButtonImageOver = CType(resources.GetObject("btn_NewTheme.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_NewTheme.ButtonShadowOffset = 0
        Me.btn_NewTheme.ButtonStyleIsImage = True
        Me.btn_NewTheme.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NewTheme.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewTheme.IconImage = Nothing
        Me.btn_NewTheme.IconPaddingX = 0
        Me.btn_NewTheme.IconPaddingY = 0
        Me.btn_NewTheme.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_NewTheme.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_NewTheme.ImagePaddingX = 0
        Me.btn_NewTheme.ImagePaddingY = 0
        Me.btn_NewTheme.Location = New System.Drawing.Point(546, 564)
        Me.btn_NewTheme.Name = "btn_NewTheme"
        Me.btn_NewTheme.Size = New System.Drawing.Size(46, 37)
        Me.btn_NewTheme.SizeToLabel = False
        Me.btn_NewTheme.TabIndex = 334
        Me.btn_NewTheme.Text = "New"
        Me.btn_NewTheme.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_NewTheme.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_NewTheme.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_NewTheme.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_NewTheme.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_NewTheme.TextPaddingX = 0
        Me.btn_NewTheme.TextPaddingY = 0
        Me.btn_NewTheme.TextShadowOffset = 0
        '
        'btn_delete
        '
        Me.btn_delete.BackColor = System.Drawing.Color.Black
        Me.btn_delete.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_delete.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_delete.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_delete.ButtonImageDisabled = CType(resources.GetObject("btn_delete.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_delete.ButtonImageDown = CType(resources.GetObject("btn_delete.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_delete.ButtonImageNormal = CType(resources.GetObject("btn_delete.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_delete.ButtonImageOver = CType(resources.GetObject("btn_delete.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_delete.ButtonShadowOffset = 0
        Me.btn_delete.ButtonStyleIsImage = True
        Me.btn_delete.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_delete.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete.IconImage = Nothing
        Me.btn_delete.IconPaddingX = 0
        Me.btn_delete.IconPaddingY = 0
        Me.btn_delete.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete.ImagePaddingX = 0
        Me.btn_delete.ImagePaddingY = 0
        Me.btn_delete.Location = New System.Drawing.Point(598, 564)
        Me.btn_delete.Name = "btn_delete"
        Me.btn_delete.Size = New System.Drawing.Size(46, 37)
        Me.btn_delete.SizeToLabel = False
        Me.btn_delete.TabIndex = 335
        Me.btn_delete.Text = "Delete"
        Me.btn_delete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_delete.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_delete.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_delete.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_delete.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_delete.TextPaddingX = 0
        Me.btn_delete.TextPaddingY = 0
        Me.btn_delete.TextShadowOffset = 0
        '
        'btn_update
        '
        Me.btn_update.BackColor = System.Drawing.Color.Black
        Me.btn_update.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_update.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_update.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_update.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_update.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_update.ButtonImageDisabled = CType(resources.GetObject("btn_update.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_update.ButtonImageDown = CType(resources.GetObject("btn_update.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_update.ButtonImageNormal = CType(resources.GetObject("btn_update.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_update.ButtonImageOver = CType(resources.GetObject("btn_update.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_update.ButtonShadowOffset = 0
        Me.btn_update.ButtonStyleIsImage = True
        Me.btn_update.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_update.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_update.IconImage = Nothing
        Me.btn_update.IconPaddingX = 0
        Me.btn_update.IconPaddingY = 0
        Me.btn_update.IconSize = HiFiSimControls.HiFiButton.IconSizes.ICON3232
        Me.btn_update.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_update.ImagePaddingX = 0
        Me.btn_update.ImagePaddingY = 0
        Me.btn_update.Location = New System.Drawing.Point(650, 564)
        Me.btn_update.Name = "btn_update"
        Me.btn_update.Size = New System.Drawing.Size(46, 37)
        Me.btn_update.SizeToLabel = False
        Me.btn_update.TabIndex = 336
        Me.btn_update.Text = "Save"
        Me.btn_update.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_update.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_update.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_update.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_update.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_update.TextPaddingX = 0
        Me.btn_update.TextPaddingY = 0
        Me.btn_update.TextShadowOffset = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(853, 602)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_update)
        Me.Controls.Add(Me.btn_delete)
        Me.Controls.Add(Me.btn_NewTheme)
        Me.Controls.Add(Me.btn_install)
        Me.Controls.Add(Me.btn_Install_WXInfluenced)
        Me.Controls.Add(Me.btn_Randomize)
        Me.Controls.Add(Me.btn_Options)
        Me.Controls.Add(Me.btn_Selector)
        Me.Controls.Add(Me.btn_test)
        Me.Controls.Add(Me.btn_Edit)
        Me.Controls.Add(Me.btn_Update_Wx_Influenced)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbo_Favs)
        Me.Controls.Add(Me.btn_minimise)
        Me.Controls.Add(Me.btn_exit)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.SteelBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Active Sky 2012 Graphics Module"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(3, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_exit As HiFiSimControls.HiFiButton
    Friend WithEvents btn_minimise As HiFiSimControls.HiFiButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_Update_Wx_Influenced As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Edit As HiFiSimControls.HiFiButton
    Friend WithEvents btn_test As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Selector As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Options As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Randomize As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Install_WXInfluenced As HiFiSimControls.HiFiButton
    Friend WithEvents btn_install As HiFiSimControls.HiFiButton
    Friend WithEvents btn_NewTheme As HiFiSimControls.HiFiButton
    Friend WithEvents btn_delete As HiFiSimControls.HiFiButton
    Friend WithEvents btn_update As HiFiSimControls.HiFiButton
    Friend WithEvents cbo_Favs As System.Windows.Forms.ComboBox
End Class
