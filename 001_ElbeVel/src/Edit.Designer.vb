<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Recolor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Recolor))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Title = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.btn_Save = New HiFiSimControls.HiFiButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.os_Hue = New System.Windows.Forms.TrackBar()
        Me.os_Saturation = New System.Windows.Forms.TrackBar()
        Me.os_Brightness = New System.Windows.Forms.TrackBar()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(13, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(131, 126)
        Me.PictureBox2.TabIndex = 216
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(280, 436)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 215
        Me.Label4.Text = "Label4"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label10.Location = New System.Drawing.Point(54, 352)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 214
        Me.Label10.Text = "Brightness"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label8.Location = New System.Drawing.Point(55, 310)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 213
        Me.Label8.Text = "Saturation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label3.Location = New System.Drawing.Point(84, 267)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 212
        Me.Label3.Text = "Hue"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label2.Location = New System.Drawing.Point(405, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 211
        Me.Label2.Text = "Preview"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(62, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 210
        Me.Label1.Text = "Original"
        '
        'lbl_Title
        '
        Me.lbl_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Title.ForeColor = System.Drawing.Color.White
        Me.lbl_Title.Location = New System.Drawing.Point(53, 472)
        Me.lbl_Title.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(355, 20)
        Me.lbl_Title.TabIndex = 209
        Me.lbl_Title.Text = "Texture Editor"
        Me.lbl_Title.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label7.Location = New System.Drawing.Point(446, 454)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 208
        Me.Label7.Text = "Name"
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(483, 453)
        Me.txt_Name.Margin = New System.Windows.Forms.Padding(2)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(151, 20)
        Me.txt_Name.TabIndex = 207
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.Black
        Me.btn_Save.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Save.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Save.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Save.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Save.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btn_Save.ButtonImageDisabled = CType(resources.GetObject("btn_Save.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Save.ButtonImageDown = CType(resources.GetObject("btn_Save.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Save.ButtonImageNormal = CType(resources.GetObject("btn_Save.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Save.ButtonImageOver = CType(resources.GetObject("btn_Save.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Save.ButtonShadowOffset = 0
        Me.btn_Save.ButtonStyleIsImage = True
        Me.btn_Save.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.IconImage = CType(resources.GetObject("btn_Save.IconImage"), System.Drawing.Icon)
        Me.btn_Save.IconPaddingX = 6
        Me.btn_Save.IconPaddingY = 1
        Me.btn_Save.IconSize = HiFiSimControls.HiFiButton.IconSizes.sixteen_sixteen
        Me.btn_Save.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Save.ImagePaddingX = 0
        Me.btn_Save.ImagePaddingY = 0
        Me.btn_Save.Location = New System.Drawing.Point(525, 479)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(108, 25)
        Me.btn_Save.SizeToLabel = False
        Me.btn_Save.TabIndex = 206
        Me.btn_Save.Text = "Save"
        Me.btn_Save.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btn_Save.TextColorDefault = System.Drawing.Color.White
        Me.btn_Save.TextColorDisabled = System.Drawing.Color.DimGray
        Me.btn_Save.TextColorHover = System.Drawing.Color.White
        Me.btn_Save.TextColorNormal = System.Drawing.Color.White
        Me.btn_Save.TextPaddingX = 10
        Me.btn_Save.TextPaddingY = 4
        Me.btn_Save.TextShadowOffset = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(160, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(480, 390)
        Me.PictureBox1.TabIndex = 205
        Me.PictureBox1.TabStop = False
        '
        'os_Hue, os_Saturation, os_Brightness
        '
        Me.os_Hue.AutoSize = False
        Me.os_Hue.Location = New System.Drawing.Point(10, 282)
        Me.os_Hue.Maximum = 200
        Me.os_Hue.Name = "os_Hue"
        Me.os_Hue.Size = New System.Drawing.Size(140, 24)
        Me.os_Hue.TickFrequency = 25
        Me.os_Hue.Value = 100
        Me.os_Saturation.AutoSize = False
        Me.os_Saturation.Location = New System.Drawing.Point(10, 325)
        Me.os_Saturation.Maximum = 200
        Me.os_Saturation.Name = "os_Saturation"
        Me.os_Saturation.Size = New System.Drawing.Size(140, 24)
        Me.os_Saturation.TickFrequency = 25
        Me.os_Saturation.Value = 100
        Me.os_Brightness.AutoSize = False
        Me.os_Brightness.Location = New System.Drawing.Point(10, 367)
        Me.os_Brightness.Maximum = 200
        Me.os_Brightness.Name = "os_Brightness"
        Me.os_Brightness.Size = New System.Drawing.Size(140, 24)
        Me.os_Brightness.TickFrequency = 25
        Me.os_Brightness.Value = 100
        '
        'Edit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_Title)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.os_Hue)
        Me.Controls.Add(Me.os_Saturation)
        Me.Controls.Add(Me.os_Brightness)
        Me.DoubleBuffered = True
        Me.Enabled = False
        Me.ForeColor = System.Drawing.Color.Silver
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Edit"
        Me.Size = New System.Drawing.Size(675, 528)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents btn_Save As HiFiSimControls.HiFiButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents os_Hue As System.Windows.Forms.TrackBar
    Friend WithEvents os_Saturation As System.Windows.Forms.TrackBar
    Friend WithEvents os_Brightness As System.Windows.Forms.TrackBar

End Class
