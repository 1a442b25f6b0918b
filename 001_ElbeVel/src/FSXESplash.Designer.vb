<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FSXESplash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSXESplash))
        Me.lbl_Progress = New System.Windows.Forms.Label
        Me.pg_splash = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'lbl_Progress
        '
        Me.lbl_Progress.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Progress.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Progress.ForeColor = System.Drawing.Color.Black
        Me.lbl_Progress.Location = New System.Drawing.Point(21, 286)
        Me.lbl_Progress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_Progress.Name = "lbl_Progress"
        Me.lbl_Progress.Size = New System.Drawing.Size(446, 16)
        Me.lbl_Progress.TabIndex = 3
        Me.lbl_Progress.Text = "Hello"
        Me.lbl_Progress.Visible = False
        '
        'pg_splash
        '
        Me.pg_splash.Location = New System.Drawing.Point(21, 306)
        Me.pg_splash.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pg_splash.Name = "pg_splash"
        Me.pg_splash.Size = New System.Drawing.Size(446, 24)
        Me.pg_splash.TabIndex = 2
        Me.pg_splash.Visible = False
        '
        'FSXESplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(625, 375)
        Me.Controls.Add(Me.lbl_Progress)
        Me.Controls.Add(Me.pg_splash)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "FSXESplash"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FSXESplash"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Progress As System.Windows.Forms.Label
    Friend WithEvents pg_splash As System.Windows.Forms.ProgressBar
End Class
