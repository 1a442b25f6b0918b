<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Graphics_Control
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Graphics_Control))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chk_autoselect = New System.Windows.Forms.CheckBox()
        Me.btn_install_capture = New HiFiSimControls.HiFiButton()
        Me.btn_delete_capture = New HiFiSimControls.HiFiButton()
        Me.btn_capture = New HiFiSimControls.HiFiButton()
        Me.btn_reassign_wxinf = New HiFiSimControls.HiFiButton()
        Me.btn_screenshot = New HiFiSimControls.HiFiButton()
        Me.btn_Extended = New HiFiSimControls.HiFiButton()
        Me.pic_screenshot = New System.Windows.Forms.PictureBox()
        Me.tv_capture = New System.Windows.Forms.TreeView()
        Me.imgTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.lbl_installed_capture_heading = New System.Windows.Forms.Label()
        Me.lbl_installed_capture = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.pic_screenshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chk_autoselect
        '
        Me.chk_autoselect.AutoSize = True
        Me.chk_autoselect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_autoselect.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chk_autoselect.Location = New System.Drawing.Point(41, 410)
        Me.chk_autoselect.Name = "chk_autoselect"
        Me.chk_autoselect.Size = New System.Drawing.Size(225, 18)
        Me.chk_autoselect.TabIndex = 333
        Me.chk_autoselect.Text = "Autoselect when starting new flight"
        Me.ToolTip1.SetToolTip(Me.chk_autoselect, "Automatically install this capture when starting a new flight")
        Me.chk_autoselect.UseVisualStyleBackColor = True
        '
        'btn_install_capture
        '
        Me.btn_install_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_install_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_install_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_install_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_install_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_install_capture.ButtonImageDisabled = CType(resources.GetObject("btn_install_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageDown = CType(resources.GetObject("btn_install_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageNormal = CType(resources.GetObject("btn_install_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonImageOver = CType(resources.GetObject("btn_install_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_install_capture.ButtonShadowOffset = 0
        Me.btn_install_capture.ButtonStyleIsImage = True
        Me.btn_install_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_install_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install_capture.IconImage = Nothing
        Me.btn_install_capture.IconPaddingX = 0
        Me.btn_install_capture.IconPaddingY = 0
        Me.btn_install_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_install_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_install_capture.ImagePaddingX = 0
        Me.btn_install_capture.ImagePaddingY = 0
        Me.btn_install_capture.Location = New System.Drawing.Point(701, 539)
        Me.btn_install_capture.Name = "btn_install_capture"
        Me.btn_install_capture.Size = New System.Drawing.Size(116, 37)
        Me.btn_install_capture.SizeToLabel = False
        Me.btn_install_capture.TabIndex = 346
        Me.btn_install_capture.Text = "Save"
        Me.btn_install_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_install_capture.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_install_capture.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_install_capture.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_install_capture.TextColorNormal = System.Drawing.Color.LightCyan
        Me.btn_install_capture.TextPaddingX = 0
        Me.btn_install_capture.TextPaddingY = 0
        Me.btn_install_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_install_capture, "Save this screenshot")
        '
        'btn_delete_capture
        '
        Me.btn_delete_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_delete_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_delete_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_delete_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_delete_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_delete_capture.ButtonImageDisabled = CType(resources.GetObject("btn_delete_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageDown = CType(resources.GetObject("btn_delete_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageNormal = CType(resources.GetObject("btn_delete_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonImageOver = CType(resources.GetObject("btn_delete_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_delete_capture.ButtonShadowOffset = 0
        Me.btn_delete_capture.ButtonStyleIsImage = True
        Me.btn_delete_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_delete_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_capture.IconImage = Nothing
        Me.btn_delete_capture.IconPaddingX = 0
        Me.btn_delete_capture.IconPaddingY = 0
        Me.btn_delete_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_delete_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_delete_capture.ImagePaddingX = 0
        Me.btn_delete_capture.ImagePaddingY = 0
        Me.btn_delete_capture.Location = New System.Drawing.Point(578, 412)
        Me.btn_delete_capture.Name = "btn_delete_capture"
        Me.btn_delete_capture.Size = New System.Drawing.Size(116, 26)
        Me.btn_delete_capture.SizeToLabel = False
        Me.btn_delete_capture.TabIndex = 345
        Me.btn_delete_capture.Text = "Delete"
        Me.btn_delete_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_delete_capture.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_delete_capture.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_delete_capture.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_delete_capture.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_delete_capture.TextPaddingX = 0
        Me.btn_delete_capture.TextPaddingY = 0
        Me.btn_delete_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_delete_capture, "Delete this screenshot")
        '
        'btn_capture
        '
        Me.btn_capture.BackColor = System.Drawing.Color.Transparent
        Me.btn_capture.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_capture.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_capture.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_capture.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_capture.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_capture.ButtonImageDisabled = CType(resources.GetObject("btn_capture.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageDown = CType(resources.GetObject("btn_capture.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageNormal = CType(resources.GetObject("btn_capture.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonImageOver = CType(resources.GetObject("btn_capture.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_capture.ButtonShadowOffset = 0
        Me.btn_capture.ButtonStyleIsImage = True
        Me.btn_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_capture.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_capture.IconImage = Nothing
        Me.btn_capture.IconPaddingX = 0
        Me.btn_capture.IconPaddingY = 0
        Me.btn_capture.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_capture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_capture.ImagePaddingX = 0
        Me.btn_capture.ImagePaddingY = 0
        Me.btn_capture.Location = New System.Drawing.Point(701, 412)
        Me.btn_capture.Name = "btn_capture"
        Me.btn_capture.Size = New System.Drawing.Size(116, 26)
        Me.btn_capture.SizeToLabel = False
        Me.btn_capture.TabIndex = 347
        Me.btn_capture.Text = "Capture Now"
        Me.btn_capture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_capture.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_capture.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_capture.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_capture.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_capture.TextPaddingX = 0
        Me.btn_capture.TextPaddingY = 0
        Me.btn_capture.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_capture, "Capture a new screenshot")
        '
        'btn_reassign_wxinf
        '
        Me.btn_reassign_wxinf.BackColor = System.Drawing.Color.Transparent
        Me.btn_reassign_wxinf.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_reassign_wxinf.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_reassign_wxinf.ButtonImageDisabled = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageDown = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageNormal = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonImageOver = CType(resources.GetObject("btn_reassign_wxinf.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_reassign_wxinf.ButtonShadowOffset = 0
        Me.btn_reassign_wxinf.ButtonStyleIsImage = True
        Me.btn_reassign_wxinf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_reassign_wxinf.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reassign_wxinf.IconImage = Nothing
        Me.btn_reassign_wxinf.IconPaddingX = 0
        Me.btn_reassign_wxinf.IconPaddingY = 0
        Me.btn_reassign_wxinf.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_reassign_wxinf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_reassign_wxinf.ImagePaddingX = 0
        Me.btn_reassign_wxinf.ImagePaddingY = 0
        Me.btn_reassign_wxinf.Location = New System.Drawing.Point(454, 412)
        Me.btn_reassign_wxinf.Name = "btn_reassign_wxinf"
        Me.btn_reassign_wxinf.Size = New System.Drawing.Size(116, 26)
        Me.btn_reassign_wxinf.SizeToLabel = False
        Me.btn_reassign_wxinf.TabIndex = 348
        Me.btn_reassign_wxinf.Text = "Update WID"
        Me.btn_reassign_wxinf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_reassign_wxinf.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_reassign_wxinf.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_reassign_wxinf.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_reassign_wxinf.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_reassign_wxinf.TextPaddingX = 0
        Me.btn_reassign_wxinf.TextPaddingY = 0
        Me.btn_reassign_wxinf.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_reassign_wxinf, "Link WX visibility to this screenshot")
        '
        'btn_screenshot
        '
        Me.btn_screenshot.BackColor = System.Drawing.Color.Transparent
        Me.btn_screenshot.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_screenshot.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_screenshot.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_screenshot.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_screenshot.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_screenshot.ButtonImageDisabled = CType(resources.GetObject("btn_screenshot.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageDown = CType(resources.GetObject("btn_screenshot.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageNormal = CType(resources.GetObject("btn_screenshot.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonImageOver = CType(resources.GetObject("btn_screenshot.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_screenshot.ButtonShadowOffset = 0
        Me.btn_screenshot.ButtonStyleIsImage = True
        Me.btn_screenshot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_screenshot.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_screenshot.IconImage = Nothing
        Me.btn_screenshot.IconPaddingX = 0
        Me.btn_screenshot.IconPaddingY = 0
        Me.btn_screenshot.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_screenshot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_screenshot.ImagePaddingX = 0
        Me.btn_screenshot.ImagePaddingY = 0
        Me.btn_screenshot.Location = New System.Drawing.Point(330, 412)
        Me.btn_screenshot.Name = "btn_screenshot"
        Me.btn_screenshot.Size = New System.Drawing.Size(116, 26)
        Me.btn_screenshot.SizeToLabel = False
        Me.btn_screenshot.TabIndex = 349
        Me.btn_screenshot.Text = "Take Screenshot"
        Me.btn_screenshot.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_screenshot.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_screenshot.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_screenshot.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_screenshot.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_screenshot.TextPaddingX = 0
        Me.btn_screenshot.TextPaddingY = 0
        Me.btn_screenshot.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_screenshot, "Take a screenshot of P3D")
        '
        'btn_Extended
        '
        Me.btn_Extended.BackColor = System.Drawing.Color.Transparent
        Me.btn_Extended.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Extended.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Extended.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Extended.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Extended.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Extended.ButtonImageDisabled = CType(resources.GetObject("btn_Extended.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageDown = CType(resources.GetObject("btn_Extended.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageNormal = CType(resources.GetObject("btn_Extended.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonImageOver = CType(resources.GetObject("btn_Extended.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Extended.ButtonShadowOffset = 0
        Me.btn_Extended.ButtonStyleIsImage = True
        Me.btn_Extended.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Extended.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Extended.IconImage = Nothing
        Me.btn_Extended.IconPaddingX = 0
        Me.btn_Extended.IconPaddingY = 0
        Me.btn_Extended.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big20x20
        Me.btn_Extended.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Extended.ImagePaddingX = 0
        Me.btn_Extended.ImagePaddingY = 0
        Me.btn_Extended.Location = New System.Drawing.Point(578, 539)
        Me.btn_Extended.Name = "btn_Extended"
        Me.btn_Extended.Size = New System.Drawing.Size(116, 37)
        Me.btn_Extended.SizeToLabel = False
        Me.btn_Extended.TabIndex = 350
        Me.btn_Extended.Text = "Extended"
        Me.btn_Extended.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Extended.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Extended.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Extended.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Extended.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Extended.TextPaddingX = 0
        Me.btn_Extended.TextPaddingY = 0
        Me.btn_Extended.TextShadowOffset = 0
        Me.ToolTip1.SetToolTip(Me.btn_Extended, "Extended Integration")
        '
        'pic_screenshot
        '
        Me.pic_screenshot.BackColor = System.Drawing.Color.Black
        Me.pic_screenshot.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_screenshot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_screenshot.Location = New System.Drawing.Point(334, 37)
        Me.pic_screenshot.Name = "pic_screenshot"
        Me.pic_screenshot.Size = New System.Drawing.Size(479, 369)
        Me.pic_screenshot.TabIndex = 0
        Me.pic_screenshot.TabStop = False
        '
        'tv_capture
        '
        Me.tv_capture.BackColor = System.Drawing.Color.Black
        Me.tv_capture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tv_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tv_capture.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.tv_capture.ImageIndex = 0
        Me.tv_capture.ImageList = Me.imgTreeView
        Me.tv_capture.LineColor = System.Drawing.Color.WhiteSmoke
        Me.tv_capture.Location = New System.Drawing.Point(39, 37)
        Me.tv_capture.Name = "tv_capture"
        Me.tv_capture.SelectedImageIndex = 0
        Me.tv_capture.Size = New System.Drawing.Size(262, 369)
        Me.tv_capture.TabIndex = 327
        '
        'imgTreeView
        '
        Me.imgTreeView.ImageStream = CType(resources.GetObject("imgTreeView.ImageStream"), System.Windows.Forms.ImageListStreamer)
        ' No art in the repository: nine blank placeholders stand for the images named below.
        For i As Integer = Me.imgTreeView.Images.Count To 8
            Me.imgTreeView.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        Me.imgTreeView.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTreeView.Images.SetKeyName(0, "1255")
        Me.imgTreeView.Images.SetKeyName(1, "hibiscus_16.ico")
        Me.imgTreeView.Images.SetKeyName(2, "silver_32.ico")
        Me.imgTreeView.Images.SetKeyName(3, "china_white_32.ico")
        Me.imgTreeView.Images.SetKeyName(4, "ms_sans_serif_8.ico")
        Me.imgTreeView.Images.SetKeyName(5, "175.ico")
        Me.imgTreeView.Images.SetKeyName(6, "256.ico")
        Me.imgTreeView.Images.SetKeyName(7, "106.ico")
        Me.imgTreeView.Images.SetKeyName(8, "6-79.ico")
        '
        'lbl_Description
        '
        Me.lbl_Description.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Description.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Description.ForeColor = System.Drawing.Color.Silver
        Me.lbl_Description.Location = New System.Drawing.Point(39, 443)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(773, 93)
        Me.lbl_Description.TabIndex = 330
        Me.lbl_Description.Text = "Text"
        '
        'lbl_installed_capture_heading
        '
        Me.lbl_installed_capture_heading.BackColor = System.Drawing.Color.Transparent
        Me.lbl_installed_capture_heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_installed_capture_heading.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.lbl_installed_capture_heading.Location = New System.Drawing.Point(40, 563)
        Me.lbl_installed_capture_heading.Name = "lbl_installed_capture_heading"
        Me.lbl_installed_capture_heading.Size = New System.Drawing.Size(129, 13)
        Me.lbl_installed_capture_heading.TabIndex = 338
        Me.lbl_installed_capture_heading.Text = "Installed screenshot:"
        Me.lbl_installed_capture_heading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_installed_capture
        '
        Me.lbl_installed_capture.BackColor = System.Drawing.Color.Transparent
        Me.lbl_installed_capture.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_installed_capture.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_installed_capture.Location = New System.Drawing.Point(175, 563)
        Me.lbl_installed_capture.Name = "lbl_installed_capture"
        Me.lbl_installed_capture.Size = New System.Drawing.Size(334, 13)
        Me.lbl_installed_capture.TabIndex = 339
        Me.lbl_installed_capture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Black
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(335, 374)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(477, 31)
        Me.Label4.TabIndex = 342
        Me.Label4.Text = "Text"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Graphics_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.btn_Extended)
        Me.Controls.Add(Me.btn_screenshot)
        Me.Controls.Add(Me.btn_reassign_wxinf)
        Me.Controls.Add(Me.btn_capture)
        Me.Controls.Add(Me.btn_install_capture)
        Me.Controls.Add(Me.btn_delete_capture)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_installed_capture)
        Me.Controls.Add(Me.lbl_installed_capture_heading)
        Me.Controls.Add(Me.chk_autoselect)
        Me.Controls.Add(Me.lbl_Description)
        Me.Controls.Add(Me.tv_capture)
        Me.Controls.Add(Me.pic_screenshot)
        Me.DoubleBuffered = True
        Me.Name = "Graphics_Control"
        Me.Size = New System.Drawing.Size(847, 585)
        CType(Me.pic_screenshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pic_screenshot As System.Windows.Forms.PictureBox
    Friend WithEvents tv_capture As System.Windows.Forms.TreeView
    Friend WithEvents imgTreeView As System.Windows.Forms.ImageList
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents chk_autoselect As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_installed_capture_heading As System.Windows.Forms.Label
    Friend WithEvents lbl_installed_capture As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_install_capture As HiFiSimControls.HiFiButton
    Friend WithEvents btn_delete_capture As HiFiSimControls.HiFiButton
    Friend WithEvents btn_capture As HiFiSimControls.HiFiButton
    Friend WithEvents btn_reassign_wxinf As HiFiSimControls.HiFiButton
    Friend WithEvents btn_screenshot As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Extended As HiFiSimControls.HiFiButton

End Class
