Imports HiFiSimControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HiFi_Util_Msg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HiFi_Util_Msg))
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.IconPictureBox = New System.Windows.Forms.PictureBox
        Me.pg_bar = New System.Windows.Forms.ProgressBar
        Me.NewNameTextBox = New System.Windows.Forms.TextBox
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.btn_OK = New HiFiSimControls.HiFiButton
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.HeaderLabel.Location = New System.Drawing.Point(69, 9)
        Me.HeaderLabel.Name = "lbl_Header"
        Me.HeaderLabel.Size = New System.Drawing.Size(313, 41)
        Me.HeaderLabel.TabIndex = 2
        Me.HeaderLabel.Text = "Sim Name"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.Silver
        Me.MessageLabel.Location = New System.Drawing.Point(139, 62)
        Me.MessageLabel.Name = "lbl_Message"
        Me.MessageLabel.Size = New System.Drawing.Size(289, 131)
        Me.MessageLabel.TabIndex = 3
        Me.MessageLabel.Text = "Enter new name here: " & Global.Microsoft.VisualBasic.ChrW(59) & Global.Microsoft.VisualBasic.ChrW(45) & "------"
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.IconPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.IconPictureBox.InitialImage = CType(resources.GetObject("pic_Icon.InitialImage"), System.Drawing.Image)
        Me.IconPictureBox.Location = New System.Drawing.Point(23, 64)
        Me.IconPictureBox.Name = "pic_Icon"
        Me.IconPictureBox.Size = New System.Drawing.Size(110, 110)
        Me.IconPictureBox.TabIndex = 4
        Me.IconPictureBox.TabStop = False
        '
        'pg_bar
        '
        Me.pg_bar.Location = New System.Drawing.Point(21, 243)
        Me.pg_bar.Name = "pg_bar"
        Me.pg_bar.Size = New System.Drawing.Size(406, 23)
        Me.pg_bar.TabIndex = 6
        '
        'NewNameTextBox
        '
        Me.NewNameTextBox.Location = New System.Drawing.Point(132, 207)
        Me.NewNameTextBox.Name = "txt_NewName"
        Me.NewNameTextBox.Size = New System.Drawing.Size(296, 20)
        Me.NewNameTextBox.TabIndex = 7
        Me.NewNameTextBox.Visible = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_Cancel.ButtonImageDisabled = CType(resources.GetObject("btn_Cancel.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageDown = CType(resources.GetObject("btn_Cancel.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageNormal = CType(resources.GetObject("btn_Cancel.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageOver = CType(resources.GetObject("btn_Cancel.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonShadowOffset = 0
        Me.btn_Cancel.ButtonStyleIsImage = True
        Me.btn_Cancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.IconImage = Nothing
        Me.btn_Cancel.IconPaddingX = 0
        Me.btn_Cancel.IconPaddingY = 0
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Small24
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(176, 239)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(124, 37)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 185
        Me.btn_Cancel.Text = "&Cancel"
        Me.btn_Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Cancel.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Cancel.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Cancel.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Cancel.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Cancel.TextPaddingX = 0
        Me.btn_Cancel.TextPaddingY = 0
        Me.btn_Cancel.TextShadowOffset = 0
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.Transparent
        Me.btn_OK.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_OK.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_OK.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_OK.ButtonImageDisabled = CType(resources.GetObject("btn_OK.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageDown = CType(resources.GetObject("btn_OK.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageNormal = CType(resources.GetObject("btn_OK.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageOver = CType(resources.GetObject("btn_OK.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonShadowOffset = 0
        Me.btn_OK.ButtonStyleIsImage = True
        Me.btn_OK.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.IconImage = Nothing
        Me.btn_OK.IconPaddingX = 0
        Me.btn_OK.IconPaddingY = 0
        Me.btn_OK.IconSize = HiFiSimControls.HiFiButton.IconSizes.Small24
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImagePaddingX = 0
        Me.btn_OK.ImagePaddingY = 0
        Me.btn_OK.Location = New System.Drawing.Point(306, 239)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(124, 37)
        Me.btn_OK.SizeToLabel = False
        Me.btn_OK.TabIndex = 183
        Me.btn_OK.Text = "&OK"
        Me.btn_OK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_OK.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_OK.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_OK.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_OK.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_OK.TextPaddingX = 0
        Me.btn_OK.TextPaddingY = 0
        Me.btn_OK.TextShadowOffset = 0
        '
        'SelectionComboBox
        '
        Me.SelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectionComboBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectionComboBox.ForeColor = System.Drawing.Color.DarkBlue
        Me.SelectionComboBox.FormattingEnabled = True
        Me.SelectionComboBox.Location = New System.Drawing.Point(132, 207)
        Me.SelectionComboBox.Name = "cbo_selection"
        Me.SelectionComboBox.Size = New System.Drawing.Size(296, 21)
        Me.SelectionComboBox.TabIndex = 187
        Me.SelectionComboBox.Visible = False
        '
        'HiFi_Util_Msg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(450, 300)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.SelectionComboBox)
        Me.Controls.Add(Me.NewNameTextBox)
        Me.Controls.Add(Me.IconPictureBox)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Controls.Add(Me.pg_bar)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HiFi_Util_Msg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sim Name"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.SlateGray
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents pg_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents NewNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents btn_OK As HiFiSimControls.HiFiButton
    Friend WithEvents SelectionComboBox As System.Windows.Forms.ComboBox
End Class
