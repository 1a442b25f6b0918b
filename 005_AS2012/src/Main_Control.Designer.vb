<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_Control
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TextBox_ASLog = New System.Windows.Forms.TextBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar_Status = New System.Windows.Forms.ProgressBar()
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBox_ASLog
        '
        Me.TextBox_ASLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TextBox_ASLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox_ASLog.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox_ASLog.ForeColor = System.Drawing.Color.LightGray
        Me.TextBox_ASLog.Location = New System.Drawing.Point(8, 534)
        Me.TextBox_ASLog.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TextBox_ASLog.Multiline = True
        Me.TextBox_ASLog.Name = "TextBox_ASLog"
        Me.TextBox_ASLog.ReadOnly = True
        Me.TextBox_ASLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_ASLog.Size = New System.Drawing.Size(1050, 209)
        Me.TextBox_ASLog.TabIndex = 304
        Me.ToolTip1.SetToolTip(Me.TextBox_ASLog, "Status Watch Window")
        Me.TextBox_ASLog.WordWrap = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.Location = New System.Drawing.Point(8, 4)
        Me.WebBrowser1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(25, 25)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(1051, 468)
        Me.WebBrowser1.TabIndex = 301
        Me.WebBrowser1.Url = New System.Uri("http://www.startpage.example/", System.UriKind.Absolute)
        '
        'Timer1
        '
        '
        'ProgressBar_Status
        '
        Me.ProgressBar_Status.BackColor = System.Drawing.Color.AliceBlue
        Me.ProgressBar_Status.Location = New System.Drawing.Point(8, 499)
        Me.ProgressBar_Status.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ProgressBar_Status.Name = "ProgressBar_Status"
        Me.ProgressBar_Status.Size = New System.Drawing.Size(1051, 28)
        Me.ProgressBar_Status.TabIndex = 305
        '
        'Label_Status
        '
        Me.Label_Status.BackColor = System.Drawing.Color.Black
        Me.Label_Status.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.ForeColor = System.Drawing.Color.LightSkyBlue
        Me.Label_Status.Location = New System.Drawing.Point(9, 475)
        Me.Label_Status.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Size = New System.Drawing.Size(1046, 20)
        Me.Label_Status.TabIndex = 306
        Me.Label_Status.Text = "Startup Status:"
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Main_Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.ProgressBar_Status)
        Me.Controls.Add(Me.Label_Status)
        Me.Controls.Add(Me.TextBox_ASLog)
        Me.Controls.Add(Me.WebBrowser1)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "Main_Control"
        Me.Size = New System.Drawing.Size(1066, 749)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents WebBrowser1 As WebBrowser
    Friend WithEvents TextBox_ASLog As TextBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ProgressBar_Status As ProgressBar
    Friend WithEvents Label_Status As Label
End Class
