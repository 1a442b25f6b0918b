' The small wait/message window that Form1 shows while it backs up or deletes, and once more,
' modal, to say it has finished. Written from Form1's calls: New(scale), SetTitle, SetMSGText and
' SetStyle for the bar (ProgressStyle) and the icon (ProgressIcon).
Public Class ProgressForm

    Public Enum ProgressStyle
        None
        Marquee
    End Enum

    Public Enum ProgressIcon
        None
        Busy
    End Enum

    ''' <summary>
    ''' scale is the screen DPI over 96, as Form1 measures it; the layout is drawn for 96 DPI.
    ''' </summary>
    Public Sub New(ByVal scale As Single)
        InitializeComponent()
        If scale > 0 AndAlso scale <> 1.0! Then Me.Scale(New SizeF(scale, scale))
        SetStyle(ProgressStyle.None)
        SetStyle(ProgressIcon.None)
    End Sub

    Public Sub SetTitle(ByVal title As String)
        Me.Text = title
        lbl_Title.Text = title
    End Sub

    Public Sub SetMSGText(ByVal message As String)
        lbl_Message.Text = message
    End Sub

    ''' <summary>
    ''' Marquee shows the moving bar of a job under way; None shows the OK button that closes
    ''' the window instead.
    ''' </summary>
    Public Overloads Sub SetStyle(ByVal style As ProgressStyle)
        If style = ProgressStyle.Marquee Then
            ProgressBar1.Style = ProgressBarStyle.Marquee
            ProgressBar1.MarqueeAnimationSpeed = 30
            ProgressBar1.Visible = True
            btn_OK.Visible = False
        Else
            ProgressBar1.Visible = False
            btn_OK.Visible = True
        End If
    End Sub

    Public Overloads Sub SetStyle(ByVal icon As ProgressIcon)
        If icon = ProgressIcon.Busy Then
            ' The system's wait cursor stands as the busy picture.
            Dim busy As New Bitmap(pic_Icon.Width, pic_Icon.Height)
            Using g As Graphics = Graphics.FromImage(busy)
                Cursors.WaitCursor.Draw(g, New Rectangle(0, 0, busy.Width, busy.Height))
            End Using
            pic_Icon.Image = busy
            pic_Icon.Visible = True
        Else
            pic_Icon.Image = Nothing
            pic_Icon.Visible = False
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
