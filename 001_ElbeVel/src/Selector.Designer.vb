<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Selector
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
        Me.lbl_Theme = New System.Windows.Forms.Label()
        Me.lst_Textures = New System.Windows.Forms.ListBox()
        Me.lbl_Texture = New System.Windows.Forms.Label()
        Me.pic_Screenshot = New System.Windows.Forms.PictureBox()
        Me.flp_Variants = New System.Windows.Forms.FlowLayoutPanel()
        Me.btn_PlaySound = New System.Windows.Forms.Button()
        CType(Me.pic_Screenshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Theme
        '
        Me.lbl_Theme.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_Theme.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbl_Theme.Location = New System.Drawing.Point(12, 12)
        Me.lbl_Theme.Name = "lbl_Theme"
        Me.lbl_Theme.Size = New System.Drawing.Size(580, 20)
        '
        'lst_Textures
        '
        Me.lst_Textures.BackColor = System.Drawing.Color.FromArgb(20, 28, 44)
        Me.lst_Textures.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Textures.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lst_Textures.IntegralHeight = False
        Me.lst_Textures.Location = New System.Drawing.Point(12, 45)
        Me.lst_Textures.Name = "lst_Textures"
        Me.lst_Textures.Size = New System.Drawing.Size(215, 500)
        Me.lst_Textures.TabIndex = 0
        '
        'lbl_Texture
        '
        Me.lbl_Texture.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Texture.Location = New System.Drawing.Point(240, 45)
        Me.lbl_Texture.Name = "lbl_Texture"
        Me.lbl_Texture.Size = New System.Drawing.Size(480, 20)
        '
        'btn_PlaySound
        '
        Me.btn_PlaySound.BackColor = System.Drawing.Color.FromArgb(40, 70, 110)
        Me.btn_PlaySound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_PlaySound.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btn_PlaySound.Location = New System.Drawing.Point(730, 42)
        Me.btn_PlaySound.Name = "btn_PlaySound"
        Me.btn_PlaySound.Size = New System.Drawing.Size(110, 25)
        Me.btn_PlaySound.Text = "Play Preview"
        Me.btn_PlaySound.Visible = False
        '
        'pic_Screenshot
        '
        Me.pic_Screenshot.BackColor = System.Drawing.Color.Black
        Me.pic_Screenshot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pic_Screenshot.Location = New System.Drawing.Point(240, 70)
        Me.pic_Screenshot.Name = "pic_Screenshot"
        Me.pic_Screenshot.Size = New System.Drawing.Size(600, 270)
        Me.pic_Screenshot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'flp_Variants
        '
        Me.flp_Variants.AutoScroll = True
        Me.flp_Variants.BackColor = System.Drawing.Color.FromArgb(20, 28, 44)
        Me.flp_Variants.Location = New System.Drawing.Point(240, 350)
        Me.flp_Variants.Name = "flp_Variants"
        Me.flp_Variants.Size = New System.Drawing.Size(600, 195)
        '
        'Selector
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.lbl_Theme)
        Me.Controls.Add(Me.lst_Textures)
        Me.Controls.Add(Me.lbl_Texture)
        Me.Controls.Add(Me.btn_PlaySound)
        Me.Controls.Add(Me.pic_Screenshot)
        Me.Controls.Add(Me.flp_Variants)
        Me.Name = "Selector"
        Me.Size = New System.Drawing.Size(853, 552)
        CType(Me.pic_Screenshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lbl_Theme As System.Windows.Forms.Label
    Friend WithEvents lst_Textures As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Texture As System.Windows.Forms.Label
    Friend WithEvents pic_Screenshot As System.Windows.Forms.PictureBox
    Friend WithEvents flp_Variants As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btn_PlaySound As System.Windows.Forms.Button
End Class
