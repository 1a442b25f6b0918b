<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSXE_Msg
    Inherits System.Windows.Forms.Form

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
        Me.lbl_Header = New System.Windows.Forms.Label()
        Me.pic_Icon = New System.Windows.Forms.PictureBox()
        Me.lbl_Message = New System.Windows.Forms.Label()
        Me.txt_Name = New System.Windows.Forms.TextBox()
        Me.pg_bar = New System.Windows.Forms.ProgressBar()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        CType(Me.pic_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Header
        '
        Me.lbl_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_Header.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.lbl_Header.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Header.Name = "lbl_Header"
        Me.lbl_Header.Size = New System.Drawing.Size(396, 20)
        '
        'pic_Icon
        '
        Me.pic_Icon.Location = New System.Drawing.Point(15, 40)
        Me.pic_Icon.Name = "pic_Icon"
        Me.pic_Icon.Size = New System.Drawing.Size(48, 48)
        Me.pic_Icon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'lbl_Message
        '
        Me.lbl_Message.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_Message.Location = New System.Drawing.Point(75, 36)
        Me.lbl_Message.Name = "lbl_Message"
        Me.lbl_Message.Size = New System.Drawing.Size(333, 80)
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(75, 120)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(333, 20)
        '
        'pg_bar
        '
        Me.pg_bar.Location = New System.Drawing.Point(15, 150)
        Me.pg_bar.Name = "pg_bar"
        Me.pg_bar.Size = New System.Drawing.Size(305, 23)
        '
        'btn_OK
        '
        Me.btn_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_OK.Location = New System.Drawing.Point(246, 150)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(78, 26)
        Me.btn_OK.Text = "&OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Cancel.Location = New System.Drawing.Point(330, 150)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(78, 26)
        Me.btn_Cancel.Text = "&Cancel"
        '
        'FSXE_Msg
        '
        Me.AcceptButton = Me.btn_OK
        Me.BackColor = System.Drawing.Color.FromArgb(30, 40, 60)
        Me.ClientSize = New System.Drawing.Size(420, 188)
        Me.Controls.Add(Me.lbl_Header)
        Me.Controls.Add(Me.pic_Icon)
        Me.Controls.Add(Me.lbl_Message)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.pg_bar)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSXE_Msg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pic_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbl_Header As System.Windows.Forms.Label
    Friend WithEvents pic_Icon As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Message As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents pg_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
