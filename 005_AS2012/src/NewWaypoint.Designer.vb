<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewWaypoint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewWaypoint))
        Me.btn_Cancel = New HiFiSimControls.HiFiButton
        Me.btn_Ok = New HiFiSimControls.HiFiButton
        Me.txt_Location = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_ID = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.SuspendLayout()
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
        Me.btn_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.IconImage = Nothing
        Me.btn_Cancel.IconPaddingX = 0
        Me.btn_Cancel.IconPaddingY = 0
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size30x30
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(17, 98)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(124, 37)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 327
        Me.btn_Cancel.Text = "Cancel"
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
        Me.btn_Ok.ButtonImageDisabled = CType(resources.GetObject("btn_Ok.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageDown = CType(resources.GetObject("btn_Ok.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageNormal = CType(resources.GetObject("btn_Ok.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonImageOver = CType(resources.GetObject("btn_Ok.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Ok.ButtonShadowOffset = 0
        Me.btn_Ok.ButtonStyleIsImage = True
        Me.btn_Ok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ok.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.IconImage = Nothing
        Me.btn_Ok.IconPaddingX = 0
        Me.btn_Ok.IconPaddingY = 0
        Me.btn_Ok.IconSize = HiFiSimControls.HiFiButton.IconSizes.Size30x30
        Me.btn_Ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Ok.ImagePaddingX = 0
        Me.btn_Ok.ImagePaddingY = 0
        Me.btn_Ok.Location = New System.Drawing.Point(147, 98)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(124, 37)
        Me.btn_Ok.SizeToLabel = False
        Me.btn_Ok.TabIndex = 326
        Me.btn_Ok.Text = "Ok"
        Me.btn_Ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_Ok.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_Ok.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_Ok.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_Ok.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_Ok.TextPaddingX = 0
        Me.btn_Ok.TextPaddingY = 0
        Me.btn_Ok.TextShadowOffset = 0
        '
        'txt_Location
        '
        Me.txt_Location.Location = New System.Drawing.Point(53, -34)
        Me.txt_Location.MaxLength = 45
        Me.txt_Location.Name = "txt_Location"
        Me.txt_Location.Size = New System.Drawing.Size(236, 20)
        Me.txt_Location.TabIndex = 325
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label15.Location = New System.Drawing.Point(53, -50)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 324
        Me.Label15.Text = "Waypoint Name"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txt_ID
        '
        Me.txt_ID.Location = New System.Drawing.Point(117, 22)
        Me.txt_ID.MaxLength = 10
        Me.txt_ID.Name = "txt_ID"
        Me.txt_ID.Size = New System.Drawing.Size(57, 20)
        Me.txt_ID.TabIndex = 329
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(20, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(245, 37)
        Me.Label1.TabIndex = 330
        Me.Label1.Text = "in the index to select location. This name will not be saved in the waypoint."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label29.Location = New System.Drawing.Point(93, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label29.Size = New System.Drawing.Size(18, 15)
        Me.Label29.TabIndex = 328
        Me.Label29.Text = "ID"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NewWaypoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(287, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_ID)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_Ok)
        Me.Controls.Add(Me.txt_Location)
        Me.Controls.Add(Me.Label15)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "NewWaypoint"
        Me.Text = "NewWaypoint"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents btn_Ok As HiFiSimControls.HiFiButton
    Friend WithEvents txt_Location As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
