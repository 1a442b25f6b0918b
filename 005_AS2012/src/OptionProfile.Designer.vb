<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionProfile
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionProfile))
        Me.btn_continue = New HiFiSimControls.HiFiButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.radio_high_alt = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.radio_low_alt = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.radio_standard = New System.Windows.Forms.RadioButton()
        Me.chk_dontshowagain = New System.Windows.Forms.CheckBox()
        Me.radio_keep = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_continue
        '
        Me.btn_continue.BackColor = System.Drawing.Color.Transparent
        Me.btn_continue.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_continue.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_continue.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_continue.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_continue.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btn_continue.ButtonImageDisabled = CType(resources.GetObject("btn_continue.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageDown = CType(resources.GetObject("btn_continue.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageNormal = CType(resources.GetObject("btn_continue.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageOver = CType(resources.GetObject("btn_continue.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonShadowOffset = 0
        Me.btn_continue.ButtonStyleIsImage = True
        Me.btn_continue.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_continue.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_continue.IconImage = Nothing
        Me.btn_continue.IconPaddingX = 0
        Me.btn_continue.IconPaddingY = 0
        Me.btn_continue.IconSize = HiFiSimControls.HiFiButton.IconSizes.Icon_24x24
        Me.btn_continue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_continue.ImagePaddingX = 0
        Me.btn_continue.ImagePaddingY = 0
        Me.btn_continue.Location = New System.Drawing.Point(393, 552)
        Me.btn_continue.Name = "btn_continue"
        Me.btn_continue.Size = New System.Drawing.Size(124, 37)
        Me.btn_continue.SizeToLabel = False
        Me.btn_continue.TabIndex = 331
        Me.btn_continue.Text = "Continue"
        Me.btn_continue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_continue.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_continue.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_continue.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_continue.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_continue.TextPaddingX = 0
        Me.btn_continue.TextPaddingY = 0
        Me.btn_continue.TextShadowOffset = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(20, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 22)
        Me.Label1.TabIndex = 330
        Me.Label1.Text = "Welcome to A Simulator"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(24, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(858, 65)
        Me.Label2.TabIndex = 333
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'radio_high_alt
        '
        Me.radio_high_alt.AutoSize = True
        Me.radio_high_alt.BackColor = System.Drawing.Color.Transparent
        Me.radio_high_alt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_high_alt.ForeColor = System.Drawing.Color.White
        Me.radio_high_alt.Location = New System.Drawing.Point(24, 192)
        Me.radio_high_alt.Name = "radio_high_alt"
        Me.radio_high_alt.Size = New System.Drawing.Size(162, 23)
        Me.radio_high_alt.TabIndex = 334
        Me.radio_high_alt.Text = "1) Subsonic Kickstarter"
        Me.radio_high_alt.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(45, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(822, 84)
        Me.Label3.TabIndex = 335
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.LightGray
        Me.Label4.Location = New System.Drawing.Point(45, 326)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(822, 80)
        Me.Label4.TabIndex = 337
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'radio_low_alt
        '
        Me.radio_low_alt.AutoSize = True
        Me.radio_low_alt.BackColor = System.Drawing.Color.Transparent
        Me.radio_low_alt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_low_alt.ForeColor = System.Drawing.Color.White
        Me.radio_low_alt.Location = New System.Drawing.Point(24, 300)
        Me.radio_low_alt.Name = "radio_low_alt"
        Me.radio_low_alt.Size = New System.Drawing.Size(166, 23)
        Me.radio_low_alt.TabIndex = 336
        Me.radio_low_alt.Text = "2) Subsonic Standard"
        Me.radio_low_alt.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.LightGray
        Me.Label5.Location = New System.Drawing.Point(45, 434)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(822, 79)
        Me.Label5.TabIndex = 339
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'radio_standard
        '
        Me.radio_standard.AutoSize = True
        Me.radio_standard.BackColor = System.Drawing.Color.Transparent
        Me.radio_standard.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_standard.ForeColor = System.Drawing.Color.White
        Me.radio_standard.Location = New System.Drawing.Point(24, 408)
        Me.radio_standard.Name = "radio_standard"
        Me.radio_standard.Size = New System.Drawing.Size(203, 23)
        Me.radio_standard.TabIndex = 338
        Me.radio_standard.Text = "3) Very Low Altitude/Ground"
        Me.radio_standard.UseVisualStyleBackColor = False
        '
        'chk_dontshowagain
        '
        Me.chk_dontshowagain.AutoSize = True
        Me.chk_dontshowagain.BackColor = System.Drawing.Color.Transparent
        Me.chk_dontshowagain.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_dontshowagain.ForeColor = System.Drawing.Color.White
        Me.chk_dontshowagain.Location = New System.Drawing.Point(723, 562)
        Me.chk_dontshowagain.Name = "chk_dontshowagain"
        Me.chk_dontshowagain.Size = New System.Drawing.Size(144, 19)
        Me.chk_dontshowagain.TabIndex = 340
        Me.chk_dontshowagain.Text = "Do not show again"
        Me.ToolTip1.SetToolTip(Me.chk_dontshowagain, "You can change this in ""Options"" menu")
        Me.chk_dontshowagain.UseVisualStyleBackColor = False
        '
        'radio_keep
        '
        Me.radio_keep.AutoSize = True
        Me.radio_keep.BackColor = System.Drawing.Color.Transparent
        Me.radio_keep.Checked = True
        Me.radio_keep.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_keep.ForeColor = System.Drawing.Color.White
        Me.radio_keep.Location = New System.Drawing.Point(24, 526)
        Me.radio_keep.Name = "radio_keep"
        Me.radio_keep.Size = New System.Drawing.Size(196, 23)
        Me.radio_keep.TabIndex = 341
        Me.radio_keep.TabStop = True
        Me.radio_keep.Text = "Keep current settings"
        Me.radio_keep.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Gold
        Me.Label6.Location = New System.Drawing.Point(24, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(858, 69)
        Me.Label6.TabIndex = 342
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'OptionProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(897, 609)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.radio_keep)
        Me.Controls.Add(Me.chk_dontshowagain)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.radio_standard)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.radio_low_alt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.radio_high_alt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_continue)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "OptionProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OptionProfile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_continue As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radio_high_alt As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents radio_low_alt As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents radio_standard As System.Windows.Forms.RadioButton
    Friend WithEvents chk_dontshowagain As System.Windows.Forms.CheckBox
    Friend WithEvents radio_keep As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
