<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSXOrP3D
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSXOrP3D))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.radio_FSX = New System.Windows.Forms.RadioButton
        Me.radio_P3D = New System.Windows.Forms.RadioButton
        Me.btn_continue = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(11, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Which Simulator?"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(520, 57)
        Me.Label3.TabIndex = 337
        Me.Label3.Text = "FSXWiz can generate gauges for both Flight Simulator X and Prepar3D. Since both s" & _
            "imulators use the same XML gauge format, you need to let FSXWiz know which one y" & _
            "ou have!"
        '
        'radio_FSX
        '
        Me.radio_FSX.AutoSize = True
        Me.radio_FSX.BackColor = System.Drawing.Color.Transparent
        Me.radio_FSX.Checked = True
        Me.radio_FSX.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_FSX.ForeColor = System.Drawing.Color.White
        Me.radio_FSX.Location = New System.Drawing.Point(220, 117)
        Me.radio_FSX.Name = "radio_FSX"
        Me.radio_FSX.Size = New System.Drawing.Size(59, 23)
        Me.radio_FSX.TabIndex = 338
        Me.radio_FSX.TabStop = True
        Me.radio_FSX.Text = "FSX"
        Me.radio_FSX.UseVisualStyleBackColor = False
        '
        'radio_P3D
        '
        Me.radio_P3D.AutoSize = True
        Me.radio_P3D.BackColor = System.Drawing.Color.Transparent
        Me.radio_P3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radio_P3D.ForeColor = System.Drawing.Color.White
        Me.radio_P3D.Location = New System.Drawing.Point(220, 146)
        Me.radio_P3D.Name = "radio_P3D"
        Me.radio_P3D.Size = New System.Drawing.Size(99, 23)
        Me.radio_P3D.TabIndex = 339
        Me.radio_P3D.Text = "Prepar3D"
        Me.radio_P3D.UseVisualStyleBackColor = False
        '
        'btn_continue
        '
        Me.btn_continue.BackColor = System.Drawing.Color.Transparent
        Me.btn_continue.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_continue.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_continue.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_continue.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_continue.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.btn_continue.ButtonImageDisabled = CType(resources.GetObject("btn_continue.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageDown = CType(resources.GetObject("btn_continue.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageNormal = CType(resources.GetObject("btn_continue.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonImageOver = CType(resources.GetObject("btn_continue.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_continue.ButtonShadowOffset = 0
        Me.btn_continue.ButtonStyleIsImage = True
        Me.btn_continue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_continue.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_continue.IconImage = Nothing
        Me.btn_continue.IconPaddingX = 0
        Me.btn_continue.IconPaddingY = 0
        Me.btn_continue.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.btn_continue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_continue.ImagePaddingX = 0
        Me.btn_continue.ImagePaddingY = 0
        Me.btn_continue.Location = New System.Drawing.Point(207, 199)
        Me.btn_continue.Name = "btn_continue"
        Me.btn_continue.Size = New System.Drawing.Size(124, 37)
        Me.btn_continue.SizeToLabel = False
        Me.btn_continue.TabIndex = 340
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
        'FSXOrP3D
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(538, 248)
        Me.Controls.Add(Me.btn_continue)
        Me.Controls.Add(Me.radio_P3D)
        Me.Controls.Add(Me.radio_FSX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FSXOrP3D"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FSXOrP3D"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radio_FSX As System.Windows.Forms.RadioButton
    Friend WithEvents radio_P3D As System.Windows.Forms.RadioButton
    Friend WithEvents btn_continue As HiFiSimControls.HiFiButton
End Class
