<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewPirep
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewPirep))
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_Location = New System.Windows.Forms.TextBox()
        Me.txt_AircraftType = New System.Windows.Forms.TextBox()
        Me.btn_Cancel = New HiFiSimControls.HiFiButton()
        Me.btn_Ok = New HiFiSimControls.HiFiButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_PirepString = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label15.Location = New System.Drawing.Point(303, 98)
        Me.Label15.Name = g.av(1018885163)
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = g.av(1018903224)
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label29.Location = New System.Drawing.Point(303, 150)
        Me.Label29.Name = g.av(1018904146)
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label29.Size = New System.Drawing.Size(93, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = g.av(1018903180)
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_Location
        '
        Me.txt_Location.Location = New System.Drawing.Point(303, 114)
        Me.txt_Location.MaxLength = 45
        Me.txt_Location.Name = g.av(1018903264)
        Me.txt_Location.Size = New System.Drawing.Size(236, 20)
        Me.txt_Location.TabIndex = 2
        '
        'txt_AircraftType
        '
        Me.txt_AircraftType.Location = New System.Drawing.Point(303, 166)
        Me.txt_AircraftType.MaxLength = 10
        Me.txt_AircraftType.Name = g.av(1018903285)
        Me.txt_AircraftType.Size = New System.Drawing.Size(149, 20)
        Me.txt_AircraftType.TabIndex = 3
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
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
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(289, 311)
        Me.btn_Cancel.Name = g.av(1018884482)
        Me.btn_Cancel.Size = New System.Drawing.Size(124, 37)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 323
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
        Me.btn_Ok.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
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
        Me.btn_Ok.IconSize = HiFiSimControls.HiFiButton.IconSizes.Medium
        Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.ImagePaddingX = 0
        Me.btn_Ok.ImagePaddingY = 0
        Me.btn_Ok.Location = New System.Drawing.Point(419, 311)
        Me.btn_Ok.Name = g.av(1018884378)
        Me.btn_Ok.Size = New System.Drawing.Size(124, 37)
        Me.btn_Ok.SizeToLabel = False
        Me.btn_Ok.TabIndex = 321
        Me.btn_Ok.Text = g.av(1018902674)
        Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Ok.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Ok.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Ok.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Ok.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Ok.TextPaddingX = 0
        Me.btn_Ok.TextPaddingY = 0
        Me.btn_Ok.TextShadowOffset = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(17, 22)
        Me.Label1.Name = g.av(1018870343)
        Me.Label1.Size = New System.Drawing.Size(558, 22)
        Me.Label1.TabIndex = 327
        Me.Label1.Text = g.av(1018903246)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(17, 44)
        Me.Label2.Name = g.av(1018865086)
        Me.Label2.Size = New System.Drawing.Size(558, 43)
        Me.Label2.TabIndex = 328
        Me.Label2.Text = g.av(1018903141)
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Location = New System.Drawing.Point(33, 106)
        Me.Label3.Name = g.av(1018865690)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(226, 36)
        Me.Label3.TabIndex = 329
        Me.Label3.Text = g.av(1018897911)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(33, 158)
        Me.Label4.Name = g.av(1018865720)
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label4.Size = New System.Drawing.Size(226, 36)
        Me.Label4.TabIndex = 330
        Me.Label4.Text = g.av(1018897707)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Silver
        Me.Label7.Location = New System.Drawing.Point(33, 215)
        Me.Label7.Name = g.av(1018875766)
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label7.Size = New System.Drawing.Size(226, 36)
        Me.Label7.TabIndex = 335
        Me.Label7.Text = g.av(1018897684)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_PirepString
        '
        Me.txt_PirepString.Location = New System.Drawing.Point(303, 223)
        Me.txt_PirepString.MaxLength = 512
        Me.txt_PirepString.Multiline = True
        Me.txt_PirepString.Name = g.av(1018897740)
        Me.txt_PirepString.Size = New System.Drawing.Size(236, 38)
        Me.txt_PirepString.TabIndex = 333
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font(g.av(1018885337), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label8.Location = New System.Drawing.Point(303, 207)
        Me.Label8.Name = g.av(1018866213)
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 331
        Me.Label8.Text = g.av(1018897574)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewPirep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject(g.av(1018865138)), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(572, 373)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_PirepString)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.txt_AircraftType)
        Me.Controls.Add(Me.txt_Location)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label29)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject(g.av(1018865102)), System.Drawing.Icon)
        Me.Name = g.av(1018897588)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = g.av(1018897541)
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_Location As System.Windows.Forms.TextBox
    Friend WithEvents txt_AircraftType As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_PirepString As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
