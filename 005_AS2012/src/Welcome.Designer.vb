Imports HiFiSimControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Welcome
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Welcome))
        Me.Label1 = New System.Windows.Forms.Label
        Me.HiFiButton1 = New HiFiSimControls.HiFiButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 13.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label1.Location = New System.Drawing.Point(18, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Welcome to Airport Scenery"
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
        Me.HiFiButton1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HiFiButton1.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.IconImage = Nothing
        Me.HiFiButton1.IconPaddingX = 0
        Me.HiFiButton1.IconPaddingY = 0
        Me.HiFiButton1.IconSize = HiFiSimControls.HiFiButton.IconSizes.GadgetIcon
        Me.HiFiButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HiFiButton1.ImagePaddingX = 0
        Me.HiFiButton1.ImagePaddingY = 0
        Me.HiFiButton1.Location = New System.Drawing.Point(331, 569)
        Me.HiFiButton1.Name = "HiFiButton1"
        Me.HiFiButton1.Size = New System.Drawing.Size(124, 37)
        Me.HiFiButton1.SizeToLabel = False
        Me.HiFiButton1.TabIndex = 327
        Me.HiFiButton1.Text = "&Next"
        Me.HiFiButton1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.HiFiButton1.TextColorDefault = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.HiFiButton1.TextColorHover = System.Drawing.Color.LightCyan
        Me.HiFiButton1.TextColorNormal = System.Drawing.Color.LightGray
        Me.HiFiButton1.TextPaddingX = 0
        Me.HiFiButton1.TextPaddingY = 0
        Me.HiFiButton1.TextShadowOffset = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.LightGray
        Me.Label3.Location = New System.Drawing.Point(19, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(741, 444)
        Me.Label3.TabIndex = 336
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'Welcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(786, 618)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.HiFiButton1)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Welcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HiFiButton1 As HiFiSimControls.HiFiButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
