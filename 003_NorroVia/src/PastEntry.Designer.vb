<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PastEntry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PastEntry))
        Me.btn_Cancel = New HiFiSimControls.HiFiButton()
        Me.btn_OK = New HiFiSimControls.HiFiButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.Color.Transparent
        Me.btn_Cancel.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_Cancel.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_Cancel.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_Cancel.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btn_Cancel.ButtonImageDisabled = CType(resources.GetObject("btn_Cancel.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageDown = CType(resources.GetObject("btn_Cancel.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageNormal = CType(resources.GetObject("btn_Cancel.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonImageOver = CType(resources.GetObject("btn_Cancel.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_Cancel.ButtonShadowOffset = 0
        Me.btn_Cancel.ButtonStyleIsImage = True
        Me.btn_Cancel.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cancel.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.IconImage = Nothing
        Me.btn_Cancel.IconPaddingX = 0
        Me.btn_Cancel.IconPaddingY = 0
        Me.btn_Cancel.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.ImagePaddingX = 0
        Me.btn_Cancel.ImagePaddingY = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(279, 233)
        Me.btn_Cancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(155, 46)
        Me.btn_Cancel.SizeToLabel = False
        Me.btn_Cancel.TabIndex = 196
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
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.Color.Transparent
        Me.btn_OK.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.btn_OK.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.btn_OK.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btn_OK.ButtonDefaultImage = HiFiSimControls.HiFiButton.EmbeddedStruct.None
        Me.btn_OK.ButtonImageDisabled = CType(resources.GetObject("btn_OK.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageDown = CType(resources.GetObject("btn_OK.ButtonImageDown"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageNormal = CType(resources.GetObject("btn_OK.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonImageOver = CType(resources.GetObject("btn_OK.ButtonImageOver"), System.Drawing.Bitmap)
        Me.btn_OK.ButtonShadowOffset = 0
        Me.btn_OK.ButtonStyleIsImage = True
        Me.btn_OK.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OK.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.IconImage = Nothing
        Me.btn_OK.IconPaddingX = 0
        Me.btn_OK.IconPaddingY = 0
        Me.btn_OK.IconSize = HiFiSimControls.HiFiButton.IconSizes.Big
        Me.btn_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_OK.ImagePaddingX = 0
        Me.btn_OK.ImagePaddingY = 0
        Me.btn_OK.Location = New System.Drawing.Point(442, 233)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(155, 46)
        Me.btn_OK.SizeToLabel = False
        Me.btn_OK.TabIndex = 195
        Me.btn_OK.Text = " OK "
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
        Me.Label1.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(25, 73)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(611, 107)
        Me.Label1.TabIndex = 194
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'TextBox1
        '
        Me.TextBox1.ForeColor = System.Drawing.Color.SteelBlue
        Me.TextBox1.Location = New System.Drawing.Point(274, 178)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBox1.MaxLength = 30
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(323, 19)
        Me.TextBox1.TabIndex = 190
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Lucida Console", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label2.Location = New System.Drawing.Point(26, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(623, 43)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Install your license by entering it in the box below and locking in your previous" & _
            " license type."
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Augustus", "Temporary", "Node Locked", "Floating"})
        Me.ComboBox1.Location = New System.Drawing.Point(54, 176)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(174, 21)
        Me.ComboBox1.TabIndex = 198
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Location = New System.Drawing.Point(51, 156)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 23)
        Me.Label3.TabIndex = 199
        Me.Label3.Text = "License Type:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Location = New System.Drawing.Point(271, 156)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 19)
        Me.Label4.TabIndex = 200
        Me.Label4.Text = "Previous License Key:"
        '
        'PastEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(659, 309)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Lucida Console", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PastEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Past License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Cancel As HiFiSimControls.HiFiButton
    Friend WithEvents btn_OK As HiFiSimControls.HiFiButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
End Class
