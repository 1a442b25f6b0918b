<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sky_edit
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Variant = New System.Windows.Forms.Label()
        Me.pic_Preview = New System.Windows.Forms.PictureBox()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.lbl_Red = New System.Windows.Forms.Label()
        Me.tb_Red = New System.Windows.Forms.TrackBar()
        Me.lbl_Green = New System.Windows.Forms.Label()
        Me.tb_Green = New System.Windows.Forms.TrackBar()
        Me.lbl_Blue = New System.Windows.Forms.Label()
        Me.tb_Blue = New System.Windows.Forms.TrackBar()
        Me.lbl_Brightness = New System.Windows.Forms.Label()
        Me.tb_Brightness = New System.Windows.Forms.TrackBar()
        Me.lbl_Contrast = New System.Windows.Forms.Label()
        Me.tb_Contrast = New System.Windows.Forms.TrackBar()
        Me.lbl_Saturation = New System.Windows.Forms.Label()
        Me.tb_Saturation = New System.Windows.Forms.TrackBar()
        Me.SuspendLayout()
        '
        'lbl_Variant
        '
        Me.lbl_Variant.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_Variant.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbl_Variant.Location = New System.Drawing.Point(12, 12)
        Me.lbl_Variant.Size = New System.Drawing.Size(580, 20)
        Me.lbl_Variant.Name = "lbl_Variant"
        '
        'tb_Red
        '
        Me.lbl_Red.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Red.Location = New System.Drawing.Point(12, 60)
        Me.lbl_Red.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Red.Text = "Red"
        Me.tb_Red.Location = New System.Drawing.Point(95, 55)
        Me.tb_Red.Minimum = -100
        Me.tb_Red.Maximum = 100
        Me.tb_Red.TickFrequency = 20
        Me.tb_Red.Size = New System.Drawing.Size(220, 45)
        Me.tb_Red.Name = "tb_Red"

        '
        'tb_Green
        '
        Me.lbl_Green.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Green.Location = New System.Drawing.Point(12, 115)
        Me.lbl_Green.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Green.Text = "Green"
        Me.tb_Green.Location = New System.Drawing.Point(95, 110)
        Me.tb_Green.Minimum = -100
        Me.tb_Green.Maximum = 100
        Me.tb_Green.TickFrequency = 20
        Me.tb_Green.Size = New System.Drawing.Size(220, 45)
        Me.tb_Green.Name = "tb_Green"

        '
        'tb_Blue
        '
        Me.lbl_Blue.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Blue.Location = New System.Drawing.Point(12, 170)
        Me.lbl_Blue.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Blue.Text = "Blue"
        Me.tb_Blue.Location = New System.Drawing.Point(95, 165)
        Me.tb_Blue.Minimum = -100
        Me.tb_Blue.Maximum = 100
        Me.tb_Blue.TickFrequency = 20
        Me.tb_Blue.Size = New System.Drawing.Size(220, 45)
        Me.tb_Blue.Name = "tb_Blue"

        '
        'tb_Brightness
        '
        Me.lbl_Brightness.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Brightness.Location = New System.Drawing.Point(12, 225)
        Me.lbl_Brightness.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Brightness.Text = "Brightness"
        Me.tb_Brightness.Location = New System.Drawing.Point(95, 220)
        Me.tb_Brightness.Minimum = -100
        Me.tb_Brightness.Maximum = 100
        Me.tb_Brightness.TickFrequency = 20
        Me.tb_Brightness.Size = New System.Drawing.Size(220, 45)
        Me.tb_Brightness.Name = "tb_Brightness"

        '
        'tb_Contrast
        '
        Me.lbl_Contrast.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Contrast.Location = New System.Drawing.Point(12, 280)
        Me.lbl_Contrast.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Contrast.Text = "Contrast"
        Me.tb_Contrast.Location = New System.Drawing.Point(95, 275)
        Me.tb_Contrast.Minimum = -100
        Me.tb_Contrast.Maximum = 100
        Me.tb_Contrast.TickFrequency = 20
        Me.tb_Contrast.Size = New System.Drawing.Size(220, 45)
        Me.tb_Contrast.Name = "tb_Contrast"

        '
        'tb_Saturation
        '
        Me.lbl_Saturation.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Saturation.Location = New System.Drawing.Point(12, 335)
        Me.lbl_Saturation.Size = New System.Drawing.Size(80, 20)
        Me.lbl_Saturation.Text = "Saturation"
        Me.tb_Saturation.Location = New System.Drawing.Point(95, 330)
        Me.tb_Saturation.Minimum = -100
        Me.tb_Saturation.Maximum = 100
        Me.tb_Saturation.TickFrequency = 20
        Me.tb_Saturation.Size = New System.Drawing.Size(220, 45)
        Me.tb_Saturation.Name = "tb_Saturation"
        '
        'pic_Preview
        '
        Me.pic_Preview.BackColor = System.Drawing.Color.Black
        Me.pic_Preview.Location = New System.Drawing.Point(340, 45)
        Me.pic_Preview.Size = New System.Drawing.Size(490, 440)
        Me.pic_Preview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Preview.Name = "pic_Preview"
        '
        'btn_Save
        '
        Me.btn_Save.BackColor = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_Save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Save.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btn_Save.Location = New System.Drawing.Point(95, 400)
        Me.btn_Save.Size = New System.Drawing.Size(110, 28)
        Me.btn_Save.Text = "Save"
        Me.btn_Save.Name = "btn_Save"
        '
        'sky_edit
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.lbl_Variant)
        Me.Controls.Add(Me.lbl_Red)
        Me.Controls.Add(Me.tb_Red)
        Me.Controls.Add(Me.lbl_Green)
        Me.Controls.Add(Me.tb_Green)
        Me.Controls.Add(Me.lbl_Blue)
        Me.Controls.Add(Me.tb_Blue)
        Me.Controls.Add(Me.lbl_Brightness)
        Me.Controls.Add(Me.tb_Brightness)
        Me.Controls.Add(Me.lbl_Contrast)
        Me.Controls.Add(Me.tb_Contrast)
        Me.Controls.Add(Me.lbl_Saturation)
        Me.Controls.Add(Me.tb_Saturation)
        Me.Controls.Add(Me.pic_Preview)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "sky_edit"
        Me.Size = New System.Drawing.Size(853, 552)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Variant As System.Windows.Forms.Label
    Friend WithEvents pic_Preview As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents lbl_Red As System.Windows.Forms.Label
    Friend WithEvents tb_Red As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_Green As System.Windows.Forms.Label
    Friend WithEvents tb_Green As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_Blue As System.Windows.Forms.Label
    Friend WithEvents tb_Blue As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_Brightness As System.Windows.Forms.Label
    Friend WithEvents tb_Brightness As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_Contrast As System.Windows.Forms.Label
    Friend WithEvents tb_Contrast As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_Saturation As System.Windows.Forms.Label
    Friend WithEvents tb_Saturation As System.Windows.Forms.TrackBar
End Class
