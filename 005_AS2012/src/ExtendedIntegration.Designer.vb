<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExtendedIntegration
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExtendedIntegration))
    Me.Label15 = New System.Windows.Forms.Label()
    Me.txt_NumberofSets = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.cb_wxcat = New System.Windows.Forms.ComboBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.btn_Cancel = New HiFiSimControls.HiFiButton()
    Me.btn_Ok = New HiFiSimControls.HiFiButton()
    Me.SuspendLayout()
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.BackColor = System.Drawing.Color.Transparent
    Me.Label15.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.ForeColor = System.Drawing.Color.LightSkyBlue
    Me.Label15.Location = New System.Drawing.Point(303, 103)
    Me.Label15.Name = g.av(1018885163)
    Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.Label15.Size = New System.Drawing.Size(186, 13)
    Me.Label15.TabIndex = 0
    Me.Label15.Text = g.av(1018885173)
    Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'txt_NumberofSets
    '
    Me.txt_NumberofSets.Location = New System.Drawing.Point(306, 120)
    Me.txt_NumberofSets.MaxLength = 45
    Me.txt_NumberofSets.Name = g.av(1018885140)
    Me.txt_NumberofSets.Size = New System.Drawing.Size(48, 20)
    Me.txt_NumberofSets.TabIndex = 2
    Me.txt_NumberofSets.Text = g.av(1018872544)
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font(g.av(1018835022), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Silver
    Me.Label2.Location = New System.Drawing.Point(33, 67)
    Me.Label2.Name = g.av(1018865086)
    Me.Label2.Size = New System.Drawing.Size(518, 26)
    Me.Label2.TabIndex = 328
    Me.Label2.Text = g.av(1018885229)
    '
    'Label3
    '
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Font = New System.Drawing.Font(g.av(1018835022), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Silver
    Me.Label3.Location = New System.Drawing.Point(33, 108)
    Me.Label3.Name = g.av(1018865690)
    Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label3.Size = New System.Drawing.Size(226, 37)
    Me.Label3.TabIndex = 329
    Me.Label3.Text = g.av(1018886031)
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Font = New System.Drawing.Font(g.av(1018835022), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.Silver
    Me.Label4.Location = New System.Drawing.Point(33, 277)
    Me.Label4.Name = g.av(1018865720)
    Me.Label4.Size = New System.Drawing.Size(508, 58)
    Me.Label4.TabIndex = 330
    Me.Label4.Text = resources.GetString(g.av(1018886105))
    '
    'cb_wxcat
    '
    Me.cb_wxcat.FormattingEnabled = True
    Me.cb_wxcat.Items.AddRange(New Object() {g.av(1018885935), g.av(1018834874), g.av(1018845100), g.av(1018845112), g.av(1018845067), g.av(1018845073), g.av(1018845086), g.av(1018845163)})
    Me.cb_wxcat.Location = New System.Drawing.Point(306, 214)
    Me.cb_wxcat.Name = g.av(1018885951)
    Me.cb_wxcat.Size = New System.Drawing.Size(121, 21)
    Me.cb_wxcat.TabIndex = 331
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.LightSkyBlue
    Me.Label5.Location = New System.Drawing.Point(303, 197)
    Me.Label5.Name = g.av(1018874891)
    Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.Label5.Size = New System.Drawing.Size(166, 13)
    Me.Label5.TabIndex = 332
    Me.Label5.Text = g.av(1018885896)
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Font = New System.Drawing.Font(g.av(1018835022), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Silver
    Me.Label6.Location = New System.Drawing.Point(33, 198)
    Me.Label6.Name = g.av(1018875245)
    Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label6.Size = New System.Drawing.Size(226, 55)
    Me.Label6.TabIndex = 333
    Me.Label6.Text = g.av(1018885995)
    '
    'Timer1
    '
    Me.Timer1.Interval = 1000
    '
    'Timer2
    '
    Me.Timer2.Interval = 1000
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font(g.av(1018835022), 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
    Me.Label1.Location = New System.Drawing.Point(32, 20)
    Me.Label1.Name = g.av(1018870343)
    Me.Label1.Size = New System.Drawing.Size(242, 22)
    Me.Label1.TabIndex = 327
    Me.Label1.Text = g.av(1018885775)
    '
    'Label7
    '
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Font = New System.Drawing.Font(g.av(1018835022), 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.Silver
    Me.Label7.Location = New System.Drawing.Point(33, 160)
    Me.Label7.Name = g.av(1018875766)
    Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label7.Size = New System.Drawing.Size(401, 26)
    Me.Label7.TabIndex = 334
    Me.Label7.Text = g.av(1018885865)
    '
    'btn_Cancel
    '
    Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
    Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
    Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
    Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
    Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
    Me.btn_Cancel.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
    Me.btn_Cancel.ButtonImageDisabled = CType(resources.GetObject(g.av(1018885684)), System.Drawing.Bitmap)
    Me.btn_Cancel.ButtonImageDown = CType(resources.GetObject(g.av(1018885663)), System.Drawing.Bitmap)
    Me.btn_Cancel.ButtonImageNormal = CType(resources.GetObject(g.av(1018885758)), System.Drawing.Bitmap)
    Me.btn_Cancel.ButtonImageOver = CType(resources.GetObject(g.av(1018884515)), System.Drawing.Bitmap)
    Me.btn_Cancel.ButtonShadowOffset = 0
    Me.btn_Cancel.ButtonStyleIsImage = True
    Me.btn_Cancel.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Cancel.IconImage = Nothing
    Me.btn_Cancel.IconPaddingX = 0
    Me.btn_Cancel.IconPaddingY = 0
    Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.SmallIcon
    Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Cancel.ImagePaddingX = 0
    Me.btn_Cancel.ImagePaddingY = 0
    Me.btn_Cancel.Location = New System.Drawing.Point(35, 357)
    Me.btn_Cancel.Name = g.av(1018884482)
    Me.btn_Cancel.Size = New System.Drawing.Size(124, 37)
    Me.btn_Cancel.SizeToLabel = False
    Me.btn_Cancel.TabIndex = 335
    Me.btn_Cancel.Text = g.av(1018884497)
    Me.btn_Cancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btn_Cancel.TextColorDefault = System.Drawing.Color.LightGray
    Me.btn_Cancel.TextColorDisabled = System.Drawing.Color.DarkGray
    Me.btn_Cancel.TextColorHover = System.Drawing.Color.LightCyan
    Me.btn_Cancel.TextColorNormal = System.Drawing.Color.LightGray
    Me.btn_Cancel.TextPaddingX = 0
    Me.btn_Cancel.TextPaddingY = 0
    Me.btn_Cancel.TextShadowOffset = 0
    '
    'btn_Ok
    '
    Me.btn_Ok.BackColor = System.Drawing.Color.Transparent
    Me.btn_Ok.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
    Me.btn_Ok.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
    Me.btn_Ok.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
    Me.btn_Ok.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
    Me.btn_Ok.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
    Me.btn_Ok.ButtonImageDisabled = CType(resources.GetObject(g.av(1018884508)), System.Drawing.Bitmap)
    Me.btn_Ok.ButtonImageDown = CType(resources.GetObject(g.av(1018884547)), System.Drawing.Bitmap)
    Me.btn_Ok.ButtonImageNormal = CType(resources.GetObject(g.av(1018884574)), System.Drawing.Bitmap)
    Me.btn_Ok.ButtonImageOver = CType(resources.GetObject(g.av(1018884415)), System.Drawing.Bitmap)
    Me.btn_Ok.ButtonShadowOffset = 0
    Me.btn_Ok.ButtonStyleIsImage = True
    Me.btn_Ok.Font = New System.Drawing.Font(g.av(1018835022), 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Ok.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Ok.IconImage = Nothing
    Me.btn_Ok.IconPaddingX = 0
    Me.btn_Ok.IconPaddingY = 0
    Me.btn_Ok.IconSize = HiFiSimControls.HiFiButton.IconSizes.SmallIcon
    Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btn_Ok.ImagePaddingX = 0
    Me.btn_Ok.ImagePaddingY = 0
    Me.btn_Ok.Location = New System.Drawing.Point(427, 357)
    Me.btn_Ok.Name = g.av(1018884378)
    Me.btn_Ok.Size = New System.Drawing.Size(124, 37)
    Me.btn_Ok.SizeToLabel = False
    Me.btn_Ok.TabIndex = 336
    Me.btn_Ok.Text = g.av(1018884453)
    Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btn_Ok.TextColorDefault = System.Drawing.Color.LightGray
    Me.btn_Ok.TextColorDisabled = System.Drawing.Color.DarkGray
    Me.btn_Ok.TextColorHover = System.Drawing.Color.LightCyan
    Me.btn_Ok.TextColorNormal = System.Drawing.Color.LightGray
    Me.btn_Ok.TextPaddingX = 0
    Me.btn_Ok.TextPaddingY = 0
    Me.btn_Ok.TextShadowOffset = 0
    '
    'ExtendedIntegration
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.BackgroundImage = CType(resources.GetObject(g.av(1018865138)), System.Drawing.Image)
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.ClientSize = New System.Drawing.Size(588, 407)
    Me.Controls.Add(Me.btn_Ok)
    Me.Controls.Add(Me.btn_Cancel)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.cb_wxcat)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txt_NumberofSets)
    Me.Controls.Add(Me.Label15)
    Me.DoubleBuffered = True
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Icon = CType(resources.GetObject(g.av(1018865102)), System.Drawing.Icon)
    Me.Name = g.av(1018884465)
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = g.av(1018884431)
    Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents txt_NumberofSets As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents cb_wxcat As System.Windows.Forms.ComboBox
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Timer1 As System.Windows.Forms.Timer
  Friend WithEvents Timer2 As System.Windows.Forms.Timer
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
  Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
End Class
