<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HiFi_Util_FSVersion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HiFi_Util_FSVersion))
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.VersionGroup = New System.Windows.Forms.GroupBox
        Me.VersionCombo = New System.Windows.Forms.ComboBox
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.OkButton = New HiFiSimControls.HiFiButton
        Me.VersionGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderLabel
        '
        Me.HeaderLabel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderLabel.Font = New System.Drawing.Font(Global.PeldaTo.My.Resources.Resources.FontSymbol, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ForeColor = System.Drawing.Color.Silver
        Me.HeaderLabel.Location = New System.Drawing.Point(21, 18)
        Me.HeaderLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.HeaderLabel.Name = "lbl_Header"
        Me.HeaderLabel.Size = New System.Drawing.Size(422, 39)
        Me.HeaderLabel.TabIndex = 2
        Me.HeaderLabel.Text = "Please Select an FS Version"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionGroup
        '
        Me.VersionGroup.BackColor = System.Drawing.Color.Transparent
        Me.VersionGroup.Controls.Add(Me.VersionCombo)
        Me.VersionGroup.Controls.Add(Me.MessageLabel)
        Me.VersionGroup.Font = New System.Drawing.Font(Global.PeldaTo.My.Resources.Resources.FontSymbol, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionGroup.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.VersionGroup.Location = New System.Drawing.Point(15, 65)
        Me.VersionGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.VersionGroup.Name = "GroupBox1"
        Me.VersionGroup.Padding = New System.Windows.Forms.Padding(4)
        Me.VersionGroup.Size = New System.Drawing.Size(429, 109)
        Me.VersionGroup.TabIndex = 12
        Me.VersionGroup.TabStop = False
        '
        'VersionCombo
        '
        Me.VersionCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.VersionCombo.FormattingEnabled = True
        Me.VersionCombo.Location = New System.Drawing.Point(104, 41)
        Me.VersionCombo.Margin = New System.Windows.Forms.Padding(4)
        Me.VersionCombo.Name = "cboFSVersion"
        Me.VersionCombo.Size = New System.Drawing.Size(223, 25)
        Me.VersionCombo.TabIndex = 13
        '
        'MessageLabel
        '
        Me.MessageLabel.AutoSize = True
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Font = New System.Drawing.Font(Global.PeldaTo.My.Resources.Resources.FontSymbol, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.MessageLabel.Location = New System.Drawing.Point(100, 21)
        Me.MessageLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MessageLabel.Name = "lbl_Message"
        Me.MessageLabel.Size = New System.Drawing.Size(223, 17)
        Me.MessageLabel.TabIndex = 12
        Me.MessageLabel.Text = "Select an FS Version to Continue"
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitLabel.Font = New System.Drawing.Font(Global.PeldaTo.My.Resources.Resources.FontSymbol, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitLabel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.UnitLabel.Location = New System.Drawing.Point(399, 245)
        Me.UnitLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.UnitLabel.Name = "Label26"
        Me.UnitLabel.Size = New System.Drawing.Size(29, 17)
        Me.UnitLabel.TabIndex = 180
        Me.UnitLabel.Text = "PgUp"
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'OkButton
        '
        Me.OkButton.BackColor = System.Drawing.Color.Transparent
        Me.OkButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.OkButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.OkButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.OkButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.OkButton.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.OkButton.ButtonImageDisabled = CType(resources.GetObject("btn_OK.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.OkButton.ButtonImageDown = CType(resources.GetObject("btn_OK.ButtonImageDown"), System.Drawing.Bitmap)
        Me.OkButton.ButtonImageNormal = CType(resources.GetObject("btn_OK.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.OkButton.ButtonImageOver = CType(resources.GetObject("btn_OK.ButtonImageOver"), System.Drawing.Bitmap)
        Me.OkButton.ButtonShadowOffset = 0
        Me.OkButton.ButtonStyleIsImage = True
        Me.OkButton.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.OkButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.IconImage = Nothing
        Me.OkButton.IconPaddingX = 0
        Me.OkButton.IconPaddingY = 0
        Me.OkButton.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size32
        Me.OkButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.OkButton.ImagePaddingX = 0
        Me.OkButton.ImagePaddingY = 0
        Me.OkButton.Location = New System.Drawing.Point(384, 181)
        Me.OkButton.Margin = New System.Windows.Forms.Padding(4)
        Me.OkButton.Name = "btn_OK"
        Me.OkButton.Size = New System.Drawing.Size(60, 60)
        Me.OkButton.SizeToLabel = False
        Me.OkButton.TabIndex = 179
        Me.OkButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OkButton.TextColorDefault = System.Drawing.Color.Black
        Me.OkButton.TextColorDisabled = System.Drawing.Color.Black
        Me.OkButton.TextColorHover = System.Drawing.Color.White
        Me.OkButton.TextColorNormal = System.Drawing.Color.Black
        Me.OkButton.TextPaddingX = 0
        Me.OkButton.TextPaddingY = 0
        Me.OkButton.TextShadowOffset = 0
        '
        'HiFi_Util_FSVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(459, 272)
        Me.Controls.Add(Me.UnitLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.VersionGroup)
        Me.Controls.Add(Me.HeaderLabel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "HiFi_Util_FSVersion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select FS Version"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.SlateGray
        Me.VersionGroup.ResumeLayout(False)
        Me.VersionGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents VersionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As HiFiSimControls.HiFiButton
    Friend WithEvents VersionCombo As System.Windows.Forms.ComboBox
End Class
