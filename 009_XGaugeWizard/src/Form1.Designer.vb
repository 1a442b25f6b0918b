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
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.ModeRadioOne = New System.Windows.Forms.RadioButton
        Me.ModeRadioTwo = New System.Windows.Forms.RadioButton
        Me.ValueComboBox = New System.Windows.Forms.ComboBox
        Me.ComboLabel = New System.Windows.Forms.Label
        Me.ModeRadioThree = New System.Windows.Forms.RadioButton
        Me.MinimiseButton = New HiFiSimControls.HiFiButton
        Me.ExitButton = New HiFiSimControls.HiFiButton
        Me.ApplyToAllCheck = New System.Windows.Forms.CheckBox
        Me.BackButton = New HiFiSimControls.HiFiButton
        Me.NextButton = New HiFiSimControls.HiFiButton
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.TitleLabel.Location = New System.Drawing.Point(33, 63)
        Me.TitleLabel.Name = "txt_Title"
        Me.TitleLabel.Size = New System.Drawing.Size(633, 43)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Label1"
        '
        'DetailLabel
        '
        Me.DetailLabel.BackColor = System.Drawing.Color.Transparent
        Me.DetailLabel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailLabel.ForeColor = System.Drawing.Color.Silver
        Me.DetailLabel.Location = New System.Drawing.Point(30, 133)
        Me.DetailLabel.Name = "txt_detail"
        Me.DetailLabel.Size = New System.Drawing.Size(636, 247)
        Me.DetailLabel.TabIndex = 1
        Me.DetailLabel.Text = "Welcome"
        '
        'ModeRadioOne
        '
        Me.ModeRadioOne.AutoSize = True
        Me.ModeRadioOne.BackColor = System.Drawing.Color.Transparent
        Me.ModeRadioOne.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeRadioOne.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.ModeRadioOne.Location = New System.Drawing.Point(45, 404)
        Me.ModeRadioOne.Name = "RadioButton1"
        Me.ModeRadioOne.Size = New System.Drawing.Size(94, 18)
        Me.ModeRadioOne.TabIndex = 4
        Me.ModeRadioOne.TabStop = True
        Me.ModeRadioOne.Text = "Show All Data"
        Me.ModeRadioOne.UseVisualStyleBackColor = False
        '
        'ModeRadioTwo
        '
        Me.ModeRadioTwo.AutoSize = True
        Me.ModeRadioTwo.BackColor = System.Drawing.Color.Transparent
        Me.ModeRadioTwo.Checked = True
        Me.ModeRadioTwo.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeRadioTwo.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.ModeRadioTwo.Location = New System.Drawing.Point(45, 427)
        Me.ModeRadioTwo.Name = "RadioButton2"
        Me.ModeRadioTwo.Size = New System.Drawing.Size(89, 18)
        Me.ModeRadioTwo.TabIndex = 5
        Me.ModeRadioTwo.TabStop = True
        Me.ModeRadioTwo.Text = "Keep Last N"
        Me.ModeRadioTwo.UseVisualStyleBackColor = False
        '
        'ValueComboBox
        '
        Me.ValueComboBox.FormattingEnabled = True
        Me.ValueComboBox.Items.AddRange(New Object() {"1", "First", "2", "Second", "3", "Third", "4", "Fourth"})
        Me.ValueComboBox.Location = New System.Drawing.Point(607, 400)
        Me.ValueComboBox.Name = "ComboBox1"
        Me.ValueComboBox.Size = New System.Drawing.Size(48, 21)
        Me.ValueComboBox.TabIndex = 6
        '
        'ComboLabel
        '
        Me.ComboLabel.AutoSize = True
        Me.ComboLabel.BackColor = System.Drawing.Color.Transparent
        Me.ComboLabel.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboLabel.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.ComboLabel.Location = New System.Drawing.Point(496, 403)
        Me.ComboLabel.Name = "Label1"
        Me.ComboLabel.Size = New System.Drawing.Size(90, 14)
        Me.ComboLabel.TabIndex = 7
        Me.ComboLabel.Text = "occurence of"
        '
        'ModeRadioThree
        '
        Me.ModeRadioThree.AutoSize = True
        Me.ModeRadioThree.BackColor = System.Drawing.Color.Transparent
        Me.ModeRadioThree.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeRadioThree.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.ModeRadioThree.Location = New System.Drawing.Point(45, 450)
        Me.ModeRadioThree.Name = "RadioButton3"
        Me.ModeRadioThree.Size = New System.Drawing.Size(109, 18)
        Me.ModeRadioThree.TabIndex = 8
        Me.ModeRadioThree.Text = "Remove Block"
        Me.ModeRadioThree.UseVisualStyleBackColor = False
        '
        'MinimiseButton
        '
        Me.MinimiseButton.BackColor = System.Drawing.Color.Transparent
        Me.MinimiseButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.MinimiseButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MinimiseButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.MinimiseButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.MinimiseButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.MinimiseButton.ButtonImageDisabled = CType(resources.GetObject("btn_minimise.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.MinimiseButton.ButtonImageDown = CType(resources.GetObject("btn_minimise.ButtonImageDown"), System.Drawing.Bitmap)
        Me.MinimiseButton.ButtonImageNormal = CType(resources.GetObject("btn_minimise.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.MinimiseButton.ButtonImageOver = CType(resources.GetObject("btn_minimise.ButtonImageOver"), System.Drawing.Bitmap)
        Me.MinimiseButton.ButtonShadowOffset = 0
        Me.MinimiseButton.ButtonStyleIsImage = True
        Me.MinimiseButton.Font = New System.Drawing.Font("Impact", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimiseButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MinimiseButton.IconImage = Nothing
        Me.MinimiseButton.IconPaddingX = 0
        Me.MinimiseButton.IconPaddingY = 0
        Me.MinimiseButton.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.MinimiseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MinimiseButton.ImagePaddingX = 0
        Me.MinimiseButton.ImagePaddingY = 0
        Me.MinimiseButton.Location = New System.Drawing.Point(627, 10)
        Me.MinimiseButton.Name = "btn_minimise"
        Me.MinimiseButton.Size = New System.Drawing.Size(28, 28)
        Me.MinimiseButton.SizeToLabel = False
        Me.MinimiseButton.TabIndex = 131
        Me.MinimiseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.MinimiseButton.TextColorDefault = System.Drawing.Color.Gold
        Me.MinimiseButton.TextColorDisabled = System.Drawing.Color.DimGray
        Me.MinimiseButton.TextColorHover = System.Drawing.Color.Yellow
        Me.MinimiseButton.TextColorNormal = System.Drawing.Color.Gold
        Me.MinimiseButton.TextPaddingX = 0
        Me.MinimiseButton.TextPaddingY = -6
        Me.MinimiseButton.TextShadowOffset = 0
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.Transparent
        Me.ExitButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ExitButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ExitButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ExitButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.ExitButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.ExitButton.ButtonImageDisabled = CType(resources.GetObject("btn_exit.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.ExitButton.ButtonImageDown = CType(resources.GetObject("btn_exit.ButtonImageDown"), System.Drawing.Bitmap)
        Me.ExitButton.ButtonImageNormal = CType(resources.GetObject("btn_exit.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.ExitButton.ButtonImageOver = CType(resources.GetObject("btn_exit.ButtonImageOver"), System.Drawing.Bitmap)
        Me.ExitButton.ButtonShadowOffset = 0
        Me.ExitButton.ButtonStyleIsImage = True
        Me.ExitButton.Font = New System.Drawing.Font("Impact", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExitButton.IconImage = Nothing
        Me.ExitButton.IconPaddingX = 0
        Me.ExitButton.IconPaddingY = 0
        Me.ExitButton.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.ExitButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ExitButton.ImagePaddingX = 0
        Me.ExitButton.ImagePaddingY = 0
        Me.ExitButton.Location = New System.Drawing.Point(657, 10)
        Me.ExitButton.Name = "btn_exit"
        Me.ExitButton.Size = New System.Drawing.Size(28, 28)
        Me.ExitButton.SizeToLabel = False
        Me.ExitButton.TabIndex = 130
        Me.ExitButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ExitButton.TextColorDefault = System.Drawing.Color.DarkRed
        Me.ExitButton.TextColorDisabled = System.Drawing.Color.DimGray
        Me.ExitButton.TextColorHover = System.Drawing.Color.Red
        Me.ExitButton.TextColorNormal = System.Drawing.Color.DarkRed
        Me.ExitButton.TextPaddingX = 0
        Me.ExitButton.TextPaddingY = 0
        Me.ExitButton.TextShadowOffset = 0
        '
        'ApplyToAllCheck
        '
        Me.ApplyToAllCheck.AutoSize = True
        Me.ApplyToAllCheck.BackColor = System.Drawing.Color.Transparent
        Me.ApplyToAllCheck.Checked = True
        Me.ApplyToAllCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ApplyToAllCheck.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyToAllCheck.ForeColor = System.Drawing.Color.White
        Me.ApplyToAllCheck.Location = New System.Drawing.Point(45, 481)
        Me.ApplyToAllCheck.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ApplyToAllCheck.Name = "chk_ApplytoAll"
        Me.ApplyToAllCheck.Size = New System.Drawing.Size(119, 18)
        Me.ApplyToAllCheck.TabIndex = 132
        Me.ApplyToAllCheck.Text = "Apply to subfolders"
        Me.ApplyToAllCheck.UseVisualStyleBackColor = False
        '
        'BackButton
        '
        Me.BackButton.BackColor = System.Drawing.Color.Transparent
        Me.BackButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.BackButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.BackButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.BackButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.BackButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.BackButton.ButtonImageDisabled = CType(resources.GetObject("Button2.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.BackButton.ButtonImageDown = CType(resources.GetObject("Button2.ButtonImageDown"), System.Drawing.Bitmap)
        Me.BackButton.ButtonImageNormal = CType(resources.GetObject("Button2.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.BackButton.ButtonImageOver = CType(resources.GetObject("Button2.ButtonImageOver"), System.Drawing.Bitmap)
        Me.BackButton.ButtonShadowOffset = 0
        Me.BackButton.ButtonStyleIsImage = True
        Me.BackButton.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.IconImage = Nothing
        Me.BackButton.IconPaddingX = 0
        Me.BackButton.IconPaddingY = 0
        Me.BackButton.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.BackButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackButton.ImagePaddingX = 0
        Me.BackButton.ImagePaddingY = 0
        Me.BackButton.Location = New System.Drawing.Point(420, 467)
        Me.BackButton.Name = "Button2"
        Me.BackButton.Size = New System.Drawing.Size(124, 37)
        Me.BackButton.SizeToLabel = False
        Me.BackButton.TabIndex = 184
        Me.BackButton.Text = "Previous"
        Me.BackButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BackButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.BackButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.BackButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.BackButton.TextColorNormal = System.Drawing.Color.LightGray
        Me.BackButton.TextPaddingX = 0
        Me.BackButton.TextPaddingY = 0
        Me.BackButton.TextShadowOffset = 0
        '
        'NextButton
        '
        Me.NextButton.BackColor = System.Drawing.Color.Transparent
        Me.NextButton.ButtonColorDefault = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.NextButton.ButtonColorDisabled = System.Drawing.Color.FromArgb(CType(CType(132, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.NextButton.ButtonColorHover = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.NextButton.ButtonColorNormal = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.NextButton.ButtonDefaultImage = CType(0, HiFiSimControls.HiFiButton.EmbeddedStruct)
        Me.NextButton.ButtonImageDisabled = CType(resources.GetObject("Button1.ButtonImageDisabled"), System.Drawing.Bitmap)
        Me.NextButton.ButtonImageDown = CType(resources.GetObject("Button1.ButtonImageDown"), System.Drawing.Bitmap)
        Me.NextButton.ButtonImageNormal = CType(resources.GetObject("Button1.ButtonImageNormal"), System.Drawing.Bitmap)
        Me.NextButton.ButtonImageOver = CType(resources.GetObject("Button1.ButtonImageOver"), System.Drawing.Bitmap)
        Me.NextButton.ButtonShadowOffset = 0
        Me.NextButton.ButtonStyleIsImage = True
        Me.NextButton.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextButton.IconAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NextButton.IconImage = Nothing
        Me.NextButton.IconPaddingX = 0
        Me.NextButton.IconPaddingY = 0
        Me.NextButton.IconSize = CType(3, HiFiSimControls.HiFiButton.IconSizes)
        Me.NextButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NextButton.ImagePaddingX = 0
        Me.NextButton.ImagePaddingY = 0
        Me.NextButton.Location = New System.Drawing.Point(550, 467)
        Me.NextButton.Name = "Button1"
        Me.NextButton.Size = New System.Drawing.Size(124, 37)
        Me.NextButton.SizeToLabel = False
        Me.NextButton.TabIndex = 185
        Me.NextButton.Text = "Next"
        Me.NextButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.NextButton.TextColorDefault = System.Drawing.Color.LightGray
        Me.NextButton.TextColorDisabled = System.Drawing.Color.DarkGray
        Me.NextButton.TextColorHover = System.Drawing.Color.LightCyan
        Me.NextButton.TextColorNormal = System.Drawing.Color.LightGray
        Me.NextButton.TextPaddingX = 0
        Me.NextButton.TextPaddingY = 0
        Me.NextButton.TextShadowOffset = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(700, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.ApplyToAllCheck)
        Me.Controls.Add(Me.MinimiseButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.ModeRadioThree)
        Me.Controls.Add(Me.ComboLabel)
        Me.Controls.Add(Me.ValueComboBox)
        Me.Controls.Add(Me.ModeRadioTwo)
        Me.Controls.Add(Me.ModeRadioOne)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.MidnightBlue
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XGauge Wizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents ModeRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents ModeRadioTwo As System.Windows.Forms.RadioButton
    Friend WithEvents ValueComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComboLabel As System.Windows.Forms.Label
    Friend WithEvents ModeRadioThree As System.Windows.Forms.RadioButton
    Friend WithEvents MinimiseButton As HiFiSimControls.HiFiButton
    Friend WithEvents ExitButton As HiFiSimControls.HiFiButton
    Friend WithEvents ApplyToAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents BackButton As HiFiSimControls.HiFiButton
    Friend WithEvents NextButton As HiFiSimControls.HiFiButton

End Class
