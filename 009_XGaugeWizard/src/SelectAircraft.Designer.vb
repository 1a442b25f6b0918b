<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAircraft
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectAircraft))
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.btn_OK = New HiFiSimControls.HiFiButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.HiFiButton1 = New HiFiSimControls.HiFiButton
        Me.HiFiButton2 = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BackColor = System.Drawing.Color.Black
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.ForeColor = System.Drawing.Color.White
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(25, 43)
        Me.CheckedListBox1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(323, 334)
        Me.CheckedListBox1.TabIndex = 0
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
        Me.btn_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.IconImage = Nothing
        Me.btn_OK.IconPaddingX = 0
        Me.btn_OK.IconPaddingY = 0
        Me.btn_OK.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large32
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImagePaddingX = 0
        Me.btn_OK.ImagePaddingY = 0
        Me.btn_OK.Location = New System.Drawing.Point(446, 355)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(124, 37)
        Me.btn_OK.SizeToLabel = False
        Me.btn_OK.TabIndex = 184
        Me.btn_OK.Text = "Select"
        Me.btn_OK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btn_OK.TextColorDefault = System.Drawing.Color.LightGray
        Me.btn_OK.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.btn_OK.TextColorHover = System.Drawing.Color.LightCyan
        Me.btn_OK.TextColorNormal = System.Drawing.Color.LightGray
        Me.btn_OK.TextPaddingX = 0
        Me.btn_OK.TextPaddingY = 0
        Me.btn_OK.TextShadowOffset = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(373, 172)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 60)
        Me.Label1.TabIndex = 185
        Me.Label1.Text = "Use the check buttons to select which types of aircraft you would like to see."
        '
        'HiFiButton1
        '
        Me.HiFiButton1.BackColor = System.Drawing.Color.Transparent
        Me.HiFiButton1.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HiFiButton1.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.HiFiButton1.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.HiFiButton1.ButtonImageDisabled = CType(resources.GetObject("HiFiButton1.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageDown = CType(resources.GetObject("HiFiButton1.ButtonImageDown"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageNormal = CType(resources.GetObject("HiFiButton1.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonImageOver = CType(resources.GetObject("HiFiButton1.ButtonImageOver"), System.Drawing.Bitmap)
        Me.HiFiButton1.ButtonShadowOffset = 0
        Me.HiFiButton1.ButtonStyleIsImage = True
        Me.HiFiButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiFiButton1.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.IconImage = Nothing
        Me.HiFiButton1.IconPaddingX = 0
        Me.HiFiButton1.IconPaddingY = 0
        Me.HiFiButton1.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large32
        Me.HiFiButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.ImagePaddingX = 0
        Me.HiFiButton1.ImagePaddingY = 0
        Me.HiFiButton1.Location = New System.Drawing.Point(256, 17)
        Me.HiFiButton1.Name = "HiFiButton1"
        Me.HiFiButton1.Size = New System.Drawing.Size(43, 24)
        Me.HiFiButton1.SizeToLabel = False
        Me.HiFiButton1.TabIndex = 186
        Me.HiFiButton1.Text = "All"
        Me.HiFiButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton1.TextColorDefault = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.HiFiButton1.TextColorHover = System.Drawing.Color.LightCyan
        Me.HiFiButton1.TextColorNormal = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextPaddingX = 0
        Me.HiFiButton1.TextPaddingY = 0
        Me.HiFiButton1.TextShadowOffset = 0
        '
        'HiFiButton2
        '
        Me.HiFiButton2.BackColor = System.Drawing.Color.Transparent
        Me.HiFiButton2.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton2.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HiFiButton2.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.HiFiButton2.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton2.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.HiFiButton2.ButtonImageDisabled = CType(resources.GetObject("HiFiButton2.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.HiFiButton2.ButtonImageDown = CType(resources.GetObject("HiFiButton2.ButtonImageDown"), System.Drawing.Bitmap)
        Me.HiFiButton2.ButtonImageNormal = CType(resources.GetObject("HiFiButton2.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.HiFiButton2.ButtonImageOver = CType(resources.GetObject("HiFiButton2.ButtonImageOver"), System.Drawing.Bitmap)
        Me.HiFiButton2.ButtonShadowOffset = 0
        Me.HiFiButton2.ButtonStyleIsImage = True
        Me.HiFiButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiFiButton2.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton2.IconImage = Nothing
        Me.HiFiButton2.IconPaddingX = 0
        Me.HiFiButton2.IconPaddingY = 0
        Me.HiFiButton2.IconSize = HiFiSimControls.HiFiButton.IconSizes.Large32
        Me.HiFiButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton2.ImagePaddingX = 0
        Me.HiFiButton2.ImagePaddingY = 0
        Me.HiFiButton2.Location = New System.Drawing.Point(306, 17)
        Me.HiFiButton2.Name = "HiFiButton2"
        Me.HiFiButton2.Size = New System.Drawing.Size(43, 24)
        Me.HiFiButton2.SizeToLabel = False
        Me.HiFiButton2.TabIndex = 187
        Me.HiFiButton2.Text = "None"
        Me.HiFiButton2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton2.TextColorDefault = System.Drawing.Color.LightGray
        Me.HiFiButton2.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.HiFiButton2.TextColorHover = System.Drawing.Color.LightCyan
        Me.HiFiButton2.TextColorNormal = System.Drawing.Color.LightGray
        Me.HiFiButton2.TextPaddingX = 0
        Me.HiFiButton2.TextPaddingY = 0
        Me.HiFiButton2.TextShadowOffset = 0
        '
        'SelectAircraft
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(588, 409)
        Me.Controls.Add(Me.HiFiButton2)
        Me.Controls.Add(Me.HiFiButton1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "SelectAircraft"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SelectAircraft"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_OK As HiFiSimControls.HiFiButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton2 As HiFiSimControls.HiFiButton
End Class
