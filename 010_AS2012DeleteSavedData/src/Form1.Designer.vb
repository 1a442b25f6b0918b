<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.chk_DelSnapshots = New System.Windows.Forms.CheckBox()
        Me.chk_DelBackups = New System.Windows.Forms.CheckBox()
        Me.chk_DelSavedData = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New HiFiSimControls.HiFiButton()
        Me.HiFiButton1 = New HiFiSimControls.HiFiButton()
        Me.chk_DelRecolors = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'chk_DelSnapshots
        '
        Me.chk_DelSnapshots.AutoSize = True
        Me.chk_DelSnapshots.BackColor = System.Drawing.Color.Transparent
        Me.chk_DelSnapshots.ForeColor = System.Drawing.Color.White
        Me.chk_DelSnapshots.Location = New System.Drawing.Point(108, 104)
        Me.chk_DelSnapshots.Margin = New System.Windows.Forms.Padding(2)
        Me.chk_DelSnapshots.Name = "chk_DelSnapshots"
        Me.chk_DelSnapshots.Size = New System.Drawing.Size(203, 20)
        Me.chk_DelSnapshots.TabIndex = 0
        Me.chk_DelSnapshots.Text = "Delete Saved Outfits && Snapshts"
        Me.chk_DelSnapshots.UseVisualStyleBackColor = False
        '
        'chk_DelBackups
        '
        Me.chk_DelBackups.AutoSize = True
        Me.chk_DelBackups.BackColor = System.Drawing.Color.Transparent
        Me.chk_DelBackups.ForeColor = System.Drawing.Color.White
        Me.chk_DelBackups.Location = New System.Drawing.Point(108, 139)
        Me.chk_DelBackups.Margin = New System.Windows.Forms.Padding(2)
        Me.chk_DelBackups.Name = "chk_DelBackups"
        Me.chk_DelBackups.Size = New System.Drawing.Size(190, 20)
        Me.chk_DelBackups.TabIndex = 1
        Me.chk_DelBackups.Text = "Delete History && Backups"
        Me.chk_DelBackups.UseVisualStyleBackColor = False
        '
        'chk_DelSavedData
        '
        Me.chk_DelSavedData.AutoSize = True
        Me.chk_DelSavedData.BackColor = System.Drawing.Color.Transparent
        Me.chk_DelSavedData.ForeColor = System.Drawing.Color.White
        Me.chk_DelSavedData.Location = New System.Drawing.Point(108, 174)
        Me.chk_DelSavedData.Margin = New System.Windows.Forms.Padding(2)
        Me.chk_DelSavedData.Name = "chk_DelSavedData"
        Me.chk_DelSavedData.Size = New System.Drawing.Size(354, 20)
        Me.chk_DelSavedData.TabIndex = 2
        Me.chk_DelSavedData.Text = "Delete 'Saved Categories' auto save file (UNDO/REDO)"
        Me.chk_DelSavedData.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(50, 44)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(255, 29)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "What would you like to delete?"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button1.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.Button1.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.Button1.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Button1.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.Button1.ButtonImageDisabled = CType(resources.GetObject("Button1.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.Button1.ButtonImageDown = CType(resources.GetObject("Button1.ButtonImageDown"), System.Drawing.Bitmap)
        Me.Button1.ButtonImageNormal = CType(resources.GetObject("Button1.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.Button1.ButtonImageOver = CType(resources.GetObject("Button1.ButtonImageOver"), System.Drawing.Bitmap)
        Me.Button1.ButtonShadowOffset = 0
        Me.Button1.ButtonStyleIsImage = True
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.IconImage = Nothing
        Me.Button1.IconPaddingX = 0
        Me.Button1.IconPaddingY = 0
        Me.Button1.IconSize = HiFiSimControls.HiFiButton.IconSizes.p48
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImagePaddingX = 0
        Me.Button1.ImagePaddingY = 0
        Me.Button1.Location = New System.Drawing.Point(402, 272)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(155, 46)
        Me.Button1.SizeToLabel = False
        Me.Button1.TabIndex = 186
        Me.Button1.Text = "Delete"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button1.TextColorDefault = System.Drawing.Color.LightGray
        Me.Button1.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.Button1.TextColorHover = System.Drawing.Color.LightCyan
        Me.Button1.TextColorNormal = System.Drawing.Color.LightGray
        Me.Button1.TextPaddingX = 0
        Me.Button1.TextPaddingY = 0
        Me.Button1.TextShadowOffset = 0
        '
        'HiFiButton1
        '
        Me.HiFiButton1.BackColor = System.Drawing.Color.Transparent
        Me.HiFiButton1.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.HiFiButton1.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.HiFiButton1.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.HiFiButton1.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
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
        Me.HiFiButton1.IconSize = HiFiSimControls.HiFiButton.IconSizes.p48
        Me.HiFiButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.ImagePaddingX = 0
        Me.HiFiButton1.ImagePaddingY = 0
        Me.HiFiButton1.Location = New System.Drawing.Point(58, 272)
        Me.HiFiButton1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.HiFiButton1.Name = "HiFiButton1"
        Me.HiFiButton1.Size = New System.Drawing.Size(155, 46)
        Me.HiFiButton1.SizeToLabel = False
        Me.HiFiButton1.TabIndex = 187
        Me.HiFiButton1.Text = "Cancel"
        Me.HiFiButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton1.TextColorDefault = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.HiFiButton1.TextColorHover = System.Drawing.Color.LightCyan
        Me.HiFiButton1.TextColorNormal = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextPaddingX = 0
        Me.HiFiButton1.TextPaddingY = 0
        Me.HiFiButton1.TextShadowOffset = 0
        '
        'chk_DelRecolors
        '
        Me.chk_DelRecolors.AutoSize = True
        Me.chk_DelRecolors.BackColor = System.Drawing.Color.Transparent
        Me.chk_DelRecolors.ForeColor = System.Drawing.Color.White
        Me.chk_DelRecolors.Location = New System.Drawing.Point(108, 210)
        Me.chk_DelRecolors.Margin = New System.Windows.Forms.Padding(2)
        Me.chk_DelRecolors.Name = "chk_DelRecolors"
        Me.chk_DelRecolors.Size = New System.Drawing.Size(267, 20)
        Me.chk_DelRecolors.TabIndex = 188
        Me.chk_DelRecolors.Text = "Delete Imported Outfits && Recolours (Saved)"
        Me.chk_DelRecolors.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(619, 342)
        Me.Controls.Add(Me.chk_DelRecolors)
        Me.Controls.Add(Me.HiFiButton1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chk_DelSavedData)
        Me.Controls.Add(Me.chk_DelBackups)
        Me.Controls.Add(Me.chk_DelSnapshots)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete Saved Data by HiFi"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_DelSnapshots As System.Windows.Forms.CheckBox
    Friend WithEvents chk_DelBackups As System.Windows.Forms.CheckBox
    Friend WithEvents chk_DelSavedData As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As HiFiSimControls.HiFiButton
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents chk_DelRecolors As System.Windows.Forms.CheckBox

End Class
