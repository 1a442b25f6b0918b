''' <summary>
''' The theme manager's message box: a note with OK, OK/Cancel or Yes/No buttons, an optional text
''' box for a name (stored in FSXE_Data_Class.NewName on OK), or a progress bar that callers move
''' with updateProgress while work runs.
''' </summary>
Public Class FSXE_Msg

    Public Enum eMessageIcon
        msgInformation = 0
        msgExclamation = 1
        msgQuestion = 2
        msgError = 3
        msgProgress = 4
        Information = msgInformation
        Warning = msgExclamation
    End Enum

    Public Enum eButtonStyle
        OkOnly = 0
        OkCancel = 1
        YesNo = 2
        None = 3
        OK = OkOnly
    End Enum

    Public Enum eResult
        OK = 0
        Cancel = 1
    End Enum

    Private _Title As String = ""
    Private _Msg As String = ""
    Private _ButtonStyle As eButtonStyle = eButtonStyle.OkOnly
    Private _Icon As eMessageIcon = eMessageIcon.msgInformation
    Private _Result As eResult = eResult.Cancel

    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
            lbl_Header.Text = value
            Text = value
        End Set
    End Property

    Public Property Message As String
        Get
            Return _Msg
        End Get
        Set(value As String)
            _Msg = value
            lbl_Message.Text = value
        End Set
    End Property

    Public Property ButtonStyle As eButtonStyle
        Get
            Return _ButtonStyle
        End Get
        Set(value As eButtonStyle)
            _ButtonStyle = value
            Button_Layout()
        End Set
    End Property

    Public Property MessageIcon As eMessageIcon
        Get
            Return _Icon
        End Get
        Set(value As eMessageIcon)
            _Icon = value
            Select Case value
                Case eMessageIcon.msgExclamation : pic_Icon.Image = SystemIcons.Warning.ToBitmap()
                Case eMessageIcon.msgQuestion : pic_Icon.Image = SystemIcons.Question.ToBitmap()
                Case eMessageIcon.msgError : pic_Icon.Image = SystemIcons.Error.ToBitmap()
                Case Else : pic_Icon.Image = SystemIcons.Information.ToBitmap()
            End Select
        End Set
    End Property

    ''' <summary>True shows the progress bar in place of the buttons.</summary>
    Public Property ProgressStyle As Boolean

    ''' <summary>With ProgressStyle, keeps a Cancel button that sets Canceled.</summary>
    Public Property CancelRequired As Boolean

    Public Property Canceled As Boolean

    ''' <summary>Shows a text box whose trimmed text becomes FSXE_Data_Class.NewName on OK.</summary>
    Public Property TextboxRequired As Boolean

    Public ReadOnly Property ButtonDialogResult As eResult
        Get
            Return _Result
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        MessageIcon = eMessageIcon.msgInformation
        Button_Layout()
    End Sub

    Private Sub Button_Layout()
        Select Case _ButtonStyle
            Case eButtonStyle.OkOnly
                btn_OK.Text = "&OK" : btn_OK.Visible = True : btn_Cancel.Visible = False
            Case eButtonStyle.OkCancel
                btn_OK.Text = "&OK" : btn_Cancel.Text = "&Cancel" : btn_OK.Visible = True : btn_Cancel.Visible = True
            Case eButtonStyle.YesNo
                btn_OK.Text = "&Yes" : btn_Cancel.Text = "&No" : btn_OK.Visible = True : btn_Cancel.Visible = True
            Case eButtonStyle.None
                btn_OK.Visible = False : btn_Cancel.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Moves the bar to value (0 to 100) and shows msg with the percentage. The dialog stays open;
    ''' the caller closes it when the work is done.
    ''' </summary>
    Public Sub updateProgress(ByVal value As Integer, ByVal msg As String)
        If IsDisposed Then Return
        ProgressStyle = True
        pg_bar.Visible = True
        btn_OK.Visible = False
        btn_Cancel.Visible = CancelRequired
        pg_bar.Value = Math.Max(0, Math.Min(100, value))
        lbl_Message.Text = msg & " - " & value.ToString & " %"
        lbl_Message.Refresh()
        pg_bar.Refresh()
    End Sub

    Private Sub FSXE_Msg_Load(sender As Object, e As EventArgs) Handles Me.Load
        txt_Name.Visible = TextboxRequired
        If ProgressStyle Then
            pg_bar.Visible = True
            btn_OK.Visible = False
            btn_Cancel.Visible = CancelRequired
        Else
            pg_bar.Visible = False
            Button_Layout()
        End If
    End Sub

    Private Sub FSXE_Msg_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' A reused dialog shows the controls of its current style each time it opens.
        If Visible And Not ProgressStyle Then
            txt_Name.Visible = TextboxRequired
            pg_bar.Visible = False
            Button_Layout()
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        _Result = eResult.OK
        If TextboxRequired Then
            FSXE_Data_Class.NewName = txt_Name.Text.Trim
            TextboxRequired = False
            txt_Name.Text = ""
        End If
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        _Result = eResult.Cancel
        Canceled = True
        Me.Close()
    End Sub
End Class
